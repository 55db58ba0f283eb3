' Computes the tax lines of a goods receipt form, totals them into net and bill amounts, sets grid
' column widths and moves focus between header fields on Enter. Tax_Calc_1 copies percentages from
' MSFTax into the work grid MSF001 and works out each row's amount from its code (column 7),
' percentage (3), sign (2) and formula (5). It passes each row's percentage and amount to SC1 as
' TpN and TaN statements, N being the row's code, before the next row's formula is evaluated. It
' then searches for the base amount whose net matches TxtJvDiffAmt. Tot_Amt totals MSFTax into the
' net, bill and round-off boxes, while Tot_Amt_1 totals MSF001 into netamt only; ModAmt, netamt,
' cshamt and the VAT figures are form fields these routines share.
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Amt001 is the base amount; pass 0 overwrites it with 100 inside the row loop, so the
    ''' caller's value only reaches the totals when MSF001 has no tax rows.
    ''' </summary>
    Private Sub Tax_Calc_1(Optional ByVal Amt001 As Double = 0)
        Dim c, tval As Double
        Dim j, k As Long
        Dim i1 As Integer
        Dim cal As String
        Dim tpval As Double = 0
        Dim Amnt As Object = 0
        Dim x As Integer

        ModAmt = 0
        ' Sizing MSF001 to MSFTax keeps row indexes aligned, which Tot_Amt_1 depends on when it
        ' reads signs from MSFTax by the same index. Only column 3, the percentage, is copied;
        ' other MSF001 columns keep what they already hold.
        MSF001.Rows = MSFTax.Rows
        For i1 = 1 To MSF001.Rows - 1
            MSF001.TextMatrix(i1, 3) = MSFTax.TextMatrix(i1, 3)
        Next
        ' Pass 0 computes the taxes on a base of 100, and the net found there gives the ratio used
        ' to scale the base toward TxtJvDiffAmt for pass 1.
        For x = 0 To 1
            cshamt = 0
            For j = 1 To MSF001.Rows - 1
                If x = 0 Then
                    Amt001 = 100
                End If
                SC1.ExecuteStatement("Ass = " & Val(Amt001))
                SC1.ExecuteStatement("Qty = 0")
                ' With cbimtoimvat ticked, codes 2, 7 and 8 take their amounts from item grid
                ' columns 18, 22 and 24 instead of from a formula.
                If cbimtoimvat.Checked = True Then
                    SC1.ExecuteStatement("Ass = " & Val(Amt001))
                    If MSF001.TextMatrix(j, 7) = "2" Then
                        cal = "0"
                        MSF001.TextMatrix(j, 4) = cal.ToString
                        ' Sums column 18 over every item row; Ta2 is assigned on each step, so
                        ' after the loop it holds the full total. With no item rows the amount
                        ' stays 0 and Ta2 is not assigned.
                        For k = 1 To MSF.Rows - 1
                            c = Val(MSF001.TextMatrix(j, 4)) + Val(MSF.TextMatrix(k, 18))
                            MSF001.TextMatrix(j, 4) = c.ToString
                            SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 4)).ToString())

                        Next
                    ElseIf MSF001.TextMatrix(j, 7) = "7" Then
                        ' The column 22 total is used only when MSF's current column is 22; if
                        ' that column is hidden instead, every code 7 and code 8 row is zeroed. If
                        ' neither holds, the row keeps its earlier amount and Ta7 is not assigned.
                        If MSF.Col = 22 Then
                            cal = "0"
                            MSF001.TextMatrix(j, 4) = cal.ToString
                            For k = 1 To MSF.Rows - 1
                                c = Val(MSF001.TextMatrix(j, 4)) + Val(MSF.TextMatrix(k, 22))
                                MSF001.TextMatrix(j, 4) = c.ToString
                                SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 4)).ToString())
                            Next
                        ElseIf MSF.ColWidth(22) = 0 Then
                            Dim orderTaxtp As Double = 0
                            For i1 = 1 To MSF001.Rows - 1
                                If MSF001.TextMatrix(i1, 7) = "7" Then
                                    MSF001.TextMatrix(i1, 4) = orderTaxtp.ToString

                                    SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(i1, 7) & " = " & Val(MSF001.TextMatrix(i1, 4)).ToString())
                                End If
                                If MSF001.TextMatrix(i1, 7) = "8" Then
                                    MSF001.TextMatrix(i1, 4) = orderTaxtp.ToString
                                    SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(i1, 7) & " = " & Val(MSF001.TextMatrix(i1, 4)).ToString())
                                End If
                            Next
                        End If
                    ElseIf MSF001.TextMatrix(j, 7) = "8" Then
                        ' Same as code 7 but with column 24, except that the total is summed first
                        ' and Ta8 is assigned once.
                        If MSF.Col = 24 Then
                            cal = "0"
                            MSF001.TextMatrix(j, 4) = cal.ToString
                            tval = 0
                            For k = 1 To MSF.Rows - 1
                                tval = tval + Val(MSF.TextMatrix(k, 24))
                            Next
                            MSF001.TextMatrix(j, 4) = tval.ToString
                            SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 4)).ToString())
                        ElseIf MSF.ColWidth(24) = 0 Then
                            Dim orderTaxtp As Double = 0
                            For i1 = 1 To MSF001.Rows - 1
                                If MSF001.TextMatrix(i1, 7) = "7" Then
                                    MSF001.TextMatrix(i1, 4) = orderTaxtp.ToString
                                    SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(i1, 7) & " = " & Val(MSF001.TextMatrix(i1, 4)).ToString())
                                End If
                                If MSF001.TextMatrix(i1, 7) = "8" Then
                                    MSF001.TextMatrix(i1, 4) = orderTaxtp.ToString
                                    SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(i1, 7) & " = " & Val(MSF001.TextMatrix(i1, 4)).ToString())
                                End If
                            Next
                        End If
                    Else
                        ' For all other codes the percentage goes in as TpN before the row's
                        ' formula is evaluated.
                        SC1.ExecuteStatement("Tp" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 3)).ToString())
                        ' Val of the sign followed by "1" gives +1 or -1, so "-" gives -1. Rows
                        ' other than the last keep the absolute result while the last row keeps
                        ' its sign; a non-last row with a 0 percentage keeps its existing amount.
                        If Val(MSF001.TextMatrix(j, 3)) <> 0 And j <> MSF001.Rows - 1 Then
                            tval = CDbl(SC1.Eval(MSF001.TextMatrix(j, 5)) * Val(MSF001.TextMatrix(j, 2) & "1"))
                            tval = Math.Abs(tval)
                            MSF001.TextMatrix(j, 4) = tval.ToString
                        End If
                        If j = MSF001.Rows - 1 Then
                            tval = CDbl(SC1.Eval(MSF001.TextMatrix(j, 5)) * Val(MSF001.TextMatrix(j, 2) & "1"))

                            MSF001.TextMatrix(j, 4) = tval.ToString
                        End If
                        ' With a non-zero percentage TaN is the amount itself; with 0 it is
                        ' assigned as an expression such as 40*-1, so a "-" row enters as a
                        ' negative value.
                        If Val(MSF001.TextMatrix(j, 3)) <> 0 Then
                            SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 4)).ToString())
                        Else
                            SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 4)).ToString() & "*" & MSF001.TextMatrix(j, 2) & "1")
                        End If

                        ' Formatting to "0.00" and converting back to Double rounds to two
                        ' decimals; the cell then shows 12.5, not 12.50.
                        tval = Format(Val(MSF001.TextMatrix(j, 3)), "0.00")
                        MSF001.TextMatrix(j, 3) = tval.ToString
                        tval = Format(Val(MSF001.TextMatrix(j, 4)), "0.00")
                        MSF001.TextMatrix(j, 4) = tval.ToString

                    End If

                Else
                    ' Unticked, every row is formula-driven, except that codes 7 and 8 switch to a
                    ' plain percentage of the base less cshamt once a code 2 amount has been found
                    ' above them.
                    SC1.ExecuteStatement("Tp" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 3)).ToString())
                    If Val(MSF001.TextMatrix(j, 3)) <> 0 And j <> MSF001.Rows Then
                        ' When a code 2 amount exists, codes 7 and 8 are charged on the base minus
                        ' that amount. cshamt is cleared at the start of each pass, so a code 2 row
                        ' placed below them is not deducted.
                        If cshamt = 0 Then
                            tval = CDbl(SC1.Eval(MSF001.TextMatrix(j, 5)) * Val(MSF001.TextMatrix(j, 2) & "1"))
                        Else
                            If MSF001.TextMatrix(j, 7) = "7" Then
                                vtper = Val(MSF001.TextMatrix(j, 3))
                                ' Example: base 100, cshamt 10 and percentage 5 give (100 - 10) *
                                ' 5 / 100 = 4.5. The percentage is also left in vtper (avtper for
                                ' code 8).
                                tval = ((Val(Amt001) - cshamt) * vtper) / 100
                            ElseIf MSF001.TextMatrix(j, 7) = "8" Then
                                avtper = Val(MSF001.TextMatrix(j, 3))
                                tval = ((Val(Amt001) - cshamt) * avtper) / 100
                            Else
                                tval = CDbl(SC1.Eval(MSF001.TextMatrix(j, 5)) * Val(MSF001.TextMatrix(j, 2) & "1"))
                            End If


                        End If

                        MSF001.TextMatrix(j, 4) = tval.ToString
                    End If
                    ' The absolute amounts of codes 2, 7 and 8 are kept in cshamt, vtamt and
                    ' avtamt; cshamt feeds the code 7 and 8 rows below it in this pass.
                    If MSF001.TextMatrix(j, 7) = "2" Then
                        cshamt = Math.Abs(Val(MSF001.TextMatrix(j, 4)))
                    End If
                    If MSF001.TextMatrix(j, 7) = "7" Then
                        vtamt = Math.Abs(Val(MSF001.TextMatrix(j, 4)))
                    End If
                    If MSF001.TextMatrix(j, 7) = "8" Then
                        avtamt = Math.Abs(Val(MSF001.TextMatrix(j, 4)))
                    End If
                    If j = MSF001.Rows Then
                        tval = CDbl(SC1.Eval(MSF001.TextMatrix(j, 5)) * Val(MSF001.TextMatrix(j, 2) & "1"))
                        MSF001.TextMatrix(j, 4) = tval.ToString
                    End If

                    If Val(MSF001.TextMatrix(j, 3)) <> 0 Then
                        SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 4)).ToString())
                    Else
                        SC1.ExecuteStatement("Ta" & MSF001.TextMatrix(j, 7) & " = " & Val(MSF001.TextMatrix(j, 4)).ToString() & "*" & MSF001.TextMatrix(j, 2) & "1")

                    End If

                    tval = Format(Val(MSF001.TextMatrix(j, 3)), "0.00")
                    MSF001.TextMatrix(j, 3) = tval.ToString
                    If Math.Abs(Val(MSF001.TextMatrix(j, 4))) < 0 Then
                        cal = "0"
                        MSF001.TextMatrix(j, 4) = cal.ToString
                    End If
                    tval = Format(Val(MSF001.TextMatrix(j, 4)), "0.00")
                    MSF001.TextMatrix(j, 4) = tval.ToString
                End If
            Next
            ' Amnt totals the tax rows: "-" rows subtract their absolute amount, others add theirs
            ' as stored. ModAmt sums only the rows whose column 9 name is EXCISE, VAT, GST or
            ' SERVICE TAX.
            Amnt = 0
            ModAmt = 0
            For j = 1 To MSF001.Rows - 1
                If MSF001.TextMatrix(j, 2) = "-" Then
                    Amnt = Amnt - Math.Abs(Val(MSF001.TextMatrix(j, 4)))
                Else
                    Amnt = Amnt + Val(MSF001.TextMatrix(j, 4))
                End If
                cal = MSF001.TextMatrix(j, 9).ToUpper
                If cal = "EXCISE" Then
                    tpval = tpval + Val(MSF001.TextMatrix(j, 4))
                End If
                If cal = "EXCISE" Or cal = "VAT" Or cal = "GST" Or cal = "SERVICE TAX" Then
                    ModAmt = ModAmt + Val(MSF001.TextMatrix(j, 4))
                End If
            Next
            ' The net is the base plus the tax total, and is also kept in netamt.
            c = Amnt + (Amt001)
            netamt = c
            'check for JV Amount decimal places
            If x = 0 Then
                ' Example: taxes on 100 give a net of 118 and TxtJvDiffAmt is 590, so the base
                ' becomes 590 * 100 / 118 = 500, rounded to four places; pass 1 then yields a net
                ' of 590.
                Amt001 = (Math.Round(((Val(TxtJvDiffAmt.Text) * Amt001) / Math.Round(c, 2)), 4))
            End If

            ' Both sides are rounded to whole numbers with Decimal.Round, which rounds halves to
            ' even. In pass 0 this compares the net of the base-100 run while Amt001 already holds
            ' the rescaled base. On a match the label gets the JV difference less the taxes and
            ' rounded base, e.g. 590 - (89.6 + 500) = 0.40 for a base of 500.4, and TxtJvDiffAmt
            ' is then reset to the passing amount less the bill amount.
            If Convert.ToInt32(Decimal.Round(Val(TxtJvDiffAmt.Text))) = Convert.ToInt32(Decimal.Round(c)) Then
                LblJvRndOff.Text = Format((Val(TxtJvDiffAmt.Text) - (Amnt + Decimal.Round(Amt001))), "0.00")
                TxtJvDiffAmt.Text = CStr(Val(txtpassingamount.Text) - Val(TxtBillAmt.Text))
                TxtJvAmt.Text = CStr(Decimal.Round(Amt001))
            ElseIf x = 1 Then
                ' CDbl throws on a non-numeric JV difference, unlike the Val calls above. The base
                ' is scaled by the ratio of the JV difference to the net, moving it toward the target.
                Amt001 = Amt001 * CDbl(TxtJvDiffAmt.Text) / c
                ' Setting x back to 0 makes the loop's increment rerun pass 1 with the rescaled
                ' base, until the rounded net equals the rounded JV difference.
                x = x - 1
            End If


        Next

    End Sub
    ''' <summary>
    ''' Starts from AssAmt and adds each MSFTax row's amount, then writes the excise total to
    ''' txtExcAmount, the net rounded to a whole number to the net and bill boxes, and the
    ''' difference to txtrndoff.
    ''' </summary>
    Private Sub Tot_Amt(ByVal AssAmt As Double)
        Dim j As Long
        Dim val1() As String
        Dim c As String
        Dim cal As String
        Dim tpval As Double = 0

        Dim Amnt As Double = AssAmt
        ModAmt = 0

        For j = 1 To MSFTax.Rows - 1
            c = MSFTax.TextMatrix(j, 2)

            ' A "-" row is subtracted, whether its amount is stored signed or as a positive figure.
            If c = "-" Then
                Amnt = Amnt - Math.Abs(Val(MSFTax.TextMatrix(j, 4)))
            Else
                Amnt = Amnt + Val(MSFTax.TextMatrix(j, 4))
            End If
            cal = MSFTax.TextMatrix(j, 9).ToUpper
            If cal = "EXCISE" Then
                tpval = tpval + Val(MSFTax.TextMatrix(j, 4))
            End If
            If cal = "EXCISE" Or cal = "VAT" Or cal = "GST" Or cal = "SERVICE TAX" Then
                ModAmt = ModAmt + Val(MSFTax.TextMatrix(j, 4))
            End If
        Next

        netamt = Amnt
        txtExcAmount.Text = tpval
        ' Decimal.Round rounds halves to even, so 122.5 alone would become 122; when the digits
        ' after the point read as 5, 0.01 is added first, giving 123. The split uses the number's
        ' default string form.
        val1 = Amnt.ToString.Split(".")
        If Amnt.ToString.Contains(".") Then
            If Val(val1(1)) = 5 Then
                txtnetamount.Text = Decimal.Round(Amnt + 0.01)
                TxtBillAmt.Text = Decimal.Round(Amnt + 0.01)
            Else
                txtnetamount.Text = Decimal.Round(Amnt)
                TxtBillAmt.Text = Decimal.Round(Amnt)
            End If
        Else
            txtnetamount.Text = Decimal.Round(Amnt)
            TxtBillAmt.Text = Decimal.Round(Amnt)
        End If
        ' Round-off is the rounded net less the unrounded net, e.g. 123 - 122.5 = 0.50.
        txtrndoff.Text = Format(((CDbl(txtnetamount.Text)) - CDbl(netamt)), "0.00")

    End Sub
    ''' <summary>
    ''' Totals MSF001's amounts onto AssAmt like Tot_Amt but sets no text boxes; only netamt and
    ''' ModAmt change. The sign comes from MSFTax at the same row index, and a "-" row subtracts the
    ''' stored amount itself rather than its absolute value.
    ''' </summary>
    Private Sub Tot_Amt_1(ByVal AssAmt As Double)
        Dim j As Long
        Dim cal As String
        Dim tpval As Double = 0

        Dim Amnt As Double = AssAmt

        ModAmt = 0
        Dim c As String
        For j = 1 To MSF001.Rows - 1
            c = MSFTax.TextMatrix(j, 2)
            If c = "-" Then
                Amnt = Amnt - Val(MSF001.TextMatrix(j, 4))
            Else
                Amnt = Amnt + Val(MSF001.TextMatrix(j, 4))
            End If

            cal = MSF001.TextMatrix(j, 9).ToUpper
            If cal = "EXCISE" Then
                tpval = tpval + Val(MSF001.TextMatrix(j, 4))
            End If
            If cal = "EXCISE" Or cal = "VAT" Or cal = "GST" Or cal = "SERVICE TAX" Then
                ModAmt = ModAmt + Val(MSF001.TextMatrix(j, 4))
            End If
        Next
        netamt = Amnt
    End Sub
    ''' <summary>
    ''' Hides the r_id columns (the odd ones) of the item grid, and the discount and VAT columns 16
    ''' to 24 unless cbimtoimvat is ticked; the Enter walk skips the same columns.
    ''' </summary>
    Private Sub flx_Gr()
        For c As Integer = 1 To MSF.Cols - 1 Step 2
            MSF.set_ColWidth(c, 0)
        Next
        For c As Integer = 16 To 24 Step 2
            ' The guard skips discount and VAT columns that a narrower grid doesn't have.
            If c < MSF.Cols Then MSF.set_ColWidth(c, If(cbimtoimvat.Checked, 870, 0))
        Next
    End Sub
    Private Sub flx_Gr1()
        ' Hides the odd columns 1 to 11 of MSF1 by setting their width to 0.
        MSF1.ColWidth(1) = 0
        MSF1.ColWidth(3) = 0
        MSF1.ColWidth(5) = 0
        MSF1.ColWidth(7) = 0
        MSF1.ColWidth(9) = 0
        MSF1.ColWidth(11) = 0
    End Sub
    Private Sub flx_Gr2()
        ' Hides columns 5 to 8 and 10 of MSFTax; column 9, which Tot_Amt matches against EXCISE,
        ' VAT, GST and SERVICE TAX, gets a width of 5 rather than 0.
        MSFTax.ColWidth(5) = 0
        MSFTax.ColWidth(6) = 0
        MSFTax.ColWidth(7) = 0
        MSFTax.ColWidth(8) = 0
        MSFTax.ColWidth(9) = 5
        MSFTax.ColWidth(10) = 0
    End Sub
    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        ' Enter moves to the GRN number. A space is not cancelled here; the queued backspace then
        ' deletes it from the focused control.
        If Asc(e.KeyChar) = Keys.Return Then
            txtgrnno.Focus()
        End If
        If Asc(e.KeyChar) = Keys.Space Then
            SendKeys.Send("{backspace}")
        End If
    End Sub
    Private Sub txtgrnno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtgrnno.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            ' A read-only or disabled GRN date is skipped, sending focus straight to the party
            ' name.
            If mtbgrndate.ReadOnly = True Or mtbgrndate.Enabled = False Then
                gridtxtpartynm.Focus()
            Else
                mtbgrndate.Focus()
            End If

        End If
    End Sub
    Private Sub txtbillno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbillno.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ' A blank bill number or "0" shows a message and keeps focus on the field.
            If (txtbillno.Text = "" Or txtbillno.Text = "0") Then
                MsgBox("Please Enter Bill No", MsgBoxStyle.Information)
                txtbillno.Focus()
                Exit Sub
            Else
                mtbbilldate.Focus()
            End If
        End If
    End Sub
    Private Sub mtbgrndate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbgrndate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            ' The empty mask "/  /" skips the date checks but still goes through GRN_date_check.
            If mtbgrndate.Text.Trim = "/  /" Then

            ElseIf Not IsDate(mtbgrndate.Text) Then
                MsgBox("Please Enter Valid Date", MsgBoxStyle.Information, MsgTitle)
                mtbgrndate.Focus()
                Exit Sub
            ElseIf Year(mtbgrndate.Text) < 1940 Then
                MsgBox("Year Must Be Greater than 1940 !!", MsgBoxStyle.OkOnly, MsgTitle)
                mtbgrndate.Focus()
                Exit Sub
            End If
            GRN_date_check()
            ' datestate is read after GRN_date_check; only 2, 0 or values below 0 move focus on,
            ' and any other value keeps focus on the date and reports it as earlier than lastdate.
            If datestate = 2 Then
                gridtxtpartynm.Focus()
            ElseIf datestate = 0 Then
                gridtxtpartynm.Focus()
                Exit Sub
            ElseIf datestate < 0 Then
                gridtxtpartynm.Focus()
                Exit Sub
            Else
                mtbgrndate.Focus()
                MsgBox("Enter Date is Less Than '" & lastdate & "' GRN Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
            End If
        Else
        End If
    End Sub
End Class
End Namespace
