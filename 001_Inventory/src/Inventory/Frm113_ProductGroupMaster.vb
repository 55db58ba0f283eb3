' Maintains product group records in the MstGen table, which are rows with MstName 'PRODUCT
' GROUP', each holding a name, a unit in Det1Eng and a weight in Det2Eng under a branch-prefixed
' numeric MstID. The list box is filled from the table and refiltered as the name is typed.
' Picking an entry loads it and switches lblmode to EDIT MODE, while New returns the form to
' INSERT MODE. Saving runs insert(), which validates the fields and the unit, then calls
' insertdata or updatedata by that mode label and finally resets the form, reloads the list and
' fetches the next code. The rights read at load time gate the save and delete buttons on each
' save, selection and New.
Namespace Inventory
Public Class Frm113_ProductGroupMaster
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim ins, upd, del As Integer
    ''' <summary>
    ''' While False, txtnme_TextChanged skips refiltering the list; the list selection handler
    ''' clears it before writing the name so that loading a record does not replace the list.
    ''' </summary>
    Dim fl As Boolean = True
    ''' <summary>
    ''' Rights flags for this form, read after Get_Right and checked again on save, on selection and
    ''' on New.
    ''' </summary>
    Dim URights As URR
    Private Sub Frm113_ProductGroupMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        condb()
        ServerDate()
        CenterForm(Me)
        ' The list is filled and getid runs before the user acts, so the list is populated and
        ' txtcode already shows the next code.
        fill_list()
        getid()
        lblcheckname.Visible = False
        MinimizeBox = False
        MaximizeBox = False

        LBMessage.Text = "Enter The Name"

        gridtxtunit.fieldnm = "Name"
        gridtxtunit.TabNm = "MstGen"
        ' The unit picker is given the query that lists distinct unit names from the UNIT entries
        ' of MstGen.
        gridtxtunit.DbQuery = "Select Distinct Name from MstGen where MstName ='UNIT' order by name"

        Get_Right(UserCode, MDIParent1.ToolStripMenuItem8.Tag, branch, 1, URights)
        ' Builds a letter code of the granted rights for display; for example, granting Add, Edit
        ' and Printing gives "AEP".
        Dim C_String As String = ""
        If (URights.Add = 1) Then C_String = C_String & "A"
        If (URights.Edit = 1) Then C_String = C_String & "E"
        If (URights.Del = 1) Then C_String = C_String & "D"
        If (URights.Fshow = 1) Then C_String = C_String & "F"
        If (URights.VEIW = 1) Then C_String = C_String & "V"
        If (URights.Printing = 1) Then C_String = C_String & "P"
        LblRight.Text = C_String
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        ' Save stays enabled if either Add or Edit is granted, since the same button serves both
        ' modes.
        If URights.Edit = 0 And URights.Add = 0 Then btnsave1.Enabled = False Else btnsave1.Enabled = True

    End Sub


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Computes the next code for this branch: the highest existing MstID whose integer division by
    ''' 10000 equals the branch, plus one, or the branch followed by 0001 when there is none. For
    ''' branch 3, an existing top id of 30007 yields 30008; with no rows, the string "30001"
    ''' converts to 30001. The result is also written to txtcode.
    ''' </summary>
    Function getid() As Integer
        Dim maxid As Integer
        Dim mxco As String
        cmd = New SqlClient.SqlCommand("select TOP 1 MstID as maxid from MstGen where MstName='PRODUCT GROUP' and MstID/10000=@Branch order by MstID desc", cn)
        cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
        cn.Open()
        Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
        If dr.Read = False Then
            mxco = branch & "0001"
        Else
            mxco = dr.GetInt32(0) + 1
        End If
        cn.Close()
        maxid = mxco
        txtcode.Text = maxid
        Return maxid
    End Function

    ''' <summary>
    ''' Reloads every product group name into the list without any filter.
    ''' </summary>
    Private Sub fill_list()
        cmd = New SqlClient.SqlCommand("select Name from MstGen where MstName='PRODUCT GROUP'", cn)
        Dim dr As SqlClient.SqlDataReader
        lboxgrp.Items.Clear()
        cn.Open()
        dr = cmd.ExecuteReader()
        While dr.Read()
            lboxgrp.Items.Add(dr.GetString(0))
        End While
        cn.Close()
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' The mode label decides which right applies. For example, in EDIT MODE with Edit at 0 the
        ' button is disabled, the form is reset to INSERT MODE by newentry, and the save is
        ' abandoned.
        If lblmode.Text.ToUpper() = "INSERT MODE" Then btnsave1.Enabled = IIf(URights.Add = 0, False, True) Else btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        If btnsave1.Enabled = False Then newentry()
        If btnsave1.Enabled = False Then Exit Sub

        ' insert() validates the input and then chooses insert or update from the mode label.
        insert()

    End Sub

    ''' <summary>
    ''' Asks for confirmation, refuses a name that chkname reports as taken, then calls getid
    ''' immediately before inserting so the code reflects the current highest id. Declining the
    ''' prompt leaves the table unchanged.
    ''' </summary>
    Sub insertdata()
        If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            Dim sta As Integer
            Dim insert As Integer
            sta = chkname()
            If sta > 0 Then
                MsgBox("Name Is Already Exists", , MsgTitle)
                Exit Sub
            End If
            Dim mid As Integer
            mid = getid()
            cmd = New SqlClient.SqlCommand("insert into MstGen(MstID,Name,MstName,Det1Eng,Det2Eng) values(@MstID,@Name,'PRODUCT GROUP',@Unit,@Weight)", cn)
            cmd.Parameters.AddWithValue("@MstID", Convert.ToString(mid))
            cmd.Parameters.AddWithValue("@Name", txtnme.Text)
            cmd.Parameters.AddWithValue("@Unit", gridtxtunit.TextBox1.Text)
            cmd.Parameters.AddWithValue("@Weight", txtweigt.Text)
            cn.Open()
            Try
                insert = cmd.ExecuteNonQuery
                If insert > 0 Then
                    MsgBox("Data Is Inserted Sucessfully", , MsgTitle)
                End If
            Finally
                ' Finally closes the connection even when the insert throws.
                cn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Updates the row whose MstID is in txtcode, which the list selection filled. The name check
    ''' lets the record keep its own name.
    ''' </summary>
    Sub updatedata()
        Dim id As Integer
        id = txtcode.Text
        If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            Dim sta As Integer
            Dim update As Integer
            sta = chkname()
            If sta > 0 Then
                MsgBox("Name Is Already Exists", , MsgTitle)
                Exit Sub
            End If
            cmd = New SqlClient.SqlCommand("update MstGen set Name=@Name,Det1Eng=@Unit,Det2Eng=@Weight where MstID=@MstID and MstName='PRODUCT GROUP'", cn)
            cmd.Parameters.AddWithValue("@Name", txtnme.Text)
            cmd.Parameters.AddWithValue("@Unit", gridtxtunit.TextBox1.Text)
            cmd.Parameters.AddWithValue("@Weight", txtweigt.Text)
            cmd.Parameters.AddWithValue("@MstID", txtcode.Text)
            cn.Open()
            update = cmd.ExecuteNonQuery
            If update > 0 Then
                MsgBox("Data Is Updated Sucessfully", , MsgTitle)
            End If
            cn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns how many product group rows already use the typed name. In EDIT MODE, a name equal,
    ''' ignoring case, to the originally selected one held in lblcheckname returns 0, so a record
    ''' does not clash with itself. For example, editing "Paint" and saving it as "PAINT" gives 0,
    ''' while renaming it to an existing "Glue" gives the count of rows named Glue.
    ''' </summary>
    Function chkname() As Integer
        cmd = New SqlClient.SqlCommand("select count(MstID) from MstGen where Name=@Name and MstName='PRODUCT GROUP'", cn)
        cmd.Parameters.AddWithValue("@Name", txtnme.Text)

        cn.Close()
        cn.Open()
        If lblmode.Text = "EDIT MODE" And txtnme.Text.ToUpper = lblcheckname.Text.ToUpper Then
            chkname = 0
        Else
            cn.Close()
            cmd = New SqlClient.SqlCommand("select count(MstID) from MstGen where Name=@Name and MstName='PRODUCT GROUP'", cn)
            cmd.Parameters.AddWithValue("@Name", txtnme.Text)

            cn.Close()
            cn.Open()
            chkname = CInt(cmd.ExecuteScalar())
            cn.Close()
        End If
        cn.Close()

    End Function

    ''' <summary>
    ''' Validates name, unit and weight in that order, stopping at the first empty one with a
    ''' message and focus on that box, then requires the unit to match an existing UNIT entry in
    ''' MstGen. After insertdata or updatedata returns, the form is reset, the list reloaded and the
    ''' next code fetched, whether or not the user confirmed the prompt.
    ''' </summary>
    Sub insert()
        If txtnme.Text = "" Then
            MsgBox("Enter The Product Group Name", , MsgTitle)
            txtnme.Focus()
        ElseIf gridtxtunit.TextBox1.Text = "" Then
            MsgBox("Please Select The Unit", , MsgTitle)
            gridtxtunit.TextBox1.Focus()
        ElseIf txtweigt.Text = "" Then
            MsgBox("Please Enter The Weight", , MsgTitle)
            txtweigt.Focus()
        Else
            cmd = New SqlClient.SqlCommand("Select Name from MstGen where Name=@Unit and MstName='UNIT'", cn)
            cmd.Parameters.AddWithValue("@Unit", gridtxtunit.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Select Valid Unit", , MsgTitle)
                gridtxtunit.TextBox1.Text = ""
                gridtxtunit.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If

            cn.Close()
            Dim chk As Integer
            chk = chkname()

            ' The mode label, set by New or by selecting a list entry, decides between inserting
            ' and updating.
            If lblmode.Text = "INSERT MODE" Then

                cn.Close()
                insertdata()


                newentry()
                fill_list()
                getid()

            Else
                cn.Close()
                updatedata()
                newentry()
                fill_list()
                getid()
            End If
        End If
    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click

        delete()
    End Sub
    ''' <summary>
    ''' Works only in EDIT MODE and removes every product group row with the shown name, then resets
    ''' the form and reloads the list.
    ''' </summary>
    Sub delete()
        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                If txtnme.Text <> "" Then
                    cmd = New SqlClient.SqlCommand("delete from MstGen where Name=@Name and MstName='PRODUCT GROUP'", cn)
                    cmd.Parameters.AddWithValue("@Name", txtnme.Text)
                    cn.Open()
                    cmd.ExecuteReader()
                    cn.Close()
                    MsgBox("Data Is Deleted Sucessfully", , MsgTitle)
                    newentry()
                    fill_list()
                Else
                    MsgBox("Enter The Name", , MsgTitle)
                End If
            End If
        End If
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        newentry()
        getid()
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    ''' <summary>
    ''' Clears the inputs and returns the form to INSERT MODE. It does not touch txtcode, so callers
    ''' that need a fresh code run getid afterwards.
    ''' </summary>
    Sub newentry()
        txtnme.Text = ""
        gridtxtunit.TextBox1.Text = ""
        gridtxtunit.gridvis()
        txtweigt.Text = ""
        txtnme.Focus()
        btndelete1.Enabled = True
        lblmode.Text = "INSERT MODE"
        LBMessage.Text = "Enter The Name"
    End Sub

    ''' <summary>
    ''' Counts product group rows whose Det2Eng equals the text in the unit box.
    ''' </summary>
    Function chkdup1() As Integer
        cmd = New SqlClient.SqlCommand("select count(Det2Eng) from MstGen where MstName='PRODUCT GROUP' and Det2Eng=@Unit ", cn)
        cmd.Parameters.AddWithValue("@Unit", gridtxtunit.TextBox1.Text)
        cn.Open()
        chkdup1 = CInt(cmd.ExecuteScalar())
        cn.Close()
    End Function

    ''' <summary>
    ''' Counts product group rows whose Det3Eng equals the weight text.
    ''' </summary>
    Function chkdup2() As Integer
        cmd = New SqlClient.SqlCommand("select count(Det3Eng) from MstGen where MstName='PRODUCT GROUP' and Det3Eng=@Weight ", cn)
        cmd.Parameters.AddWithValue("@Weight", txtweigt.Text)
        cn.Open()
        chkdup2 = CInt(cmd.ExecuteScalar())
        cn.Close()
    End Function

    ''' <summary>
    ''' Loads the chosen group into the inputs and switches to EDIT MODE, keeping the selected name
    ''' in lblcheckname for chkname. It reads column 0 (Name), 2 (Det1Eng, unit), 4 (Det2Eng,
    ''' weight) and 8 (MstID), and a NULL or single-space value clears the matching box.
    ''' </summary>
    Private Sub lboxgrp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboxgrp.SelectedIndexChanged
        fl = True
        btndelete1.Enabled = True
        lblcheckname.Text = lboxgrp.SelectedItem
        lblmode.Text = "EDIT MODE"
        cmd = New SqlClient.SqlCommand("select Name,NameGuj,Det1Eng,Det1Guj,Det2Eng,Det2Guj,Det3Eng,Det3Guj,MstID from MstGen where Name=@Name and MstName='PRODUCT GROUP'", cn)
        cmd.Parameters.AddWithValue("@Name", Convert.ToString(lboxgrp.SelectedItem))
        cn.Open()
        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader()
        While dr.Read()
            If (Convert.ToString(dr.GetValue(0)) <> " ") And (Not dr.IsDBNull(0)) Then
                ' Clearing fl before the name is assigned stops TextChanged from refiltering and
                ' clearing the list while the record loads.
                fl = False
                txtnme.Text = dr.GetString(0)
            Else
                fl = True
                txtnme.Text = ""
            End If
            If (Convert.ToString(dr.GetValue(2)) <> " ") And (Not dr.IsDBNull(2)) Then
                gridtxtunit.TextBox1.Text = dr.GetString(2)
                gridtxtunit.gridvis()
            Else
                gridtxtunit.TextBox1.Text = ""
                gridtxtunit.gridvis()
            End If
            If (Convert.ToString(dr.GetValue(4)) <> " ") And (Not dr.IsDBNull(4)) Then
                txtweigt.Text = dr.GetString(4)
            Else
                txtweigt.Text = ""
            End If

            If (Convert.ToString(dr.GetValue(8)) <> " ") And (Not dr.IsDBNull(8)) Then
                TXTCODE.Text = dr.GetInt32(8)
            Else
                TXTCODE.Text = ""
            End If

        End While
        cn.Close()
        ' Delete stays enabled only when no MstItm row holds this code in ItPGrCd, and even then
        ' only with the Del right.
        If btndelete1.Enabled = True Then btndelete1.Enabled = CHECKDELETE(CInt(txtcode.Text), "MstItm", "ItPGrCd")
        fl = True
        btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        If URights.Del = 0 Then btndelete1.Enabled = False
    End Sub
    ''' <summary>
    ''' Returns True when no row of the named table has the given id in the named column, meaning
    ''' the id is not referenced. The table and column names are joined into the SQL text. Str gives
    ''' a leading space for non-negative numbers, for example " 30008", which SQL ignores.
    ''' </summary>
    Public Function CHECKDELETE(ByVal MSTID As Integer, ByVal TBNAME As String, ByVal FEILDNM As String) As Boolean
        cmd = New SqlClient.SqlCommand("SELECT " & FEILDNM & " FROM  " & TBNAME & " WHERE " & FEILDNM & " =" & Str(MSTID) & "", cn)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            CHECKDELETE = False
        Else
            CHECKDELETE = True
        End If
        cn.Close()

    End Function

    ''' <summary>
    ''' Enter moves input on to the unit box, following the form's name, unit, weight order.
    ''' </summary>
    Private Sub txtnme_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnme.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = "Select The Unit"
            gridtxtunit.TextBox1.Focus()
        End If
    End Sub

    Private Sub txtweigt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtweigt.KeyPress
        ' Each key is passed through onlynumber together with the box, and the returned code
        ' replaces the typed character.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtweigt))
        If Asc(e.KeyChar) = 13 Then
            LBMessage.Text = ""
            btnsave1.Focus()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refilters the list to names starting with the typed text; for example, "Pa" lists every
    ''' product group whose name begins with Pa. This is skipped while fl is False.
    ''' </summary>
    Private Sub txtnme_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnme.TextChanged
        If fl = True Then
            Dim dr1 As SqlClient.SqlDataReader
            lboxgrp.Items.Clear()
            cmd = New SqlClient.SqlCommand("select Name from MstGen where Name like @Name + '%' and MstName='PRODUCT GROUP'", cn)
            cmd.Parameters.AddWithValue("@Name", txtnme.Text)
            cn.Open()
            dr1 = cmd.ExecuteReader
            While dr1.Read()
                If (Convert.ToString(dr1.GetString(0)) <> " ") Or (Not dr1.IsDBNull(0)) Then
                    lboxgrp.Items.Add(dr1.GetString(0))
                End If
            End While
            cn.Close()
        End If
    End Sub

    ''' <summary>
    ''' On Enter, accepts the typed unit only if a UNIT entry with that exact name exists and then
    ''' moves on to weight; otherwise it clears the box. insert() repeats this check because a save
    ''' can happen without pressing Enter here.
    ''' </summary>
    Private Sub gridtxtunit_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtunit.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            cmd = New SqlClient.SqlCommand("Select Name from MstGen where Name=@Unit and MstName='UNIT'", cn)
            cmd.Parameters.AddWithValue("@Unit", gridtxtunit.TextBox1.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Select Valid Unit", , MsgTitle)
                gridtxtunit.TextBox1.Text = ""
                gridtxtunit.TextBox1.Focus()
                cn.Close()
                Exit Sub
            End If
            LBMessage.Text = "Please Enter The Weight"
            txtweigt.Focus()
            cn.Close()
        End If
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub
End Class
End Namespace
