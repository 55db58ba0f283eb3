' Maintains manufacturing equipment records, stored as MstItm rows with Data='EQP', through a form
' with three editable grids and a list of existing equipment. Loading sets up the lookup queries
' for each grid's floating editors, hides those editors and some grid columns, fills the equipment
' list, proposes the next item code and applies the user's rights. The Set… routines place an
' editor over the current grid cell whenever a cell is edited. savedata checks whether the code
' shown already exists, updates or inserts accordingly, and on success newdata clears the form and
' proposes a fresh code. Every query shares the connection cn, which is closed and reopened around
' each command.
Namespace Inventory
Partial Public Class Frm109_ManufacturingEquipment
    Inherits System.Windows.Forms.Form

    Dim g As Integer = 0, v As Integer = 1
    Dim ds As New DataSet()
    Dim rs As New ADODB.Recordset
    Dim rs1 As New ADODB.Recordset
    Dim j As Integer = 0
    ''' <summary>
    ''' INI file read at load for the saved equipment report type.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Private Inactiveitem As Boolean = False

    Private Sub MstManufacturingMachine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CenterForm(Me)
        Call ServerDate()
        lblmode.BackColor = lbltitle.BackColor
        rbpartname.Checked = True
        ' Each grid gets a pair of lookup editors, one listing names and one listing codes;
        ' fieldnm names the column each editor shows.
        Atxtset.DbQuery = "Select name from MstGen where MstName='PRODUCT GROUP' order by Name"
        AtxtsetPNo.DbQuery = "select MstId from MstGen where MstName='PRODUCT GROUP' order by MstId"
        Atxtset.fieldnm = "name"
        AtxtsetPNo.fieldnm = "MstId"
        ' MSF1's lookups list only items with ChkActInact = 0, and MSF2's lookups also require
        ' category 'FINISH GOODS' and Data='ITM'.
        Atxtset1.DbQuery = "Select ItemNmE from MstItm where 1=1 and ChkActInact = 0 order by ItemNmE"
        AtxtsetPNo1.DbQuery = "Select CdItem from MstItm where 1=1 and ChkActInact = 0 order by CdItem"
        Atxtset1.fieldnm = "ItemNmE"
        AtxtsetPNo1.fieldnm = "CdItem"
        Atxtset2.DbQuery = "Select ItemNmE from MstItm where 1=1 and ChkActInact = 0 AND ItCate='FINISH GOODS' AND Data='ITM' order by ItemNmE"
        AtxtsetPNo2.DbQuery = "Select CdItem from MstItm where 1=1 and ChkActInact = 0 AND ItCate='FINISH GOODS' AND Data='ITM' order by CdItem"
        Atxtset2.fieldnm = "ItemNmE"
        AtxtsetPNo2.fieldnm = "CdItem"
        ' The floating editors stay hidden until a Set… routine moves one over the active cell.
        txtset.Visible = False
        Atxtset.Visible = False
        AtxtsetPNo.Visible = False
        txtset1.Visible = False
        Atxtset1.Visible = False
        AtxtsetPNo1.Visible = False
        txtset2.Visible = False
        Atxtset2.Visible = False
        AtxtsetPNo2.Visible = False
        Call Grid_Disp()
        Call fillgrid()
        ' getcode returns an Integer, which is converted to text for display.
        txtcdequipment.Text = getcode()


        ' An empty or missing value and "WIN" both select WIN; any other stored value is shown
        ' unchanged.
        sValue = INIRead(sPath, "EQP_RPT_Type", "EQP RPT Type", "")

        Dim RightMessage As String

        If sValue = "WIN" Then
            ComboBox2.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox2.Text = "WIN"
        Else
            ComboBox2.Text = sValue

        End If

        Call Get_Right(UserCode, MDIParent1.ToolStripMenuItem3.Tag, branch, 1, URights)

        ' One letter per granted right, in fixed order; a user with only add and edit rights sees
        ' "AE".
        RightMessage = ""
        If URights.Add = 1 Then RightMessage = RightMessage & "A"
        If URights.Edit = 1 Then RightMessage = RightMessage & "E"
        If URights.Del = 1 Then RightMessage = RightMessage & "D"
        If URights.Fshow = 1 Then RightMessage = RightMessage & "F"
        If URights.VEIW = 1 Then RightMessage = RightMessage & "V"
        If URights.Printing = 1 Then RightMessage = RightMessage & "P"

        LblRight.Text = RightMessage
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        ' Save stays available if the user may either add or edit.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

        If ADminlog = False Then
            chkphyDisp.Enabled = False
        Else
            chkphyDisp.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A zero width hides a column while its cell values stay readable by code.
    ''' </summary>
    Private Sub Grid_Disp()
        MSF.set_ColWidth(1, 0)
        MSF.set_ColWidth(3, 0)
        MSF.set_ColWidth(6, 0)
        MSF.set_ColWidth(7, 0)
        MSF.set_ColWidth(8, 0)

        MSF1.set_ColWidth(6, 0)
        MSF1.set_ColWidth(7, 0)
        MSF1.set_ColWidth(8, 0)

        MSF2.set_ColWidth(3, 0)
        MSF2.set_ColWidth(6, 0)
        MSF2.set_ColWidth(7, 0)
        MSF2.set_ColWidth(8, 0)
    End Sub

    ''' <summary>
    ''' MSF reports cell positions in twips, and dividing by 15 turns them into pixels; a cell at
    ''' CellLeft 1500 sits 100 pixels right of the grid's left edge. Home then Shift+End selects the
    ''' copied text so that typing replaces it.
    ''' </summary>
    Private Sub SetTextBox()
        txtset.Left = Me.MSF.Left + Me.MSF.CellLeft / 15
        txtset.Top = Me.MSF.Top + Me.MSF.CellTop / 15
        txtset.Height = Me.MSF.CellHeight / 15
        txtset.Width = Me.MSF.CellWidth / 15
        txtset.Visible = True
        txtset.Text = Me.MSF.Text
        SendKeys.Send("{Home}+{End}")
        txtset.Focus()
    End Sub

    ''' <summary>
    ''' Unlike txtset, this editor's position adds the offsets of TC1 and TabPage1, so it is placed
    ''' in the coordinates of the container holding TC1, not in those of the tab page.
    ''' </summary>
    Private Sub SetATextBox()
        TC1.Tag = 1
        Atxtset.Left = TC1.Left + TabPage1.Left + Me.MSF.Left + Me.MSF.CellLeft / 15
        Atxtset.Top = TC1.Top + TabPage1.Top + Me.MSF.Top + Me.MSF.CellTop / 15
        Atxtset.Height = Me.MSF.CellHeight / 15
        Atxtset.Width = Me.MSF.CellWidth / 15
        Atxtset.Visible = True
        Atxtset.Focus()
        Atxtset.TextBox1.Text = Me.MSF.Text
        SendKeys.Send("{Home}+{End}")
    End Sub

    ''' <summary>
    ''' The code-lookup editor copies no cell text and adds no tab offsets.
    ''' </summary>
    Private Sub SetATextBoxPNo()
        AtxtsetPNo.Left = Me.MSF.Left + Me.MSF.CellLeft / 15
        AtxtsetPNo.Top = Me.MSF.Top + Me.MSF.CellTop / 15
        AtxtsetPNo.Height = Me.MSF.CellHeight / 15
        AtxtsetPNo.Width = Me.MSF.CellWidth / 15
        AtxtsetPNo.Visible = True
        AtxtsetPNo.Focus()
        SendKeys.Send("{Home}+{End}")
    End Sub

    ''' <summary>
    ''' Same placement as SetTextBox, applied to MSF1.
    ''' </summary>
    Private Sub SetTextBox1()
        txtset1.Left = Me.MSF1.Left + Me.MSF1.CellLeft / 15
        txtset1.Top = Me.MSF1.Top + Me.MSF1.CellTop / 15
        txtset1.Height = Me.MSF1.CellHeight / 15
        txtset1.Width = Me.MSF1.CellWidth / 15
        txtset1.Visible = True
        txtset1.Text = Me.MSF1.Text
        SendKeys.Send("{Home}+{End}")
        txtset1.Focus()
    End Sub

    ''' <summary>
    ''' Same as SetATextBox for MSF1, offset by TabPage2.
    ''' </summary>
    Private Sub SetATextBox1()
        TC1.Tag = 1
        Atxtset1.Left = TC1.Left + TabPage2.Left + Me.MSF1.Left + Me.MSF1.CellLeft / 15
        Atxtset1.Top = TC1.Top + TabPage2.Top + Me.MSF1.Top + Me.MSF1.CellTop / 15
        Atxtset1.Height = Me.MSF1.CellHeight / 15
        Atxtset1.Width = Me.MSF1.CellWidth / 15
        Atxtset1.Visible = True
        Atxtset1.Focus()
        Atxtset1.TextBox1.Text = Me.MSF1.Text
        SendKeys.Send("{Home}+{End}")
    End Sub

    Private Sub SetATextBoxPNo1()
        AtxtsetPNo1.Left = Me.MSF1.Left + Me.MSF1.CellLeft / 15
        AtxtsetPNo1.Top = Me.MSF1.Top + Me.MSF1.CellTop / 15
        AtxtsetPNo1.Height = Me.MSF1.CellHeight / 15
        AtxtsetPNo1.Width = Me.MSF1.CellWidth / 15
        AtxtsetPNo1.Visible = True
        AtxtsetPNo1.Focus()
        SendKeys.Send("{Home}+{End}")
    End Sub


    ''' <summary>
    ''' Same placement as SetTextBox, applied to MSF2.
    ''' </summary>
    Private Sub SetTextBox2()
        txtset2.Left = Me.MSF2.Left + Me.MSF2.CellLeft / 15
        txtset2.Top = Me.MSF2.Top + Me.MSF2.CellTop / 15
        txtset2.Height = Me.MSF2.CellHeight / 15
        txtset2.Width = Me.MSF2.CellWidth / 15
        txtset2.Visible = True
        txtset2.Text = Me.MSF2.Text
        SendKeys.Send("{Home}+{End}")
        txtset2.Focus()
    End Sub

    ''' <summary>
    ''' Same as SetATextBox for MSF2, offset by TabPage3.
    ''' </summary>
    Private Sub SetATextBox2()
        TC1.Tag = 1
        Atxtset2.Left = TC1.Left + TabPage3.Left + Me.MSF2.Left + Me.MSF2.CellLeft / 15
        Atxtset2.Top = TC1.Top + TabPage3.Top + Me.MSF2.Top + Me.MSF2.CellTop / 15
        Atxtset2.Height = Me.MSF2.CellHeight / 15
        Atxtset2.Width = Me.MSF2.CellWidth / 15
        Atxtset2.Visible = True
        Atxtset2.Focus()
        Atxtset2.TextBox1.Text = Me.MSF2.Text
        SendKeys.Send("{Home}+{End}")
    End Sub

    Private Sub SetATextBoxPNo2()
        AtxtsetPNo2.Left = Me.MSF2.Left + Me.MSF2.CellLeft / 15
        AtxtsetPNo2.Top = Me.MSF2.Top + Me.MSF2.CellTop / 15
        AtxtsetPNo2.Height = Me.MSF2.CellHeight / 15
        AtxtsetPNo2.Width = Me.MSF2.CellWidth / 15
        AtxtsetPNo2.Visible = True
        AtxtsetPNo2.Focus()
        SendKeys.Send("{Home}+{End}")
    End Sub

    ''' <summary>
    ''' Item codes carry the branch as their leading digits: every code whose integer quotient by
    ''' 1000000 equals branch belongs to that branch. With branch 3 and a highest code of 3000042,
    ''' the result is 3000043; with no codes yet it is "3" &amp; "000001" = 3000001. The result fits
    ''' Integer only while branch is at most 2147; larger values make CInt throw.
    ''' </summary>
    Private Function getcode() As Integer
        cmd = New SqlClient.SqlCommand("select TOP 1 CdItem as maxcd from MstItm where CdItem/1000000=@branch order by CdItem desc", cn)
        cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
        cn.Close()
        cn.Open()
        Dim i As String
        Dim value As String
        ' With no matching row ExecuteScalar returns Nothing, which Convert.ToString turns into
        ' "", choosing the first-code branch below.
        value = Convert.ToString(cmd.ExecuteScalar)
        If value.ToString = "" Then
            i = branch & "000001"
        Else
            i = CStr(CDbl(value) + 1)
        End If
        cn.Close()
        getcode = CInt(i)

    End Function

    Private Sub fillgrid()
        ' Reset drops earlier tables so that Tables(0) is always this query's result.
        ds.Reset()
        da = New SqlClient.SqlDataAdapter("select ItemNo As EquiptmentNo,ItemNme As EquiptmentName,cditem from MstItm where Data='EQP' order by itemno,itemnme", cn)
        cn.Close()
        cn.Open()
        da.Fill(ds, "MstItm")
        dgvitem.DataSource = ds.Tables(0)
        dgvitem.Columns(1).Width = 250

        cn.Close()
        ' cditem stays in the bound table but is hidden from the user.
        dgvitem.Columns(2).Visible = False
        dgvitem.RowHeadersVisible = False
    End Sub

    Private Sub newdata()
        txtcdequipment.Text = ""
        txtequipmentno.Text = ""
        txtname.Text = ""
        txtsaledesc.Text = ""
        txtweight.Text = ""
        txtsize.Text = ""

        txtspec1.Text = ""
        txtspec2.Text = ""
        txtspec3.Text = ""
        txtspec4.Text = ""
        txtspec5.Text = ""

        ' Shrinking to one row discards every data row, then growing back to two leaves a single
        ' empty row below the header.
        MSF.Rows = 1
        MSF.Rows = 2


        MSF1.Rows = 1
        MSF1.Rows = 2


        MSF2.Rows = 1
        MSF2.Rows = 2

        ' Recomputed after each save, so a code just inserted is not proposed again.
        txtcdequipment.Text = getcode()
        lblmode.Text = "INSERT MODE"

        Call fillgrid()

        chkphyDisp.Checked = False

        txtequipmentno.Focus()
    End Sub

    Public Sub New()

        InitializeComponent()

        ' frmset runs after InitializeComponent because it needs the controls to exist.
        Call frmset(Me)


    End Sub

    Private Sub savedata()
        ' A name is required; without one nothing is written and the form keeps its input.
        If txtname.Text <> "" Then
            Dim updatebln As Boolean
            Dim sdgvcd As String
            sdgvcd = ""
            Dim dredr1 As SqlClient.SqlDataReader

            ' Whether the displayed code already exists decides between update and insert.
            cmd = New SqlClient.SqlCommand("select cditem from MstItm where cditem=@cditem", cn)
            cmd.Parameters.AddWithValue("@cditem", txtcdequipment.Text)
            cn.Close()
            cn.Open()
            dredr1 = cmd.ExecuteReader
            If dredr1.HasRows Then
                While dredr1.Read
                    ' The code is read as a 64-bit integer and stored as text for updateitem.
                    sdgvcd = dredr1.GetInt64(0)
                End While

                ' Closing cn also ends the open reader before the shared connection is reused.
                cn.Close()
                updatebln = updateitem(sdgvcd)
            Else

                cn.Close()
                updatebln = insertitem()

            End If

            ' The form is reset only when the save reports success, so a failed save leaves the
            ' entries for correction.
            If updatebln = True Then
                Call newdata()
            End If
        Else
            MsgBox("Insert Name(Eng)", , MsgTitle)
        End If
    End Sub


End Class
End Namespace
