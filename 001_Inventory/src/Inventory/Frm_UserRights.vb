' Loads users and companies into two combo boxes, shows six YES/NO rights per menu entry for the
' chosen user and company in a grid, and writes them to the URights table. The combos carry their
' numeric keys as fixed-width suffixes, which MenData, MenItmE and the save handler read back with
' Right(). MenData chooses between default rows from FillMSF, where every row is state "A", and
' rows merged with stored rights from MenItmE, where found rows become state "E". The save handler
' updates "E" rows in place and deletes then re-inserts "A" rows. Each rights cell pairs its
' YES/NO text with a back color, and the grid and checked-list click handlers keep both in step.
Namespace Inventory
Public Class Frm_UserRights
    ''' <summary>
    ''' cmd and dr are shared by FillUserName, FillCompanyName and FillMSF. Each of those closes and
    ''' reopens cn before reading and closes it again afterwards, so the connection is shut between
    ''' fills.
    ''' </summary>
    Dim cmd As System.Data.SqlClient.SqlCommand
    Dim dr As System.Data.SqlClient.SqlDataReader
    ''' <summary>
    ''' Set to 1 at the end of Load and used unchanged in every URights filter and insert; until
    ''' then it holds the default 0.
    ''' </summary>
    Private YearId As Long

    Private Sub Frm_UserRights_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Columns 8 and 9 are hidden before any fill. Setting the company index to 0 raises
        ' SelectedIndexChanged, which calls MenData before the explicit call below. MenData
        ' queries only when the user text ends in a nonzero code.
        Call flx_Gr()
        Call ServerDate()
        Call FillUserName()
        Call FillCompanyName()
        If cmbcmpname.Items.Count > 0 Then
            cmbcmpname.SelectedIndex = 0
        End If
        Call MenData()
        YearId = 1
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MainMod.frmset(Me)
    End Sub


    Sub flx_Gr()
        ' Column 8 holds the menu Id and column 9 the row state: "A" rows are inserted on save and
        ' "E" rows are updated. Zero width hides both, but TextMatrix still reads and writes them.
        MSF.ColWidth(8) = 0
        MSF.ColWidth(9) = 0
    End Sub

    Sub FillUserName()
        ' Each item ends with the user code formatted to five digits, e.g. code 42 becomes
        ' "00042", which MenData and the save handler turn back into 42 with Val(Right(text, 5)).
        ' A code of 0 reads as no user selected.
        sql = "Select UserNm,cdUser from MstAddUser"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read
            cmbusername.Items.Add(ks002Lib.TxtL(dr.GetString(0), 80) & "- " & ks002Lib.TxtL(Format(dr.GetInt32(1), "00000"), 5))
        Loop
        cn.Close()
    End Sub

    ''' <summary>
    ''' Entries end with the company code formatted to three digits. For example, code 7 gives
    ''' "007". Elsewhere the company id is taken from Right(text, 3), the three-digit suffix.
    ''' </summary>
    Sub FillCompanyName()
        sql = "SELECT CmpNmE, CdCmp FROM MstCmp"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read
            cmbcmpname.Items.Add(ks002Lib.TxtL(dr.GetString(0), 80) & "- " & ks002Lib.TxtL(Format(dr.GetInt32(1), "000"), 3))
        Loop
        cn.Close()
    End Sub

    Sub FillMSF()
        Dim String1 As String
        ' Select * is read by position, so field 0 must be the numeric Id, field 1 the main menu
        ' name and field 2 the sub menu name. When Soft_Type is "ACC", a narrower filter drops
        ' several main menus and the listed Ids. Rows are ordered by Id here but by MenuMain in
        ' MenItmE, so the grid order differs between the two paths.
        sql = " Select * from MenuMSt Where MenuMain <> 'Accounts' Order By Id "
        If Soft_Type = "ACC" Then
            sql = " Select * from MenuMst "
            sql = sql & " Where MenuMain Not In ('Transaction','Production','Dispatch','Report') "
            sql = sql & " And Id Not In (105,109,110,111,113) "
            sql = sql & " Order By Id"
        End If
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        Do While dr.Read
            String1 = Str(MSF.Row) & dr.GetString(1)
            ' Column 0 combines the grid row number with the main menu name in braces, and column
            ' 1 holds the sub menu name.
            MSF.TextMatrix(MSF.Row, 0) = ks002Lib.TxtR(Space(3) & Str(MSF.Row), 3) & ".{" & dr.GetString(1) & "}"
            MSF.TextMatrix(MSF.Row, 1) = dr.GetString(2)
            ' Every right starts as "NO" with color (192,192,255), and the row is marked "A"
            ' because this user and company have no URights rows yet.
            MSF.TextMatrix(MSF.Row, 2) = "NO"
            MSF.TextMatrix(MSF.Row, 3) = "NO"
            MSF.TextMatrix(MSF.Row, 4) = "NO"
            MSF.TextMatrix(MSF.Row, 5) = "NO"
            MSF.TextMatrix(MSF.Row, 6) = "NO"
            MSF.TextMatrix(MSF.Row, 7) = "NO"
            MSF.TextMatrix(MSF.Row, 8) = dr.GetInt32(0)
            MSF.TextMatrix(MSF.Row, 9) = "A"
            MSF.Col = 2
            MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            MSF.Col = 3
            MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            MSF.Col = 4
            MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            MSF.Col = 5
            MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            MSF.Col = 6
            MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            MSF.Col = 7
            MSF.CellBackColor = Color.FromArgb(192, 192, 255)
            ' The grid grows one row ahead of the current row, so one blank row is left after the
            ' loop and removed below.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        Loop
        MSF.Rows = MSF.Rows - 1
        cn.Close()
        ' Selects item 6 of the checked list, the item whose click handling sets every right to
        ' NO, which matches the defaults just written.
        CheckedListBox1.SetSelected(6, True)
    End Sub

    Private Sub cmbusername_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbusername.GotFocus
        ' Both combos open their list on focus or click and close it when focus leaves.
        cmbusername.DroppedDown = True
    End Sub

    Private Sub cmbusername_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbusername.SelectedIndexChanged
        ' SendKeys "{HOME}" before and after the reload moves the caret to the start of the
        ' focused control.
        SendKeys.Send("{HOME}")
        ' A single space marks the credit-limit box as cleared. The save handler treats both ""
        ' and " " as no limit, and MenItmE refills the box only when it finds a stored row.
        txtappcreditlimit.Text = " "
        Call MenData()
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub cmbcmpname_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbcmpname.Click
        cmbcmpname.DroppedDown = True
    End Sub

    Private Sub cmbcmpname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbcmpname.GotFocus
        cmbcmpname.DroppedDown = True
    End Sub

    Private Sub cmbcmpname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbcmpname.KeyPress
        If e.KeyChar = Chr(13) Then
            CheckedListBox1.Focus()
        End If
    End Sub

    Private Sub cmbcmpname_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbcmpname.LostFocus
        cmbcmpname.DroppedDown = False
    End Sub

    Private Sub cmbcmpname_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbcmpname.SelectedIndexChanged
        SendKeys.Send("{HOME}")
        Call MenData()
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub MenData()
        Dim T1 As New ADODB.Recordset
        ' Setting Rows to 1 and then 2 drops all data rows and leaves one empty row after the
        ' header for the fill methods to write into.
        MSF.Rows = 1
        MSF.Rows = 2
        ' Runs only when the user entry ends in a nonzero code. One query checks whether any
        ' URights row exists for this year, branch, user and company. If one does, MenItmE merges
        ' the stored rights; otherwise FillMSF shows the defaults. An empty company text gives
        ' company id 0.
        If Val(Microsoft.VisualBasic.Right(cmbusername.Text, 5)) <> 0 Then
            sql = " Select * from URights " _
                & " Where YearId   = " & YearId & "" _
                & " And   BranchID = '" & branch & "' " _
                & " And   UserID   = " & Str(Val(Microsoft.VisualBasic.Right(cmbusername.Text, 5))) & " " _
                & " And   cmpID   = " & Str(Val(Microsoft.VisualBasic.Right(cmbcmpname.Text, 3))) & ""
            T1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If T1.RecordCount > 0 Then
                Call MenItmE()
            Else
                Call FillMSF()
            End If
            T1.Close()
        End If
    End Sub

    Private Sub MenItmE()
        Dim T1 As New ADODB.Recordset
        Dim T2 As New ADODB.Recordset
        MSF.Rows = 1
        MSF.Rows = 2
        ' Uses the same filters as FillMSF, but fields are read by name, so column order does not
        ' matter here; rows are ordered by MenuMain.
        sql = " Select * from MenuMSt Where MenuMain <> 'Accounts' Order By MenuMain "
        If Soft_Type = "ACC" Then
            sql = "Select * from MenuMst "
            sql = sql & " Where MenuMain Not In ('Transaction','Production','Dispatch','Report') "
            sql = sql & " And Id Not In (105,109,110,111,113) "
            sql = sql & " Order By MenuMain"
        End If
        T1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
        ' The grid stays hidden while rows are written and reappears after the loop, so it is not
        ' redrawn for each cell.
        MSF.Visible = False
        If Not T1.EOF Then
            T1.MoveFirst()
            MSF.Row = 1
            Do While Not T1.EOF
                MSF.TextMatrix(MSF.Row, 0) = ks002Lib.TxtR(Space(3) & Str(MSF.Row), 3) + ".{" + T1.Fields("MenuMain").Value + "}"
                MSF.TextMatrix(MSF.Row, 1) = T1.Fields("SubMenu").Value
                MSF.TextMatrix(MSF.Row, 8) = T1.Fields("ID").Value
                Debug.Print(T1.Fields("id").Value)
                ' Each row first gets the FillMSF defaults; every IIf below picks (192,192,255)
                ' because the text was just set to "NO".
                MSF.TextMatrix(MSF.Row, 2) = "NO"
                MSF.Col = 2
                MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 2) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                MSF.TextMatrix(MSF.Row, 3) = "NO"
                MSF.Col = 3
                MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 3) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                MSF.TextMatrix(MSF.Row, 4) = "NO"
                MSF.Col = 4
                MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 4) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                MSF.TextMatrix(MSF.Row, 5) = "NO"
                MSF.Col = 5
                MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 5) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                MSF.TextMatrix(MSF.Row, 6) = "NO"
                MSF.Col = 6
                MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 6) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                MSF.TextMatrix(MSF.Row, 7) = "NO"
                MSF.Col = 7
                MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 7) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                MSF.TextMatrix(MSF.Row, 9) = "A"
                ' Runs one URights lookup per menu row, keyed by year, branch, user, company and
                ' the Id in column 8. Rows with no stored record keep state "A" and are inserted
                ' on save; rows with one become "E".
                sql = " Select * from URights "
                sql = sql & " Where YearId   = " & YearId & ""
                sql = sql & " And   BranchID = '" & branch & "' "
                sql = sql & " And   UserID   = " & Str(Val(Microsoft.VisualBasic.Right(cmbusername.Text, 5))) & ""
                sql = sql & " And   cmpID   = " & Str(Val(Microsoft.VisualBasic.Right(cmbcmpname.Text, 3))) & ""
                sql = sql & " And  menuId  =" & MSF.TextMatrix(MSF.Row, 8)
                T2.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                If Not T2.EOF Then
                    ' URights holds a limit per row but the form has one box, so it ends up with
                    ' the value from the last menu row that has a record. A null value becomes a
                    ' single space.
                    txtappcreditlimit.Text = IIf(IsDBNull(T2.Fields("POAppLim").Value), " ", T2.Fields("POAppLim").Value)
                    ' Each stored flag compared with True gives "YES" or "NO", and the color
                    ' follows: (255,192,255) for YES, (192,192,255) for NO. Fshow maps to column
                    ' 2, uAdd to 3, uModify to 4, uDelete to 5, uView to 6 and uprinting to 7.
                    MSF.TextMatrix(MSF.Row, 2) = IIf(T2.Fields("Fshow").Value = True, "YES", "NO")
                    MSF.Col = 2
                    MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 2) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                    MSF.TextMatrix(MSF.Row, 3) = IIf(T2.Fields("uAdd").Value = True, "YES", "NO")
                    MSF.Col = 3
                    MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 3) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                    MSF.TextMatrix(MSF.Row, 4) = IIf(T2.Fields("uModify").Value = True, "YES", "NO")
                    MSF.Col = 4
                    MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 4) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                    MSF.TextMatrix(MSF.Row, 5) = IIf(T2.Fields("uDelete").Value = True, "YES", "NO")
                    MSF.Col = 5
                    MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 5) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                    MSF.TextMatrix(MSF.Row, 6) = IIf(T2.Fields("uView").Value = True, "YES", "NO")
                    MSF.Col = 6
                    MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 6) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                    MSF.TextMatrix(MSF.Row, 7) = IIf(T2.Fields("uprinting").Value = True, "YES", "NO")
                    MSF.Col = 7
                    MSF.CellBackColor = IIf(MSF.TextMatrix(MSF.Row, 7) = "NO", Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255))
                    MSF.TextMatrix(MSF.Row, 9) = "E"
                End If
                T2.Close()
                ' No Rows - 1 follows this loop, so one blank row stays at the bottom. Its empty
                ' Id reads as 0, and the save loop skips it.
                MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                T1.MoveNext()
            Loop
        End If
        T1.Close()
        MSF.Visible = True
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        Dim r_valid As Integer
        Dim T1 As New ADODB.Recordset
        ' Nothing is written unless the company text is non-empty and the user code is nonzero.
        If cmbcmpname.Text = "" Then
            MsgBox("Please Select Company Name", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgTitle)
            cmbcmpname.Focus()

        Else
            If Val(Microsoft.VisualBasic.Right(cmbusername.Text, 5)) = 0 Then
                MsgBox(" Please Given User Name !.....", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgTitle)
                cmbusername.Focus()
                Exit Sub
            End If
            If MsgBox("SAVE THIS DATA !....", MsgBoxStyle.YesNo) = vbYes Then
                For r_valid = 1 To MSF.Rows - 1
                    ' Rows whose Id is blank or 0, such as the trailing row left by MenItmE, are
                    ' skipped.
                    If Val(MSF.TextMatrix(r_valid, 8)) <> 0 Then
                        ' An "E" row already has a URights record, so it is opened by its full key
                        ' and edited in place. Each flag is written as the text "true" or "False",
                        ' chosen from the cell text.
                        If MSF.TextMatrix(r_valid, 9) = "E" Then
                            sql = " Select * from URights " _
                                & " Where YearId   = " & YearId & "" _
                                & " And   BranchID = '" & branch & "' " _
                                & " And   UserID   = " & Str(Val(Microsoft.VisualBasic.Right(cmbusername.Text, 5))) & "" _
                                & " And   CmpID   = " & Str(Val(Microsoft.VisualBasic.Right(cmbcmpname.Text, 3))) & "" _
                                & " And   menuid   = " & MSF.TextMatrix(r_valid, 8)
                            T1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                            T1.Fields("Fshow").Value = IIf(MSF.TextMatrix(r_valid, 2) = "YES", "true", "False")
                            T1.Fields("uAdd").Value = IIf(MSF.TextMatrix(r_valid, 3) = "YES", "true", "False")
                            T1.Fields("uModify").Value = IIf(MSF.TextMatrix(r_valid, 4) = "YES", "true", "False")
                            T1.Fields("uDelete").Value = IIf(MSF.TextMatrix(r_valid, 5) = "YES", "true", "False")
                            T1.Fields("uView").Value = IIf(MSF.TextMatrix(r_valid, 6) = "YES", "true", "False")
                            T1.Fields("uprinting").Value = IIf(MSF.TextMatrix(r_valid, 7) = "YES", "true", "False")
                            ' Empty or a single space means no limit was entered, so POAppLim
                            ' is not written.
                            If txtappcreditlimit.Text = "" Or txtappcreditlimit.Text = " " Then
                            Else
                                T1.Fields("POAppLim").Value = txtappcreditlimit.Text
                            End If
                            ' Edited rows get moduletype "1". The statement after the update sets
                            ' any null moduletype in the table to 0, which is how inserted rows,
                            ' which never set it, end up with 0.
                            T1.Fields("moduletype").Value = "1"
                            T1.Update()
                            T1.Close()
                            cn1.Execute("update URights set moduletype = 0 where moduletype is null")
                        ElseIf MSF.TextMatrix(r_valid, 9) = "A" Then
                            ' Any existing row for this user, menu, company, year and branch is
                            ' removed before the insert, so only one row remains.
                            cn1.Execute("delete From URights where USerID = " & Str(Val(Microsoft.VisualBasic.Right(cmbusername.Text, 5))) & " and MenuID =  " & MSF.TextMatrix(r_valid, 8) & " and YearId = " & YearId & " and BranchID = '" & branch & "' and CmpID = " & Str(Val(Microsoft.VisualBasic.Right(cmbcmpname.Text, 3))))
                            ' The condition 1=2 returns no rows; the recordset is opened only to
                            ' get an updatable set of the table's columns for AddNew.
                            sql = "Select * from URights Where 1=2"
                            T1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                            T1.AddNew()
                            ' For example, a row with Id 12 and cells YES, NO, NO, YES, NO, NO
                            ' inserts Fshow and uDelete as true and the other four as false.
                            ' USerID gets the five-character text such as "00042", and CmpID gets
                            ' the numeric company id.
                            T1.Fields("YearId").Value = YearId
                            T1.Fields("BranchID").Value = branch
                            T1.Fields("USerID").Value = Microsoft.VisualBasic.Right(cmbusername.Text, 5)
                            T1.Fields("MenuID").Value = MSF.TextMatrix(r_valid, 8)
                            T1.Fields("Fshow").Value = IIf(MSF.TextMatrix(r_valid, 2) = "YES", "true", "False")
                            T1.Fields("uAdd").Value = IIf(MSF.TextMatrix(r_valid, 3) = "YES", "true", "False")
                            T1.Fields("uModify").Value = IIf(MSF.TextMatrix(r_valid, 4) = "YES", "true", "False")
                            T1.Fields("uDelete").Value = IIf(MSF.TextMatrix(r_valid, 5) = "YES", "true", "False")
                            T1.Fields("uView").Value = IIf(MSF.TextMatrix(r_valid, 6) = "YES", "true", "False")
                            T1.Fields("uprinting").Value = IIf(MSF.TextMatrix(r_valid, 7) = "YES", "true", "False")
                            If txtappcreditlimit.Text = "" Or txtappcreditlimit.Text = " " Then
                            Else
                                T1.Fields("POAppLim").Value = txtappcreditlimit.Text
                            End If
                            T1.Fields("CmpID").Value = Val(Microsoft.VisualBasic.Right(cmbcmpname.Text, 3))
                            T1.Update()
                            T1.Close()
                            cn1.Execute("update URights set moduletype = 0 where moduletype is null")
                        End If
                        ' Runs after every non-blank grid row and removes every URights row whose
                        ' six flags are all 0, whatever its user, company, year or branch. A menu
                        ' saved with every right NO has no stored record afterwards and reloads as
                        ' an "A" row.
                        sql = " Delete  From URights " _
                            & " Where Fshow    = 0 " _
                            & " And   UAdd      = 0 " _
                            & " And   UModify   = 0 " _
                            & " And   UDelete   = 0 " _
                            & " And   UView     = 0 " _
                            & " And   Uprinting = 0 "
                        cn1.Execute(sql)
                    End If
                Next
                MsgBox("Data Saved Sucessful !!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgTitle)
                cmbusername.Focus()
                SendKeys.Send("{HOME}")
                ' The click handler reloads the grid through MenData, so rows just inserted now
                ' come back as "E".
                Call cmbusername_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    Private Sub cmbusername_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbusername.Click
        cmbusername.DroppedDown = True
        Call MenData()
    End Sub


    Private Sub CheckedListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.Click
        Dim R_valid As Integer
        ' First, every selected item from 0 to 6 has its check toggled; item 7 is never toggled
        ' here.
        If CheckedListBox1.GetSelected(0) = True Then
            If CheckedListBox1.GetItemChecked(0) = False Then
                CheckedListBox1.SetItemChecked(0, True)
            Else
                CheckedListBox1.SetItemChecked(0, False)
            End If
        End If
        If CheckedListBox1.GetSelected(1) = True Then
            If CheckedListBox1.GetItemChecked(1) = False Then
                CheckedListBox1.SetItemChecked(1, True)
            Else
                CheckedListBox1.SetItemChecked(1, False)
            End If
        End If
        If CheckedListBox1.GetSelected(2) = True Then
            If CheckedListBox1.GetItemChecked(2) = False Then
                CheckedListBox1.SetItemChecked(2, True)
            Else
                CheckedListBox1.SetItemChecked(2, False)
            End If
        End If
        If CheckedListBox1.GetSelected(3) = True Then
            If CheckedListBox1.GetItemChecked(3) = False Then
                CheckedListBox1.SetItemChecked(3, True)
            Else
                CheckedListBox1.SetItemChecked(3, False)
            End If
        End If
        If CheckedListBox1.GetSelected(4) = True Then
            If CheckedListBox1.GetItemChecked(4) = False Then
                CheckedListBox1.SetItemChecked(4, True)
            Else
                CheckedListBox1.SetItemChecked(4, False)
            End If
        End If
        If CheckedListBox1.GetSelected(5) = True Then
            If CheckedListBox1.GetItemChecked(5) = False Then
                CheckedListBox1.SetItemChecked(5, True)
            Else
                CheckedListBox1.SetItemChecked(5, False)
            End If
        End If
        If CheckedListBox1.GetSelected(6) = True Then
            If CheckedListBox1.GetItemChecked(6) = False Then
                CheckedListBox1.SetItemChecked(6, True)
            Else
                CheckedListBox1.SetItemChecked(6, False)
            End If
        End If
        ' Three outcomes follow. If item 6 is selected, the other items are deselected and every
        ' right in every row becomes NO. If none of items 0 to 5 is selected, item 7 is selected
        ' and every right becomes YES. Otherwise item k's check sets grid column k+2 in all rows;
        ' for example, checking items 0 and 4 sets columns 2 and 6 to YES and the rest to NO.
        If CheckedListBox1.GetSelected(6) = True Then
            CheckedListBox1.SetSelected(0, False)
            CheckedListBox1.SetSelected(1, False)
            CheckedListBox1.SetSelected(2, False)
            CheckedListBox1.SetSelected(3, False)
            CheckedListBox1.SetSelected(4, False)
            CheckedListBox1.SetSelected(5, False)
            CheckedListBox1.SetSelected(7, False)
            MSF.Visible = False
            ' MSF.Row and MSF.Col must be set before each cell because CellBackColor acts on the
            ' current cell.
            For R_valid = 1 To MSF.Rows - 1
                MSF.Row = R_valid
                For i = 2 To 7
                    MSF.TextMatrix(R_valid, i) = "NO"
                    MSF.Col = i
                    MSF.CellBackColor = Color.FromArgb(192, 192, 255)
                Next i
            Next R_valid
            MSF.Visible = True
        Else
            If CheckedListBox1.GetSelected(0) = False And _
             CheckedListBox1.GetSelected(1) = False And _
             CheckedListBox1.GetSelected(2) = False And _
             CheckedListBox1.GetSelected(3) = False And _
             CheckedListBox1.GetSelected(4) = False And _
             CheckedListBox1.GetSelected(5) = False Then
                CheckedListBox1.SetSelected(7, True)
                MSF.Visible = False
                For R_valid = 1 To MSF.Rows - 1
                    MSF.Row = R_valid
                    For i = 2 To 7
                        MSF.TextMatrix(R_valid, i) = "YES"
                        MSF.Col = i
                        MSF.CellBackColor = Color.FromArgb(255, 192, 255)
                    Next i
                Next R_valid
                MSF.Visible = True
            Else
                If CheckedListBox1.GetItemChecked(0) = True Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 2) = "YES"
                        MSF.Row = R_valid
                        MSF.Col = 2
                        MSF.CellBackColor = Color.FromArgb(255, 192, 255)
                    Next R_valid
                ElseIf CheckedListBox1.GetItemChecked(0) = False Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 2) = "NO"
                        MSF.Row = R_valid
                        MSF.Col = 2
                        MSF.CellBackColor = Color.FromArgb(192, 192, 255)
                    Next R_valid
                End If
                If CheckedListBox1.GetItemChecked(1) = True Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 3) = "YES"
                        MSF.Row = R_valid
                        MSF.Col = 3
                        MSF.CellBackColor = Color.FromArgb(255, 192, 255)
                    Next R_valid
                ElseIf CheckedListBox1.GetItemChecked(1) = False Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 3) = "NO"
                        MSF.Row = R_valid
                        MSF.Col = 3
                        MSF.CellBackColor = Color.FromArgb(192, 192, 255)
                    Next R_valid
                End If
                If CheckedListBox1.GetItemChecked(2) = True Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 4) = "YES"
                        MSF.Row = R_valid
                        MSF.Col = 4
                        MSF.CellBackColor = Color.FromArgb(255, 192, 255)
                    Next R_valid
                ElseIf CheckedListBox1.GetItemChecked(2) = False Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 4) = "NO"
                        MSF.Row = R_valid
                        MSF.Col = 4
                        MSF.CellBackColor = Color.FromArgb(192, 192, 255)
                    Next R_valid
                End If
                If CheckedListBox1.GetItemChecked(3) = True Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 5) = "YES"
                        MSF.Row = R_valid
                        MSF.Col = 5
                        MSF.CellBackColor = Color.FromArgb(255, 192, 255)
                    Next R_valid
                ElseIf CheckedListBox1.GetItemChecked(3) = False Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 5) = "NO"
                        MSF.Row = R_valid
                        MSF.Col = 5
                        MSF.CellBackColor = Color.FromArgb(192, 192, 255)
                    Next R_valid
                End If
                If CheckedListBox1.GetItemChecked(4) = True Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 6) = "YES"
                        MSF.Row = R_valid
                        MSF.Col = 6
                        MSF.CellBackColor = Color.FromArgb(255, 192, 255)
                    Next R_valid
                ElseIf CheckedListBox1.GetItemChecked(4) = False Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 6) = "NO"
                        MSF.Row = R_valid
                        MSF.Col = 6
                        MSF.CellBackColor = Color.FromArgb(192, 192, 255)
                    Next R_valid
                End If
                If CheckedListBox1.GetItemChecked(5) = True Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 7) = "YES"
                        MSF.Row = R_valid
                        MSF.Col = 7
                        MSF.CellBackColor = Color.FromArgb(255, 192, 255)
                    Next R_valid
                ElseIf CheckedListBox1.GetItemChecked(5) = False Then
                    For R_valid = 1 To MSF.Rows - 1
                        MSF.TextMatrix(R_valid, 7) = "NO"
                        MSF.Row = R_valid
                        MSF.Col = 7
                        MSF.CellBackColor = Color.FromArgb(192, 192, 255)
                    Next R_valid
                End If
            End If
        End If
    End Sub

    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        ' Clicks on the sub menu, Id and state columns are ignored. The toggle reads the back
        ' color, not the text, so any code that writes YES or NO must also set the matching color,
        ' or a click flips the cell the wrong way.
        If MSF.Col = 1 Or MSF.Col = 8 Or MSF.Col = 9 Then Exit Sub
        If MSF.CellBackColor = Color.FromArgb(255, 192, 255) Then
            MSF.Text = "NO"
            MSF.CellBackColor = Color.FromArgb(192, 192, 255)
        Else
            MSF.Text = "YES"
            MSF.CellBackColor = Color.FromArgb(255, 192, 255)
        End If
    End Sub

    Private Sub Frm_UserRights_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Painting of the form and its three panels is handed to MainMod.
        MainMod.FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        MainMod.GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        MainMod.GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        MainMod.GropboxRePaint(Panel3)
    End Sub

    Private Sub txtappcreditlimit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtappcreditlimit.KeyPress
        ' Enter moves focus along a fixed chain: user combo to credit-limit box, credit-limit box
        ' to company combo, and company combo to the checked list.
        If e.KeyChar = Chr(13) Then
            cmbcmpname.Focus()
        End If
    End Sub

    Private Sub txtappcreditlimit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtappcreditlimit.TextChanged

    End Sub

    Private Sub cmbusername_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbusername.LostFocus
        cmbusername.DroppedDown = False
    End Sub

    Private Sub cmbusername_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbusername.KeyPress
        If e.KeyChar = Chr(13) Then
            txtappcreditlimit.Focus()
        End If
    End Sub
End Class
End Namespace
