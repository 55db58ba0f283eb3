' Handles the editing events of a purchase entry form whose flex grid MSF holds one item per row:
' quantity in column 22, rate in 24, discount, scheme, VAT and additional-VAT percent/amount
' pairs, and the line total in 38. Pressing Enter on a cell opens an editor over it (lookup box,
' combo or text box). Text changes in that editor are pushed back into the cell, the row's amounts
' are recalculated, and the form totals and the MSF1 ledger grid are refreshed. The lookup
' editor's Enter handler checks the item against MstItm, stores its code and moves through the
' columns in an order set by the purchase type and cbimtoimvat. The handlers share the form fields
' cn, cmd, dr and sql and many calculation fields.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_Purchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the editor text into the current cell and recomputes that row. For any column but 38
    ''' the calculation runs forward and keeps each percent/amount pair in step, whichever of the
    ''' two was edited. On column 38 with ChkVatAmt ticked it runs backward from the line total to
    ''' the rate. Results also land in form fields (disamt, vatamt, tot1 and others) that the rest
    ''' of the form shares.
    ''' </summary>
    Private Sub TxtSet_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet.TextChanged
        MSF.Text = TxtSet.Text
        ' Reads as (MSF.Col = 38) = False, so this branch runs whenever column 38 is not the one
        ' being edited.
        If MSF.Col = 38 = False Then
            Dim tot As Double
            ' Gross line value is quantity (22) times rate (24), e.g. 10 × 12.50 = 125.
            tot = Val(MSF.TextMatrix(MSF.Row, 22)) * Val(MSF.TextMatrix(MSF.Row, 24))
            ' When the discount amount (28) is edited, an amount above the gross value clears the
            ' editor. The percent in column 26 is then derived from the amount, e.g. 25 on 125
            ' gives 20.00.
            If MSF.Col = 28 Then
                If Val(TxtSet.Text) > tot Then
                    TxtSet.Text = ""
                End If
                Dim dis As Double
                ' A zero gross value is replaced by 1 so the percent calculation cannot divide by
                ' zero.
                dis = CDbl(IIf(tot = 0, 1, tot))
                disper = CDec(100 * Val(MSF.TextMatrix(MSF.Row, 28)) / dis)
                disper = CDec(Format(disper, "0.00"))
                MSF.TextMatrix(MSF.Row, 26) = disper.ToString
            Else
                ' When the percent (26) or any other column is edited, a percent above 100 is
                ' cleared and the amount is derived from it, e.g. 20% of 125 = 25.00.
                If Val(TxtSet.Text) > 100 And MSF.Col = 26 Then
                    TxtSet.Text = ""
                End If
                disamt = CDec(tot * Val(MSF.TextMatrix(MSF.Row, 26)) / 100)
                disamt = CDec(Format(disamt, "0.00"))
                MSF.TextMatrix(MSF.Row, 28) = disamt.ToString
                damt = 0
                ' With a commodity chosen, the discount column is summed over item rows from 1 and
                ' posted to row 1, column 4 of MSF1.
                If cmbcomd.Text = "" Then
                    vamt = CDbl("0")
                Else
                    For i = 1 To MSF.Rows - 1
                        damt += Val(MSF.TextMatrix(i, 28))
                    Next
                    MSF1.TextMatrix(1, 4) = damt.ToString
                End If
            End If
            Dim vatasval, skimasval As Double
            ' Scheme works on the value after discount: 125 − 25 = 100.
            vatasval = tot - Val(MSF.TextMatrix(MSF.Row, 28))
            ' Uses the same pair logic as discount: amount 32 is capped at vatasval and percent 30
            ' is capped at 100.
            If MSF.Col = 32 Then
                If Val(TxtSet.Text) > vatasval Then
                    TxtSet.Text = ""
                End If
                Dim skimdis As Double
                skimdis = CDbl(IIf(vatasval = 0, 1, vatasval))
                skimper = CDec(100 * Val(MSF.TextMatrix(MSF.Row, 32)) / skimdis)
                skimper = CDec(Format(skimper, "0.00"))
                MSF.TextMatrix(MSF.Row, 30) = skimper.ToString
            Else
                If Val(TxtSet.Text) > 100 And MSF.Col = 30 Then
                    TxtSet.Text = ""
                End If
                skimamt = CDec(vatasval * Val(MSF.TextMatrix(MSF.Row, 30)) / 100)
                skimamt = CDec(Format(skimamt, "0.00"))
                MSF.TextMatrix(MSF.Row, 32) = skimamt.ToString
            End If
            ' VAT base after both deductions; with a 5% scheme it is 100 − 5 = 95.
            skimasval = tot - Val(MSF.TextMatrix(MSF.Row, 28)) - Val(MSF.TextMatrix(MSF.Row, 32))

            ' VAT pair 34/36 is capped the same way, and the VAT column total goes to the MSF1 row
            ' held in vatrow.
            If MSF.Col = 36 Then
                If Val(TxtSet.Text) > skimasval Then
                    TxtSet.Text = ""
                End If
                Dim vatdis As Double
                vatdis = CDbl(IIf(skimasval = 0, 1, skimasval))
                vatper = CDec(100 * Val(MSF.TextMatrix(MSF.Row, 36)) / vatdis)
                vatper = CDec(Format(vatper, "0.00"))
                MSF.TextMatrix(MSF.Row, 34) = vatper.ToString
            Else
                If Val(TxtSet.Text) > 100 And MSF.Col = 34 Then
                    TxtSet.Text = ""
                End If
                vatamt = CDec(skimasval * Val(MSF.TextMatrix(MSF.Row, 34)) / 100)
                vatamt = CDec(Format(vatamt, "0.00"))
                MSF.TextMatrix(MSF.Row, 36) = vatamt.ToString
                vamt = 0
                If cmbcomd.Text = "" Then
                    vamt = CDbl("0")
                Else
                    For i = 1 To MSF.Rows - 1
                        vamt += Val(MSF.TextMatrix(i, 36))
                    Next
                    MSF1.TextMatrix(CInt(vatrow), 4) = vamt.ToString
                End If
            End If
            ' Additional VAT (37) is recomputed from the percent in column 39 on the same base as
            ' VAT, unless column 37 itself is being edited.
            If MSF.Col = 37 Then

            Else
                addvatamt = CDec(skimasval * Val(MSF.TextMatrix(MSF.Row, 39)) / 100)
                addvatamt = CDec(Format(addvatamt, "0.00"))
                MSF.TextMatrix(MSF.Row, 37) = addvatamt.ToString
            End If

            ' Line total = gross − discount − scheme + VAT + additional VAT, e.g. 125 − 25 − 5 +
            ' 4.75 (5% of 95) + 0 = 99.75.
            tot1 = CDec(tot - Val(MSF.TextMatrix(MSF.Row, 28)) - Val(MSF.TextMatrix(MSF.Row, 32)) + Val(MSF.TextMatrix(MSF.Row, 36)) + Val(MSF.TextMatrix(MSF.Row, 37)))
            tot1 = CDec(Format(tot1, "0.00"))
            MSF.TextMatrix(MSF.Row, 38) = tot1.ToString
        ElseIf ChkVatAmt.Checked = True Then
            ' A quantity of zero becomes 1 so the per-unit division below has a divisor.
            If Val(MSF.TextMatrix(MSF.Row, 22)) = 0 Then
                MSF.TextMatrix(MSF.Row, 22) = Convert.ToDouble("1")
            End If
            Dim arate, avat, aadvat, ataxper, taxablerate, discrate As Double
            avat = Val(MSF.TextMatrix(MSF.Row, 34))
            aadvat = Val(MSF.TextMatrix(MSF.Row, 39))
            ataxper = avat + aadvat
            ' Takes VAT plus additional VAT off the total and divides by quantity to get the
            ' per-unit taxable rate, e.g. total 118, VAT 18%, none additional, quantity 1 gives
            ' 100.
            arate = Val(MSF.TextMatrix(MSF.Row, 38)) / ((ataxper / 100) + 1) / Val(MSF.TextMatrix(MSF.Row, 22))
            ' Undoes the scheme percentage and then the discount percentage to reach the gross
            ' rate written to column 24. With both at 0 the rate stays 100.
            taxablerate = (CDec(arate) * 100) / (100 - Val(MSF.TextMatrix(MSF.Row, 30)))
            ' Example: 20% discount and no scheme gives 100 × 100 / 80 = 125.00 in column 24.
            discrate = (CDec(taxablerate) * 100) / (100 - Val(MSF.TextMatrix(MSF.Row, 26)))
            discrate = CDbl((Format(discrate, "0.00")))
            MSF.TextMatrix(MSF.Row, 24) = discrate.ToString
            ' Each amount is the per-unit base × percent × quantity, using the same bases as the
            ' forward path: gross rate for discount, post-discount rate for scheme, taxable rate
            ' for VAT. In the example, discount is 125 × 20% × 1 = 25.00.
            disamt = CDec(Val(discrate) * (Val(MSF.TextMatrix(MSF.Row, 26)) / 100 * Val(MSF.TextMatrix(MSF.Row, 22))))
            disamt = CDec((Format(disamt, "0.00")))
            MSF.TextMatrix(MSF.Row, 28) = disamt.ToString
            skimamt = CDec(Val(taxablerate) * (Val(MSF.TextMatrix(MSF.Row, 30)) / 100 * Val(MSF.TextMatrix(MSF.Row, 22))))
            skimamt = CDec((Format(skimamt, "0.00")))
            MSF.TextMatrix(MSF.Row, 32) = skimamt.ToString
            vatamt = CDec(Val(arate) * (Val(MSF.TextMatrix(MSF.Row, 34)) / 100 * Val(MSF.TextMatrix(MSF.Row, 22))))
            vatamt = CDec((Format(vatamt, "0.00")))
            MSF.TextMatrix(MSF.Row, 36) = vatamt.ToString

            addvatamt = CDec(Val(arate) * (Val(MSF.TextMatrix(MSF.Row, 39)) / 100 * Val(MSF.TextMatrix(MSF.Row, 22))))
            addvatamt = CDec((Format(addvatamt, "0.00")))
            MSF.TextMatrix(MSF.Row, 37) = addvatamt.ToString
        End If
        ' Totals are skipped while the quantity is blank or the rate is zero.
        If MSF.TextMatrix(MSF.Row, 22) = "" Or MSF.TextMatrix(MSF.Row, 24) = "0.00" Then Exit Sub

        Dim dd As Decimal
        Dim rate As Decimal
        dd = CDec(Val(MSF.TextMatrix(MSF.Row, 22)))
        rate = CDec(Val(MSF.TextMatrix(MSF.Row, 24)))
        ' Quantity is normalised to three decimals and rate to two before both are written back
        ' and used in the sums.
        dd = CDec(Format(dd, "0.000"))
        MSF.TextMatrix(MSF.Row, 22) = CStr(dd)
        rate = CDec(Format(rate, "0.00"))
        MSF.TextMatrix(MSF.Row, 24) = CStr(rate)
        Dim sumtot1 As Double = 0
        Dim k As Long

        ' Line totals are summed over rows from 1. Assessable value is quantity × rate summed over
        ' every row from 0.
        For k = 1 To MSF.Rows - 1
            sumtot1 += Val(MSF.TextMatrix(k, 38))
        Next
        assval = 0
        For k = 0 To MSF.Rows - 1
            assval += Val(MSF.TextMatrix(k, 22)) * Val(MSF.TextMatrix(k, 24))
        Next


        txtassval.Text = CStr(assval)
        txtamt.Text = CStr(sumtot1)
        ' Without a commodity, the net amount is the total rounded to a whole number and the
        ' round-off shows the difference, e.g. 1234.40 gives 1234 and −0.40. Decimal.Round rounds
        ' halves to even, so 1234.50 also gives 1234. With a commodity, Tax_Calc (when cbimtoimvat
        ' is ticked) and Tot_Amt take over.
        If cmbcomd.Text = "" Then
            txtnetamt.Text = CStr(Decimal.Round(CDec(txtamt.Text)))
            netamt = Convert.ToDecimal(txtnetamt.Text)
            txtrndoff.Text = CStr(netamt - Convert.ToDecimal(txtamt.Text))
        Else
            If cbimtoimvat.Checked = True Then
                Call Tax_Calc()
            End If
            Call Tot_Amt(Val(txtassval.Text))
        End If
    End Sub

    ''' <summary>
    ''' While the user moves through the item lookup list, the highlighted item's name, group, sub
    ''' group and unit stock appear in the side labels.
    ''' </summary>
    Private Sub AtxtSet_DGVKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AtxtSet.DGVKeyUp
        lbLeftitemnamedisp.Text = NullStr(AtxtSet.DataGridView1.Item("ItemNme", AtxtSet.DataGridView1.CurrentRow.Index).Value)
        lbLeftitemgrpdisp.Text = NullStr(AtxtSet.DataGridView1.Item("Item Group", AtxtSet.DataGridView1.CurrentRow.Index).Value)
        lbLeftitemsubgrpdisp.Text = NullStr(AtxtSet.DataGridView1.Item("Sub Group", AtxtSet.DataGridView1.CurrentRow.Index).Value)
        lblcurrstockdisp.Text = NullStr(AtxtSet.DataGridView1.Item("UnitStock", AtxtSet.DataGridView1.CurrentRow.Index).Value)
    End Sub

    Private Sub AtxtSet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtSet.KeyPress
    End Sub

    ''' <summary>
    ''' The lookup editor hides as soon as it loses focus.
    ''' </summary>
    Private Sub aTxtSet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtSet.Leave
        AtxtSet.Visible = False
    End Sub

    Private Sub dtpbilldt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpbilldt.GotFocus
        ' Home then Shift+End selects the whole date text, so typing replaces it.
        SendKeys.Send("{Home}+{End}")
    End Sub

    Private Sub dtpbilldt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpbilldt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' "/  /" is the empty date mask, so Enter on an empty date fills in today's date.
            If dtpbilldt.Text.Trim = "/  /" Then
                Dim Dt As String
                Dt = CStr(Date.Now.Date)
                dtpbilldt.Text = Dt
            End If
        End If
    End Sub

    Private Sub dtpbilldt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpbilldt.Leave
        ' Focus returns here until the text parses as a date, so the user cannot leave with an
        ' invalid bill date.
        If IsDate(dtpbilldt.Text) = False Then
            MsgBox("Enter Date In Right Format !!!     ""format is DD/MM/YYYY""")
            dtpbilldt.Focus()
        End If
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        ' Enter on a cell opens that column's editor: the lookup box for columns 2 and 4, a combo
        ' for 8, and a text box elsewhere.
        If e.keyAscii = 13 Then
            If (MSF.Col = 4 Or MSF.Col = 2) Then
                SetATextBox()
            ElseIf MSF.Col = 8 Then
                SetComboBox()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    Private Sub GridtxtPurHead_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtPurHead.TKeyPress
        ' Enter moves on to cmbtype only once a purchase account has been entered.
        If Asc(e.KeyChar) = 13 Then
            If GridtxtPurHead.TextBox1.Text = "" Then
                MsgBox("Enter Purchase Account !!!", , MsgTitle)
                GridtxtPurHead.TextBox1.Focus()
            Else
                cmbtype.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Puts the stock of the item named in the lookup editor into column 41: first the code is
    ''' found by name, then CurrStock is read for that code. If no name matches, the code stays 0
    ''' and the cell is left unchanged. A null or empty stock shows as 0.
    ''' </summary>
    Private Sub fillcurrstock()
        Dim code As Integer
        sql = "select cditem from mstitm where ItemNme=@ItemNme"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", AtxtSet.TextBox1.Text)
        ' cn is shared across the form, so it is closed first in case a caller left it open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then code = CType(dr.Item(0), Integer)
        cn.Close()
        If code <> 0 Then
            sql = "SELECT CurrStock FROM MstItm WHERE (cditem = '" & code.ToString & "')"
            cmd = New SqlCommand(sql, cn)
            Dim currstock As Double
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If IsDBNull(dr.Item(0)) Or dr.Item(0).ToString = "" Then
                    currstock = 0
                Else
                    currstock = dr.GetDouble(0)
                End If
            Else
                currstock = 0
            End If
            MSF.TextMatrix(MSF.Row, 41) = CStr(currstock)
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Enter in the lookup editor commits the item and loads its last purchase details for the
    ''' chosen party. A blank item name ends item entry and hands over to MSF1; otherwise the name
    ''' is checked and the next column's editor opens.
    ''' </summary>
    Private Sub AtxtSet_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtSet.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            Call vatcal()
            Call msfunit()
            MSF.Text = AtxtSet.TextBox1.Text
            fillgridlastpurinfo(MSF.Text, GridtxtPartyNm.TextBox1.Text)
            If GridtxtPartyNm.TextBox1.Text = "" Then
                GridtxtPartyNm.TextBox1.Focus()
            Else
                ' A blank item name in column 4 means the user has finished entering items.
                If MSF.TextMatrix(MSF.Row, 4) = "" Then
                    If Asc(e.KeyChar) = 13 Then
                        ' Entry cannot end when no item was entered and the grid holds only the
                        ' header and one row.
                        If AtxtSet.TextBox1.Text = "" And MSF.Rows <= 2 Then
                            MsgBox("Please Enter The Item Name !!!", , MsgTitle)
                        Else
                            If cbimtoimvat.Checked = True Then
                                ' Ledger entry needs a commodity and a bill date first.
                                If cmbcomd.Text <> "" And dtpbilldt.Text.Trim <> "/  /" Then
                                    paniteminfo.Visible = False
                                    Dim i As Integer
                                    MSF1.Row = 1
                                    MSF1.Col = 3
                                    i = MSF1.Row
                                    ' Because Col is fixed at 3, the test reduces to row i being
                                    ' none of cashrow, vatrow, avatrow or skimrow. The first such
                                    ' row before the last opens its editor in column 3; reaching
                                    ' the last row focuses remarks instead.
                                    For i = 1 To MSF1.Rows - 1
                                        If ((MSF1.Col = 3 And i <> CDbl(cashrow)) Or (MSF1.Col = 4 And i <> CDbl(cashrow))) And ((MSF1.Col = 3 And i <> CDbl(vatrow)) Or (MSF1.Col = 4 And i <> CDbl(vatrow))) And ((MSF1.Col = 3 And i <> CDbl(avatrow)) Or (MSF1.Col = 4 And i <> CDbl(avatrow))) And ((MSF1.Col = 3 And i <> CDbl(skimrow)) Or (MSF1.Col = 4 And i <> CDbl(skimrow))) Then
                                            If i = MSF1.Rows - 1 Then
                                                txtrmk.Focus()
                                            Else
                                                MSF1.Row = i
                                                MSF1.Col = 3
                                                Call SetTextBox1()
                                                Exit For
                                            End If
                                        End If
                                    Next
                                Else
                                    MsgBox("Please Enter The Bill Date Or Commodity !!!", , MsgTitle)
                                    dtpbilldt.Focus()
                                End If
                            Else
                                ' Without cbimtoimvat the ledger starts at row 1, column 3.
                                paniteminfo.Visible = False
                                MSF1.Row = 1
                                MSF1.Col = 3
                                Call SetTextBox1()
                            End If
                        End If
                    End If
                Else
                    cn.Close()

                    ' Resolves the name to its code and stores it in column 0, writing 0 when the
                    ' code is null. An unknown name stops here with a message, and the cursor does
                    ' not move.
                    cmd = New SqlCommand("select CdItem from MstItm where ItemNme=@ItemNme", cn)
                    cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(MSF.Row, 4))
                    cn.Open()
                    Dim itcod As Integer
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        If Convert.ToString(dr.GetValue(0)) <> " " And Not (dr.IsDBNull(0)) Then
                            itcod = CType(dr.Item(0), Integer)
                        End If
                        MSF.TextMatrix(MSF.Row, 0) = itcod.ToString
                    Else
                        MsgBox("Enter Name Is Not Match With DataBase", , MsgTitle)
                        cn.Close()
                        Exit Sub
                    End If
                    cn.Close()

                    ' Column order is 4, 6, 8, then 20 for REGULAR, 14 for PESTISIDE or 10
                    ' otherwise. From there 14→16→18→20→22→24, while 10 jumps to 24. After 24,
                    ' columns 26 to 36 follow only when cbimtoimvat is ticked and the type is
                    ' REGULAR or PESTISIDE, else the cursor goes to 38. Unlisted columns keep
                    ' their place.
                    If MSF.Col = 4 Then
                        ' Leaving the item column writes the row number into column 1 as the
                        ' serial number.
                        MSF.TextMatrix(MSF.Row, 1) = MSF.Row.ToString
                        MSF.Col = 6
                    ElseIf MSF.Col = 6 Then
                        MSF.Col = 8
                    ElseIf MSF.Col = 8 Then
                        If cbpurchasetype.Text = "REGULAR" Then
                            MSF.Col = 20
                        ElseIf cbpurchasetype.Text = "PESTISIDE" Then
                            MSF.Col = 14
                        Else
                            MSF.Col = 10
                        End If
                    ElseIf MSF.Col = 10 Then
                        MSF.Col = 24
                    ElseIf MSF.Col = 14 Then
                        MSF.Col = 16
                    ElseIf MSF.Col = 16 Then
                        MSF.Col = 18
                    ElseIf MSF.Col = 18 Then
                        MSF.Col = 20
                    ElseIf MSF.Col = 20 Then
                        MSF.Col = 22
                    ElseIf MSF.Col = 22 Then
                        MSF.Col = 24
                    ElseIf MSF.Col = 24 Then
                        If cbimtoimvat.Checked = True Then
                            If cbpurchasetype.Text = "REGULAR" Then
                                MSF.Col = 26
                            ElseIf cbpurchasetype.Text = "PESTISIDE" Then
                                MSF.Col = 26
                            Else
                                MSF.Col = 38
                            End If
                        Else
                            MSF.Col = 38
                        End If
                    ElseIf MSF.Col = 26 Then
                        MSF.Col = 28
                    ElseIf MSF.Col = 28 Then
                        MSF.Col = 30
                    ElseIf MSF.Col = 30 Then
                        MSF.Col = 32
                    ElseIf MSF.Col = 32 Then
                        MSF.Col = 34
                    ElseIf MSF.Col = 34 Then
                        MSF.Col = 36
                    ElseIf MSF.Col = 36 Then
                        MSF.Col = 38
                    ElseIf MSF.Col = 38 Then
                        ' After the line total, the cursor moves to column 4 of the next row,
                        ' adding a row first when on the last one.
                        If MSF.Row = MSF.Rows - 1 Then
                            MSF.Rows = MSF.Rows + 1
                        End If
                        MSF.Row = MSF.Row + 1
                        MSF.Col = 4
                    End If

                    ' Opens the new column's editor: a combo for 8, a text box from 6 upward, and
                    ' the lookup box below 6.
                    If MSF.Col = 6 Or MSF.Col > 6 Then
                        If MSF.Col = 8 Then
                            SetComboBox()
                        Else
                            SetTextBox()
                        End If
                    Else
                        SetATextBox()
                    End If
                End If
            End If
        End If


    End Sub
End Class
End Namespace
