' Handles Enter in the issue grid's cell editors. An issue quantity typed into MSF1 is checked
' against the summed stock of the lots in MSF2, spread across those lots in row order, costed and
' valued, and optionally tested against a budget. A cost-head entry is then checked against
' MstGen; in insert mode it triggers callmethod, which appends the per-lot figures to MSF3 before
' the cursor moves to the next MSF1 row. The handlers share form state such as cn, cmd, dr, Qty,
' Rtiss, Amt, seri, g and v. Every MSF2 loop runs from 1 to Rows - 2, skipping row 0 and the last
' row.
Imports System.Data.SqlClient
Imports System.Math
Namespace Inventory
Partial Public Class Frm_Issue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For the Department issue type, an empty department box blocks every key, including Enter,
    ''' and returns focus there. Otherwise the key passes through onlynumber before Enter is acted
    ''' on.
    ''' </summary>
    Private Sub txtmsf1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmsf1.KeyPress
        If cmbtype.Text = "Department" Then
            If griddepart.TextBox1.Text = "" Then
                MsgBox("Please Enter The Valid Department Name")
                griddepart.TextBox1.Focus()
                e.Handled = True
                Exit Sub
            End If
        End If
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtmsf1))
        If Asc(e.KeyChar) = Keys.Enter Then
            Dim Isquantity As Double : Dim Issuequantity As Double : Dim MinisIssue As Double
            Dim k, s, r As Integer
            Dim Isb2, Isb1, lotBalance, Isrem As Double
            Dim Tamt As Double
            Dim totalAmt As Double
            Dim balanceQty As Double
            Dim p As Double
            Dim Rate As Double
            Dim issueQty As Double

            ' The editor text is committed to the current MSF1 cell first, so the checks below
            ' read the new value from the grid rather than from the text box.
            MSF1.Text = txtmsf1.Text
            Try
                ' Column 11 holds the issue quantity and drives all the lot calculations; columns
                ' 13, 2 and 4 only reopen the matching editor.
                If MSF1.Col = 11 Then
                    txtmsf1.Visible = False

                    '' Changed
                    If cmbtype.Text = "Machine" Then
                        MSF1.TextMatrix(MSF1.Row, 13) = gridmach
                    End If

                    '' Changed

                    MSF1.Col = 13

                    s = 1
                    ' Qty becomes the total stock of all lots from MSF2 column 2; for lots of 10
                    ' and 5 it is 15.
                    Qty = 0

                    'To Find Total Qty 
                    For k = 1 To MSF2.Rows - 2
                        Qty = Qty + Val(MSF2.TextMatrix(k, 2))
                    Next

                    ' An issue above the total stock, or equal to zero, is refused. The cursor
                    ' goes back to column 11 with its editor reopened through SetTextBox2 before
                    ' leaving, so MSF2 is left unchanged.
                    If Val(MSF1.TextMatrix(MSF1.Row, 11)) > Qty Then
                        MsgBox("You Can't Enter More Than Stock Qty ! Your Stock Qty Is :" & Str(Qty), MsgBoxStyle.OkOnly, MsgTitle)
                        MSF1.Row = MSF1.Row
                        MSF1.Col = 11
                        SetTextBox2()
                        Exit Sub
                    ElseIf Val(MSF1.TextMatrix(MSF1.Row, 11)) = 0 Then
                        MsgBox("Zero Not Allow ! ! !, Enter Issue Quantity ", MsgBoxStyle.OkOnly, MsgTitle)
                        MSF1.Row = MSF1.Row
                        MSF1.Col = 11
                        SetTextBox2()
                        Exit Sub
                    End If
                    Dim LastIssueQtyStockdetail As Double
                    ' Lots are drawn in row order. Tracing an issue of 12 over lots of 10 and 5:
                    ' lot 1 is used up (remainder 2, column 6 set to 0). Lot 2 keeps 5 - 2 = 3 in
                    ' column 6 and the remainder drops to 0, so any later lots keep their full
                    ' balance.
                    k = 1 : lotBalance = 0
                    LastIssueQtyStockdetail = Val(MSF1.TextMatrix(MSF1.Row, 11))
                    For k = 1 To MSF2.Rows - 2
                        lotBalance = Val(MSF2.TextMatrix(k, 2))
                        If LastIssueQtyStockdetail >= lotBalance Then
                            LastIssueQtyStockdetail = LastIssueQtyStockdetail - lotBalance
                            lotBalance = 0
                            MSF2.TextMatrix(k, 6) = lotBalance.ToString
                        Else
                            LastIssueQtyStockdetail = lotBalance - LastIssueQtyStockdetail
                            lotBalance = LastIssueQtyStockdetail
                            MSF2.TextMatrix(k, 6) = lotBalance.ToString
                            LastIssueQtyStockdetail = 0
                        End If
                        ' Column 6 is reused. After allocation it holds the lot's leftover; here
                        ' it is turned into the quantity taken from the lot (10 and 2 in the
                        ' trace) and copied to column 4, while column 14 gets the leftover again
                        ' (0 and 3).
                        issueQty = Val(MSF2.TextMatrix(k, 2)) - Val(MSF2.TextMatrix(k, 6))
                        MSF2.TextMatrix(k, 6) = issueQty.ToString
                        MSF2.TextMatrix(k, 4) = issueQty.ToString
                        balanceQty = Val(MSF2.TextMatrix(k, 2)) - Val(MSF2.TextMatrix(k, 6))
                        MSF2.TextMatrix(k, 14) = balanceQty.ToString
                    Next

                    ''----->. IF mapped issue record then check special condition
                    Isb2 = 0
                    Dim r1, t As Integer
                    ' Column 17 of the row first gets the sum of lot values in column 22 as they
                    ' stood before this pass; it is overwritten with the recomputed sum at the end
                    ' of this branch.
                    For r1 = 1 To MSF2.Rows - 2
                        Isb2 = Isb2 + Val(MSF2.TextMatrix(r1, 22))
                    Next
                    MSF1.TextMatrix(MSF1.Row, 17) = (Isb2)

                    '' Add The Cost-Value
                    Rtiss = 0
                    Amt = 0
                    cnt = 1
                    ' The row's cost in column 15 is the sum over lots of issued quantity times
                    ' the rate in column 8, each product rounded to three decimals. Issuing 10 at
                    ' 2.5 and 2 at 3 gives 31.
                    For cnt = 1 To MSF2.Rows - 2
                        If MSF2.TextMatrix(cnt, 6) = "" Then
                            check1 = 0
                        Else
                            check1 = MSF2.TextMatrix(cnt, 6)
                        End If
                        Rate = MSF2.TextMatrix(cnt, 8)
                        Amt = Round(check1 * Rate, 3)
                        '' New Changes 
                        Rtiss = Rtiss + Amt
                    Next
                    '' Added
                    MSF1.TextMatrix(MSF1.Row, 15) = Rtiss

                    '' Add Value
                    Dim purchIssueQty, Ratedet, recdQty, valdet2, Valdetail, lotQty, qty1 As Double
                    '' Add Value
                    If MSF1.TextMatrix(MSF1.Row, 6) <> MSF1.TextMatrix(MSF1.Row, 7) Then
                        ' When columns 6 and 7 of the MSF1 row differ, each lot's value in column
                        ' 22 is recomputed as a share of a lot amount: column 24 if non-zero,
                        ' otherwise column 25. That amount is multiplied by issued quantity over
                        ' lot quantity and formatted to two decimals, so 100 on a lot of 5 with 2
                        ' issued gives 40.00. Otherwise column 22 is only rewritten as its numeric
                        ' value.
                        For p = 1 To MSF2.Rows - 2
                            '' Incorporated Additional Conditions For Values— 0= 0 & .00= 0
                            purchIssueQty = Val(MSF2.TextMatrix(p, 24))
                            If purchIssueQty = 0 Or purchIssueQty = 0 Then
                                recdQty = Val(MSF2.TextMatrix(p, 25))
                                qty1 = Val(MSF2.TextMatrix(p, 6))
                                lotQty = Val(MSF2.TextMatrix(p, 2))
                                Valdetail = Format(((recdQty * qty1) / lotQty), "0.00")
                                MSF2.TextMatrix(p, 22) = Valdetail
                            Else
                                Rate = Val(MSF2.TextMatrix(p, 24))
                                qty1 = Val(MSF2.TextMatrix(p, 6))
                                lotQty = Val(MSF2.TextMatrix(p, 2))
                                Valdetail = Format(((Rate * qty1) / lotQty), "0.00")
                                MSF2.TextMatrix(p, 22) = Valdetail
                            End If
                        Next
                    Else
                        ''Added 24.04.09
                        For p = 1 To MSF2.Rows - 2
                            Valdetail = Val(MSF2.TextMatrix(p, 22))
                            MSF2.TextMatrix(p, 22) = Valdetail
                        Next
                    End If ' For Valued Category

                    ' IF Budget Permission is on 
                    totalAmt = 0

                    ' The budget total covers every MSF1 row from 1 to Rows - 1 that has a cost in
                    ' column 15, not just the current row, so earlier lines count toward the
                    ' limit.
                    For t = 1 To MSF1.Rows - 1
                        If Not IsDBNull(MSF1.TextMatrix(t, 15)) And MSF1.TextMatrix(t, 15) <> "" Then
                            totalAmt = totalAmt + MSF1.TextMatrix(t, 15)
                        End If
                    Next

                    ' Changed The Condition 
                    If Budget001 = 1 Then
                        ' Any non-zero result from ChkBud blocks the entry and sends the cursor
                        ' back to column 11. Only the value 1 shows a message; other positive
                        ' values return silently.
                        ChkBud_Val = ChkBud(totalAmt)
                        If ChkBud_Val > 0 Then
                            If ChkBud_Val = 1 Then
                                MsgBox("You can not enter Total Amount more then that Department of Issue Budget", MsgBoxStyle.Critical)
                            End If
                            MSF1.Row = MSF1.Row
                            MSF1.Col = 11
                            SetTextBox2()
                            Exit Sub
                        End If
                    End If

                    ''Added 19.04.06
                    Isrem = 0
                    ' Column 17 ends as the sum of the freshly computed lot values.
                    For k = 1 To MSF2.Rows - 2
                        Isrem = Isrem + Val(MSF2.TextMatrix(k, 22))
                    Next
                    MSF1.TextMatrix(MSF1.Row, 17) = (Isrem)
                    ''Added 19.04.06

                ElseIf MSF1.Col = 13 Then
                    SetGridTextBox3()
                ElseIf MSF1.Col = 2 Then
                        SetGridTextBox1()
                ElseIf MSF1.Col = 4 Then
                            SetGridTextBox2()
                End If

                ' The editor is hidden whichever column was handled. An exception in the steps
                ' above is shown in a message box, and the grids keep whatever was written before
                ' it.
                txtmsf1.Visible = False

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    'FIND ACCURACY -----------------------------*******************> For Find Flexgrid Accuracy
    Sub callmethod()
        Dim l As Integer
        Dim i As Integer
        Dim cdItem As Integer
        ' Remo_Data is called once for each lot's item code from column 15 before any lot is
        ' copied.
        For i = 1 To MSF2.Rows - 2
            cdItem = Val(MSF2.TextMatrix(i, 15))
            Call Remo_Data(cdItem)
        Next
        For i = 1 To MSF2.Rows - 2
            ' Each MSF2 lot row is copied into MSF3 under a fixed column mapping, for example item
            ' code from column 15 to 2 and issue quantity from column 6 to 8. Column 11 goes to
            ' both 13 and 23.
            Dim itemCode, stockQty, issuedQty, rate, Issueqty, docNo As String
            Dim inspectionEntNo, returnQty As Double
            Dim poNo, docDate As String
            Dim last, poEntNo, autoNo As Double
            Dim oldrate As Double
            Dim rowOffset As Integer
            '' ---> Changed
            itemCode = MSF2.TextMatrix(i, 15)
            stockQty = MSF2.TextMatrix(i, 2)
            issuedQty = MSF2.TextMatrix(i, 4)
            Issueqty = MSF2.TextMatrix(i, 6)
            rate = MSF2.TextMatrix(i, 8)
            docDate = MSF2.TextMatrix(i, 10)
            docNo = MSF2.TextMatrix(i, 12)

            returnQty = Val(MSF2.TextMatrix(i, 19))

            last = Val(MSF2.TextMatrix(i, 23))
            oldrate = Val(MSF2.TextMatrix(i, 22))
            poNo = MSF2.TextMatrix(i, 17)
            inspectionEntNo = MSF2.TextMatrix(i, 18)
            poEntNo = MSF2.TextMatrix(i, 21)
            autoNo = Val(MSF2.TextMatrix(i, 11))

            If i = 1 Then
                ' rowOffset is set on the first pass only, because a local declared inside a VB loop
                ' without an initializer keeps its value between passes. Starting from Rows - 2
                ' puts the first lot on the grid's last row: with 3 rows, rowOffset = 1 and lot 1 goes to
                ' row 2.
                rowOffset = MSF3.Rows - 2
            End If
            ' Column 0 gets MSF3's current row index.
            MSF3.TextMatrix(i + rowOffset, 0) = MSF3.Row
            MSF3.TextMatrix(i + rowOffset, 2) = itemCode
            MSF3.TextMatrix(i + rowOffset, 4) = stockQty
            MSF3.TextMatrix(i + rowOffset, 6) = issuedQty
            MSF3.TextMatrix(i + rowOffset, 8) = Issueqty
            MSF3.TextMatrix(i + rowOffset, 10) = rate
            MSF3.TextMatrix(i + rowOffset, 12) = docDate

            MSF3.TextMatrix(i + rowOffset, 13) = autoNo
            MSF3.TextMatrix(i + rowOffset, 14) = docNo

            MSF3.TextMatrix(i + rowOffset, 16) = inspectionEntNo
            MSF3.TextMatrix(i + rowOffset, 17) = MSF2.TextMatrix(i, 20)

            MSF3.TextMatrix(i + rowOffset, 18) = poNo
            MSF3.TextMatrix(i + rowOffset, 19) = returnQty
            MSF3.TextMatrix(i + rowOffset, 20) = poEntNo

            MSF3.TextMatrix(i + rowOffset, 21) = last

            MSF3.TextMatrix(i + rowOffset, 22) = oldrate

            MSF3.TextMatrix(i + rowOffset, 23) = autoNo

            ' Adding a row after each lot keeps the next lot's target, i + rowOffset, on the new
            ' last row; seri counts the lots appended.
            MSF3.Rows = MSF3.Rows + 1
            MSF3.Row = MSF3.Row + 1
            seri = seri + 1
        Next
    End Sub

    Private Sub gridtxtcosthead_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtcosthead.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            ''Changes 29.08.06
            cmd = New SqlCommand("select MstGen.name from MstGen where Mstname='COST HEAD' and UPPER(LEFT(Det2eng,1)) <> 'N' and dbo.MstGen.Name = @Name", cn)
            cmd.Parameters.AddWithValue("@Name", gridtxtcosthead.TextBox1.Text)

            ' The connection is closed before opening because SqlConnection.Open throws if the
            ' connection is already open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
            Else
                ' A missing cost head only blocks the Department issue type; for other types the
                ' text is still written into the cell.
                If cmbtype.SelectedItem = "Department" Then
                    cn.Close()
                    MsgBox("Please Enter The Correct Cost Head", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtcosthead.TextBox1.Focus()
                    gridtxtcosthead.gridvis()
                    Exit Sub
                End If

            End If
            cn.Close()
            MSF1.Text = gridtxtcosthead.TextBox1.Text

            ''  Adding 
            If lblmode.Text = "INSERT MODE" Then ' Newly Added
                ' In insert mode, finishing column 13 copies the row's lots to MSF3 through
                ' callmethod. It adds an MSF1 row when the cursor is on the last one, then moves
                ' to the next row at column 2 or 4 according to the item code or item name option.
                If MSF1.Col = 13 Then

                    gridtxtcosthead.Visible = False

                    callmethod()

                    If (MSF1.Row = (MSF1.Rows - 1)) Then
                        MSF1.Rows = MSF1.Rows + 1
                    End If
                    MSF1.Row = MSF1.Row + 1
                    txtmsf1.Visible = False

                    ' g is set to 1 only while the search panel is hidden; v records the new row.
                    If Not panelsearch.Visible Then g = 1
                    v = MSF1.Row
                    If rbdtnitemcode.Checked = True Then
                        MSF1.Col = 2
                    ElseIf rbdtnitemnm.Checked = True Then
                        MSF1.Col = 4
                    End If

                End If

            Else

                If MSF1.Col = 13 Then
                    ' Outside insert mode, finishing column 13 on row Rows - 2 ends grid entry and
                    ' moves focus to the issue-by field. Other rows advance as in insert mode, but
                    ' without callmethod.
                    If MSF1.Row = (MSF1.Rows - 2) Then
                        MSF2.Visible = False
                        gridtxtcosthead.Visible = False
                        txtmsf1.Visible = False
                        gridtxtissueby.TextBox1.Focus()
                        Exit Sub
                    End If

                    gridtxtcosthead.Visible = False


                    If (MSF1.Row = (MSF1.Rows - 1)) Then
                        MSF1.Rows = MSF1.Rows + 1
                    End If
                    MSF1.Row = MSF1.Row + 1
                    txtmsf1.Visible = False

                    If Not panelsearch.Visible Then g = 1
                    v = MSF1.Row
                    If rbdtnitemcode.Checked = True Then
                        MSF1.Col = 2
                    ElseIf rbdtnitemnm.Checked = True Then
                        MSF1.Col = 4
                    End If


                End If
            End If

            ' The editor for the cursor's new column is opened; the early exits above never reach
            ' this point.
            If MSF1.Col = 2 Then
                SetGridTextBox1()

            ElseIf MSF1.Col = 4 Then
                SetGridTextBox2()
            ElseIf MSF1.Col = 13 Then
                SetGridTextBox3()
            End If
            cn.Close()
        End If
    End Sub
End Class
End Namespace
