' Keeps the MstGen lookup table, where each row is a named entry of one master (DEPARTMENT, UNIT,
' LOCATION and others) with up to three detail values whose captions come from the Master table.
' On load, the masters returned by getmaster fill the combo box and get one tab page each.
' Switching tabs copies the tab text into the combo box, which sets up the detail fields and
' reloads the name list. Picking a name loads its row, and the user's rights plus checks for
' references from other tables decide whether Save and Delete can be used. Save runs insert(),
' which validates and then calls insertdata or updatedata; Delete runs the reference checks of
' ChkMstGen2 first. All methods share the single connection cn, closing and reopening it around
' each command, and the flag fl turns the live name search on and off.
Imports System.Data.SqlClient
Namespace Inventory
Public Class frm104_GeneralMaster
    ''' <summary>
    ''' Each method that runs SQL through cmd builds a new command into it before use, so only the
    ''' reference is shared and no command state carries over between calls.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim cmd1 As SqlCommand
    Dim cmd2 As SqlCommand

    ''' <summary>
    ''' While True, txtnameeng_TextChanged_1 runs its prefix search. lbname_SelectedIndexChanged
    ''' sets it False while it writes the loaded name into txtnameeng, and sets it back to True when
    ''' it finishes.
    ''' </summary>
    Dim fl As Boolean = True
    ''' <summary>
    ''' Filled once in Load by Get_Right; its Add, Edit and Del values (1 granted, 0 not) are read
    ''' again each time Save and Delete are re-enabled.
    ''' </summary>
    Dim URights As URR

    Public Sub New()
        InitializeComponent()
        ' frmset runs after InitializeComponent, so it receives the form with its designer
        ' controls already created.
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, e.g. it's
    ''' becomes it''s; Convert.ToString turns Nothing into an empty string, so an unselected item
    ''' gives ''.
    ''' </summary>
    Private Function SqlStr(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Sub frmGeneralMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        ' Centers the form in the Sheight by Swidth area: with Sheight 768 and a form height of
        ' 400, Top becomes 184.
        Me.Top = (Sheight - Me.Height) / 2
        Me.Left = (Swidth - Me.Width) / 2
        lbname.BackColor = lbox
        condb()
        ' Column 0 of each row from getmaster becomes a master name in the combo box, and the
        ' selected item is the MstName that later queries filter on.
        cmd = New SqlCommand("getmaster", cn)
        cmd.CommandType = CommandType.StoredProcedure
        cn.Close()
        cn.Open()
        Dim dr As SqlDataReader
        dr = cmd.ExecuteReader
        Do While dr.Read
            cbmaster.Items.Add(dr.GetString(0))
        Loop
        cn.Close()
        fl = True
        ' The procedure is read a second time to build one tab page per master, in the order the
        ' procedure returns them.
        condb()
        cmd = New SqlCommand("getmaster", cn)
        cmd.CommandType = CommandType.StoredProcedure
        cn.Open()
        Dim dr1 As SqlDataReader
        dr1 = cmd.ExecuteReader
        Dim masters As New List(Of String)
        Do While dr1.Read
            masters.Add(dr1.GetString(0))
        Loop
        cn.Close()
        ' Mono raises tc1.SelectedIndexChanged, which uses cn, when the first page is added, so the
        ' pages are added once the reader is done.
        For Each m As String In masters : tc1.TabPages.Add(m) : Next
        ' Both handlers are called directly once the tabs exist, so the first master's captions
        ' and name list show before the user does anything.
        cbmaster_SelectedIndexChanged_1(sender, e)
        tc1_SelectedIndexChanged(sender, e)
        panelvisible.Visible = False
        lblcheckname.Visible = False
        ''============ RIGHTS ==========
        Call Get_Right(UserCode, MDIParent1.GeneralToolStripMenuItem1.Tag, branch, 1, URights)
        ' Builds a rights string with one letter per granted right, in a fixed order: Add=1,
        ' Edit=0, Del=1 and the rest 0 gives "AD".
        Dim drcolor As String = ""
        If URights.Add = 1 Then drcolor &= "A"
        If URights.Edit = 1 Then drcolor &= "E"
        If URights.Del = 1 Then drcolor &= "D"
        If URights.Fshow = 1 Then drcolor &= "F"
        If URights.VEIW = 1 Then drcolor &= "V"
        If URights.Printing = 1 Then drcolor &= "P"
        LblRight.Text = drcolor
        btndelete1.Enabled = IIf((URights.Del = 0), False, True)

        ' Save stays usable if the user may either add or edit, because the same button leads to
        ' both insert and update through insert().
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

    End Sub
    'procedure for fill list
    Private Sub fill_list()
        ' Lists every name of the selected master; the master name goes through SqlStr because it
        ' is placed inside quotes in the query text.
        Dim s As String = "select Name from MstGen where MstName='" & SqlStr(cbmaster.SelectedItem) & "'"
        lbname.Items.Clear()
        ' fillreder is given the query text and the rows are then read from dr5; cn is closed
        ' afterwards because each later command reopens it itself.
        fillreder(s, "")
        If (dr5.HasRows = True) Then
            Do While dr5.Read
                lbname.Items.Add(dr5(0))
            Loop
        End If
        cn.Close()
    End Sub
    Public Function getid() As Integer
        cmd = New SqlCommand("select TOP 1 MstID as maxid from MstGen where MstName=@MstName and MstID/10000=@Branch order by MstID desc", cn)
        cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))
        cmd.Parameters.AddWithValue("@Branch", Convert.ToString(branch))
        Dim dr As SqlDataReader
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Dim s As String
        If dr.Read Then
            ' Highest existing id plus one, e.g. 30005 becomes 30006.
            s = Convert.ToString(dr.GetInt32(0) + 1)
        Else
            ' No id yet for this master in this branch, so 0001 is appended to the branch number,
            ' e.g. branch 3 gives 30001, which divides back to 3. Ids stay in the branch only
            ' while the last four digits stay below 10000.
            s = Convert.ToString(branch) & "0001"
        End If
        cn.Close()
        Return Convert.ToInt32(s)
    End Function

    ''' <summary>
    ''' Asks for confirmation, refuses a name already used in this master, then writes a new row
    ''' under an id from getid and logs it with action code C; answering No changes nothing.
    ''' </summary>
    Public Sub insertdata()

        If MsgBox("Are You Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            ' On a new entry lblcheckname is empty, so any existing row with this name in the
            ' master stops the insert.
            Dim count As Integer = chkname()
            If count > 0 Then
                MsgBox("Name Is Already Exists", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If
            Dim n As Integer
            n = getid()
            cmd = New SqlCommand("insert into MstGen(MstID,Name,MstName,Det1Eng,Det2Eng,Det3Eng) values(@MstID,@Name,@MstName,@Det1Eng,@Det2Eng,@Det3Eng)", cn)
            cmd.Parameters.AddWithValue("@MstID", Convert.ToString(n))
            cmd.Parameters.AddWithValue("@Name", txtnameeng.Text)
            cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))
            cmd.Parameters.AddWithValue("@Det1Eng", txtdet1eng.Text)
            cmd.Parameters.AddWithValue("@Det2Eng", txtdet2eng.Text)
            cmd.Parameters.AddWithValue("@Det3Eng", txtdet3eng.Text)

            cn.Close()
            cn.Open()
            Dim i As Integer
            i = cmd.ExecuteNonQuery
            ' The log goes over the separate ConCommit connection, opened only for InsertLog and
            ' closed again; it is written whether or not the insert reported affected rows.
            ConCommit.Close() : ConCommit.Open()
            InsertLog(cbmaster.SelectedItem, txtnameeng.Text, n, 0, "C")
            ConCommit.Close()

            If i > 0 Then
                MsgBox("Data Is Inserted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
            End If
            cn.Close()
        End If
    End Sub


    ''' <summary>
    ''' Updates the loaded row, matched by MstID and master, after the same confirmation and
    ''' duplicate-name check as insertdata; the log uses action code E and the id from txtmstid.
    ''' </summary>
    Public Sub updatedata()
        Dim n As Integer = txtmstid.Text
        If MsgBox("Are You Sure Want To Upadte", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            ' Keeping the loaded name passes, because chkname returns 0 when txtnameeng equals
            ' lblcheckname; renaming to a name another row already has is refused.
            Dim count As Integer = chkname()
            If count > 0 Then
                MsgBox("Name Is Already Exists", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If
            ' Only Name and the three English details change; MstID and MstName identify the row
            ' and are not rewritten here.
            cmd = New SqlCommand("update MstGen set Name=@Name,Det1Eng=@Det1Eng,Det2Eng=@Det2Eng,Det3Eng=@Det3Eng where MstID=@MstID and MstName=@MstName", cn)
            cmd.Parameters.AddWithValue("@Name", txtnameeng.Text)
            cmd.Parameters.AddWithValue("@Det1Eng", txtdet1eng.Text)
            cmd.Parameters.AddWithValue("@Det2Eng", txtdet2eng.Text)
            cmd.Parameters.AddWithValue("@Det3Eng", txtdet3eng.Text)
            cmd.Parameters.AddWithValue("@MstID", txtmstid.Text)
            cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))

            cn.Close()
            cn.Open()
            Dim i As Integer
            i = cmd.ExecuteNonQuery
            ConCommit.Close() : ConCommit.Open()
            InsertLog(cbmaster.SelectedItem, txtnameeng.Text, Val(txtmstid.Text), 0, "E")
            ConCommit.Close()

            If i > 0 Then
                MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
            End If
            cn.Close()


        End If

    End Sub
    ''' <summary>
    ''' Returns how many rows of the selected master already carry the name in txtnameeng. It
    ''' returns 0 without counting when that name equals the loaded name in lblcheckname, ignoring
    ''' case, e.g. loaded Box and typed BOX gives 0.
    ''' </summary>
    Public Function chkname() As Integer
        cmd = New SqlCommand("select count(MstID) from MstGen where Name=@Name and MstName=@MstName ", cn)
        cmd.Parameters.AddWithValue("@Name", txtnameeng.Text)
        cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))
        cn.Close()
        cn.Open()
        Dim count As Integer
        If txtnameeng.Text.ToUpper = lblcheckname.Text.ToUpper Then
            count = 0

        Else
            cn.Close()
            cmd = New SqlCommand("select count(MstID) from MstGen where Name=@Name and MstName=@MstName ", cn)
            cmd.Parameters.AddWithValue("@Name", txtnameeng.Text)
            cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))
            cn.Close()
            cn.Open()
            count = Convert.ToInt32(cmd.ExecuteScalar)

            cn.Close()
        End If

        cn.Close()
        Return count
    End Function
    ''' <summary>
    ''' Counts rows of the selected master whose Det2Eng equals txtdet2eng; insert() compares the
    ''' result with 0 for a new entry and with 1 for a loaded one.
    ''' </summary>
    Public Function chkdup1() As Integer
        cmd = New SqlCommand("select count(Det2Eng) from MstGen where MstName=@MstName and Det2Eng=@Det2Eng ", cn)
        cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))
        cmd.Parameters.AddWithValue("@Det2Eng", txtdet2eng.Text)
        cn.Close()
        cn.Open()
        Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar)
        cn.Close()
        Return count
    End Function


    ''' <summary>
    ''' Same count for Det3Eng, used by insert() when the master's Duplicate2 flag forbids repeats.
    ''' </summary>
    Public Function chkdup2() As Integer
        cmd = New SqlCommand("select count(Det3Eng) from MstGen where MstName=@MstName and Det3Eng=@Det3Eng ", cn)
        cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))
        cmd.Parameters.AddWithValue("@Det3Eng", txtdet3eng.Text)
        cn.Open()
        Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar)
        cn.Close()
        Return count
    End Function

    ''' <summary>
    ''' Selecting a tab makes its master current. Setting SelectedItem raises cbmaster's change
    ''' handler when the item differs; the form is then cleared and the list reloaded for that
    ''' master.
    ''' </summary>
    Private Sub tc1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tc1.SelectedIndexChanged
        cbmaster.SelectedItem = tc1.SelectedTab.Text
        newentry()
        fill_list()
    End Sub

    Private Sub cbmaster_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbmaster.SelectedIndexChanged
        ' Captions come from the Master row named by the selected tab's text: columns 0 to 2 label
        ' the three detail fields and column 3 is kept on txtdet2eng.Tag.
        cmd = New SqlCommand("select dnm1,dnm2,dnm3,Det2,Det1 from Master where Master=@Master", cn)
        cmd.Parameters.AddWithValue("@Master", tc1.SelectedTab.Text)

        cn.Close()
        cn.Open()
        Dim dr1 As SqlDataReader
        dr1 = cmd.ExecuteReader
        LbMStNm.Text = tc1.SelectedTab.Text
        Do While dr1.Read
            ' Convert.ToString turns DBNull into an empty string, so a null caption hides the
            ' field just as an empty one does; a non-empty caption shows the field and becomes its
            ' label.
            If (Convert.ToString(dr1.GetValue(0)) <> "") And Not (IsDBNull(dr1.GetValue(0))) Then
                lbdet1eng.Visible = True
                lbdet1guj.Visible = True

                txtdet1eng.Visible = True
                txtdet1guj.Visible = True
                lbdet1eng.Text = dr1.GetString(0)
                If dr1.GetString(0) = "rate" Or dr1.GetString(0) = "Rate" Then
                End If
            Else
                lbdet1eng.Visible = False
                txtdet1eng.Visible = False
            End If
            If (Convert.ToString(dr1.GetValue(1)) <> "") And Not (IsDBNull(dr1.GetValue(1))) Then
                lbdet2eng.Visible = True

                txtdet2eng.Visible = True

                lbdet2eng.Text = dr1.GetString(1)
                If dr1.GetString(1) = "rate" Or dr1.GetString(1) = "Rate" Then
                End If
            Else
                lbdet2eng.Visible = False
                txtdet2eng.Visible = False

            End If
            If (Convert.ToString(dr1.GetValue(2)) <> "") And Not (IsDBNull(dr1.GetValue(2))) Then
                lbdet3eng.Visible = True
                txtdet3eng.Visible = True
                lbdet3eng.Text = dr1.GetString(2)
                If dr1.GetString(2) = "rate" Or dr1.GetString(2) = "Rate" Then
                End If
            Else
                lbdet3eng.Visible = False
                txtdet3eng.Visible = False
            End If

            ' txtdet2eng_KeyPress reads this Tag value; when it is N, typed characters go through
            ' onlynumber.
            txtdet2eng.Tag = dr1.GetValue(3)
        Loop

        cn.Close()
        ' When this runs through tc1_SelectedIndexChanged, the list is filled again after newentry
        ' clears the fields.
        fill_list()
        txtnameeng.Focus()
    End Sub

    ''' <summary>
    ''' Loads the picked entry into the fields and keeps its name in lblcheckname for chkname, then
    ''' decides whether Save and Delete may be used.
    ''' </summary>
    Private Sub lbname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbname.SelectedIndexChanged

        fl = True
        If lbname.SelectedItem Is Nothing Then
            Exit Sub
        End If
        ' An empty list entry is ignored and the fields keep their contents.
        If (Trim(Len(lbname.SelectedItem.ToString))) > 0 Then
            lblcheckname.Text = lbname.SelectedItem
        Else
            Exit Sub
        End If

        ' The lookup is by name and master, and each row read overwrites the fields, so if two
        ' rows shared a name the last one read would show.
        cmd = New SqlCommand("select Name,NameGuj,Det1Eng,Det1Guj,Det2Eng,Det2Guj,Det3Eng,Det3Guj,MstID from MstGen where Name=@Name and MstName=@MstName", cn)
        cmd.Parameters.AddWithValue("@Name", Convert.ToString(lbname.SelectedItem))
        cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))

        cn.Close()
        cn.Open()
        Dim dr1 As SqlDataReader
        dr1 = cmd.ExecuteReader
        Do While dr1.Read
            ' Each column is copied only when it is neither DBNull nor a single space; otherwise
            ' its field is cleared.
            If (Convert.ToString(dr1.GetValue(0)) <> " ") And Not dr1.IsDBNull(0) Then
                ' fl goes False before the name is written, so the prefix search in
                ' txtnameeng_TextChanged_1 does not clear and refill the list the user is picking
                ' from.
                fl = False
                txtnameeng.Text = dr1.GetString(0)
            Else
                fl = True
                txtnameeng.Text = ""
            End If

            If (Convert.ToString(dr1.GetValue(2)) <> " ") And Not dr1.IsDBNull(2) Then
                txtdet1eng.Text = dr1.GetString(2)
            Else

                txtdet1eng.Text = ""
            End If

            If (Convert.ToString(dr1.GetValue(4)) <> " ") And Not dr1.IsDBNull(4) Then
                txtdet2eng.Text = dr1.GetString(4)
            Else

                txtdet2eng.Text = ""
            End If

            If (Convert.ToString(dr1.GetValue(6)) <> " ") And Not dr1.IsDBNull(6) Then
                txtdet3eng.Text = dr1.GetString(6)
            Else

                txtdet3eng.Text = ""
            End If
            If (Convert.ToString(dr1.GetValue(8)) <> " ") And Not dr1.IsDBNull(8) Then
                txtmstid.Text = dr1.GetInt32(8)
            Else

                txtmstid.Text = ""
            End If
        Loop
        cn.Close()

        ' Both buttons are first reset from the rights alone, and Delete is then narrowed per
        ' master below.
        btnsave1.Enabled = IIf((URights.Edit = 0), False, True)
        btndelete1.Enabled = IIf((URights.Del = 0), False, True)

        ' For each master that other tables refer to by id, Delete stays enabled only while
        ' CHECKDELETE finds no row holding this MstID. Each later check runs only if the previous
        ' one left Delete enabled, so the first referencing table found settles it.
        If LbMStNm.Text = "DEPARTMENT" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "TrnIndent", "CdDept")
            End If
            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstItm", "DeptCd")
            End If
            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstEmp", "depid")
            End If
        End If

        If LbMStNm.Text = "PRODUCT GROUP" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstItm", "ItPGrCd")
            End If

        End If

        If LbMStNm.Text = "LOCATION" Then
            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstItm", "LocNm")
            End If
            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "TrnMINL", "CdLocation")
            End If

        End If

        If LbMStNm.Text = "SALE TYPE" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstLedger", "SaleStaId")
            End If

        End If

        If LbMStNm.Text = "ITEM GROUP" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstItm", "ItGrCd")
            End If

        End If

        If LbMStNm.Text = "COMPANY NAME" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstItm", "ItSGrCd")
            End If

        End If

        If LbMStNm.Text = "UNIT" Then

            If btndelete1.Enabled = True Then
                ' UNIT uses CHECKDELETE1, which matches the Unit column against the name text
                ' rather than the id.
                btndelete1.Enabled = CHECKDELETE1(txtmstid.Text, "MstItm", "Unit")
            End If

        End If
        If LbMStNm.Text = "DESIGNATION" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstEmp", "desg1")
            End If

        End If
        If LbMStNm.Text = "COST HEAD" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "TrnIssueL", "CostHead")
            End If

        End If
        If LbMStNm.Text = "COMMODITY" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "TrnGRN", "CdComd")
            End If
            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "TrnMIN", "CdComd")
            End If

        End If
        If LbMStNm.Text = "REGCOLOUM" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "TrnGRN", "RegCol")
            End If

        End If
        If LbMStNm.Text = "CATEGORY" Then

            If btndelete1.Enabled = True Then
                btndelete1.Enabled = CHECKDELETE(txtmstid.Text, "MstEmp", "cateid")
            End If
        End If

        If LbMStNm.Text = "PAYMENTRECEIPT" Then
            ' Payment receipt entries are governed by their Status rather than by references;
            ' CheckStatus can turn both buttons on or off.
            CheckStatus(txtmstid.Text, "PAYMENTRECEIPT")
        End If
        fl = True

        ' Last pass, so neither button ends up enabled for a user without Edit or Del, whatever
        ' CheckStatus set.
        btnsave1.Enabled = btnsave1.Enabled And URights.Edit <> 0
        btndelete1.Enabled = btndelete1.Enabled And URights.Del <> 0

    End Sub

    ''' <summary>
    ''' Status "1" disables both Save and Delete. Any other value, a single space or DBNull enables
    ''' both.
    ''' </summary>
    Sub CheckStatus(ByVal MstID As Integer, ByVal MstName As String)
        sql = "Select Status from MstGen where MstID='" & MstID.ToString & "' and MstName='" & MstName & "'"
        cmd = New SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        dr.Read()
        If (Convert.ToString(dr.GetValue(0)) <> " ") And Not dr.IsDBNull(0) Then
            If dr.GetString(0) = "1" Then
                btnsave1.Enabled = False
                btndelete1.Enabled = False
            Else
                btnsave1.Enabled = True
                btndelete1.Enabled = True
            End If
        Else
            btnsave1.Enabled = True
            btndelete1.Enabled = True
        End If
        cn.Close()
    End Sub
    ''' <summary>
    ''' Returns True when no row of TBNAME has FEILDNM equal to the name in txtnameeng, and False as
    ''' soon as one row is found.
    ''' </summary>
    Public Function CHECKDELETE1(ByVal MSTID As Integer, ByVal TBNAME As String, ByVal FEILDNM As String) As Boolean
        Dim result As Boolean
        cmd = New SqlCommand("SELECT " & FEILDNM & " FROM  " & TBNAME & " WHERE " & FEILDNM & " =@Name", cn)
        cmd.Parameters.AddWithValue("@Name", txtnameeng.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            result = False
        Else
            result = True
        End If
        cn.Close()
        Return result
    End Function
    ''' <summary>
    ''' Returns True, meaning deletable, when no row of TBNAME has FEILDNM equal to MSTID, and False
    ''' when at least one does; only the first row is read.
    ''' </summary>
    Public Function CHECKDELETE(ByVal MSTID As Integer, ByVal TBNAME As String, ByVal FEILDNM As String) As Boolean
        Dim result As Boolean
        ' Str puts a leading space before a positive number, e.g. 30001 becomes " 30001", which
        ' SQL Server still reads as the number.
        cmd = New SqlCommand("SELECT " & FEILDNM & " FROM  " & TBNAME & " WHERE " & FEILDNM & " =" & Str(MSTID) & "", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            result = False
        Else
            result = True
        End If
        cn.Close()
        Return result
    End Function


    ''' <summary>
    ''' A focused text box takes the go_txt color and returns to lo_txt when focus leaves; the same
    ''' pair repeats for each box below.
    ''' </summary>
    Private Sub txtnameeng_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnameeng.GotFocus
        txtnameeng.BackColor = go_txt
    End Sub

    Private Sub txtnameeng_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnameeng.LostFocus
        txtnameeng.BackColor = lo_txt
    End Sub

    ''' <summary>
    ''' Live search: while fl is True, each change lists the names of this master that start with
    ''' the typed text, e.g. Bo lists Box and Bottle. A % or _ typed by the user acts as a LIKE
    ''' wildcard.
    ''' </summary>
    Private Sub txtnameeng_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnameeng.TextChanged
        If fl = True Then
            lbname.Items.Clear()
            cmd = New SqlCommand("select Name from MstGen where Name like @Name + '%' and MstName=@MstName", cn)
            cmd.Parameters.AddWithValue("@Name", txtnameeng.Text)
            cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))
            cn.Close()
            cn.Open()

            Dim dr1 As SqlDataReader
            dr1 = cmd.ExecuteReader
            Do While dr1.Read

                If (Convert.ToString(dr1.GetString(0)) <> " ") Or Not dr1.IsDBNull(0) Then
                    lbname.Items.Add(dr1.GetString(0))
                End If

            Loop
            cn.Close()
        End If
    End Sub

    Private Sub txtnameguj_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnameguj.GotFocus
        txtnameguj.BackColor = go_txt
    End Sub

    Private Sub txtnameguj_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnameguj.LostFocus
        txtnameguj.BackColor = lo_txt
    End Sub

    Private Sub txtdet1eng_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet1eng.GotFocus
        txtdet1eng.BackColor = go_txt
    End Sub

    Private Sub txtdet1eng_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet1eng.LostFocus
        txtdet1eng.BackColor = lo_txt
    End Sub

    Private Sub txtdet1guj_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet1guj.GotFocus
        txtdet1guj.BackColor = go_txt
    End Sub

    Private Sub txtdet1guj_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet1guj.LostFocus
        txtdet1guj.BackColor = lo_txt
    End Sub

    Private Sub txtdet2eng_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet2eng.GotFocus
        txtdet2eng.BackColor = go_txt
    End Sub

    Private Sub txtdet2eng_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet2eng.LostFocus
        txtdet2eng.BackColor = lo_txt
    End Sub

    Private Sub txtdet2guj_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet2guj.GotFocus
        txtdet2guj.BackColor = go_txt
    End Sub

    Private Sub txtdet2guj_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet2guj.LostFocus
        txtdet2guj.BackColor = lo_txt
    End Sub

    Private Sub txtdet3eng_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet3eng.GotFocus
        txtdet3eng.BackColor = go_txt
    End Sub

    Private Sub txtdet3eng_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet3eng.LostFocus
        txtdet3eng.BackColor = lo_txt
    End Sub

    Private Sub txtdet3guj_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet3guj.GotFocus
        txtdet3guj.BackColor = go_txt
    End Sub

    Private Sub txtdet3guj_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdet3guj.LostFocus
        txtdet3guj.BackColor = lo_txt
    End Sub

    ''' <summary>
    ''' This handler serves only the Guj name and detail boxes and passes each key code to key13.
    ''' </summary>
    Private Sub txtnameeng_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnameguj.KeyPress, txtdet1guj.KeyPress, txtdet2guj.KeyPress
        key13(Asc(e.KeyChar))
    End Sub
    ''' <summary>
    ''' Any key in the list resets Save and Delete to the bare rights, dropping the per-master
    ''' reference checks made on selection; Enter moves to the name box.
    ''' </summary>
    Private Sub lbname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbname.KeyPress
        btnsave1.Enabled = IIf((URights.Edit = 0), False, True)
        btndelete1.Enabled = IIf((URights.Del = 0), False, True)
        If Asc(e.KeyChar) = 13 Then
            txtnameeng.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Clearing txtmstid makes the next save an insert, and clearing lblcheckname makes chkname
    ''' treat any existing name as a duplicate; fl returns to True for the live search.
    ''' </summary>
    Sub newentry()
        txtnameeng.Text = ""
        txtdet1eng.Text = ""
        txtdet2eng.Text = ""
        txtdet3eng.Text = ""
        txtmstid.Text = ""
        lblcheckname.Text = ""
        txtnameeng.Focus()
        fl = True
    End Sub
    ''' <summary>
    ''' Validates and saves. It checks that a master and a name are given, applies the master's
    ''' Duplicate1 and Duplicate2 rules to Det2 and Det3, then calls updatedata for a loaded entry
    ''' and insertdata otherwise, resetting the form and list after either.
    ''' </summary>
    Sub insert()
        If cbmaster.SelectedItem = "Select" Then
            MsgBox("Select The Master", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        If txtnameeng.Text = "" Then

            MsgBox("Enter or Select Name", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        Dim e1 As Boolean
        Dim e2 As Boolean
        Dim count1 As Integer
        count1 = chkname()
        Dim d1 As String = ""
        Dim d2 As String = ""
        ' Duplicate1 and Duplicate2 come from the Master row of the selected master; with no such
        ' row both stay empty, which allows repeats.
        cmd = New SqlCommand("select Duplicate1,Duplicate2 from Master where Master=@Master", cn)
        cmd.Parameters.AddWithValue("@Master", Convert.ToString(cbmaster.SelectedItem))
        cn.Open()
        Dim dr1 As SqlDataReader
        dr1 = cmd.ExecuteReader
        Do While dr1.Read
            d1 = dr1.GetString(0)
            d2 = dr1.GetString(1)
        Loop
        cn.Close()

        If txtdet2eng.Text <> "" Then
            ' Duplicate1 "N" or "n" means Det2 values must not repeat within this master; any
            ' other value allows repeats. A new entry is blocked when any existing row has the
            ' same Det2; a loaded entry when another row besides its own one has it.
            If d1 = "n" Or d1 = "N" Then


                If chkdup1() > IIf(txtmstid.TextLength > 0, 1, 0) Then
                    MsgBox("Duplicate Detail", MsgBoxStyle.OkOnly, MsgTitle)
                    e1 = False
                Else
                    e1 = True
                End If
            Else
                e1 = True
            End If

        Else
            e1 = True
        End If
        If txtdet3eng.Text <> "" Then
            ' Same rule for Det3 using Duplicate2. A loaded entry whose own row is the only match
            ' counts 1, which is not above 1, so it saves; a second matching row gives 2 and is
            ' refused.
            If d2 = "n" Or d2 = "N" Then


                If chkdup2() > IIf(txtmstid.TextLength > 0, 1, 0) Then
                    MsgBox("Duplicate Detail", MsgBoxStyle.OkOnly, MsgTitle)
                    e2 = False
                Else
                    e2 = True
                End If
            Else
                e2 = True
            End If

        Else
            e2 = True
        End If
        If e1 = True And e2 = True Then
            ' A loaded entry, with txtmstid not empty, is looked up by id, name and master before
            ' the choice between update and insert.
            If txtmstid.TextLength > 0 Then
                cmd = New SqlCommand("select count(mstid) from MstGen where MstID=@MstID and Name=@Name and mstname=@MstName", cn)
                cmd.Parameters.AddWithValue("@MstID", txtmstid.Text)
                cmd.Parameters.AddWithValue("@Name", Convert.ToString(lbname.SelectedItem))
                cmd.Parameters.AddWithValue("@MstName", cbmaster.SelectedText)
                cn.Close()
                cn.Open()
                Dim dr2 As SqlDataReader
                dr2 = cmd.ExecuteReader
                If dr2.HasRows Then
                    cn.Close()
                    updatedata()
                    newentry()
                    fill_list()
                Else
                    cn.Close()
                    insertdata()
                    newentry()
                    fill_list()
                End If
            Else
                cn.Close()
                insertdata()
                newentry()
                fill_list()
            End If

        End If

    End Sub

    ''' <summary>
    ''' ChkMstGen sets this flag when it finds a reference; ChkMstGen2 stops on it, and delete()
    ''' reads it and sets it back to False.
    ''' </summary>
    Dim ChkMstGen1 As Boolean = False

    ''' <summary>
    ''' Looks for rows elsewhere that still use the name in txtnameeng. If any exist, it warns the
    ''' user and sets ChkMstGen1. The return value is always True and callers ignore it; the flag
    ''' carries the outcome.
    ''' </summary>
    Function ChkMstGen(ByVal Sbfld As String, ByVal SbTab As String, ByVal Msg1 As String)
        ' Default query: the MstGen id for this name and master, kept only if Sbfld in SbTab holds
        ' that id.
        Dim sb As String = "select mstid from mstgen where Name='" & SqlStr(txtnameeng.Text) & "' and MstName='" & SqlStr(cbmaster.SelectedItem) & "' " & _
        "and mstid in (select " & Sbfld & " from " & SbTab & " where " & Sbfld & "=mstid)"
        If Msg1 = "Unit" Then
            ' For Unit the other table stores the unit name, so the join is on Name rather than on
            ' the id.
            sb = "select mstid from mstgen where Name='" & SqlStr(txtnameeng.Text) & "' and MstName='" & SqlStr(cbmaster.SelectedItem) & "' " & _
                "and mstid in (SELECT MstGen.MstID FROM " & SbTab & " INNER JOIN MstGen ON " & SbTab & "." & Sbfld & _
                " = " & "MstGen.Name WHERE MstGen.MstID=mstid)"


        ElseIf Msg1 = "Modvat Type" Or Msg1 = "Issue Head" Or Msg1 = "GRN Head" Then
            ' These three masters are found by name in the other table, counting only rows whose
            ' iseditdel is C.
            sb = "SELECT distinct(" & Sbfld & ") FROM " & SbTab & " WHERE " & Sbfld & "= '" & SqlStr(txtnameeng.Text) & "' and iseditdel = 'C'"

        ElseIf Msg1 = "Item Category" Then
            sb = "SELECT distinct(" & Sbfld & ") FROM " & SbTab & " WHERE " & Sbfld & "= '" & SqlStr(txtnameeng.Text) & "'"
        End If

        fillreder(sb, "")
        If (dr5.HasRows) = True Then
            MsgBox("This " & Msg1 & " use in Another Data. You Can Not Delete That", MsgBoxStyle.Critical, devlop)
            ChkMstGen1 = True
        End If
        Return True

    End Function

    ''' <summary>
    ''' Picks, by the selected tab's text, the tables and columns that may refer to the current
    ''' entry and runs ChkMstGen on each. The loops end as soon as one check sets ChkMstGen1, so
    ''' later tables are not queried.
    ''' </summary>
    Sub ChkMstGen2()
        Dim masterName As String
        Dim intii As Integer
        Dim iii As Integer
        Dim SbfldT As String
        Dim SbTabT As String
        If tc1.SelectedTab.Text = "COST HEAD" Then
            masterName = "Cost Head"
            SbfldT = "costhead"
            SbTabT = "trnissuel"
            ChkMstGen(SbfldT, SbTabT, masterName)
        ElseIf tc1.SelectedTab.Text = "DEPARTMENT" Then
            masterName = "Department"

            intii = 2

            ' One table per pass: pass 1 checks mstitm.Deptcd and pass 2 checks TrnIssue.CdDept; a
            ' hit on pass 1 ends the loop before pass 2.
            For iii = 1 To intii
                If iii = 1 Then
                    SbfldT = "Deptcd"
                    SbTabT = "mstitm"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If iii = 2 Then
                    SbfldT = "CdDept"
                    SbTabT = "TrnIssue"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If ChkMstGen1 = True Then Exit Sub
            Next

        ElseIf tc1.SelectedTab.Text = "LOCATION" Then
            masterName = "Location"

            intii = 2

            For iii = 1 To intii
                If iii = 1 Then
                    SbfldT = "LocNm"
                    SbTabT = "MstItm"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If iii = 2 Then
                    SbfldT = "CdLocation"
                    SbTabT = "MstItm"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If ChkMstGen1 = True Then Exit Sub
            Next

        ElseIf tc1.SelectedTab.Text = "SALE TYPE" Then

            masterName = "Sale Type"
            SbfldT = "saltp"
            SbTabT = "mstledger"
            ChkMstGen(SbfldT, SbTabT, masterName)

        ElseIf tc1.SelectedTab.Text = "ITEM GROUP" Then

            masterName = "Item Group"

            intii = 2

            For iii = 1 To intii
                If iii = 1 Then
                    SbfldT = "ItGrCd"
                    SbTabT = "MstItm"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If iii = 2 Then
                    SbfldT = "CdGrp"
                    SbTabT = "MstLedger"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If ChkMstGen1 = True Then Exit Sub
            Next

        ElseIf tc1.SelectedTab.Text = "COMPANY NAME" Then
            masterName = "Compny Name"
            SbfldT = "PurchaseUnit"
            SbTabT = "MstItm"
            ChkMstGen(SbfldT, SbTabT, masterName)

        ElseIf tc1.SelectedTab.Text = "UNIT" Then
            masterName = "Unit"
            intii = 3

            ' UNIT is checked by unit name in three tables in turn, MstItm, trnissuel and
            ' dispatchitem, stopping at the first that uses it.
            For iii = 1 To intii
                If iii = 1 Then
                    SbfldT = "Unit"
                    SbTabT = "MstItm"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If iii = 2 Then
                    SbfldT = "Unit"
                    SbTabT = "trnissuel"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If iii = 3 Then
                    SbfldT = "Unit"
                    SbTabT = "dispatchitem"
                    ChkMstGen(SbfldT, SbTabT, masterName)
                End If
                If ChkMstGen1 = True Then Exit Sub
            Next


        ElseIf tc1.SelectedTab.Text = "ITEM CATEGORY" Then
            masterName = "Item Category"
            SbfldT = "ItCate"
            SbTabT = "MstItm"
            ChkMstGen(SbfldT, SbTabT, masterName)

        ElseIf tc1.SelectedTab.Text = "COMODITY" Then
            masterName = "Comodity"

        ElseIf tc1.SelectedTab.Text = "CATEGORY" Then
            masterName = "Category"
            SbfldT = "cateid"
            SbTabT = "mstemp"
            ChkMstGen(SbfldT, SbTabT, masterName)

        ElseIf tc1.SelectedTab.Text = "DESIGNATION" Then
            masterName = "Designation"
            SbfldT = "desg1"
            SbTabT = "mstemp"
            ChkMstGen(SbfldT, SbTabT, masterName)

        ElseIf tc1.SelectedTab.Text = "MODVATE TYPE" Then
            masterName = "Modvat Type"
            SbfldT = "ModvateType"
            SbTabT = "TrnGrn"
            ChkMstGen(SbfldT, SbTabT, masterName)

        ElseIf tc1.SelectedTab.Text = "ISSUE HEAD" Then
            masterName = "Issue Head"
            SbfldT = "IssueHead"
            SbTabT = "TrnIssue"
            ChkMstGen(SbfldT, SbTabT, masterName)

        ElseIf tc1.SelectedTab.Text = "GRN HEAD" Then
            masterName = "GRN Head"
            SbfldT = "GrnHead"
            SbTabT = "TrnGRN"
            ChkMstGen(SbfldT, SbTabT, masterName)

        ElseIf tc1.SelectedTab.Text = "REGCOLOUM" Then
            masterName = "REGCOLOUM"
            SbfldT = "regcol"
            SbTabT = "TrnGRN"
            ChkMstGen(SbfldT, SbTabT, masterName)
        End If
    End Sub

    ''' <summary>
    ''' A delete goes ahead only after ChkMstGen2 finds no reference. A found reference clears the
    ''' flag and returns without asking for confirmation.
    ''' </summary>
    Sub delete()

        Call ChkMstGen2()
        If ChkMstGen1 = True Then
            ChkMstGen1 = False
            Exit Sub
        End If

        If MsgBox("Are You Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
            If cbmaster.SelectedItem = "Select" Then
                MsgBox("Select Master")
                Exit Sub
            End If

            If txtnameeng.Text <> "" Then
                ' Rows are removed by name and master, so every row of this master with that name
                ' goes. The log uses action code d with the id from txtmstid, where Val gives 0
                ' for empty text.
                cmd = New SqlCommand("delete from MstGen where Name=@Name and MstName=@MstName", cn)
                cmd.Parameters.AddWithValue("@Name", txtnameeng.Text)
                cmd.Parameters.AddWithValue("@MstName", Convert.ToString(cbmaster.SelectedItem))

                cn.Close()
                cn.Open()
                Dim dr1 As SqlDataReader
                ' The delete runs through ExecuteReader, and the success message follows without
                ' looking at how many rows matched.
                dr1 = cmd.ExecuteReader
                cn.Close()
                ConCommit.Close() : ConCommit.Open()
                InsertLog(cbmaster.SelectedItem, txtnameeng.Text, Val(txtmstid.Text), 0, "d")
                ConCommit.Close()

                MsgBox("Data Is Deleted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                newentry()
                fill_list()
            Else
                MsgBox("Enter or Select Name", MsgBoxStyle.OkOnly, MsgTitle)
            End If
        End If
    End Sub

    Private Sub txtdet3guj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdet3guj.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub

    Private Sub frm104_GeneralMaster_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub txtnameeng_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnameeng.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to Det2 when it is shown and otherwise straight to Save, so hidden fields are
    ''' skipped.
    ''' </summary>
    Private Sub txtdet1eng_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdet1eng.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If txtdet2eng.Visible = False Then
                btnsave1.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub

    Private Sub txtdet2eng_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdet2eng.KeyPress
        ' When the Tag set from the Master row is N, each typed character is replaced by the code
        ' onlynumber returns.
        If NullStr(txtdet2eng.Tag) = "N" Then
            e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtdet2eng))
        End If
        If Asc(e.KeyChar) = 13 Then
            If txtdet3eng.Visible = False Then
                btnsave1.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If

        End If
    End Sub

    Private Sub txtdet3eng_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdet3eng.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnsave1.Focus()
        End If
    End Sub

    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click

        newentry()
        btnsave1.Enabled = IIf((URights.Add = 0), False, True)


    End Sub

    ''' <summary>
    ''' Recomputes Save from the Add right in insert mode and from the Edit right otherwise; a user
    ''' without that right gets a cleared form instead of a save.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf((URights.Add = 0), False, True)
        Else
            btnsave1.Enabled = IIf((URights.Edit = 0), False, True)
        End If

        If btnsave1.Enabled = False Then
            Call newentry()
            Exit Sub
        End If
        If btnsave1.Enabled = False Then

        Else
            Call insert()
        End If

    End Sub

    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click
        delete()
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub
End Class
End Namespace
