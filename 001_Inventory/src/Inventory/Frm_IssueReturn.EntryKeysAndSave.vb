' Runs the keyboard-driven entry and save of an issue return. Pressing Enter moves focus from the
' slip number to the return date and on to the issue number. From the return-quantity grid it
' moves on to returned-by, then returned-to, then remarks, and finally the save button, while
' LBMessage prompts each step. Quantities are typed into the floating box txtmsf1 over grid column
' 12, and the click and Enter handlers set the shared fields v and g before SetTextBox1 runs. The
' handlers share the connection cn, command cmd and reader dr, and each one closes cn before it
' opens it again. Saving repeats the field checks against the database before insertproc is
' called.
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_IssueReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the quantity editor for a clicked grid cell. In edit mode the grid ignores clicks.
    ''' </summary>
    Private Sub MSF1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF1.ClickEvent
        If lblmode.Text = "EDIT MODE" Then Exit Sub
        ' Only rows up to Rows - 2 can be edited. With Rows = 6, rows 1 to 4 open the editor and
        ' row 5 hides it.
        If MSF1.Row <= MSF1.Rows - 2 Then
            txtmsf1.Visible = True
            txtmsf1.Enabled = True
        Else
            txtmsf1.Visible = False
            txtmsf1.Enabled = False
            Exit Sub
        End If
        ' Finds the current row and sets v to the row after it, or to the row itself when column
        ' 12 is selected. For example, row 3 in column 12 gives v = 3 and g = 1, and row 3 in
        ' column 5 gives v = 4. If Row is 0, no pass matches and v and g keep their old values.
        For a = 1 To MSF1.Rows
            If MSF1.Row = a Then
                v = a + 1
                g = 1
                If MSF1.Col = 12 Then
                    v = a
                    g = 1
                End If
            End If
        Next
        ' Only the return-quantity column, 12, gets the editor; any other column hides it.
        If MSF1.Col = 12 Then SetTextBox1() Else Me.txtmsf1.Visible = False
    End Sub

    ''' <summary>
    ''' Does the same as a click, but runs when Enter (key code 13) is pressed on the grid.
    ''' </summary>
    Private Sub MSF1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF1.KeyPressEvent
        If lblmode.Text = "EDIT MODE" Then Exit Sub
        If e.keyAscii = 13 Then
            If MSF1.Row <= MSF1.Rows - 2 Then
                txtmsf1.Visible = True
                txtmsf1.Enabled = True
            Else
                txtmsf1.Visible = False
                txtmsf1.Enabled = False
                Exit Sub
            End If
            For a = 1 To MSF1.Rows
                If MSF1.Row = a Then
                    v = a + 1
                    g = 1
                    If MSF1.Col = 12 Then
                        v = a
                        g = 1
                    End If
                End If
            Next
            If MSF1.Col = 12 Then SetTextBox1() Else Me.txtmsf1.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' On Enter, checks the return date and then prepares the issue-number lookup for that date.
    ''' </summary>
    Private Sub mktissuedt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mktissuedt.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Clears the issue number on every Enter, so an issue picked for an earlier date has
            ' to be picked again.
            Me.gridtxtissueno.TextBox1.Text = ""
            ' An empty masked date trims down to "/  /".
            If mktissuedt.Text.Trim = "/  /" Then
                MsgBox("Please Enter Date", , MsgTitle)
                mktissuedt.Focus()
                Exit Sub
            End If
            If mktissuedt.Text.Trim <> "/  /" Then
                Dim I() As String
                I = mktissuedt.Text.Split("/")
                ' Compares the year as text. With four-digit years this still orders correctly:
                ' "1945" is refused and "1946" is accepted.
                If (I(2)) <= "1945" Then
                    MsgBox("Enter the Year After 1945", , MsgTitle)
                    mktissuedt.Focus()
                    Exit Sub
                End If
                ' ISSRTN_date_check sets datestate and lastdate. A value of 0 or any negative
                ' value moves on to the issue number. A value of 2 does nothing here and falls
                ' through to the lookup setup below, which also focuses the issue number. Any
                ' other positive value refuses the date and shows lastdate.
                If Asc(e.KeyChar) = Keys.Enter Then
                    ISSRTN_date_check()
                    If datestate = 2 Then
                    ElseIf datestate = 0 Then
                        Me.gridtxtissueno.TextBox1.Focus()
                    ElseIf datestate < 0 Then
                        gridtxtissueno.TextBox1.Focus()
                    Else
                        Me.mktissuedt.Focus()
                        MsgBox("Enter Date is Less Then '" & lastdate & "' Issue Return Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                        Exit Sub
                    End If
                End If
            End If

            ' Copies the accepted date into the date picker so both controls show the same date.
            If mktissuedt.Text.Trim <> "/  /" Then dtpickerissuedt.Text = mktissuedt.Text


            gridtxtissueno.fieldnm = "CdIssueNo"
            gridtxtissueno.TabNm = "TrnIssue"
            ' The lookup lists completed ('C') issues of this branch dated on or before the return
            ' date, shown as "Series-Number". The date is written with a month abbreviation, so
            ' SQL cannot mistake the day for the month.
            Me.gridtxtissueno.DbQuery = "SELECT Series + '-' + LTRIM(STR(CdIssueNo)) AS CdIssueNo, " & _
            "CdIssueNo AS Expr1 FROM dbo.TrnIssue WHERE IsEditDel = 'C' " & _
            "AND IssueDt <= '" & VB6.Format(CDate(mktissuedt.Text), "dd/mmm/yyyy") & "' " & _
            "AND SysStatus = 'N' and Branchno = '" & branchno & "' ORDER BY Series, CdIssueNo"

            LBMessage.Text = "Select The Issue No."
            Me.gridtxtissueno.TextBox1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Moves from the slip number to the return date.
    ''' </summary>
    Private Sub txtslipno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtslipno.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.LBMessage.Text = "Please Enter The Date"
            Me.mktissuedt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits a typed return quantity to the current row. It then updates the row's running
    ''' quantity in column 9 and its amount in column 24, and moves the editor down.
    ''' </summary>
    Private Sub txtmsf1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmsf1.KeyPress
        Dim finalreturnqty As Double, existingreturnqty As Double
        Dim totalreturnqty As Double, selectingamt As Double, resultstockamt As Double
        ' onlynumber filters each key before it is handled.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtmsf1))
        If Asc(e.KeyChar) = Keys.Enter Then
            MSF1.Text = txtmsf1.Text
            selectingamt = 0
            resultstockamt = 0
            totalreturnqty = 0

            ' A blank quantity is stored as 0 so that the comparisons and Val calls below work on
            ' a number.
            If MSF1.get_TextMatrix(MSF1.Row, 12) = "" Then Me.MSF1.set_TextMatrix(Me.MSF1.Row, 12, 0)
            ' The return quantity in column 12 may not exceed the issued quantity in column 11.
            If Val(MSF1.get_TextMatrix(MSF1.Row, 12)) > Val(MSF1.get_TextMatrix(MSF1.Row, 11)) Then
                MsgBox("You Can't Enter More Than Issue Qty", , MsgTitle)
                txtmsf1.Text = ""
                Exit Sub
            End If
            ' Column 13 holds the quantity already applied to column 9. The old amount is taken
            ' out and the new one added, so typing a row again does not count it twice. For
            ' example, with column 9 = 10, column 13 = 3 and a new entry of 5: 10 - 3 = 7, column
            ' 13 becomes 5, and column 9 ends at 7 + 5 = 12.
            existingreturnqty = Val(MSF1.get_TextMatrix(MSF1.Row, 12))
            resultstockamt = Val(MSF1.get_TextMatrix(MSF1.Row, 9))
            If MSF1.get_TextMatrix(MSF1.Row, 13) = "" Then Me.MSF1.set_TextMatrix(Me.MSF1.Row, 13, 0)
            selectingamt = Val(resultstockamt - MSF1.get_TextMatrix(MSF1.Row, 13))
            Me.MSF1.set_TextMatrix(Me.MSF1.Row, 9, selectingamt)
            Me.MSF1.set_TextMatrix(Me.MSF1.Row, 13, existingreturnqty)
            totalreturnqty = Val(MSF1.get_TextMatrix(MSF1.Row, 9))
            finalreturnqty = Val(totalreturnqty + MSF1.get_TextMatrix(MSF1.Row, 13))
            MSF1.set_TextMatrix(MSF1.Row, 9, finalreturnqty)
            Dim CostPer As Double
            Dim ReturnQty As Double
            Dim Amt As Double

            ' The line amount is cost (column 22) times return quantity (column 12). For example,
            ' 2.5 × 4 gives 10 in column 24.
            CostPer = Val(MSF1.get_TextMatrix(MSF1.Row, 22))
            ReturnQty = Val(MSF1.get_TextMatrix(MSF1.Row, 12))

            Amt = CostPer * ReturnQty
            MSF1.set_TextMatrix(MSF1.Row, 24, Amt.ToString())

            ' After the last editable row, entry moves on to the returned-by name.
            If MSF1.Row = MSF1.Rows - 2 Then
                txtmsf1.Visible = False
                LBMessage.Text = "Please Enter The Issue Return By"
                gridtxtissreturnby.TextBox1.Focus()
                Exit Sub
            Else
                ' Otherwise moves down one row in column 12 and reopens the editor there.
                If MSF1.Col = 12 Then
                    If MSF1.Row = MSF1.Rows - 1 Then
                        MSF1.Rows = MSF1.Rows + 1
                    End If
                    MSF1.Row = MSF1.Row + 1
                    MSF1.Col = 12
                End If
            End If
            If MSF1.Col = 12 Then SetTextBox1()
        End If
    End Sub


    ''' <summary>
    ''' Hides the editor whenever it loses focus.
    ''' </summary>
    Private Sub txtmsf1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsf1.Leave
        Me.txtmsf1.Visible = False
    End Sub

    ''' <summary>
    ''' The returned-by name must exactly match an active employee (status 'Y') in MstEmp. On
    ''' success the reader stays open until the next handler closes cn.
    ''' </summary>
    Private Sub gridtxtissreturnby_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtissreturnby.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            cmd = New SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtissreturnby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Enter The Valid Name Of Issue Return By", , MsgTitle)
                gridtxtissreturnby.TextBox1.Focus()
                cn.Close()
                Return
            End If
            LBMessage.Text = "Please Enter The Issue Return To"
            gridtxtissreturnto.TextBox1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Checks the returned-to name the same way, against active employees.
    ''' </summary>
    Private Sub gridtxtissreturnto_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtissreturnto.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            cmd = New SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", gridtxtissreturnto.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Please Enter The Valid Name Of Issue Return To", , MsgTitle)
                gridtxtissreturnto.TextBox1.Focus()
                cn.Close()
                Return
            End If
            LBMessage.Text = "Please Enter The Remarks"
            txtremarks.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Clears the prompt and hands focus to the save button.
    ''' </summary>
    Private Sub txtremarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremarks.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            LBMessage.Text = ""
            btnsave1.Focus()

        End If
    End Sub
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' A closed month stops the save before any other check runs. A blank date is left to the
        ' checks below.
        If IsDate(mktissuedt.Text) AndAlso ChkMonthEnd("Issue Return", mktissuedt.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If

        ' Both ends of the account period are accepted; only dates before stdate or after enddate
        ' are refused.
        Dim chkdate As DateTime
        If IsDate(mktissuedt.Text) Then
            chkdate = mktissuedt.Text
            If chkdate < stdate Then
                MsgBox("Issue Return Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mktissuedt.Focus()
                Exit Sub
            End If
            If chkdate > enddate Then
                MsgBox("Issue Return Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mktissuedt.Focus()
                Exit Sub
            End If
        End If
        ' The save button is enabled according to the user's Add right in insert mode, or the Edit
        ' right otherwise. Without that right, the form is cleared, the series list is refilled
        ' and the save stops.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If btnsave1.Enabled = False Then clear() : fillseries()
        If btnsave1.Enabled = False Then Exit Sub

        ' The checks are nested, so only the first missing or invalid field is reported. The order
        ' is: series, return number, slip number, issue number, date, year, date sequence, date
        ' format, issue existence, the two names, and the quantities.
        If gridtxtreturnseries.TextBox1.Text = "" Then
            MsgBox("Please Enter The Issue Return Series", , MsgTitle)

            gridtxtreturnseries.TextBox1.Focus()

        Else
            If txtissreturn.Text = "" Then
                MsgBox("Please Enter The Issue Return No.", , MsgTitle)
                txtissreturn.Focus()
            Else
                If txtslipno.Text = "" Then
                    MsgBox("Please Enter The Silp No.", , MsgTitle)
                    txtslipno.Focus()
                Else
                    If gridtxtissueno.TextBox1.Text = "" Then
                        MsgBox("Please Enter The Issue No", , MsgTitle)
                        gridtxtissueno.TextBox1.Focus()
                    Else
                        If mktissuedt.Text.Trim = "/  /" Then
                            MsgBox("Please Enter The Issue Return Date", , MsgTitle)
                            mktissuedt.Focus()
                        Else
                            If mktissuedt.Text.Trim <> "/  /" Then
                                Dim I() As String
                                I = mktissuedt.Text.Split("/")
                                If (I(2)) <= "1945" Then
                                    MsgBox("Enter the Year After 1945", , MsgTitle)
                                    mktissuedt.Focus()
                                    Exit Sub
                                Else
                                    ISSRTN_date_check()
                                    ' As in date entry, datestate 2, 0 or any negative value lets
                                    ' the save go on; any other positive value stops it.
                                    If datestate = 2 Then
                                    ElseIf datestate = 0 Then
                                    ElseIf datestate < 0 Then

                                    Else
                                        Me.mktissuedt.Focus()
                                        MsgBox("Enter Date is Less Then '" & lastdate & "' Issue Return Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                                        Exit Sub
                                    End If
                                End If
                            End If

                            If IsDate(mktissuedt.Text) = False Then
                                MsgBox("Please Enter The Valid Date In Right Format", , MsgTitle)
                                mktissuedt.Focus()
                            Else
                                If cn.State = ConnectionState.Open Then cn.Close()

                                ' The issue must exist as a completed issue of this branch. The
                                ' match is on the same "Series-Number" text that the lookup shows.
                                cmd = New SqlCommand("SELECT Series + '-' + (Ltrim(str(CdIssueNo))) as CdIssueNo FROM TrnIssue where " & _
                                                     " Series + '-' + (Ltrim(str(CdIssueNo)))=@issueno and IsEditDel='C' " & _
                                                     "and TrnIssue.branchno=@branchno", cn)
                                cmd.Parameters.AddWithValue("@issueno", gridtxtissueno.TextBox1.Text)
                                cmd.Parameters.AddWithValue("@branchno", branchno & "")
                                cn.Open()
                                dr = cmd.ExecuteReader
                                ' The loop body exits on its first pass, so this behaves as a
                                ' single check for a missing row.
                                While dr.Read = False
                                    cn.Close()
                                    MsgBox("Please Enter Valid Issue NO.", , MsgTitle)
                                    gridtxtissueno.TextBox1.Focus()
                                    Exit Sub
                                End While

                                cn.Close()

                                ' At save time, any MstEmp row with that name passes, whatever its
                                ' status.
                                cmd = New SqlCommand("select empnm from MstEmp where empnm=@empnm", cn)
                                cmd.Parameters.AddWithValue("@empnm", gridtxtissreturnby.TextBox1.Text)
                                cn.Open()
                                dr = cmd.ExecuteReader
                                If dr.Read = False Then
                                    cn.Close()
                                    MsgBox("Please Enter Valid Name Of Issue Return By", , MsgTitle)
                                    gridtxtissreturnby.TextBox1.Focus()
                                Else
                                    cn.Close()
                                    cmd = New SqlCommand("select empnm from MstEmp where empnm=@empnm", cn)
                                    cmd.Parameters.AddWithValue("@empnm", gridtxtissreturnto.TextBox1.Text)
                                    cn.Open()
                                    dr = cmd.ExecuteReader
                                    If dr.Read = False Then
                                        cn.Close()
                                        MsgBox("Please Enter Valid Name Of Issue Return To", , MsgTitle)
                                        gridtxtissreturnto.TextBox1.Focus()
                                    Else
                                        cn.Close()
                                        Dim r As Integer
                                        Dim temp As Integer
                                        Dim a As Integer
                                        ' Scans the same rows the editor allows, 1 to Rows - 2,
                                        ' writing 0 into blanks and stopping at the first quantity
                                        ' above 0. With Rows = 6, it scans rows 1 to 4.
                                        temp = MSF1.Rows - 2
                                        r = 0
                                        For a = 1 To temp
                                            If MSF1.get_TextMatrix(a, 12) = "" Then Me.MSF1.set_TextMatrix(a, 12, 0)
                                            If MSF1.get_TextMatrix(a, 12) > 0 Then
                                                r = 1
                                                Exit For
                                            End If
                                        Next
                                        ' When no row has a quantity, the editor is placed on row
                                        ' 1, column 12. g is set only while the search panel is
                                        ' hidden.
                                        If r = 0 Then
                                            MsgBox("Required To Fill Issue Return Qty. Atleast One In Any Row", , MsgTitle)
                                            MSF1.Col = 12
                                            MSF1.Row = 1
                                            If Me.panelsearch.Visible = False Then g = 1
                                            v = MSF1.Row
                                            SetTextBox1()
                                        Else
                                            ' Only insert mode writes data here; in other modes
                                            ' the save ends after the checks.
                                            If lblmode.Text = "INSERT MODE" Then

                                                If MsgBox("Are You Sure Want To Insert The Data", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, MsgTitle) = vbYes Then
                                                    ' Refuses a return number already stored as a
                                                    ' completed return in the same series and branch,
                                                    ' before insertproc is called.
                                                    cmd = New SqlCommand("select RetNo from TrnReturn where Series=@series and RetNo=@retno and IsEditDel = 'C' " & _
                                                                         "AND TrnReturn.Branch=@branchno", cn)
                                                    cmd.Parameters.AddWithValue("@series", gridtxtreturnseries.TextBox1.Text)
                                                    cmd.Parameters.AddWithValue("@retno", txtissreturn.Text)
                                                    cmd.Parameters.AddWithValue("@branchno", branchno & "")
                                                    cn.Close()
                                                    cn.Open()
                                                    dr = cmd.ExecuteReader
                                                    If dr.Read = True Then
                                                        MsgBox("Issue Return No. Is Already Stored of " & gridtxtreturnseries.TextBox1.Text & " Series")
                                                        txtissreturn.Focus()
                                                        cn.Close()
                                                        Exit Sub
                                                    End If
                                                    cn.Close()
                                                    insertproc()
                                                    cn.Close()
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
