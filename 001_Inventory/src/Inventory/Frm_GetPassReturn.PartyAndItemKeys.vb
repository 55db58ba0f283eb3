' Key and click handlers that drive data entry on the gate-pass return form. Pressing Enter on the
' party name checks the party in MstLedger. Depending on the gate-pass type and direction combos,
' it then either fills the grid MSF from an issue or from pending inspection lines, or places the
' item-code or item-name editor on row 1. The item editors look up MstItm and fill the current
' row. The quantity editor then moves on to a new row and reopens the item editor. The handlers
' share the form-level cn, cmd, dr and sql, and MSF's current Row and Col decide which cells each
' step writes.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_GetPassReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only on Enter. The two combos pick one of five paths. Returnable+ISSUE and Non
    ''' Returnable+ISSUE load issue lines. Returnable+other and Non Returnable+DIRECT start manual
    ''' item entry. Any other Non Returnable direction loads inspection lines. A gate-pass text
    ''' matching neither value does nothing.
    ''' </summary>
    Private Sub gridtxtpartyname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtpartyname.TKeyPress
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            If cmbgatepass.Text = "Returnable" Then
                If cmbdirectic.Text.ToUpper() = "ISSUE" Then

                    ' Sums Issue per item for the one issue chosen by series and number in this
                    ' branch, counting only 'C' rows. MstGen rows of type UNIT supply the unit
                    ' name. The party name is not looked up on this path; the grid is filled
                    ' straight from the issue.
                    sql = "SELECT TrnSubIssueL.CdItem, MstItm.ItemNmE, MstGen.Name, SUM(TrnSubIssueL.Issue) AS Issue " & _
                       "FROM TrnSubIssueL INNER JOIN" & _
                       " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN" & _
                       " MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN" & _
                       " MstGen ON MstItm.PurchaseUnit = MstGen.MstID" & _
                       " WHERE MstGen.MstName = 'UNIT' AND TrnIssue.Series = @Series AND TrnIssue.CdIssueNo = @CdIssueNo AND TrnIssue.IsEditDel = 'C' AND  TrnIssue.Branchno = @Branchno" & _
                       " GROUP BY TrnSubIssueL.CdItem, MstItm.ItemNmE, MstGen.Name"

                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Series", Gridtxtissseries.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@CdIssueNo", Gridtxtissno.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
                    ' Close on an already closed connection is allowed, so Close-then-Open gives
                    ' an open connection whatever state earlier handlers left it in.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' Dropping to one row removes every data row, and growing back to two leaves
                    ' header row 0 plus one empty row for the loop to write into.
                    MSF.Rows = 1
                    MSF.Rows = 2
                    Do While dr.Read
                        ' Column 0 holds the grid row index as a serial number.
                        MSF.TextMatrix(MSF.Row, 0) = MSF.Row

                        ' And does not short-circuit, so both tests always run. Convert.ToString
                        ' turns a NULL into an empty string rather than failing. A cell is
                        ' skipped, keeping its old text, when the value is NULL or a single space.
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            ' The typed getter does no conversion, so CdItem must come back as
                            ' bigint or the reader throws.
                            MSF.TextMatrix(MSF.Row, 4) = dr.GetInt64(0)
                        End If

                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                            MSF.TextMatrix(MSF.Row, 6) = dr.GetString(1)
                        End If
                        If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                            MSF.TextMatrix(MSF.Row, 8) = dr.GetString(2)
                        End If

                        If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                            ' SUM must return a float column for GetDouble to succeed.
                            MSF.TextMatrix(MSF.Row, 10) = dr.GetDouble(3)
                        End If

                        ' Grow first, then step down, so a trailing empty row is always left. For
                        ' example, 3 items fill rows 1 to 3 and end with Rows = 5 and Row = 4.
                        MSF.Rows = MSF.Rows + 1
                        MSF.Row = MSF.Row + 1
                    Loop
                    cn.Close()
                    txtvehicleno.Focus()
                Else
                    ' A party is accepted here when its Deactive flag is not 'Y' or is NULL. The
                    ' other branches test approve='1' instead.
                    cmd = New SqlCommand("select LedNme from MstLedger where (Deactive<>'Y' or Deactive is Null ) And LedNme=@LedNme", cn)
                    cmd.Parameters.AddWithValue("@LedNme", gridtxtpartyname.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = False Then
                        MsgBox("Please Enter The Valid Party Name", MsgBoxStyle.OkOnly, MsgTitle)
                        gridtxtpartyname.Focus()
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()
                    ' Manual entry starts at row 1. Item-code mode puts the text in column 2, and
                    ' item-name mode in column 6.
                    If rbitemcode.Checked = True Then

                        MSF.Text = gridtxtitemcode.TextBox1.Text
                        MSF.Col = 2
                        MSF.Row = 1
                        If Panel2.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        SetGTextBox()
                    ElseIf rbitemname.Checked = True Then
                        MSF.Text = gridtxtitemname.TextBox1.Text
                        MSF.Col = 6
                        MSF.Row = 1
                        If Panel2.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        SetGTextBox1()
                    End If
                End If

            ElseIf cmbgatepass.Text = "Non Returnable" Then
                If cmbdirectic.Text.ToUpper() = "DIRECT" Then
                    ' The party must be approved. A failed check shows a message, keeps focus on
                    ' the party field and leaves the grid as it was.
                    cmd = New SqlCommand("select LedNme from MstLedger where approve='1' And LedNme=@LedNme", cn)
                    cmd.Parameters.AddWithValue("@LedNme", gridtxtpartyname.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = False Then
                        MsgBox("Please Enter The Valid Party Name", MsgBoxStyle.OkOnly, MsgTitle)
                        gridtxtpartyname.Focus()
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()
                    If rbitemcode.Checked = True Then

                        MSF.Text = gridtxtitemcode.TextBox1.Text
                        ' Item-code entry uses column 4 here, not the column 2 used in the
                        ' Returnable branch.
                        MSF.Col = 4
                        MSF.Row = 1
                        If Panel2.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        SetGTextBox()
                    ElseIf rbitemname.Checked = True Then
                        MSF.Text = gridtxtitemname.TextBox1.Text
                        MSF.Col = 6
                        MSF.Row = 1
                        If Panel2.Visible = False Then
                            g = 1
                        End If
                        v = 1
                        SetGTextBox1()
                    End If
                ElseIf cmbdirectic.Text.ToUpper() = "ISSUE" Then
                    cmd = New SqlCommand("select LedNme from MstLedger where approve='1' And LedNme=@LedNme", cn)
                    cmd.Parameters.AddWithValue("@LedNme", gridtxtpartyname.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader()
                    If dr.Read = False Then
                        MsgBox("Please Enter The Valid Party Name", MsgBoxStyle.OkOnly, MsgTitle)
                        gridtxtpartyname.Focus()
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()

                    ' The grid is cleared only after the party check passes, so an invalid party
                    ' leaves existing rows in place.
                    MSF.Rows = 1
                    MSF.Rows = 2

                    sql = "SELECT TrnSubIssueL.CdItem, MstItm.ItemNmE, MstGen.Name, SUM(TrnSubIssueL.Issue) AS Issue " & _
                       "FROM TrnSubIssueL INNER JOIN" & _
                       " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN" & _
                       " MstItm ON TrnSubIssueL.CdItem = MstItm.CdItem INNER JOIN" & _
                       " MstGen ON MstItm.PurchaseUnit = MstGen.MstID" & _
                       " WHERE MstGen.MstName = 'UNIT' AND TrnIssue.Series = @Series AND TrnIssue.CdIssueNo = @CdIssueNo AND TrnIssue.IsEditDel = 'C' AND  TrnIssue.Branchno = @Branchno" & _
                       " GROUP BY TrnSubIssueL.CdItem, MstItm.ItemNmE, MstGen.Name"

                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@Series", Gridtxtissseries.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@CdIssueNo", Gridtxtissno.TextBox1.Text)
                    cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    Do While dr.Read
                        MSF.TextMatrix(MSF.Row, 0) = MSF.Row

                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            MSF.TextMatrix(MSF.Row, 4) = dr.GetInt64(0)
                        End If

                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                            MSF.TextMatrix(MSF.Row, 6) = dr.GetString(1)
                        End If
                        If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                            MSF.TextMatrix(MSF.Row, 8) = dr.GetString(2)
                        End If

                        If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                            MSF.TextMatrix(MSF.Row, 10) = dr.GetDouble(3)
                        End If

                        MSF.Rows = MSF.Rows + 1
                        MSF.Row = MSF.Row + 1
                    Loop
                    cn.Close()

                    txtvehicleno.Focus()
                Else
                    ' Lists received material lines still short of approval, with quantity RecdQty
                    ' minus Approvedqty. The supplier ledger name comes through TrnMIN. The
                    ' inspection series and number are fixed in the query text rather than taken
                    ' from the form.
                    sql = "SELECT     MstLedger.LedNmE, MstItm.CdItem, MstItm.ItemNmE, MstGen.Name, TrnMINL.RecdQty - TrnMINL.Approvedqty AS Qty " & _
                            "FROM         MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN " & _
                            "TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo INNER JOIN MstGen ON TrnMINL.CdPurUnit = MstGen.MstID INNER JOIN " & _
                            "TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed " & _
                            "WHERE     (MstGen.MstName = 'UNIT') AND (TrnInspection.IsEditDel = 'C') AND (TrnMINL.RecdQty - TrnMINL.Approvedqty > 0) " & _
                            "AND (TrnInspection.ICSeries = 'IC') AND (TrnInspection.CdICNo = '2') AND (TrnMINL.IsEditDel = 'C') "

                    cmd = New SqlCommand(sql, cn)
                    cn.Close()
                    cn.Open()
                    ' The grid is not reset on this path, so rows are written from the current
                    ' MSF.Row onward.
                    dr = cmd.ExecuteReader

                    Do While dr.Read
                        MSF.TextMatrix(MSF.Row, 0) = MSF.Row

                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            ' In this branch column 2 carries the supplier name. Columns 4, 6, 8
                            ' and 10 follow the same layout as the issue queries.
                            MSF.TextMatrix(MSF.Row, 2) = dr.GetString(0)
                        End If

                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                            MSF.TextMatrix(MSF.Row, 4) = dr.GetInt64(1)
                        End If

                        If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                            MSF.TextMatrix(MSF.Row, 6) = dr.GetString(2)
                        End If

                        If Not Convert.ToString(dr.GetValue(3)) = " " And Not dr.IsDBNull(3) Then
                            MSF.TextMatrix(MSF.Row, 8) = dr.GetString(3)
                        End If

                        If Not Convert.ToString(dr.GetValue(4)) = " " And Not dr.IsDBNull(4) Then
                            MSF.TextMatrix(MSF.Row, 10) = dr.GetDouble(4)
                        End If

                        MSF.Rows = MSF.Rows + 1
                        MSF.Row = MSF.Row + 1
                    Loop
                    cn.Close()
                    txtvehicleno.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commits the item-code editor into the current cell. It checks for a repeat when on column 4,
    ''' looks up the item, fills the row and chooses the next editor from MSF.Col.
    ''' </summary>
    Private Sub gridtxtitemcode_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemcode.TKeyPress
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            MSF.Text = gridtxtitemcode.TextBox1.Text
            ' An empty entry ends item entry: the editor hides and focus moves to the vehicle
            ' number.
            If gridtxtitemcode.TextBox1.Text = "" Then
                gridtxtitemcode.Visible = False
                LBMessage.Text = "Enter The Vehicle No."
                txtvehicleno.Focus()
                Exit Sub
            End If
            ' Repeats are checked only when the editor sits on column 4, and only for the newest
            ' data row.
            If MSF.Col = 4 Then

                If lblmode.Text = "INSERT MODE" Then

                    Dim i, K1 As Integer
                    ' Rows minus 2 is the last row before the current trailing one. With Rows = 5,
                    ' K1 = 3, so editing row 4 is compared against rows 1 to 3, while editing row
                    ' 2 skips the check.
                    K1 = MSF.Rows - 2

                    If MSF.Row > K1 Then
                        i = 1

                        Dim UID, util As String

                        For i = 1 To K1
                            util = MSF.TextMatrix(i, 4)
                            ' Insert mode compares every earlier row, blank ones included.
                            If MSF.TextMatrix(MSF.Row, 4) = util Then
                                MsgBox("Item No. Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                                Exit Sub
                            End If

                        Next

                    End If
                ElseIf lblmode.Text = "EDIT MODE" Then
                    Dim i, H1 As Integer
                    Dim UID, util1 As String
                    i = 1
                    H1 = MSF.Rows - 2
                    If MSF.Row > H1 Then
                        UID = MSF.TextMatrix(MSF.Row, 4)
                        For i = 1 To H1
                            util1 = MSF.TextMatrix(i, 4)
                            ' Edit mode skips earlier rows whose column 4 is blank, so only filled
                            ' rows count as repeats.
                            If MSF.TextMatrix(i, 4) = "" Then
                            Else
                                If util1 = UID Then
                                    MsgBox("Item No. Can't Be Reapeted", MsgBoxStyle.OkOnly, MsgTitle)
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                End If
            End If


            ' The lookup key is the column 2 cell of the current row, whichever column the editor
            ' was on. Only active, approved items with DATA 'ITM' match.
            cmd = New SqlCommand("select ItemNmE,Unit,CdItem from MstItm where ChkActInact=0  and MstItm.Approve='1'  and ItemNo=@ItemNo AND DATA='ITM'", cn)
            cmd.Parameters.AddWithValue("@ItemNo", MSF.TextMatrix(MSF.Row, 2))
            cn.Open()
            dr = cmd.ExecuteReader
            ' Only the first matching row is used. Its name goes to column 4, its unit to column 6
            ' and its CdItem to column 1. A NULL or single-space value blanks the cell.
            If dr.Read() Then
                MSF.TextMatrix(MSF.Row, 0) = MSF.Row
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    MSF.TextMatrix(MSF.Row, 4) = dr.GetString(0)
                Else
                    MSF.TextMatrix(MSF.Row, 4) = ""
                End If
                If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                    MSF.TextMatrix(MSF.Row, 6) = dr.GetString(1)
                Else
                    MSF.TextMatrix(MSF.Row, 6) = ""
                End If
                If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                    MSF.TextMatrix(MSF.Row, 1) = dr.GetInt64(2)
                Else
                    MSF.TextMatrix(MSF.Row, 1) = ""
                End If
            Else
                ' An unknown code leaves the row as it was and keeps the editor where it is.
                MsgBox("Please Enter Valid Item Code", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                Exit Sub
            End If

            cn.Close()
            ' Coming from column 2, the cursor jumps to column 8. The dispatch below then falls to
            ' SetTextBox1. Column 4 goes to SetGTextBox1.
            If MSF.Col = 2 Then
                gridtxtitemcode.Visible = False
                MSF.Col = 8
            End If
            If MSF.Col = 2 Then
                SetGTextBox()
            ElseIf MSF.Col = 4 Then
                SetGTextBox1()
            Else
                SetTextBox1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Item-name counterpart of the code handler. It checks for a repeat in column 6 and looks up
    ''' the item by its name.
    ''' </summary>
    Private Sub gridtxtitemname_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemname.TKeyPress

        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            MSF.Text = gridtxtitemname.TextBox1.Text
            If gridtxtitemname.TextBox1.Text = "" Then
                gridtxtitemname.Visible = False
                LBMessage.Text = "Enter The Vehicle No."
                txtvehicleno.Focus()
                Exit Sub
            End If
            If MSF.Col = 6 Then
                If lblmode.Text = "INSERT MODE" Then

                    Dim i, K1 As Integer
                    K1 = MSF.Rows - 2

                    If MSF.Row > K1 Then
                        i = 1

                        Dim UID, util As String

                        For i = 1 To K1
                            util = MSF.TextMatrix(i, 6)
                            If MSF.TextMatrix(MSF.Row, 6) = util Then
                                MsgBox("Item Name Can't Be Repeated", MsgBoxStyle.OkOnly, MsgTitle)
                                Exit Sub
                            End If

                        Next

                    End If
                ElseIf lblmode.Text = "EDIT MODE" Then
                    Dim i, H1 As Integer
                    Dim UID, util1 As String
                    i = 1
                    H1 = MSF.Rows - 2
                    If MSF.Row > H1 Then
                        UID = MSF.TextMatrix(MSF.Row, 6)
                        For i = 1 To H1
                            util1 = MSF.TextMatrix(i, 6)
                            If MSF.TextMatrix(i, 6) = "" Then
                            Else
                                If util1 = UID Then
                                    MsgBox("Item Name Can't Be Repeated", MsgBoxStyle.OkOnly, MsgTitle)
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                End If
            End If


            ' This lookup filters only on ChkActInact and skips the Approve and DATA tests the
            ' code lookup applies. If several items share a name, the first returned row wins.
            cmd = New SqlCommand("select ItemNo,Unit,CdItem from MstItm where ChkActInact = 0 and ItemNmE=@ItemNmE", cn)
            cmd.Parameters.AddWithValue("@ItemNmE", MSF.TextMatrix(MSF.Row, 6))

            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read() Then
                MSF.TextMatrix(MSF.Row, 0) = MSF.Row
                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                    ' The item number goes to column 4, the unit to column 8 and CdItem to column
                    ' 1.
                    MSF.TextMatrix(MSF.Row, 4) = dr.GetString(0)
                Else
                    MSF.TextMatrix(MSF.Row, 4) = ""
                End If
                If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                    MSF.TextMatrix(MSF.Row, 8) = dr.GetString(1)
                Else
                    MSF.TextMatrix(MSF.Row, 8) = ""
                End If
                If Not Convert.ToString(dr.GetValue(2)) = " " And Not dr.IsDBNull(2) Then
                    MSF.TextMatrix(MSF.Row, 1) = dr.GetInt64(2)
                Else
                    MSF.TextMatrix(MSF.Row, 1) = ""
                End If
            Else
                ' An unknown name shows a message and leaves the row unchanged.
                MsgBox("Please Enter Valid Item Name", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If

            cn.Close()
            ' After a name, the cursor moves to column 10. SetTextBox1 is then the call made,
            ' since 10 matches neither test below.
            If MSF.Col = 6 Then
                gridtxtitemname.Visible = False
                MSF.Col = 10
            End If
            If MSF.Col = 4 Then
                SetGTextBox()
            ElseIf MSF.Col = 6 Then
                SetGTextBox1()
            Else
                SetTextBox1()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every keystroke is replaced by what onlynumber returns for it before the box sees it.
    ''' </summary>
    Private Sub MSFtextbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MSFtextbox.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), MSFtextbox))
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            MSF.Text = MSFtextbox.Text
            If MSF.Col = 10 Then
                ' Val reads the leading number, so "2.5" passes. An empty string, "0" or "abc"
                ' gives 0 and keeps the cursor on column 10.
                If Val(MSF.TextMatrix(MSF.Row, 10)) > 0 Then
                    MSFtextbox.Visible = False
                    ' A new row is added only when on the last row. Editing a middle row just
                    ' steps down one.
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                Else
                    MSF.Col = 10
                    Exit Sub
                End If
                ' The next row starts again with the item editor for the selected mode, cleared.
                ' Code mode uses column 4 and name mode column 6.
                If rbitemcode.Checked = True Then
                    MSF.Col = 4
                    gridtxtitemcode.TextBox1.Text = ""
                    SetGTextBox()
                Else
                    MSF.Col = 6
                    gridtxtitemname.TextBox1.Text = ""
                    SetGTextBox1()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves through vehicle number, purpose and remarks, updating the prompt each time and
    ''' ending on the save button.
    ''' </summary>
    Private Sub txtvehicleno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtvehicleno.KeyPress

        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            LBMessage.Text = "Enter The Purpose."
            txtpurpose.Focus()
        End If
    End Sub

    Private Sub txtpurpose_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpurpose.KeyPress
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            LBMessage.Text = "Enter The Remarks"
            txtremarks.Focus()
        End If
    End Sub

    Private Sub txtremarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremarks.KeyPress
        If Asc(e.KeyChar) = Windows.Forms.Keys.Enter Then
            LBMessage.Text = ""
            btnsave1.Focus()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the form for a new gate pass. Clearing runs before the number is generated and the
    ''' series are filled. The date is then taken from ServerDateTime.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clear()
        codegenerate()
        fillseries()
        gridtxtentno.Visible = False
        msktextbox.Text = Convert.ToString(ServerDateTime)
        cmbgatepass.Focus()
        ' Save and delete follow the user's add and delete rights.
        btnsave1.Enabled = IIf(URights.Add = UR.NotAllowed, False, True)
        gridtxtpartyname.Visible = True
        gridtxtpartyname.TextBox1.Visible = True
        gridtxtpartyname.TextBox1.Enabled = True
        gridtxtpartyname.Enabled = True
        gridtxtpartyname.BringToFront()
        gridtxtseries.Enabled = True
        txtgetpassno.Enabled = True
        msktextbox.Enabled = True
        DateTimePicker1.Enabled = True
        ' Users who are not admins cannot change the pass number or date. This overrides the
        ' enabling done just above.
        If ADminlog = False Then
            txtgetpassno.ReadOnly = True
            msktextbox.ReadOnly = True
            DateTimePicker1.Enabled = False
            gridtxtentno.Visible = False
        End If
        btnsave1.Enabled = IIf(URights.Add = UR.NotAllowed, False, True)
        btndelete1.Enabled = IIf(URights.Del = UR.NotAllowed, False, True)
    End Sub

End Class
End Namespace
