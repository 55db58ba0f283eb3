' Keeps the form's item grid MSF and tax grid MSFTax editable through two floating text boxes:
' Txtset edits item cells and TxtSet1 edits tax cells. Pressing Enter moves the editor along a
' fixed column order and then into the tax grid. Each text change recalculates the edited line's
' discount, VAT, additional VAT and total. It then refreshes the assessable value and amount, and
' either rounds the net amount or hands off to Tax_Calc and Tot_Amt. The handlers share form-level
' fields (disamt, vatamt, addvatamt, tot1, assval) and the row indices cashrow, vatrow and
' avatrow, which mark rows of the tax grid that the editor skips when cbimtoimvat is checked.
Imports System.Data.OleDb
Imports System.Math
Imports ADODB
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    'Commodity, amt, vat,adv.vat ,disc

    Private Sub Txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txtset.KeyPress
        ' The even columns from 14 to 26 hold numbers (rate, discount, VAT, additional VAT and
        ' line total), so keystrokes there pass through onlynumber before they reach the box.
        If MSF.Col = 14 Or MSF.Col = 16 Or MSF.Col = 18 Or MSF.Col = 20 Or MSF.Col = 22 Or MSF.Col = 24 Or MSF.Col = 26 Then
            e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), Txtset))
        End If

        ' Enter commits the edit. Column navigation below only runs when column 10 of the row has
        ' a value; otherwise the editor jumps straight to the tax grid.
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = Txtset.Text
            lbldesc.Visible = True
            lbldesc.BringToFront()
            ' Shows columns 4 and 6 of the current row as a caption while the row is being edited.
            lbldesc.Text = MSF.TextMatrix(MSF.Row, 4) & " - " & MSF.TextMatrix(MSF.Row, 6)

            If MSF.TextMatrix(MSF.Row, 10) <> "" Then

            ElseIf cbimtoimvat.Checked = True Then

                ' "/  /" is how the masked date box reads when nothing is typed, so this tests for
                ' an entered date.
                If cmbcomd.Text <> "" And mtbgrndate.Text.Trim <> "/  /" Then
                    Dim taxRow As Integer
                    MSFTax.Row = 1
                    MSFTax.Col = 3
                    For taxRow = MSFTax.Row To MSFTax.Rows - 1
                        ' Moves the editor to the first tax row that is not the cash, VAT or
                        ' additional VAT row, then stops scanning. If every row is one of those
                        ' three, the editor is not moved.
                        If (MSFTax.Col = 3 And taxRow <> cashrow Or MSFTax.Col = 4 And taxRow <> cashrow) And (MSFTax.Col = 3 And taxRow <> vatrow Or MSFTax.Col = 4 And taxRow <> vatrow) And (MSFTax.Col = 3 And taxRow <> avatrow Or MSFTax.Col = 4 And taxRow <> avatrow) Then
                            If taxRow = MSFTax.Rows Then
                                Tot_Amt(Val(txtassval.Text))
                                txtrmks.Focus()
                            Else
                                MSFTax.Row = taxRow
                                MSFTax.Col = 3
                                Call SetTextBox1()
                                Exit For
                            End If
                        End If
                    Next
                    Exit Sub
                Else
                    MsgBox("Please Enter The Bill Date Or Commodity !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbgrndate.Focus()
                    Exit Sub
                End If

            Else
                MSFTax.Row = 1
                MSFTax.Col = 3
                Call SetTextBox1()
                Exit Sub
            End If

            If MSF.Col = 14 Then
                ' Column 13 holds the PO rate. A rate above it is refused only when a PO rate
                ' exists (greater than 0), and the editor reopens on column 14.
                If Val(MSF.TextMatrix(MSF.Row, 14)) > Val(MSF.TextMatrix(MSF.Row, 13)) And Val(MSF.TextMatrix(MSF.Row, 13)) > 0 Then
                    MsgBox("Please Enter The Rate Is Smaller Than PO Rate.", MsgBoxStyle.Information, MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 14
                    SetTextBox()
                    Exit Sub
                End If

                ' The step after the rate depends on the mode: with cbimtoimvat the editor goes to
                ' discount percent (16); with EnggOff = 1 it goes straight to the line total (26);
                ' otherwise the row ends.
                If cbimtoimvat.Checked = True Then
                    MSF.Col = 16
                ElseIf EnggOff = 1 Then
                    MSF.Col = 26
                Else
                    GoTo NextRow
                End If
                GoTo ShowEditor
            ElseIf MSF.Col = 16 Then
                MSF.Col = 18
                GoTo ShowEditor
            ElseIf MSF.Col = 18 Then
                MSF.Col = 20
                GoTo ShowEditor
            ElseIf MSF.Col = 20 Then
                MSF.Col = 22
                GoTo ShowEditor
            ElseIf MSF.Col = 22 Then
                MSF.Col = 24
                GoTo ShowEditor
            ElseIf MSF.Col = 24 Then
                MSF.Col = 26
                GoTo ShowEditor
            ElseIf MSF.Col = 26 Then
NextRow:
                ' The grid always keeps one spare row at the bottom, so leaving the last row adds
                ' a new one first.
                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                If ChkVatAmt.Checked = False Then
                    Dim tem As Double
                    ' Without ChkVatAmt the finished row's total is reset to quantity times rate,
                    ' for example 5 × 20 = 100, which drops any discount or VAT from column 26.
                    tem = Val(MSF.TextMatrix(MSF.Row - 1, 12)) * Val(MSF.TextMatrix(MSF.Row - 1, 14))
                    MSF.TextMatrix(MSF.Row - 1, 26) = tem.ToString
                End If
                ' If a real row follows, the editor moves to its rate column. After a row has just
                ' been appended, the new row index is Rows - 1, so control passes to the first tax
                ' cell instead.
                If MSF.Row <= MSF.Rows - 2 Then
                    Txtset.Visible = True
                    Txtset.Enabled = True
                Else
                    Txtset.Visible = False
                    Txtset.Enabled = False
                    MSFTax.Row = 1
                    MSFTax.Col = 3
                    Call SetTextBox1()
                    lbldesc.SendToBack()
                    lbldesc.Visible = False

                    Exit Sub
                End If
                MSF.Col = 14
            End If
ShowEditor:
            ' Only columns above 13 are editable, so SetTextBox is not called for descriptive
            ' columns.
            If MSF.Col > 13 Then SetTextBox()


        End If

    End Sub

    ''' <summary>
    ''' Recomputes the current line on every keystroke and writes results straight into the grid, so
    ''' derived cells always follow the typed value.
    ''' </summary>
    Private Sub Txtset_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtset.TextChanged
        Dim netamt As Double, tdis As Double, vat As Double, avat As Double

        Dim j As Long
        Dim itmp As Decimal

        MSF.Text = Txtset.Text

        ' Column 26 is the line total. Editing any other column works forward from quantity and
        ' rate; editing the total works backward, and only when ChkVatAmt is checked.
        If MSF.Col <> 26 Then


            ' Gross value = quantity (12) × rate (14). For example, 10 × 50 = 500.
            netamt = Val(MSF.TextMatrix(MSF.Row, 12)) * Val(MSF.TextMatrix(MSF.Row, 14))
            ' Discount can be typed as an amount (18) or a percent (16), and each fills the other.
            ' Here 25 on 500 gives 5.000 percent. A zero gross value divides by 1 to avoid
            ' dividing by zero.
            If MSF.Col = 18 Then
                If Val(Txtset.Text) > netamt Then Txtset.Text = ""
                disper = 100 * Val(MSF.TextMatrix(MSF.Row, 18)) / CDbl(IIf(netamt = 0, 1, netamt))
                disper = Format(disper, "0.000")
                MSF.TextMatrix(MSF.Row, 16) = disper.ToString
            Else
                If Val(Txtset.Text) > 100 And MSF.Col = 16 Then Txtset.Text = ""

                ' From a percent: 500 × 5 / 100 = 25.00. When a commodity is chosen, all rows'
                ' discount amounts are summed into row 1, column 4 of the tax grid.
                disamt = netamt * Val(MSF.TextMatrix(MSF.Row, 16)) / 100
                disamt = Format(disamt, "0.00")
                MSF.TextMatrix(MSF.Row, 18) = disamt.ToString
                damt = 0
                If cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        damt = damt + Val(MSF.TextMatrix(i, 18))
                    Next
                    MSFTax.TextMatrix(1, 4) = damt.ToString
                End If
            End If
            ' VAT is charged on the discounted value, here 500 - 25 = 475.
            tdis = netamt - Val(MSF.TextMatrix(MSF.Row, 18))

            ' VAT works the same way: an amount in 22 fills the percent in 20, and a percent fills
            ' the amount. For example, 5% of 475 = 23.75. The sum over all rows goes to the VAT
            ' row of the tax grid.
            If MSF.Col = 22 Then
                If Val(Txtset.Text) > tdis Then Txtset.Text = ""

                vatper = 100 * Val(MSF.TextMatrix(MSF.Row, 22)) / CDbl(IIf(tdis = 0, 1, tdis))
                vatper = Format(vatper, "0.000")
                MSF.TextMatrix(MSF.Row, 20) = vatper.ToString
            Else
                If Val(Txtset.Text) > 100 And MSF.Col = 20 Then Txtset.Text = ""

                vatamt = tdis * Val(MSF.TextMatrix(MSF.Row, 20)) / 100
                vatamt = Format(vatamt, "0.00")

                MSF.TextMatrix(MSF.Row, 22) = vatamt.ToString
                vamt = 0


                If cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        vamt = vamt + Val(MSF.TextMatrix(i, 22))
                    Next
                    MSFTax.TextMatrix(vatrow, 4) = vamt.ToString
                End If
            End If


            ' Additional VAT is taken as a percent from column 28 on the discounted value. While
            ' column 24 itself is edited, the typed amount is kept.
            If MSF.Col = 24 Then

            Else
                addvatamt = tdis * Val(MSF.TextMatrix(MSF.Row, 28)) / 100
                addvatamt = Format(addvatamt, "0.00")
                MSF.TextMatrix(MSF.Row, 24) = addvatamt.ToString
            End If
            ' Line total = gross - discount + VAT + additional VAT, for example 500 - 25 + 23.75 +
            ' 0 = 498.75.
            tot1 = netamt - Val(MSF.TextMatrix(MSF.Row, 18)) + Val(MSF.TextMatrix(MSF.Row, 22)) + Val(MSF.TextMatrix(MSF.Row, 24))
            tot1 = Format(tot1, "0.00")
            MSF.TextMatrix(MSF.Row, 26) = tot1.ToString
        ElseIf ChkVatAmt.Checked = True Then
            ' An empty or zero quantity is set to 1 so the per-unit division below has a divisor.
            If (Val(MSF.TextMatrix(MSF.Row, 12)) = 0) Then

                MSF.TextMatrix(MSF.Row, 12) = Convert.ToDouble("1")

            End If

            vat = Val(MSF.TextMatrix(MSF.Row, 20))
            avat = Val(MSF.TextMatrix(MSF.Row, 28))
            vat = vat + avat
            ' itmp is the per-unit value before tax: total / (1 + (VAT% + additional VAT%) / 100)
            ' / quantity. For example, 1050 / 1.05 / 10 = 100.
            itmp = (Val(MSF.TextMatrix(MSF.Row, 26)) / ((vat / 100) + 1)) / Val(MSF.TextMatrix(MSF.Row, 12))
            Dim ttot As Double
            ' The rate is grossed back up for the discount, rate = itmp × 100 / (100 - discount%).
            ' With no discount the rate stays 100, and VAT becomes 100 × 5 / 100 × 10 = 50.
            ttot = (Convert.ToDouble(itmp * 100) / (100 - Val(MSF.TextMatrix(MSF.Row, 16))))
            MSF.TextMatrix(MSF.Row, 14) = ttot.ToString
            disamt = Val(ttot) * (Val(MSF.TextMatrix(MSF.Row, 16)) / 100 * Val(MSF.TextMatrix(MSF.Row, 12)))
            disamt = Format(disamt, "0.00")
            MSF.TextMatrix(MSF.Row, 18) = disamt.ToString
            vatamt = Val(itmp) * (Val(MSF.TextMatrix(MSF.Row, 20)) / 100 * Val(MSF.TextMatrix(MSF.Row, 12)))
            vatamt = Format(vatamt, "0.00")
            MSF.TextMatrix(MSF.Row, 22) = vatamt.ToString
            addvatamt = Val(itmp) * (Val(MSF.TextMatrix(MSF.Row, 28)) / 100 * Val(MSF.TextMatrix(MSF.Row, 12)))
            addvatamt = Format(addvatamt, "0.00")
            MSF.TextMatrix(MSF.Row, 24) = addvatamt.ToString
        End If
        ' Totals are skipped until a quantity exists and the rate is not exactly "0.00".
        If MSF.TextMatrix(MSF.Row, 12) = "" Or MSF.TextMatrix(MSF.Row, 14) = "0.00" Then Exit Sub

        Dim tqty As Decimal
        Dim trate As Decimal

        ' Quantity text that is not yet a number, such as a lone "." or "-", stops the totals here.
        If Not Decimal.TryParse(MSF.TextMatrix(MSF.Row, 12), tqty) Then Exit Sub
        trate = Val(MSF.TextMatrix(MSF.Row, 14))

        ' Quantity is normalized to three decimals and rate to four, and both are written back to
        ' the grid.
        tqty = Format(tqty, "0.000")
        MSF.TextMatrix(MSF.Row, 12) = tqty

        trate = Format(trate, "0.0000")
        MSF.TextMatrix(MSF.Row, 14) = trate
        Dim tmpmsfsum As Double = 0

        ' txtamount is the sum of every row's line total. txtassval sums quantity × rate over all
        ' rows, including row 0.
        For j = 1 To MSF.Rows - 1
            tmpmsfsum = tmpmsfsum + Val(MSF.TextMatrix(j, 26))
        Next
        assval = 0
        For j = 0 To MSF.Rows - 1
            assval = assval + (Val(MSF.TextMatrix(j, 12)) * Val(MSF.TextMatrix(j, 14)))
        Next
        txtassval.Text = assval
        txtamount.Text = tmpmsfsum

        ' Without a commodity there is no tax grid step. The amount is rounded to a whole number
        ' and the difference is shown as round-off.
        If cmbcomd.Text = "" Then
            Dim s As String = txtamount.Text.ToString
            Dim ch As Char() = New Char(0) {}
            ch(0) = "."
            Dim str As String() = s.Split(ch)

            If txtamount.Text.ToString.Contains(".") Then
                ' The text after the decimal point is checked for a value of 5. If it is 5, 0.01
                ' is added first so Math.Round, which rounds halves to even, still rounds up:
                ' 122.5 becomes 123, not 122.
                If Val(str(1)) = 5 Then
                    txtnetamount.Text = Round(Val(txtamount.Text) + 0.01)
                    TxtBillAmt.Text = Round(Val(txtamount.Text) + 0.01)
                Else
                    txtnetamount.Text = Round(Val(txtamount.Text))
                    TxtBillAmt.Text = Round(Val(txtamount.Text))
                End If
            Else
                txtnetamount.Text = Round(Val(txtamount.Text))
                TxtBillAmt.Text = Round(Val(txtamount.Text))
            End If

            netamt = Convert.ToDecimal(txtnetamount.Text)

            txtrndoff.Text = netamt - Val(txtamount.Text)
        Else
            ' With a commodity, tax rows are recalculated unless cbimtoimvat is checked, and then
            ' the bill totals are rebuilt from the assessable value.
            If cbimtoimvat.Checked = False Then
                Call Tax_Calc()
            End If
            Call Tot_Amt(Val(txtassval.Text))
        End If

    End Sub

    ''' <summary>
    ''' Hiding the box on leave keeps it from showing over a cell it no longer edits.
    ''' </summary>
    Private Sub Txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtset.Leave
        Txtset.Visible = False
    End Sub

    Private Sub TxtSet1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSet1.KeyPress
        ' Tax grid columns 3 (percent) and 4 (amount) accept numbers only.
        If MSFTax.Col = 3 Or MSFTax.Col = 4 Then e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), TxtSet1))
        Dim intCnt As Integer
        If Asc(e.KeyChar) = 13 Then

            MSFTax.Text = TxtSet1.Text
            ' In the unchecked mode the editor walks every tax row, column 3 then column 4. After
            ' the last row's amount it totals the bill and focuses the remarks box.
            If cbimtoimvat.Checked = False Then
                If MSFTax.Col = 3 Then

                    MSFTax.Col = 4
                    Call SetTextBox1()

                ElseIf MSFTax.Col = 4 Then
                    If MSFTax.Row = MSFTax.Rows - 1 Then
                        Call Tot_Amt(Val(txtassval.Text))
                        txtrmks.Focus()
                        Exit Sub
                    Else
                        MSFTax.Col = 3
                        MSFTax.Row = MSFTax.Row + 1
                        Call SetTextBox1()
                    End If
                End If
            Else


                ' In the checked mode the cash, VAT and additional VAT rows are stepped over, up
                ' to three in a row, before the editor reopens on column 3.
                If MSFTax.Row = cashrow Or MSFTax.Row = vatrow Or MSFTax.Row = avatrow Then
                    MSFTax.Row = MSFTax.Row + 1
                    If MSFTax.Row = cashrow Or MSFTax.Row = vatrow Or MSFTax.Row = avatrow Then
                        MSFTax.Row = MSFTax.Row + 1
                        If MSFTax.Row = cashrow Or MSFTax.Row = vatrow Or MSFTax.Row = avatrow Then
                            MSFTax.Row = MSFTax.Row + 1
                        End If
                    End If
                    MSFTax.Col = 3
                    Call SetTextBox1()

                ElseIf MSFTax.Col = 3 Then

                    MSFTax.Col = 4
                    Call SetTextBox1()

                ElseIf MSFTax.Col = 4 Then
                    ' intCnt is the row tested as a special row: row 1 itself when the editor is
                    ' on row 1, otherwise the row below the current one.
                    If MSFTax.Row = 1 Then
                        intCnt = 0
                        intCnt = intCnt + 1
                    Else
                        intCnt = MSFTax.Row + 1
                    End If
                    If intCnt = cashrow Or intCnt = vatrow Or intCnt = avatrow Then
                        If MSFTax.Row = MSFTax.Rows - 1 Then
                            Call Tot_Amt(Val(txtassval.Text))
                            txtrmks.Focus()
                            Exit Sub
                        End If
                        If MSFTax.Row = MSFTax.Rows - 1 Then

                            Call Tot_Amt(Val(txtassval.Text))
                            txtrmks.Focus()
                        Else

                            ' When the special row is the last row, no editable row follows, so
                            ' the bill is totalled instead of moving the editor.
                            If intCnt = MSFTax.Rows - 1 Then

                                TxtSet1.Visible = False
                                Call Tot_Amt(Val(txtassval.Text))
                                txtrmks.Focus()
                            Else
                                MSFTax.Row = intCnt + 1
                                MSFTax.Col = 3
                                Call SetTextBox1()
                            End If

                        End If
                        If MSFTax.Row = cashrow Or MSFTax.Row = vatrow Or MSFTax.Row = avatrow Then

                            If MSFTax.Row = MSFTax.Rows - 1 Then
                                Call Tot_Amt(Val(txtassval.Text))
                                txtrmks.Focus()
                                Exit Sub
                            End If
                            MSFTax.Row = MSFTax.Row + 1
                            If MSFTax.Row = MSFTax.Rows - 1 Then
                                Call Tot_Amt(Val(txtassval.Text))
                                txtrmks.Focus()
                            Else
                                Call SetTextBox1()
                            End If
                        End If
                    ElseIf MSFTax.Row = MSFTax.Rows - 1 Then
                        Call Tot_Amt(Val(txtassval.Text))
                        txtrmks.Focus()
                    Else
                        MSFTax.Col = 3
                        MSFTax.Row = MSFTax.Row + 1
                        Call SetTextBox1()
                    End If


                End If
            End If
        End If
    End Sub

    Private Sub TxtSet1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet1.TextChanged
        Dim tassval As Double
        tassval = Val(txtassval.Text)

        ' Column 3 holds a percent, so any value above 100 is cleared.
        If MSFTax.Col = 3 And Val(TxtSet1.Text) > 100 Then TxtSet1.Text = ""
        ' A zero entry that differs from the item grid's current cell also sets the row's amount
        ' (column 4) to 0.
        If TxtSet1.Text <> MSF.Text And Val(TxtSet1.Text) = 0 Then

            Dim rindex As Integer = 0

            MSFTax.TextMatrix(MSFTax.Row, 4) = rindex.ToString
        End If
        ' Tax cells store the numeric value, so partial text such as "5." is stored as 5 before
        ' Tax_Calc and Tot_Amt recompute.
        MSFTax.Text = Val(TxtSet1.Text)


        Call Tax_Calc()
        ' The assessable value is read before the tax recalculation and passed to Tot_Amt.
        Call Tot_Amt(Val(tassval))

    End Sub

    Private Sub TxtSet1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet1.Leave
        TxtSet1.Visible = False
    End Sub
    ''' <summary>
    ''' Resets the form for a new entry: the party selector is enabled and reloaded, the entry
    ''' number box is hidden, and the date is set to the server time.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clearform()

        gridtxtpartynm.Enabled = True
        GridTxtPartynmQuery()
        gridtxtentno.Visible = False
        mtbgrndate.Text = Convert.ToString(ServerDateTime)
        ' Saving is enabled only when the user's Add right is nonzero.
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub


End Class
End Namespace
