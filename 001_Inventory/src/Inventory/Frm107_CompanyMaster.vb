' Maintains company records in the MstCmp table. Opening a company sets the shared cmd to a
' parameterized SELECT, and filltextbox then runs it and copies the columns into the controls by
' position. lblmode decides what saving does: INSERT MODE inserts a new row and EDIT MODE updates
' an existing one. After a save or delete, clearall resets the form, regenerates the next numbers
' and reloads the grid. Rights read at load decide which buttons are enabled, and an admin
' password can reveal the grid and enable delete.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Public Class Frm107_CompanyMaster

    ''' <summary>
    ''' Reader field reused by filltextbox, newcodegen and the password check; each is read on the
    ''' open connection before cn.Close is called.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Shared command: fillDefaultcmpny and OpenInEditState assign a SELECT here that filltextbox
    ''' then executes, so it must be set before filltextbox runs.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim da As New SqlDataAdapter
    Dim ds As DataSet
    ''' <summary>
    ''' Grid data; FillDatagrid and the name filter both Reset it before Fill, so Tables(0) is the
    ''' result just loaded.
    ''' </summary>
    Dim dset As New DataSet
    Dim dt As DataTable
    ''' <summary>
    ''' CompanyNo of the row last opened from the grid; DeleteData deletes by this value and clears
    ''' it after a successful delete.
    ''' </summary>
    Dim DeleteID As String
    ''' <summary>
    ''' Holds Load while the form initializes so txtname_TextChanged skips grid filtering; set back
    ''' to empty at the end of Load.
    ''' </summary>
    Dim ld As String
    ''' <summary>
    ''' This user's rights for the company menu entry, filled by Get_Right at load and checked again
    ''' on save, new and open.
    ''' </summary>
    Dim URights As URR
    ''' <summary>
    ''' Numbering, grid and any default company are loaded before rights are read, and ld stays Load
    ''' until those steps finish so field changes do not refilter the grid.
    ''' </summary>
    Private Sub frmCompanyMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ld = "Load"
        Call ServerDate()
        Call CenterForm(Me)

        newcodegen()
        FillDatagrid()
        Me.BackColor = bkgcolor
        ' Default constitution is the second list item; clearall resets to the same index.
        cbconstitution.SelectedIndex = 1
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.Top = (Sheight - Me.Height) / 2
        Me.Left = (Swidth - Me.Width) / 2
        txtsrno.Focus()
        condb()
        ' Recomputes txtcode from MAX(CdCmp) after newcodegen already set it, giving the same max
        ' plus one.
        codegenerate()
        condb()
        fillDefaultcmpny()
        ld = ""
        ' Rights are looked up for this user and branch using the company menu item's Tag.
        Get_Right(UserCode, MDIParent1.CompanyToolStripMenuItem1.Tag, branch, 1, URights)
        Dim sTmp As String = ""
        ' Letters build a short rights code shown on the form, e.g. Add and Edit only gives AE.
        If URights.Add = 1 Then sTmp &= "A"
        If URights.Edit = 1 Then sTmp &= "E"
        If URights.Del = 1 Then sTmp &= "D"
        If URights.Fshow = 1 Then sTmp &= "F"
        If URights.VEIW = 1 Then sTmp &= "V"
        If URights.Printing = 1 Then sTmp &= "P"
        LblRight.Text = sTmp
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays enabled when either Add or Edit is granted; it is disabled only when both are
        ' 0.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave.Enabled = False Else btnsave.Enabled = True
    End Sub
    ''' <summary>
    ''' When branchno is non-empty, opens that company directly in EDIT MODE with the grid hidden;
    ''' an empty branchno leaves the form in its new-record state.
    ''' </summary>
    Public Sub fillDefaultcmpny()
        Try
            If branchno = "" Then
            Else
                lblmode.Text = "EDIT MODE"
                DataGridView1.Visible = False
                cmd = New SqlCommand("SELECT * FROM dbo.MstCmp WHERE (CmpNo = @CmpNo)", cn)
                cmd.Parameters.AddWithValue("@CmpNo", branchno)
                filltextbox()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Public Sub New()

        InitializeComponent()
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Sets txtcode to MAX(CdCmp)+1, e.g. a max of 12 gives 13. On an empty table ExecuteScalar
    ''' returns DBNull, Convert.ToString gives an empty string and the code becomes 1. Errors are
    ''' caught and not shown.
    ''' </summary>
    Public Sub codegenerate()

        Try
            Dim cmd As New SqlCommand("select max(CdCmp) from MstCmp", cn)

            cn.Open()

            Dim i As String = Convert.ToString(cmd.ExecuteScalar)

            If i = "" Then
                txtcode.Text = "1"
            Else
                txtcode.Text = Convert.ToInt32(i) + 1
            End If
            cn.Close()
        Catch ex As Exception
            Dim e As String

            e = ex.ToString
        End Try
        ' Closing again after the Try keeps the connection from staying open when an exception
        ' skips the Close inside it.
        cn.Close()
    End Sub
    ''' <summary>
    ''' Reads columns by ordinal, so every index here depends on the column order that SELECT *
    ''' returns from MstCmp. A value is shown only when it is neither DBNull nor a single space;
    ''' otherwise the control is blanked. If several rows match, the last one wins; if none match,
    ''' the controls keep their previous values.
    ''' </summary>
    Public Sub filltextbox()

        Dim gstdt As String
        Dim cstdt As String
        Dim stdt As String

        cn.Open()

        dr = cmd.ExecuteReader

        While dr.Read

            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                txtcode.Text = dr.GetInt32(1)
            Else
                txtcode.Text = ""
            End If


            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                txtno1.Text = dr.GetString(2)
            Else
                txtno1.Text = ""
            End If


            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                txtname.Text = dr.GetString(3)
            Else
                txtname.Text = ""
            End If

            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                txtalias.Text = dr.GetString(5)
            Else
                txtalias.Text = ""
            End If

            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                txtsrno.Text = dr.GetInt16(7)
            Else
                txtsrno.Text = ""
            End If

            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                txtaddress1.Text = dr.GetString(9)
            Else
                txtaddress1.Text = ""
            End If

            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                txtaddress2.Text = dr.GetString(10)
            Else
                txtaddress2.Text = ""
            End If


            If Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) Then
                txtcity.Text = dr.GetString(12)
            Else
                txtcity.Text = ""
            End If

            If Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) Then
                txtphone.Text = dr.GetString(13)
            Else
                txtphone.Text = ""
            End If

            If Convert.ToString(dr.GetValue(14)) <> " " And Not dr.IsDBNull(14) Then
                txtmobile.Text = dr.GetString(14)
            Else
                txtmobile.Text = ""
            End If

            If Convert.ToString(dr.GetValue(15)) <> " " And Not dr.IsDBNull(15) Then
                txtemail.Text = dr.GetString(15)
            Else
                txtemail.Text = ""
            End If

            If Convert.ToString(dr.GetValue(23)) <> " " And Not dr.IsDBNull(23) Then
                txtgst.Text = dr.GetString(23)
            Else
                txtgst.Text = ""
            End If

            If Convert.ToString(dr.GetValue(24)) <> " " And Not dr.IsDBNull(24) Then
                ' A stored date of 1 Jan 1900 counts as no date and is shown blank; other dates
                ' are shown as day/month/year.
                If dr.GetDateTime(24) = #1/1/1900# Then
                    gstdt = ""
                    dtpgstdt.Text = gstdt
                Else
                    dtpgstdt.Text = VB6.Format(dr.GetDateTime(24).Date, "dd/mm/yyyy")
                End If
            Else
                dtpgstdt.Text = ""
            End If


            If Convert.ToString(dr.GetValue(25)) <> " " And Not dr.IsDBNull(25) Then
                txtcst.Text = dr.GetString(25)
            Else
                txtcst.Text = ""
            End If


            If Convert.ToString(dr.GetValue(26)) <> " " And Not dr.IsDBNull(26) Then
                If dr.GetDateTime(26) = #1/1/1900# Then
                    cstdt = ""
                    dtpcstdt.Text = cstdt
                Else
                    dtpcstdt.Text = VB6.Format(dr.GetDateTime(26).Date, "dd/mm/yyyy")
                End If
            Else
                dtpcstdt.Text = ""
            End If

            If Convert.ToString(dr.GetValue(27)) <> " " And Not dr.IsDBNull(27) Then
                txtregno.Text = dr.GetString(27)
            Else
                txtregno.Text = ""
            End If

            If Convert.ToString(dr.GetValue(29)) <> " " And Not dr.IsDBNull(29) Then
                txtstax.Text = dr.GetString(29)
            Else
                txtstax.Text = ""
            End If
            If Convert.ToString(dr.GetValue(30)) <> " " And Not dr.IsDBNull(30) Then
                If dr.GetDateTime(30) = #1/1/1900# Then
                    stdt = ""
                    dtpstdt.Text = stdt
                Else
                    dtpstdt.Text = VB6.Format(dr.GetDateTime(30).Date, "dd/mm/yyyy")
                End If
            Else
                dtpstdt.Text = ""
            End If

            If Convert.ToString(dr.GetValue(31)) <> " " And Not dr.IsDBNull(31) Then
                txtlicno.Text = dr.GetString(31)
            Else
                txtlicno.Text = ""
            End If

            If Convert.ToString(dr.GetValue(33)) <> " " And Not dr.IsDBNull(33) Then
                txtpanno.Text = dr.GetString(33)
            Else
                txtpanno.Text = ""
            End If

            If Convert.ToString(dr.GetValue(34)) <> " " And Not dr.IsDBNull(34) Then
                ' Accounting period dates are assigned directly, without the 1900 check used for
                ' the tax dates.
                dtpaccyear.Text = dr.GetDateTime(34)
            Else
                dtpaccyear.Text = ""
            End If

            If Convert.ToString(dr.GetValue(35)) <> " " And Not dr.IsDBNull(35) Then
                dtpaccyearto.Text = dr.GetDateTime(35)
            Else
                dtpaccyearto.Text = ""
            End If


            If Convert.ToString(dr.GetValue(36)) <> " " And Not dr.IsDBNull(36) Then
                cbconstitution.Text = dr.GetString(36)
            Else
                cbconstitution.Text = ""
            End If

            If Convert.ToString(dr.GetValue(44)) <> " " And Not dr.IsDBNull(44) Then
                txtdb.Text = dr.GetInt32(44)
            Else
                txtdb.Text = ""
            End If

            If Convert.ToString(dr.GetValue(45)) <> " " And Not dr.IsDBNull(45) Then
                ' A stored 0 checks chkihide; savedata writes 0 when it is checked, so the value
                ' round-trips.
                If dr.GetByte(45) = 0 Then
                    chkihide.Checked = True
                Else
                    chkihide.Checked = False
                End If
            Else
                chkihide.Checked = False
            End If

            ' Column 47 goes through NullStr instead of the single-space and DBNull test used
            ' above.
            If NullStr(dr(47)) <> "" Then
                txtShortName.Text = dr.GetString(47)
            Else
                txtShortName.Text = ""
            End If

        End While

        cn.Close()

    End Sub
    Public Sub cleartextbox()
        txtaddress1.Text = ""
        txtaddress2.Text = ""
        txtalias.Text = ""
        txtcity.Text = ""
        txtcst.Text = ""
        dtpcstdt.Text = ""
        txtcode.Text = ""
        txtemail.Text = ""
        txtgst.Text = ""
        dtpgstdt.Text = ""
        txtlicno.Text = ""
        txtmobile.Text = ""
        txtname.Text = ""
        txtno1.Text = ""
        txtpanno.Text = ""
        txtphone.Text = ""
        txtregno.Text = ""
        txtsetting.Text = ""
        txtsrno.Text = ""
        txtstax.Text = ""
        dtpstdt.Text = ""
        cbconstitution.Text = ""
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Focus handlers swap the background between go_txt and lo_txt to mark the active field.
    ''' </summary>
    Private Sub txtno1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtno1.GotFocus
        txtno1.BackColor = go_txt
    End Sub

    Private Sub txtno1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtno1.LostFocus
        txtno1.BackColor = lo_txt
    End Sub

    Private Sub txtsrno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsrno.GotFocus
        txtsrno.BackColor = go_txt
    End Sub

    Private Sub txtsrno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtsrno.LostFocus
        txtsrno.BackColor = lo_txt
    End Sub

    Private Sub txtname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtname.GotFocus
        txtname.BackColor = go_txt
    End Sub

    Private Sub txtname_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtname.LostFocus
        txtname.BackColor = lo_txt
    End Sub

    Private Sub txtophno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' One handler for most entry controls passes the typed character code to key13; phone and
    ''' mobile have their own handler that does the same.
    ''' </summary>
    Private Sub txtno1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtno1.KeyPress, txtsrno.KeyPress, txtname.KeyPress, txtlicno.KeyPress, txtstax.KeyPress, txtcst.KeyPress, txtgst.KeyPress, _
        txtemail.KeyPress, txtcity.KeyPress, txtaddress2.KeyPress, txtaddress1.KeyPress, txtalias.KeyPress, cbconstitution.KeyPress, txtpanno.KeyPress, txtdb.KeyPress, dtpstdt.KeyPress, dtpcstdt.KeyPress, dtpgstdt.KeyPress, dtpaccyearto.KeyPress, dtpaccyear.KeyPress, chkihide.KeyPress, txtregno.KeyPress
        key13(Asc(e.KeyChar))
    End Sub


    Private Sub txtphone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmobile.KeyPress, txtphone.KeyPress
        key13(Asc(e.KeyChar))
    End Sub
    ''' <summary>
    ''' Enter in this field moves focus to the save button.
    ''' </summary>
    Private Sub txtsetting_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsetting.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave.Focus()
        End If
    End Sub

    Private Sub txtnameg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Asc(e.KeyChar) = 13 Then
            txtalias.Text = txtname.Text
            SendKeys.Send("{tab}")
        End If

    End Sub
    ''' <summary>
    ''' Validates, then writes. Name, address 1, city and mobile are required, checked in that
    ''' order, and the first one missing stops the save with a message and moves focus to that
    ''' field. INSERT MODE inserts a new row; any other mode updates the row whose CmpNo equals
    ''' txtno1.
    ''' </summary>
    Private Sub savedata()

        Dim intretval As Int32
        Dim sdt As String
        Dim stdt As String
        Dim cstdt As String
        Dim gstdt As String

        ' A date field showing only its separators counts as blank. A value that IsDate accepts is
        ' reformatted as day, short month name and year. Anything else stops the save and moves
        ' focus to that field.
        If dtpgstdt.Text.Trim = "/  /" Then
            gstdt = ""
        Else
            If IsDate(dtpgstdt.Text) = True Then
                gstdt = VB6.Format(dtpgstdt.Text, "dd/mmm/yyyy")
            Else
                MsgBox("Enter The GstDate DD/MM/YYYY", , MsgTitle)
                dtpgstdt.Focus()
                Exit Sub
            End If
        End If


        If dtpcstdt.Text.Trim = "/  /" Then
            stdt = ""
        Else
            If IsDate(dtpcstdt.Text) = True Then
                stdt = VB6.Format(dtpcstdt.Text, "dd/mmm/yyyy")
            Else
                MsgBox("Enter The CstDate DD/MM/YYYY", , MsgTitle)
                dtpcstdt.Focus()
                Exit Sub
            End If
        End If

        If dtpstdt.Text.Trim = "/  /" Then
            sdt = ""
        Else
            If IsDate(dtpstdt.Text) = True Then
                sdt = VB6.Format(dtpstdt.Text, "dd/mmm/yyyy")
            Else
                MsgBox("Enter The stDate DD/MM/YYYY", , MsgTitle)
                dtpstdt.Focus()
                Exit Sub
            End If
        End If

        If txtname.Text = "" Then
            MsgBox("Enter Company Name.", , MsgTitle)
            txtname.Focus()
            Exit Sub
        End If

        If txtaddress1.Text = "" Then
            MsgBox("Enter Address 1.", , MsgTitle)
            txtaddress1.Focus()
            Exit Sub
        End If

        If txtcity.Text = "" Then
            MsgBox("Enter City Name.", , MsgTitle)
            txtcity.Focus()
            Exit Sub
        End If

        If txtmobile.Text = "" Then
            MsgBox("Enter Mobile No.", , MsgTitle)
            txtmobile.Focus()
            Exit Sub
        End If

        Dim dtpacc As String
        Dim dtpaccto As String
        Dim hide As Int16


        ' Accounting period dates are formatted without an IsDate check.
        dtpacc = VB6.Format(dtpaccyear.Text, "dd/mmm/yyyy")
        dtpaccto = VB6.Format(dtpaccyearto.Text, "dd/mmm/yyyy")

        ' hide1 is stored as 0 when the box is checked and 1 otherwise; filltextbox reverses this
        ' mapping.
        If chkihide.Checked = True Then
            hide = 0
        Else
            hide = 1
        End If


        If lblmode.Text = "INSERT MODE" Then

            ' Close before Open, because Open on an already open SqlConnection throws.
            cn.Close()
            cn.Open()

            Dim ded As String

            ded = VB6.Format(System.Convert.ToString(System.DateTime.Now()).Substring(0, 18), "dd-mmm-yyyy hh:mm:ss")

            cmd = New SqlCommand("INSERT INTO MstCmp (CdCmp,CmpNo,CmpNmE,CmpAliasE,Sno,Add1,Add2,City,Phone,Mobile,Email,GstNo,GstDt,CstNo,CstDt,RegNo,StxNo,StxDt,LicNo,PanNo,Per1,Per2,CmpTyp,CdUser,Host,Database1,hide1,ShortName)" _
            & "VALUES(@CdCmp,@CmpNo,@CmpNmE,@CmpAliasE,@Sno,@Add1,@Add2,@City,@Phone,@Mobile,@Email,@GstNo,@GstDt,@CstNo,@CstDt,@RegNo,@StxNo,@StxDt,@LicNo,@PanNo,@Per1,@Per2,@CmpTyp,@CdUser,@Host,@Database1,@hide1,@ShortName)", cn)
            cmd.Parameters.AddWithValue("@CdCmp", txtcode.Text)
            ' CmpNo is zero-padded to three digits, so a generated number 8 is stored as 008.
            cmd.Parameters.AddWithValue("@CmpNo", VB6.Format(txtno1.Text, "000"))
            cmd.Parameters.AddWithValue("@CmpNmE", txtname.Text)
            cmd.Parameters.AddWithValue("@CmpAliasE", txtalias.Text)
            cmd.Parameters.AddWithValue("@Sno", txtsrno.Text)
            cmd.Parameters.AddWithValue("@Add1", txtaddress1.Text)
            cmd.Parameters.AddWithValue("@Add2", txtaddress2.Text)
            cmd.Parameters.AddWithValue("@City", txtcity.Text)
            cmd.Parameters.AddWithValue("@Phone", txtphone.Text)
            cmd.Parameters.AddWithValue("@Mobile", txtmobile.Text)
            cmd.Parameters.AddWithValue("@Email", txtemail.Text)
            cmd.Parameters.AddWithValue("@GstNo", txtgst.Text)
            cmd.Parameters.AddWithValue("@GstDt", gstdt)
            cmd.Parameters.AddWithValue("@CstNo", txtcst.Text)
            cmd.Parameters.AddWithValue("@CstDt", stdt)
            cmd.Parameters.AddWithValue("@RegNo", txtregno.Text)
            cmd.Parameters.AddWithValue("@StxNo", txtstax.Text)
            cmd.Parameters.AddWithValue("@StxDt", sdt)
            cmd.Parameters.AddWithValue("@LicNo", txtlicno.Text)
            cmd.Parameters.AddWithValue("@PanNo", txtpanno.Text)
            cmd.Parameters.AddWithValue("@Per1", VB6.Format(dtpaccyear.Text, "dd/mmm/yyyy"))
            cmd.Parameters.AddWithValue("@Per2", VB6.Format(dtpaccyearto.Text, "dd/mmm/yyyy"))
            ' SelectedItem is used here, so with no item selected ToString throws and
            ' btnsave1_Click shows the error; the update path uses the typed Text instead.
            cmd.Parameters.AddWithValue("@CmpTyp", cbconstitution.SelectedItem.ToString)
            cmd.Parameters.AddWithValue("@CdUser", Convert.ToString(UserCode))
            cmd.Parameters.AddWithValue("@Host", Convert.ToString(host1))
            cmd.Parameters.AddWithValue("@Database1", txtdb.Text)
            cmd.Parameters.AddWithValue("@hide1", hide.ToString)
            cmd.Parameters.AddWithValue("@ShortName", txtShortName.Text)

            ' ExecuteNonQuery returns the rows affected; a positive count resets the form and grid
            ' for the next entry.
            intretval = cmd.ExecuteNonQuery

            cn.Close()

            If intretval > 0 Then

                MsgBox("Record Is Insert Successfully !!", , MsgTitle)
                clearall()
                newcodegen()
                Call FillDatagrid()
                txtno1.Focus()

            Else

                MsgBox("Record Is Not Inserted !!", , MsgTitle)

            End If
        Else
            cn.Close()
            cn.Open()

            cmd = New SqlCommand("update MstCmp set " & _
                                 " CmpNme=@CmpNme," & _
                                 " CmpAliase=@CmpAliase," & _
                                 " Sno=@Sno," & _
                                 " Add1=@Add1," & _
                                 " Add2=@Add2," & _
                                 " City=@City," & _
                                 " Phone=@Phone," & _
                                 " Mobile=@Mobile," & _
                                 " Email=@Email," & _
                                 " GstNo=@GstNo," & _
                                 " GstDt=@GstDt," & _
                                 " CstNo=@CstNo," & _
                                 " CstDt=@CstDt," & _
                                 " RegNo=@RegNo," & _
                                 " StxNo=@StxNo," & _
                                 " StxDt=@StxDt," & _
                                 " LicNo=@LicNo," & _
                                 " PanNo=@PanNo," & _
                                 " Per1=@Per1," & _
                                 " Per2=@Per2," & _
                                 " CmpTyp=@CmpTyp," & _
                                 " Database1=@Database1," & _
                                 " Hide1=@Hide1," & _
                                 " ShortName=@ShortName" & _
                                 " where CmpNo=@CmpNo", cn)
            cmd.Parameters.AddWithValue("@CmpNme", txtname.Text)
            cmd.Parameters.AddWithValue("@CmpAliase", txtalias.Text)
            cmd.Parameters.AddWithValue("@Sno", txtsrno.Text)
            cmd.Parameters.AddWithValue("@Add1", txtaddress1.Text)
            cmd.Parameters.AddWithValue("@Add2", txtaddress2.Text)
            cmd.Parameters.AddWithValue("@City", txtcity.Text)
            cmd.Parameters.AddWithValue("@Phone", txtphone.Text)
            cmd.Parameters.AddWithValue("@Mobile", txtmobile.Text)
            cmd.Parameters.AddWithValue("@Email", txtemail.Text)
            cmd.Parameters.AddWithValue("@GstNo", txtgst.Text)
            cmd.Parameters.AddWithValue("@GstDt", gstdt)
            cmd.Parameters.AddWithValue("@CstNo", txtcst.Text)
            cmd.Parameters.AddWithValue("@CstDt", stdt)
            cmd.Parameters.AddWithValue("@RegNo", txtregno.Text)
            cmd.Parameters.AddWithValue("@StxNo", txtstax.Text)
            cmd.Parameters.AddWithValue("@StxDt", sdt)
            cmd.Parameters.AddWithValue("@LicNo", txtlicno.Text)
            cmd.Parameters.AddWithValue("@PanNo", txtpanno.Text)
            cmd.Parameters.AddWithValue("@Per1", dtpacc)
            cmd.Parameters.AddWithValue("@Per2", dtpaccto)
            cmd.Parameters.AddWithValue("@CmpTyp", cbconstitution.Text)
            cmd.Parameters.AddWithValue("@Database1", txtdb.Text)
            cmd.Parameters.AddWithValue("@Hide1", hide.ToString)
            cmd.Parameters.AddWithValue("@ShortName", txtShortName.Text)
            ' After filltextbox, txtno1 holds the stored CmpNo, so the update targets the row that
            ' was opened.
            cmd.Parameters.AddWithValue("@CmpNo", txtno1.Text)

            intretval = cmd.ExecuteNonQuery

            cn.Close()

            If intretval > 0 Then

                MsgBox("Record Is Updated Successfully !!", , MsgTitle)
                clearall()
                newcodegen()
                Call FillDatagrid()
                txtno1.Focus()

            Else

                MsgBox("Record Is Not Updated !!", , MsgTitle)

            End If
        End If

    End Sub

    Private Sub Frm107_CompanyMaster_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' Rights are checked again by mode before saving: INSERT MODE needs Add, any other mode
        ' needs Edit. Without the right the form is cleared and nothing is saved.
        If lblmode.Text.ToUpper = "INSERT MODE" Then btnsave.Enabled = IIf(URights.Add = 0, False, True) Else btnsave.Enabled = IIf(URights.Edit = 0, False, True)
        If btnsave.Enabled = False Then Call clearall()
        If btnsave.Enabled = False Then Exit Sub
        Try
            savedata()
        Catch ex As Exception
            ' Any exception from savedata closes the connection before the message, so the next
            ' Open does not fail.
            cn.Close()
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts a new record; save is enabled only with the Add right.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        Call clearall()
        btnsave.Enabled = IIf(URights.Add = 0, False, True)
    End Sub
    ''' <summary>
    ''' Sets txtno1 to MAX(CmpNo)+1 and txtcode to MAX(CdCmp)+1, converting each maximum with Val
    ''' before adding one, e.g. 7 becomes 8. Close comes before each Open so a connection left open
    ''' elsewhere does not make Open throw.
    ''' </summary>
    Public Sub newcodegen()
        Try

            sql = "SELECT MAX(CmpNo) AS CmpNo FROM dbo.MstCmp"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            dr.Read()
            Dim cd As Integer = Val(NullStr(dr(0)))

            txtno1.Text = cd + 1

            cn.Close()
            sql = ""
            sql = "SELECT MAX(CdCmp) AS CdCmp FROM dbo.MstCmp"
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            dr.Read()

            Dim i As Integer
            i = Val(NullStr(dr(0)))

            txtcode.Text = i + 1
            cn.Close()

        Catch ex As Exception
            cn.Close()
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to INSERT MODE. Clears the entry fields and sets the constitution back to
    ''' the second item. Regenerates both numbers, reloads the full grid and disables delete until a
    ''' row is opened again.
    ''' </summary>
    Public Sub clearall()
        lblmode.Text = "INSERT MODE"
        txtaddress1.Clear() : txtaddress2.Clear() : txtalias.Clear() : txtcity.Clear() : txtcode.Clear() : txtcst.Clear()
        txtdb.Clear() : txtemail.Clear() : txtgst.Clear() : txtlicno.Clear() : txtmobile.Clear() : txtname.Clear() : txtno1.Clear()
        txtpanno.Clear() : txtphone.Clear() : txtregno.Clear() : txtsetting.Clear() : txtsrno.Clear() : txtstax.Clear()
        txtShortName.Clear()
        dtpgstdt.Text = "" : dtpcstdt.Text = "" : dtpstdt.Text = ""
        cbconstitution.SelectedIndex = 1
        Call newcodegen()
        Call FillDatagrid()
        txtno1.Focus()
        btndelete1.Enabled = False
    End Sub
    ''' <summary>
    ''' Loads every company into the grid with CompanyNo, CompanyName and CdCmp. CdCmp is narrowed
    ''' to its minimum width but kept, because OpenInEditState reads it from cell 2. An empty result
    ''' unbinds the grid.
    ''' </summary>
    Public Sub FillDatagrid()
        Try
            da = New SqlDataAdapter("SELECT  CmpNo as CompanyNo, CmpNmE as CompanyName, CdCmp FROM dbo.MstCmp A", cn)
            dset.Reset()
            da.Fill(dset, "cmpdet")
            If dset.Tables(0).Rows.Count = 0 Then
                DataGridView1.DataSource = Nothing
            Else
                DataGridView1.DataSource = Nothing
                DataGridView1.DataSource = dset.Tables(0)
                DataGridView1.Columns(2).Width = DataGridView1.Columns(2).MinimumWidth
                DataGridView1.Columns(0).Width = 100
                DataGridView1.Columns(1).Width = 640
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Try
            Call OpenInEditState()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the selected grid row for editing: DeleteID takes CompanyNo from cell 0, and the row
    ''' is reloaded by CdCmp from cell 2. With no selected row, SelectedRows(0) throws and the error
    ''' is shown.
    ''' </summary>
    Public Sub OpenInEditState()
        Try
            lblmode.Text = "EDIT MODE"
            ' Delete is enabled only when the user has the Del right.
            btndelete1.Enabled = IIf(URights.Del = 0, False, True)
            DeleteID = DataGridView1.SelectedRows(0).Cells(0).Value.ToString
            cmd = New SqlCommand("SELECT * FROM dbo.MstCmp WHERE (CdCmp = @CdCmp)", cn)
            cmd.Parameters.AddWithValue("@CdCmp", DataGridView1.SelectedRows(0).Cells(2).Value.ToString)
            filltextbox()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        Try

            Call DeleteData()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the row whose CmpNo equals DeleteID, the last row opened from the grid, then resets
    ''' the form. When no row matches, the failure message is shown and the form is left as it is.
    ''' </summary>
    Public Sub DeleteData()
        Try
            cmd = New SqlCommand("DELETE FROM MstCmp WHERE (CmpNo = @CmpNo)", cn)
            cmd.Parameters.AddWithValue("@CmpNo", DeleteID)
            cn.Open()
            Dim i As Integer = cmd.ExecuteNonQuery
            cn.Close()
            If i > 0 Then
                MsgBox("Record Is Delete Successfully !!", , MsgTitle)
                clearall()
                newcodegen()
                Call FillDatagrid()
                DeleteID = ""
                txtno1.Focus()
            Else
                MsgBox("Record Is Not Deleted !!", , MsgTitle)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' In INSERT MODE, filters the grid as the name changes to names starting with the typed text,
    ''' e.g. typing Ab lists names LIKE 'Ab%'. Filtering is skipped during Load and in EDIT MODE, so
    ''' opening a row does not refilter the grid.
    ''' </summary>
    Private Sub txtname_TextChanged(sender As Object, e As EventArgs) Handles txtname.TextChanged
        Try
            If lblmode.Text = "INSERT MODE" Then
                If ld = "Load" Then Exit Sub
                da = New SqlDataAdapter("SELECT  CmpNo as CompanyNo , CmpNmE as CompanyName, CdCmp FROM dbo.MstCmp A where CmpNmE like @CmpNmE", cn)
                da.SelectCommand.Parameters.AddWithValue("@CmpNmE", txtname.Text & "%")
                dset.Reset()
                da.Fill(dset, "cmpdet")
                If dset.Tables(0).Rows.Count = 0 Then
                    DataGridView1.DataSource = Nothing
                Else
                    DataGridView1.DataSource = Nothing
                    DataGridView1.DataSource = dset.Tables(0)
                    DataGridView1.Columns(2).Width = DataGridView1.Columns(2).MinimumWidth
                    DataGridView1.Columns(0).Width = 100
                    DataGridView1.Columns(1).Width = 640
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On Enter, checks the typed text against the pwd of an Admin user in MstAddUser. A match
    ''' shows the grid and enables delete and new. Otherwise the grid is hidden and delete is
    ''' disabled.
    ''' </summary>
    Private Sub txtAdPass_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAdPass.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                cn.Close()
                cmd = New SqlCommand("select pwd from MstAddUser where UserTy='Admin' and Pwd=@Pwd", cn)
                cmd.Parameters.AddWithValue("@Pwd", txtAdPass.Text)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    DataGridView1.Visible = True
                    btndelete1.Enabled = True
                    btnnew1.Enabled = True
                Else
                    MsgBox("Password Not Valid.", , MsgTitle)
                    DataGridView1.Visible = False
                    btndelete1.Enabled = False
                End If
                cn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub PanBtn_Paint(sender As Object, e As PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub
End Class
End Namespace
