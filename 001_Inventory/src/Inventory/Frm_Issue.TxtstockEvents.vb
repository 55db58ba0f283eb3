' Handles entry of issue quantities on an issue form, where the txtstock box edits column 6 of the
' MSF2 grid and each change is checked against the row's stock in column 2. Pressing Enter
' recomputes the row's balance, remaining and amount columns and pushes totals into the current
' MSF1 row. Once the last data row of MSF2 is confirmed, it replaces that item's rows in MSF3 with
' a fresh copy of every MSF2 row, numbered from the shared seri counter, with Remo_Data doing the
' removal. ChkBud compares a month's department issue total plus a new amount against that month's
' budget, and txtmsf1 taking focus locks the issue date controls.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
    Partial Public Class Frm_Issue
        Inherits System.Windows.Forms.Form

        Private Sub txtstock_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtstock.KeyPress
            ' Each key passes through onlynumber, together with txtstock, before it reaches the
            ' box, so the character actually typed can be replaced here.
            e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtstock))

            ' Enter commits the typed quantity. Loops in this method treat rows 1 to Rows - 2 as
            ' data, with the header above them and one trailing row at Rows - 1.
            If Asc(e.KeyChar) = Keys.Enter Then
                'calculate 
                MSF2.Text = txtstock.Text

                ' Mode comes from the label text; any other text skips both branches and goes
                ' straight to the row advance at the end.
                If lblmode.Text = "INSERT MODE" Then
                    ' These fields are not declared in this method, so they outlive each call;
                    ' they are reset here so values from an earlier Enter do not carry over.
                    diff = 0
                    getissue = 0
                    getissuestock = 0

                    last = 0
                    Dim ibal As Double = 0

                    Dim a As Integer
                    'for building remaining issue grid 
                    If MSF2.get_TextMatrix(MSF2.Row, 6) = "" Then
                        ' An empty issue cell becomes 0, so the later reads of column 6 on this
                        ' row get a number.
                        MSF2.set_TextMatrix(MSF2.Row, 6, 0)
                    End If
                    check = MSF2.get_TextMatrix(MSF2.Row, 2)
                    rtiss = 0
                    amt = 0
                    cnt = 1
                    ' rtiss sums issue quantity times rate (column 6 times column 8) over all data
                    ' rows. MSF1 column 15 is rewritten on each pass and ends holding the full
                    ' sum; rows of 2 x 10 and 3 x 5 give 35.
                    For cnt = 1 To MSF2.Rows - 2
                        If MSF2.get_TextMatrix(cnt, 6) = "" Then
                            check1 = 0
                        Else
                            check1 = MSF2.get_TextMatrix(cnt, 6)
                        End If
                        Dim price As Double = MSF2.get_TextMatrix(cnt, 8)
                        amt = check1 * price
                        rtiss += amt
                        MSF1.set_TextMatrix(MSF1.Row, 15, rtiss)
                    Next
                    getissue = MSF2.get_TextMatrix(MSF2.Row, 6) 'getting issue text
                    getissuestock = MSF2.get_TextMatrix(MSF2.Row, 4) 'getting issue stock
                    ' The old issue in column 7 is taken out of column 4 and the new one added, so
                    ' re-entering a quantity replaces it instead of counting it twice. For
                    ' example, column 4 = 10 and column 7 = 3 with a new issue of 5 give ibal 7
                    ' and last 12.
                    ibal = getissuestock - Val(MSF2.get_TextMatrix(MSF2.Row, 7))
                    last = ibal + getissue 'getting last balance
                    ' Stock in column 2 is the upper limit; an issue equal to the stock passes.
                    If getissue > Val(MSF2.get_TextMatrix(MSF2.Row, 2)) Then
                        MsgBox("You Can't Enter More Than Stock Qty", MsgBoxStyle.OkOnly, MsgTitle)
                        txtstock.Text = ""
                        Exit Sub
                    End If
                    ' Columns 4 and 7 are changed only after the quantity has passed the stock check.
                    MSF2.set_TextMatrix(MSF2.Row, 4, Math.Abs(last))
                    MSF2.set_TextMatrix(MSF2.Row, 7, getissue)
                    'remain issue
                    diff = (Val(MSF2.get_TextMatrix(MSF2.Row, 2)) - Val(MSF2.get_TextMatrix(MSF2.Row, 6)))
                    MSF2.set_TextMatrix(MSF2.Row, 14, diff.ToString)
                    a = 1
                    totissue = 0
                    ' totissue is the issue total over all data rows, later written to MSF1 column
                    ' 11.
                    For a = 1 To MSF2.Rows - 2
                        totissue = totissue + Val(MSF2.get_TextMatrix(a, 6))
                    Next
                    ''''''''''''' Total amount issue '''''''''
                    If MSF1.get_TextMatrix(MSF1.Row, 6) <> MSF1.get_TextMatrix(MSF1.Row, 7) Then
                        Dim purchIssueQty As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 24))
                        If purchIssueQty = 0 Or purchIssueQty = 0 Then
                            Dim recdQty As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 22))
                            Dim issueQty As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 6))
                            Dim stockQty As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 2))
                            ' With no value in column 24, the current column 22 is the base: 100 x
                            ' 5 / 20 gives 25.00. Format rounds to two places as text before the
                            ' value goes back into a Double.
                            Dim ss As Double = Format(recdQty * issueQty / stockQty, "0.00")
                            MSF2.set_TextMatrix(MSF2.Row, 22, ss)
                        Else
                            Dim bar As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 24))
                            Dim issueQty As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 6))
                            Dim stockQty As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 2))
                            ' Column 24 is the base here, so with column 24 = 100, issue 5 and
                            ' stock 20 the result is 25.00 each time the same issue is entered.
                            Dim ssr As Double = Format(bar * issueQty / stockQty, "0.00")
                            MSF2.set_TextMatrix(MSF2.Row, 22, ssr)
                        End If
                    Else
                        Dim ss As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 22))
                        MSF2.set_TextMatrix(MSF2.Row, 22, ss)
                    End If
                    Dim price1 As Double = 0
                    Dim n As Integer = 1

                    ' price1 totals column 22 over all data rows into MSF1 column 17.
                    For n = 1 To MSF2.Rows - 2
                        price1 = price1 + Val(MSF2.get_TextMatrix(n, 22))
                    Next
                    MSF1.set_TextMatrix(MSF1.Row, 17, price1)
                    ' Only Enter on the last data row copies the batch into MSF3 and hands entry
                    ' to MSF1. On other rows control falls through to the row advance at the end.
                    If MSF2.Row = MSF2.Rows - 2 Then
                        Dim cdItem As Integer
                        Dim t As Integer = 1
                        Dim u As Integer = MSF2.Rows - 2
                        Dim s As Integer
                        ' Only row 1's item code is removed. MSF3 rows for any other item code
                        ' present in MSF2 keep their earlier copies.
                        For s = 1 To u
                            cdItem = MSF2.get_TextMatrix(s, 15)
                            Remo_Data(cdItem)
                            Exit For
                        Next

                        ' Each data row is copied into MSF3 with the current seri value in column
                        ' 0. seri is shared by the form and keeps rising across batches.
                        For t = 1 To MSF2.Rows - 2
                            Dim stockQty, issuedQty, issueQty, rate, docDate, poEntNo, docNo, itemCode, inspectionEntNo, entNo, poNo As String
                            Dim returnQty, recdQty, newRate, purchIssueQty As Double
                            itemCode = MSF2.get_TextMatrix(t, 15)
                            stockQty = MSF2.get_TextMatrix(t, 2)
                            issuedQty = MSF2.get_TextMatrix(t, 4)
                            issueQty = MSF2.get_TextMatrix(t, 6)
                            rate = MSF2.get_TextMatrix(t, 8)
                            docDate = MSF2.get_TextMatrix(t, 10)
                            docNo = MSF2.get_TextMatrix(t, 12)
                            inspectionEntNo = MSF2.get_TextMatrix(t, 18)
                            entNo = MSF2.get_TextMatrix(t, 20)
                            poNo = MSF2.get_TextMatrix(t, 17)
                            returnQty = Val(MSF2.get_TextMatrix(t, 19))
                            poEntNo = MSF2.get_TextMatrix(t, 21)
                            recdQty = Val(MSF2.get_TextMatrix(t, 22))
                            newRate = Val(MSF2.get_TextMatrix(t, 23))
                            purchIssueQty = Val(MSF2.get_TextMatrix(t, 24))
                            ' rowOffset has no initializer, so Visual Basic keeps its value from one loop
                            ' pass to the next. It is set once, at t = 1, to MSF3.Rows - 2.
                            ' Because a row is added on every pass, t + rowOffset always lands on MSF3's
                            ' trailing empty row.
                            Dim rowOffset As Integer
                            If t = 1 Then
                                rowOffset = MSF3.Rows - 2
                            End If
                            MSF3.set_TextMatrix(t + rowOffset, 0, seri)
                            MSF3.set_TextMatrix(t + rowOffset, 2, itemCode)
                            MSF3.set_TextMatrix(t + rowOffset, 4, stockQty)
                            MSF3.set_TextMatrix(t + rowOffset, 6, issuedQty)
                            MSF3.set_TextMatrix(t + rowOffset, 8, issueQty)
                            MSF3.set_TextMatrix(t + rowOffset, 10, rate)
                            MSF3.set_TextMatrix(t + rowOffset, 12, docDate)
                            MSF3.set_TextMatrix(t + rowOffset, 14, docNo)
                            MSF3.set_TextMatrix(t + rowOffset, 16, inspectionEntNo)
                            MSF3.set_TextMatrix(t + rowOffset, 17, entNo)
                            MSF3.set_TextMatrix(t + rowOffset, 18, poNo)
                            MSF3.set_TextMatrix(t + rowOffset, 19, returnQty)
                            MSF3.set_TextMatrix(t + rowOffset, 20, poEntNo)
                            MSF3.set_TextMatrix(t + rowOffset, 21, recdQty)
                            MSF3.set_TextMatrix(t + rowOffset, 22, newRate)
                            MSF3.set_TextMatrix(t + rowOffset, 23, purchIssueQty)
                            ' A new trailing row is added after each copy, so the next pass has an
                            ' empty row to write into.
                            MSF3.Rows = MSF3.Rows + 1
                            MSF3.Row = MSF3.Row + 1
                            seri = seri + 1
                        Next
                        MSF1.set_TextMatrix(MSF1.Row, 11, totissue.ToString)
                        MSF1.Row = MSF1.Row

                        ' MSF1 column 13 becomes current and SetGridTextBox3 is called, moving
                        ' entry to MSF1. v keeps the MSF1 row for other members of the form.
                        MSF1.Col = 13
                        txtstock.Visible = False
                        If panelsearch.Visible = False Then
                            a = 1
                        End If

                        v = MSF1.Row
                        txtstock.Visible = False
                        SetGridTextBox3()
                        Exit Sub
                    End If
                ElseIf lblmode.Text = "EDIT MODE" Then
                    ' Edit mode skips the balance, remaining and amount recalculation and only
                    ' totals column 6.
                    Dim j As Integer
                    j = 1
                    totissue = 0
                    For j = 1 To MSF2.Rows - 2
                        totissue = totissue + Val(MSF2.get_TextMatrix(j, 6))
                    Next
                    If MSF2.Row = MSF2.Rows - 2 Then
                        Dim cdItem As Integer
                        Dim t As Integer = 1
                        Dim u As Integer = MSF2.Rows - 2
                        Dim s As Integer
                        For s = 1 To u
                            cdItem = MSF2.get_TextMatrix(s, 15)
                            Remo_Data(cdItem)
                            Exit For
                        Next

                        For t = 1 To MSF2.Rows - 2
                            Dim stockQty, issuedQty, issueQty, rate, docDate, docNo, itemCode, inspectionEntNo, entNo, poNo As String
                            Dim susp As String
                            Dim returnQty As Double
                            itemCode = MSF2.get_TextMatrix(t, 15)
                            stockQty = MSF2.get_TextMatrix(t, 2)
                            issuedQty = MSF2.get_TextMatrix(t, 4)
                            issueQty = MSF2.get_TextMatrix(t, 6)
                            rate = MSF2.get_TextMatrix(t, 8)
                            docDate = MSF2.get_TextMatrix(t, 10)
                            docNo = MSF2.get_TextMatrix(t, 12)
                            inspectionEntNo = MSF2.get_TextMatrix(t, 18)
                            entNo = MSF2.get_TextMatrix(t, 20)
                            poNo = MSF2.get_TextMatrix(t, 17)
                            ' Column 7, the quantity already applied, goes into MSF3 column 9,
                            ' which insert mode does not fill. Columns 20 to 23 are not copied in
                            ' this mode.
                            susp = MSF2.get_TextMatrix(t, 7)
                            returnQty = MSF2.get_TextMatrix(t, 19)
                            ' As in insert mode, rowOffset keeps its t = 1 value for the whole loop, so
                            ' each copy goes into the trailing row just before a new row is added.
                            Dim rowOffset As Integer
                            If t = 1 Then
                                rowOffset = MSF3.Rows - 2
                            End If

                            MSF3.set_TextMatrix(t + rowOffset, 0, seri)
                            MSF3.set_TextMatrix(t + rowOffset, 2, itemCode)
                            MSF3.set_TextMatrix(t + rowOffset, 4, stockQty)
                            MSF3.set_TextMatrix(t + rowOffset, 6, issuedQty)
                            MSF3.set_TextMatrix(t + rowOffset, 8, issueQty)
                            MSF3.set_TextMatrix(t + rowOffset, 9, susp)
                            MSF3.set_TextMatrix(t + rowOffset, 10, rate)
                            MSF3.set_TextMatrix(t + rowOffset, 12, docDate)
                            MSF3.set_TextMatrix(t + rowOffset, 14, docNo)
                            MSF3.set_TextMatrix(t + rowOffset, 16, inspectionEntNo)
                            MSF3.set_TextMatrix(t + rowOffset, 17, entNo)
                            MSF3.set_TextMatrix(t + rowOffset, 18, poNo)
                            MSF3.set_TextMatrix(t + rowOffset, 19, returnQty)
                            MSF3.Rows = MSF3.Rows + 1
                            MSF3.Row = MSF3.Row + 1
                            seri = seri + 1
                        Next
                        Dim p As Integer
                        p = 1
                        For p = 1 To MSF1.Rows - 2
                            ' Each MSF1 row p is compared with the item of MSF2 row 1. If no
                            ' row matches, control falls through to the row advance below.
                            If MSF1.get_TextMatrix(p, 16) = MSF2.get_TextMatrix(1, 15) Then
                                MSF1.set_TextMatrix(p, 11, totissue.ToString)
                                MSF1.Row = p
                                MSF1.Col = 13
                                txtstock.Visible = False
                                If panelsearch.Visible = False Then
                                    j = 1
                                End If
                                v = MSF1.Row
                                txtstock.Visible = False
                                SetGridTextBox3()
                                Exit Sub
                            End If
                        Next
                    End If
                End If

                ' This point is reached when Enter was not on the last data row, or in edit mode
                ' when no MSF1 row matched. Focus moves down one row in column 6, and a row is
                ' added first when the current row is the trailing one.
                If MSF2.Col = 6 Then
                    If MSF2.Row = MSF2.Rows - 1 Then
                        MSF2.Rows = MSF2.Rows + 1
                    End If
                    MSF2.Row = MSF2.Row + 1
                    MSF2.Col = 6
                End If
                ' Chooses the next editor: SetTextBox1 for MSF2 column 6, otherwise by MSF1's
                ' current column.
                If MSF2.Col = 6 Then
                    SetTextBox1()
                ElseIf MSF1.Col = 13 Then
                    SetGridTextBox3()
                ElseIf MSF1.Col = 15 Then
                    SetTextBox2()
                End If

            End If
        End Sub

        ''' <summary>
        ''' Deletes every MSF3 row whose column 2 value equals cdItem, the trailing row included.
        ''' Codes are compared through Val, so a cell holding 007 matches 7. Each deletion shifts
        ''' later rows up and changes Rows, so the scan restarts from row 1 via Again after every
        ''' hit.
        ''' </summary>
        Private Sub Remo_Data(ByVal cdItem As Long)
            Dim i As Long
            Dim j As Long
Again:

            For i = 1 To MSF3.Rows - 1
                j = MSF3.Rows - 1
                If Val(MSF3.get_TextMatrix(i, 2)) = cdItem Then

                    ' When only one row sits below the header, it is emptied by shrinking the grid
                    ' to 1 row and growing it back to 2, not removed.
                    If MSF3.Rows = 2 Then
                        MSF3.Rows = 1
                        MSF3.Rows = 2

                    Else
                        MSF3.RemoveItem(i)
                    End If
                    GoTo Again

                End If
            Next i
        End Sub

        ''' <summary>
        ''' Runs on every change to txtstock, including the clear below, but only while MSF2 column
        ''' 6 is current. The text is mirrored into the cell and checked against column 2 at once,
        ''' before Enter; both modes apply the same check.
        ''' </summary>
        Private Sub txtstock_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtstock.TextChanged
            If MSF2.Col = 6 Then
                MSF2.Text = txtstock.Text
                If lblmode.Text = "INSERT MODE" Then
                    If MSF2.get_TextMatrix(MSF2.Row, 2) = "" Then
                        ' Empty stock becomes 0, so any positive issue on that row is then
                        ' refused.
                        MSF2.set_TextMatrix(MSF2.Row, 2, 0)
                    End If
                    Dim q As Double
                    q = Val(MSF2.get_TextMatrix(MSF2.Row, 2))
                    Dim getissue As Double = 0
                    If (MSF2.get_TextMatrix(MSF2.Row, 6) <> "") Then
                        getissue = MSF2.get_TextMatrix(MSF2.Row, 6) 'getting issue text
                        If getissue > Val(MSF2.get_TextMatrix(MSF2.Row, 2)) Then
                            MsgBox("You Can't Enter More Than Stock Qty", MsgBoxStyle.OkOnly, MsgTitle)
                            ' Clearing the box raises TextChanged again, which empties the cell.
                            ' The empty cell then skips the check, so the message shows once.
                            txtstock.Text = ""
                        End If
                    End If
                ElseIf lblmode.Text = "EDIT MODE" Then
                    If MSF2.get_TextMatrix(MSF2.Row, 2) = "" Then
                        MSF2.set_TextMatrix(MSF2.Row, 2, 0)
                    End If
                    Dim z As Double = Val(MSF2.get_TextMatrix(MSF2.Row, 2))
                    Dim getissue As Double = 0
                    If (MSF2.get_TextMatrix(MSF2.Row, 6) <> "") Then
                        getissue = MSF2.get_TextMatrix(MSF2.Row, 6) 'getting issue text
                        If getissue > Val(MSF2.get_TextMatrix(MSF2.Row, 2)) Then
                            MsgBox("You Can't Enter More Than Stock Qty", MsgBoxStyle.OkOnly, MsgTitle)
                            txtstock.Text = ""
                        End If
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Returns 0 when the amount fits or no positive budget is found. It returns 1 when the
        ''' department's issues for the month already exceed its budget, and 2 when they fit but
        ''' adding Amt would not. Only the 2 case shows a message with the remaining amount: budget
        ''' 1000, issued 800 and Amt 300 give 1100 &gt; 1000, so 2 and a limit of 200.
        ''' </summary>
        Private Function ChkBud(ByVal Amt As Double) As Integer
            Dim Amtd As Double
            Dim IsOver As Integer
            Dim ChkBudget As String
            Dim IsSal As Double
            ' VB6.Format with mm and yyyy gives the month and year numbers of the issue date text,
            ' stored as Integers for the queries.
            Dim m As Integer = VB6.Format(mktissuedt.Text, "mm")
            Dim y As Integer = VB6.Format(mktissuedt.Text, "yyyy")

            ' Both queries match on the month and year of the issue date.
            ' Quotes in the department name are doubled for the SQL literal.
            ChkBudget = "SELECT TrnBudget.Amt FROM TrnBudget INNER JOIN MstGen ON TrnBudget.Dept = MstGen.MstID WHERE TrnBudget.Type = 'ISS' AND MstGen.MstName = 'DEPARTMENT' AND MstGen.Name = '" & griddepart.TextBox1.Text.Trim.Replace("'", "''") & "' AND TrnBudget.IsEditDel = 'C' AND month(TrnBudget.[Mnth/Yr]) = " & m & " AND year(TrnBudget.[Mnth/Yr]) = " & y & ""
            ' First value: the budget of type ISS for the department named in griddepart for that
            ' month, limited to rows with IsEditDel = 'C'.
            Amtd = CmdExeScalar(ChkBudget, "")

            ' Second value: that department's issue amounts in the month, summed and rounded to 2
            ' places, with ISNULL giving 0 when there are none.
            ChkBudget = "SELECT ISNULL(ROUND(SUM(TrnIssue.Amount), 2),0) AS Amount FROM TrnIssue INNER JOIN MstGen ON TrnIssue.CdDept = MstGen.MstID WHERE (TrnIssue.IsEditDel = 'C') AND (MstGen.Name = '" & griddepart.TextBox1.Text.Trim.Replace("'", "''") & "') AND (MONTH(TrnIssue.IssueDt) = " & m & ") AND (YEAR(TrnIssue.IssueDt) = " & y & ") AND (MstGen.MstName = 'DEPARTMENT')"
            IsSal = CmdExeScalar(ChkBudget, "")
            ' A budget of 0 or less sets no limit, so IsOver stays 0.
            If Amtd > 0 Then
                If IsSal > Amtd Then
                    IsOver = 1
                Else
                    IsOver = 0
                End If
                If IsOver = 0 Then
                    If IsSal + Amt > Amtd Then
                        IsOver = 2
                        MsgBox("You can not enter Total Amount more then " & (Amtd - IsSal).ToString, MsgBoxStyle.Critical, devlop)
                    End If
                End If
            End If
            Return IsOver
        End Function

        Private Sub txtmsf1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsf1.GotFocus
            ' Once txtmsf1 gets focus, the issue date box and its picker are disabled, so the
            ' month and year that ChkBud reads stay fixed.
            mktissuedt.Enabled = False
            dtpickerissuedt.Enabled = False

        End Sub
    End Class
End Namespace
