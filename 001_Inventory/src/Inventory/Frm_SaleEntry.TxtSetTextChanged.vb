' Keeps a sale entry form's item grid and its totals in step with what the user types. Typing into
' the TxtSet editor recalculates the current row's deductions, tax and total. It works forward
' from quantity times rate, or, when column 38 is edited with ChkVatAmt checked, backward from the
' total to the rate; it then refreshes the assessable value, gross, net and round-off boxes. Enter
' in the AtxtSet item editor looks the item up in MstItm, moves the cursor through a fixed column
' order and opens the editor for the next cell. All methods share MSF.Row and MSF.Col, the
' connection cn with cmd and dr, and form-level result fields.
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every keystroke, and again whenever it blanks TxtSet itself. Column pairs hold a
    ''' percent and its amount (26/28, 30/32, 34/36, and 39/37 for the added tax), and whichever
    ''' member of a pair is being edited drives the other.
    ''' </summary>
    Private Sub TxtSet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSet.TextChanged
        'For Highlight of Rows
        If MSF1.Row > 0 Then
            MSF1.Row = 1
        End If
        'End Of For Highlight of Rows

        MSF.Text = TxtSet.Text

        ' Any column other than the total recomputes the row forward.
        If MSF.Col <> 38 Then
            ' Qty is the line value before deductions, column 22 times column 24: quantity 2 at
            ' rate 50 gives 100.
            Dim Qty As Double = Val(MSF.TextMatrix(MSF.Row, 22)) * Val(MSF.TextMatrix(MSF.Row, 24))
            If MSF.Col = 28 Then
                ' An amount above the line value is rejected by blanking the editor, which raises
                ' this event again with an empty value.
                If Val(TxtSet.Text) > Qty Then
                    TxtSet.Text = ""
                End If
                ' A zero line value becomes 1 only to avoid dividing by zero; with Qty 100 and 10
                ' typed in column 28, column 26 becomes 10.
                Dim ddis As Double = IIf(Qty = 0, 1, Qty)
                disper = (100 * (Val(MSF.TextMatrix(MSF.Row, 28))) / ddis)
                disper = Format(disper, "0.000")
                MSF.TextMatrix(MSF.Row, 26) = disper.ToString
            ElseIf Val(TxtSet.Text) > 100 And MSF.Col = 26 Then
                TxtSet.Text = ""
            Else
                disamt = Qty * (Val(MSF.TextMatrix(MSF.Row, 26)) / 100)
                disamt = Format(disamt, "0.00")
                MSF.TextMatrix(MSF.Row, 28) = disamt.ToString
                damt = 0
                ' With a commodity chosen, column 28 of every data row is totalled into damt and
                ' shown in MSF1 row 1, column 4.
                If cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        damt = damt + Val(MSF.TextMatrix(i, 28))
                    Next i
                    If MSF1.Row > 0 Then
                        MSF1.TextMatrix(1, 4) = damt.ToString
                    End If
                End If
            End If

            ' The base for columns 30/32 is what remains after the discount amount: 100 − 10 = 90,
            ' so 5 in column 30 gives 4.5 in column 32.
            Dim disp As Double = Qty - Val(MSF.TextMatrix(MSF.Row, 28))
            If MSF.Col = 32 Then
                If Val(TxtSet.Text) > disp Then
                    TxtSet.Text = ""
                End If
                Dim dskim As Double = IIf(disp = 0, 1, disp)
                skimper = (100 * (Val(MSF.TextMatrix(MSF.Row, 32))) / dskim)
                skimper = Format(skimper, "0.000")
                MSF.TextMatrix(MSF.Row, 30) = skimper.ToString
            ElseIf Val(TxtSet.Text) > 100 And MSF.Col = 30 Then
                TxtSet.Text = ""
            Else
                skimamt = disp * (Val(MSF.TextMatrix(MSF.Row, 30)) / 100)
                skimamt = Format(skimamt, "0.00")
                MSF.TextMatrix(MSF.Row, 32) = skimamt.ToString
            End If
            ' The tax base deducts both earlier amounts: 100 − 10 − 4.5 = 85.5, so 4 in column 34
            ' gives 3.42 in column 36.
            Dim disp1 As Double = Qty - Val(MSF.TextMatrix(MSF.Row, 28)) - Val(MSF.TextMatrix(MSF.Row, 32))

            If MSF.Col = 36 Then
                If Val(TxtSet.Text) > disp1 Then
                    TxtSet.Text = ""
                End If
                Dim dvat As Double = IIf(disp1 = 0, 1, disp1)
                vatper = (100 * (Val(MSF.TextMatrix(MSF.Row, 36))) / dvat)
                vatper = Format(vatper, "0.000")
                MSF.TextMatrix(MSF.Row, 34) = vatper.ToString
            ElseIf Val(TxtSet.Text) > 100 And MSF.Col = 34 Then
                TxtSet.Text = ""
            Else
                vatamt = disp1 * (Val(MSF.TextMatrix(MSF.Row, 34)) / 100)
                vatamt = Format(vatamt, "0.00")
                MSF.TextMatrix(MSF.Row, 36) = vatamt.ToString
                vamt = 0
                ' With a commodity chosen, column 36 is summed over every data row and written to
                ' MSF1 at row vatrow, column 4.
                If cmbcomd.Text = "" Then
                    vamt = "0"
                Else
                    For i = 1 To MSF.Rows - 1
                        vamt = vamt + Val(MSF.TextMatrix(i, 36))
                    Next i
                    If MSF.Row > 0 Then
                        MSF1.TextMatrix(CInt(vatrow), 4) = vamt.ToString
                    End If
                End If
            End If
            ' Column 37 is recomputed from column 39 unless column 37 itself is being edited, in
            ' which case the typed amount stands.
            If MSF.Col = 37 Then
            Else
                addvatamt = disp1 * (Val(MSF.TextMatrix(MSF.Row, 39)) / 100)
                addvatamt = Format(addvatamt, "0.00")
                MSF.TextMatrix(MSF.Row, 37) = addvatamt.ToString
            End If
            ' Continuing the example with 2 in column 39 (1.71): 100 − 10 − 4.5 + 3.42 + 1.71 =
            ' 90.63.
            tot1 = Qty - Val(MSF.TextMatrix(MSF.Row, 28)) - Val(MSF.TextMatrix(MSF.Row, 32)) + Val(Val(MSF.TextMatrix(MSF.Row, 36)) + Val(MSF.TextMatrix(MSF.Row, 37)))
            tot1 = Format(tot1, "0.00")
            MSF.TextMatrix(MSF.Row, 38) = tot1.ToString

        ElseIf ChkVatAmt.Checked AndAlso Val(MSF.TextMatrix(MSF.Row, 26)) < 100 AndAlso Val(MSF.TextMatrix(MSF.Row, 30)) < 100 Then
            ' Reaching here means the total was edited with ChkVatAmt checked. The guards on
            ' columns 26 and 30 keep 100 minus each percent above zero for the divisions below,
            ' and a missing quantity is taken as 1.
            If Val(MSF.TextMatrix(MSF.Row, 22)) = 0 Then
                MSF.TextMatrix(MSF.Row, 22) = Convert.ToDouble("1")
            End If
            Dim VatPerc As Double = Val(MSF.TextMatrix(MSF.Row, 34))
            Dim AddVatPerc As Double = Val(MSF.TextMatrix(MSF.Row, 39))
            VatPerc = VatPerc + AddVatPerc
            ' rt is the per-unit price after both deductions but before tax, found by taking both
            ' tax percents out of the total and dividing by quantity: total 99, tax 10%, quantity
            ' 1 gives 90.
            Dim rt As Double = ((Val(MSF.TextMatrix(MSF.Row, 38))) / ((VatPerc / 100) + 1)) / (Val(MSF.TextMatrix(MSF.Row, 22)))

            ' Takes the scheme percent back out, then the discount percent, to reach the rate
            ' before either was applied.
            Dim rd As Double = Convert.ToDouble(CDec(rt) * 100) / (100 - Val(MSF.TextMatrix(MSF.Row, 30)))
            ' With column 30 at 0, rd is 90, and a 10% discount gives a rate of 90 × 100 / 90 =
            ' 100.
            Dim Rate As Double = Convert.ToDouble(CDec(rd) * 100) / (100 - Val(MSF.TextMatrix(MSF.Row, 26)))
            Rate = Format(Rate, "0.00")
            MSF.TextMatrix(MSF.Row, 24) = Rate.ToString

            ' Each amount is taken against the price level it applied to: discount against Rate,
            ' column 32 against rd, tax against rt. In the example, discount 10 and tax 9 rebuild
            ' the total: 100 − 10 + 9 = 99.
            disamt = Val(Rate) * ((Val(MSF.TextMatrix(MSF.Row, 26)) / 100) * Val(MSF.TextMatrix(MSF.Row, 22)))
            disamt = Format(disamt, "0.00")
            MSF.TextMatrix(MSF.Row, 28) = disamt.ToString
            skimamt = Val(rd) * ((Val(MSF.TextMatrix(MSF.Row, 30)) / 100) * Val(MSF.TextMatrix(MSF.Row, 22)))
            skimamt = Format(skimamt, "0.00")
            MSF.TextMatrix(MSF.Row, 32) = skimamt.ToString
            vatamt = Val(rt) * ((Val(MSF.TextMatrix(MSF.Row, 34)) / 100) * Val(MSF.TextMatrix(MSF.Row, 22)))
            vatamt = Format(vatamt, "0.00")
            MSF.TextMatrix(MSF.Row, 36) = vatamt.ToString
            addvatamt = Val(rt) * ((Val(MSF.TextMatrix(MSF.Row, 39)) / 100) * Val(MSF.TextMatrix(MSF.Row, 22)))
            addvatamt = Format(addvatamt, "0.00")
            MSF.TextMatrix(MSF.Row, 37) = addvatamt.ToString
        End If
        ' Rows without a quantity or with a zero rate stop here, leaving the form totals
        ' unchanged.
        If MSF.TextMatrix(MSF.Row, 22) = "" Or MSF.TextMatrix(MSF.Row, 24) = "0.00" Then
            Exit Sub
        End If
        Dim Qty1, Price As Decimal
        Qty1 = Val(MSF.TextMatrix(MSF.Row, 22))
        Price = Val(MSF.TextMatrix(MSF.Row, 24))
        Qty1 = Format(Qty1, "0.000")
        MSF.TextMatrix(MSF.Row, 22) = Qty1
        Price = Format(Price, "0.00")
        MSF.TextMatrix(MSF.Row, 24) = Price
        Dim i1 As Long
        Dim grossamt As Double = 0
        ' Gross sums the line totals of the data rows; the assessable value below sums quantity
        ' times rate before any deduction.
        For i1 = 1 To MSF.Rows - 1
            grossamt = grossamt + Val(MSF.TextMatrix(i1, 38))
        Next

        assval = 0
        For i1 = 0 To MSF.Rows - 1
            assval = assval + (Val(MSF.TextMatrix(i1, 22)) * Val(MSF.TextMatrix(i1, 24)))
        Next
        txtassval.Text = assval
        txtamt.Text = grossamt
        ' Without a commodity, the net amount is the gross rounded to a whole number by
        ' Decimal.Round, which rounds halves to even: 90.63 shows as 91, giving a round-off of
        ' −0.37.
        If cmbcomd.Text = "" Then
            netamt = Convert.ToDecimal(txtamt.Text)
            txtnetamt.Text = Decimal.Round(txtamt.Text)
        Else
            ' netamt is captured from txtnetamt before Tot_Amt runs, so the round-off is that
            ' captured value minus whatever txtnetamt holds afterwards.
            If Not chkimtoimvat.Checked Then
                Tax_Calc()
            End If
            netamt = Val(txtnetamt.Text)
            Tot_Amt(Val(txtassval.Text))
        End If
        txtrndoff.Text = netamt - Convert.ToDecimal(txtnetamt.Text)
    End Sub

    Private Sub aTxtSet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtSet.Leave
        AtxtSet.Visible = False
    End Sub

    Private Sub dtpbilldt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpbilldt.GotFocus
        ' Home then Shift+End selects the whole date so that typing replaces it.
        SendKeys.Send("{Home}+{End}")
    End Sub

    Private Sub dtpbilldt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpbilldt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' "/  /" is the box's text when nothing has been typed, so Enter on a blank date fills
            ' in today.
            If dtpbilldt.Text.Trim = "/  /" Then
                dtpbilldt.Text = Date.Now.Date
            End If
            ' dat keeps the date as day, abbreviated month and four-digit year before Tab moves
            ' focus on.
            dat = VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy")
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub dtpbilldt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpbilldt.Leave
        ' Focus is forced back until the text parses as a date.
        If Not IsDate(dtpbilldt.Text) Then
            MsgBox("Enter Date Is Right Format !!!     ""format is DD/MM/YYYY""")
            dtpbilldt.Focus()
        End If
    End Sub

    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        ' Enter opens the editor for the column: 2 and 4 get the item editor, 8 a combo box, 19
        ' SetComboMcNo, and every other column TxtSet.
        If e.keyAscii = 13 Then
            If MSF.Col = 4 Or MSF.Col = 2 Then
                SetATextBox()
            ElseIf MSF.Col = 8 Then
                SetComboBox()
            ElseIf MSF.Col = 19 Then
                SetComboMcNo()
            Else
                SetTextBox()
            End If
        End If
    End Sub

    Private Sub GridtxtSalHead_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtSalHead.TKeyPress

        If Asc(e.KeyChar) = 13 Then
            ' Focus stays here until a sale account is entered, then moves to cmbtype.
            If GridtxtSalHead.TextBox1.Text = "" Then
                MsgBox("Enter Proper Sale Account", , MsgTitle)
                GridtxtSalHead.TextBox1.Focus()
            Else
                cmbtype.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills column 41 of the current row with the stock of the item named in AtxtSet, in two
    ''' queries: name to cditem, then cditem to CurrStock.
    ''' </summary>
    Private Sub fillcurrstock()
        Dim itm As Integer
        sql = "select cditem from mstitm where ItemNme=@ItemNme"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", AtxtSet.TextBox1.Text)
        ' Closing first lets Open succeed whether or not the shared connection was left open,
        ' since SqlConnection.Open throws on an already open connection.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            itm = dr.Item(0)
        End If
        cn.Close()
        ' itm stays 0 when no item matches, and column 41 is then left untouched.
        If itm <> 0 Then
            Dim stock As Double
            sql = "SELECT CurrStock FROM MstItm WHERE (cditem = @cditem)"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@cditem", itm.ToString)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = True Then
                If IsDBNull(dr.Item(0)) Or dr.Item(0).ToString = "" Then
                    ' Nothing assigned to a Double is 0, so a null, blank or missing stock shows
                    ' as 0.
                    stock = Nothing
                Else
                    stock = dr.GetDouble(0)
                End If
            Else
                stock = Nothing
            End If
            MSF.TextMatrix(MSF.Row, 41) = stock
        End If
        cn.Close()
    End Sub
    Private Sub AtxtSet_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtSet.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Tax, unit and last-sale details for the typed item and party are refreshed before
            ' the row is checked.
            vatcal()
            msfunit()
            MSF.Text = AtxtSet.TextBox1.Text
            fillgridlastSalinfo(MSF.Text, GridtxtPartyNm.TextBox1.Text)
            ' With column 4 empty, a blank item on a grid of at most two rows gives an error.
            ' Otherwise focus goes to MSF1 row 1, column 3, after commodity and bill date are
            ' checked when chkimtoimvat is set.
            If MSF.TextMatrix(MSF.Row, 4) = "" Then
                If Asc(e.KeyChar) = 13 Then
                    If AtxtSet.TextBox1.Text = "" And MSF.Rows <= 2 Then
                        MsgBox("Please Enter The Item Name !!!", , MsgTitle)
                        Exit Sub
                    Else
                        If chkimtoimvat.Checked = True Then
                            If Not cmbcomd.Text = "" And Not dtpbilldt.Text.Trim = "/  /" Then
                                paniteminfo.Visible = False
                                MSF1.Row = 1
                                MSF1.Col = 3
                                SetTextBox1()
                            Else
                                MsgBox("Please Enter The Bill Date Or Commodity !!!", , MsgTitle)
                                dtpbilldt.Focus()
                                Exit Sub
                            End If
                        Else
                            paniteminfo.Visible = False
                            MSF1.Row = 1
                            MSF1.Col = 3
                            SetTextBox1()
                        End If
                    End If
                End If
            Else
                Dim itm As Integer
                cn.Close()
                ' Column 0 receives the item's code, or 0 when that code is blank or null; an
                ' unknown name stops here with a message.
                cmd = New SqlClient.SqlCommand("select CdItem,ItCate,Data from MstItm where ItemNme=@ItemNme", cn)
                cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(MSF.Row, 4))
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        itm = dr.Item(0)
                    End If
                    MSF.TextMatrix(MSF.Row, 0) = itm.ToString
                Else
                    MsgBox("Enter Name Is Not Match With DataBase", , MsgTitle)
                    cn.Close()
                    Exit Sub
                End If
                cn.Close()
                ' Column 4 also stamps the row number into column 1 before moving to column 8.
                If MSF.Col = 4 Then
                    MSF.TextMatrix(MSF.Row, 1) = MSF.Row.ToString
                    MSF.Col = 8
                ElseIf MSF.Col = 8 Then
                    ' From column 8, REGULAR jumps to column 20, PESTISIDE to 14 and any other
                    ' sale type to 10.
                    If cbSaletype.Text = "REGULAR" Then
                        MSF.Col = 20
                    ElseIf cbSaletype.Text = "PESTISIDE" Then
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
                    ' Work Order entries go from quantity straight to the total.
                    If Me.cmbEntryType.Text = "Work Order" Then
                        MSF.Col = 38
                    Else
                        MSF.Col = 24
                    End If
                ElseIf MSF.Col = 24 Then
                    ' Columns 26 to 36 are visited only when chkimtoimvat is checked and the sale
                    ' type is REGULAR or PESTISIDE.
                    If chkimtoimvat.Checked = True Then
                        If cbSaletype.Text = "REGULAR" Then
                            MSF.Col = 26
                        ElseIf cbSaletype.Text = "PESTISIDE" Then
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
                    ' Enter on the total moves to the next row's item column, adding a row first
                    ' when on the last.
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                    MSF.Col = 4
                End If
                ' Column 4 gets the item editor; columns from 6 onward get the combo or text
                ' editors chosen as in MSF_KeyPressEvent.
                If MSF.Col = 6 Or MSF.Col > 6 Then
                    If MSF.Col = 8 Then
                        SetComboBox()
                    ElseIf MSF.Col = 19 Then
                        SetComboMcNo()
                    Else
                        SetTextBox()
                    End If
                Else
                    SetATextBox()
                End If
            End If
        End If
    End Sub

End Class
End Namespace
