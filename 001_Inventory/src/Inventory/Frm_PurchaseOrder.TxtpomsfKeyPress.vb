' Handles keyboard entry for the purchase order line grid msf, with txtpomsf acting as the
' floating editor over the current cell and Enter committing the value and advancing to the next
' column. Each step moves the cursor and then calls SetTextBox, SetGridTextBox1 or SetGridTextBox2
' so the editor follows the cell. In order, the steps are: quantity in column 14, rate in column
' 16, discount in column 17 and amount in column 20, after which the cursor moves to the next row.
' For indent-based orders, the entered quantity is spread across the matching indent lines held in
' MSF3, and the split is shown in msf2. The shared SqlConnection cn, command cmd and reader dr are
' closed and reopened before each query, and the Delete key removes grid rows in Direct insert
' mode.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every keystroke in the grid editor. KeyPress fires before the key is added to the
    ''' textbox, so the copies into msf.Text hold the text as it was before this key. The Enter
    ''' branch, keycode 13, does all the column-specific work and cursor movement.
    ''' </summary>
    Private Sub txtpomsf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtpomsf.KeyPress
        ' The key is replaced by the character code that onlynumber returns for this key and this
        ' textbox, so the rest of the handler sees the filtered key.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtpomsf))
        ' Column 5 mirrors the editor into the cell and locks the editor. Every other column
        ' leaves it editable.
        If msf.Col = 5 Then
            msf.Text = txtpomsf.Text
            txtpomsf.ReadOnly = True
        Else
            txtpomsf.ReadOnly = False
        End If
        If Asc(e.KeyChar) = 13 Then
            msf.Text = txtpomsf.Text
            ' Column 5 hands editing to txtdesc and returns early, so none of the column moves
            ' below run for it.
            If msf.Col = 5 Then
                txtdesc.Text = msf.TextMatrix(msf.Row, 5)
                txtpomsf.Visible = False
                txtdesc.Focus()
                Exit Sub
            ElseIf msf.Col = 16 Then
                If Val(msf.TextMatrix(msf.Row, 14)) <> 0 Then
                    ' The check is switched on by a property row. It only runs when ProValN reads
                    ' back as 1, and a blank or null value skips it.
                    sql = "SELECT ProValN FROM MstProperty WHERE ProNm = 'MinMax_Check_Rate' AND ProForm = 'PO' AND ProDsp = 'LN'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            If dr.GetDouble(0) = 1 Then
                                cn.Close()
                                ' Reorderlvl serves as the minimum rate and Rate as the maximum.
                                ' The item is matched on the name in column 4, and no matching
                                ' item skips the check.
                                sql = "SELECT Reorderlvl, Rate FROM MstItm WHERE ItemNmE = @ItemNmE"
                                cn.Close()
                                cn.Open()
                                cmd = New SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@ItemNmE", msf.TextMatrix(msf.Row, 4))
                                dr = cmd.ExecuteReader()
                                If dr.Read Then
                                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) And Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                                        ' When both limits are zero, a message is shown and the
                                        ' handler exits, leaving the rate in place and the cursor
                                        ' on column 16.
                                        If dr.GetDouble(0) = 0 And dr.GetDouble(1) = 0 Then
                                            MsgBox("Please Enter the MinRate & MaxRate In Item Master !!", MsgBoxStyle.Information, MsgTitle)
                                            Exit Sub

                                        Else
                                            Dim RateIn As Decimal = Val(msf.TextMatrix(msf.Row, 16))
                                            ' Both the entered rate and the limits are rounded to
                                            ' 2 places before comparing. For example, an entered
                                            ' 12.004 against a maximum of 12 becomes 12.00 and is
                                            ' accepted.
                                            Dim RateIn1 As Decimal = Math.Round(RateIn, 2)
                                            Dim MIN_RATE As Decimal = dr.GetDouble(0)
                                            Dim MAX_RATE As Decimal = dr.GetDouble(1)

                                            Dim MIN_RATE1 As Decimal = Math.Round(MIN_RATE, 2)
                                            Dim MAX_RATE1 As Decimal = Math.Round(MAX_RATE, 2)

                                            If RateIn1 >= MIN_RATE1 And RateIn1 <= MAX_RATE1 Then
                                            Else
                                                ' An out-of-range rate clears both the editor and
                                                ' column 16 and exits, so the user must re-enter it
                                                ' in the same cell.
                                                MsgBox("PO Rate Must Be Between Then " & MIN_RATE1.ToString & " And " & MAX_RATE1.ToString & " Or Equal To " & MIN_RATE1.ToString & " Or " & MAX_RATE1.ToString & "", MsgBoxStyle.Information, MsgTitle)
                                                txtpomsf.Text = ""
                                                msf.TextMatrix(msf.Row, 16) = ""
                                                Exit Sub
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
            End If
            ' Column 14 is the quantity step. Indent orders are capped by what the indent allows,
            ' plus a per-item tolerance. Direct orders only require a value.
            If msf.Col = 14 Then
                If cmbpotype.Text = "Indent" Then
                    If msf.TextMatrix(msf.Row, 14) = "" Then
                        msf.TextMatrix(msf.Row, 14) = 0
                    End If

                    Dim plusminus As String = ""
                    Dim poqty As Double = 0

                    ' POQtyPlusMinus selects how POQty is applied, and POQty is the tolerance
                    ' itself. Both stay at their defaults, "" and 0, when the item is missing or
                    ' the value is blank.
                    sql = "SELECT POQtyPlusMinus, POQty FROM MstItm WHERE ItemNmE = @ItemNmE"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", msf.TextMatrix(msf.Row, 4))
                    dr = cmd.ExecuteReader()
                    If dr.Read Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            plusminus = dr.GetString(0)
                        End If
                        If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                            poqty = dr.GetDouble(1)
                        End If
                    End If
                    cn.Close()

                    ' Only "Qty(%)" changes the tolerance, turning it into a percentage of column
                    ' 12. For example, column 12 = 200 with POQty = 5 gives 10. "Qty" or any other
                    ' text keeps POQty as an absolute amount.
                    If plusminus.Trim = "Qty" Then
                        poqty = poqty
                    ElseIf plusminus.Trim = "Qty(%)" Then
                        poqty = Val(msf.TextMatrix(msf.Row, 12)) * poqty / 100
                    End If

                    Dim remqty As Double
                    ' The cap is column 12 plus the tolerance, plus the excess of column 11 over
                    ' column 10 when there is one. For example, 10 = 50, 11 = 80, 12 = 200 and
                    ' tolerance 10 give 30 + 200 + 10 = 240. If column 11 is not larger, the cap
                    ' is 210.
                    If Val(msf.TextMatrix(msf.Row, 11)) > Val(msf.TextMatrix(msf.Row, 10)) Then
                        remqty = Val(msf.TextMatrix(msf.Row, 11)) - Val(msf.TextMatrix(msf.Row, 10)) + Val(msf.TextMatrix(msf.Row, 12)) + poqty
                    Else
                        remqty = Val(msf.TextMatrix(msf.Row, 12)) + poqty
                    End If

                    ' An over-cap quantity clears the edit box, sets the cell to 0 and exits before
                    ' the pack and spread steps, leaving the cursor in column 14.
                    If Val(msf.TextMatrix(msf.Row, 14)) > remqty Then
                        MsgBox("You Can Enter Qty Less Then Or Equal " & remqty.ToString & "", vbOKOnly, MsgTitle)
                        txtpomsf.Text = ""
                        msf.TextMatrix(msf.Row, 14) = 0
                        Exit Sub
                    End If

                    ' Column 21 records how far the entered quantity differs from column 12. It is
                    ' negative when less is ordered.
                    Dim Actualpo1 As Double = Val(msf.TextMatrix(msf.Row, 14)) - Val(msf.TextMatrix(msf.Row, 12))
                    msf.TextMatrix(msf.Row, 21) = Actualpo1.ToString

                    ' When the units in columns 6 and 13 match, the pack quantity in column 7
                    ' equals the quantity. Otherwise the quantity is divided by the factor in
                    ' column 9 and formatted to 2 places, for example 25 / 12 = 2.08. A zero
                    ' factor stores 0 instead of dividing.
                    If msf.TextMatrix(msf.Row, 6) = msf.TextMatrix(msf.Row, 13) Then
                        Dim PoPackQty As Double = Val(msf.TextMatrix(msf.Row, 14))
                        msf.TextMatrix(msf.Row, 7) = PoPackQty.ToString
                    Else
                        Dim PIMsQty As Double = Val(msf.TextMatrix(msf.Row, 9))
                        Dim PoQty2 As Double = Val(msf.TextMatrix(msf.Row, 14))
                        If PIMsQty <> 0 Or PIMsQty <> 0 Then
                            Dim PoPackQty As Double = Format(Val(PoQty2 / PIMsQty), "0.00")
                            msf.TextMatrix(msf.Row, 7) = PoPackQty.ToString
                        Else
                            msf.TextMatrix(msf.Row, 7) = 0
                        End If
                    End If
                    ' Setting Rows to 1 and then 2 clears msf2 down to its header and one blank
                    ' row before the split is rebuilt.
                    msf2.Rows = 1
                    msf2.Rows = 2
                    Dim f As Integer = 0
                    Dim d1 As Integer
                    Dim itemCode As String = msf.TextMatrix(msf.Row, 24)
                    Dim q As Double
                    d1 = 1
                    q = Val(msf.TextMatrix(msf.Row, 14))
                    ' The loop scans MSF3 rows 1 to Rows-2, skipping the last row, for indent
                    ' lines whose column 2 matches the item code in column 24 of the current PO
                    ' row.
                    For d1 = 1 To MSF3.Rows - 2
                        If MSF3.TextMatrix(d1, 2) = itemCode Then
                            Dim t As String
                            Dim t1 As String
                            Dim t2 As String
                            Dim v4 As String
                            Dim v5 As String
                            Dim Qty As Double

                            t = MSF3.TextMatrix(d1, 0)
                            t1 = MSF3.TextMatrix(d1, 1)
                            t2 = MSF3.TextMatrix(d1, 5)
                            v4 = MSF3.TextMatrix(d1, 4)
                            v5 = MSF3.TextMatrix(d1, 2)
                            Qty = Val(MSF3.TextMatrix(d1, 8))
                            ' Only the first matching indent line carries its column 8 value into
                            ' msf2 column 14 and into PO column 8. Later matches show 0.
                            If f = 0 Then
                                msf2.TextMatrix(msf2.Row, 14) = Qty.ToString
                                msf.TextMatrix(msf.Row, 8) = Qty.ToString
                                f = 1
                            Else
                                msf2.TextMatrix(msf2.Row, 14) = 0
                            End If
                            msf2.TextMatrix(msf2.Row, 2) = t1.ToString
                            msf2.TextMatrix(msf2.Row, 4) = t2.ToString
                            msf2.TextMatrix(msf2.Row, 6) = v4.ToString
                            msf2.TextMatrix(msf2.Row, 10) = v5.ToString

                            msf2.TextMatrix(msf2.Row, 0) = t.ToString
                            ' The quantity q is used up greedily in MSF3 order. Column 8 gets what
                            ' is left uncovered on each line. For example, q = 30 over lines of 20
                            ' and 25 gives 0 for the first line (q becomes 10) and 25 - 10 = 15
                            ' for the second (q becomes 0).
                            If q >= v4 Then
                                q = q - v4
                                v4 = 0
                                msf2.TextMatrix(msf2.Row, 8) = v4.ToString
                            Else
                                q = v4 - q
                                v4 = q
                                msf2.TextMatrix(msf2.Row, 8) = v4.ToString
                                q = 0

                            End If
                            Dim d2 As Integer = 1
                            ' The covered amount, column 6 minus column 8, is written back to
                            ' every MSF3 row with the same line number in column 0, and to msf2
                            ' column 12 for those rows. With the example above, the lines get 20
                            ' and 10.
                            For d2 = 1 To MSF3.Rows - 2
                                If MSF3.TextMatrix(d2, 0) = t Then
                                    Dim ind As Double
                                    ind = Val(msf2.TextMatrix(msf2.Row, 6)) - Val(msf2.TextMatrix(msf2.Row, 8))
                                    MSF3.TextMatrix(d2, 3) = ind
                                    Dim u As Integer = 1
                                    For u = 1 To msf2.Rows - 1
                                        If msf2.TextMatrix(u, 0) = t Then
                                            msf2.TextMatrix(u, 12) = ind
                                        End If
                                    Next
                                End If
                            Next
                            ' A new blank msf2 row is added for each matched indent line, so msf2
                            ' always ends with one empty row.
                            msf2.Rows = msf2.Rows + 1
                            msf2.Row = msf2.Row + 1
                        End If
                    Next
                ElseIf cmbpotype.Text = "Direct" Then
                    ' Direct orders require a quantity but have no cap. An empty cell stops here
                    ' with the cursor unchanged.
                    If msf.TextMatrix(msf.Row, 14) = "" Then
                        MsgBox("Please Enter The PO Qty.", vbOKOnly, MsgTitle)
                        Exit Sub
                    End If
                    If msf.TextMatrix(msf.Row, 6) = msf.TextMatrix(msf.Row, 13) Then
                        Dim PoPackQty1 As Double = Val(msf.TextMatrix(msf.Row, 14))
                        msf.TextMatrix(msf.Row, 7) = PoPackQty1.ToString
                    Else
                        Dim PIMsQty1 As Double = Val(msf.TextMatrix(msf.Row, 9))
                        Dim PoQty1 As Double = Val(msf.TextMatrix(msf.Row, 14))
                        If PIMsQty1 <> 0 Or PIMsQty1 <> 0 Then
                            Dim PoPackQty As Double = Format(Val(PoQty1 / PIMsQty1), "0.00")
                            msf.TextMatrix(msf.Row, 7) = PoPackQty.ToString
                        Else
                            msf.TextMatrix(msf.Row, 7) = 0
                        End If
                    End If

                End If
                ' After the quantity step, the cursor goes to the rate column, 16. Each later step
                ' repeats this pattern of setting g and v.
                msf.Row = msf.Row
                msf.Col = 16
                If panelsearch.Visible = False Then
                    g = 1
                End If
                v = msf.Row
            ElseIf msf.Col = 16 Then
                ' An empty rate is stored as 0 before moving on to the discount column, 17. Both
                ' branches move the cursor the same way.
                If msf.TextMatrix(msf.Row, 16) = "" Then
                    msf.TextMatrix(msf.Row, 16) = 0
                    'rate per unit 
                    msf.Row = msf.Row
                    msf.Col = 17
                    If panelsearch.Visible = False Then
                        g = 1
                    End If
                    v = msf.Row
                Else
                    msf.Row = msf.Row
                    msf.Col = 17
                    If panelsearch.Visible = False Then
                        g = 1
                    End If
                    v = msf.Row
                End If
            ElseIf msf.Col = 17 Then
                ' Column 17 hides the last-rates label and works out the line amount from
                ' quantity, rate and discount percent.
                lbllastthreeratedisplay.SendToBack()
                lbllastthreeratedisplay.Visible = False

                Dim rate As Double
                If msf.TextMatrix(msf.Row, 16) = "" Then
                    rate = 0
                Else
                    rate = msf.TextMatrix(msf.Row, 16)
                End If
                ' For example, quantity 10 at rate 25 with 4 percent discount gives a gross of 250
                ' and a discount of 10 in column 18, so column 20 holds 240.
                Dim actamt1 As Double = Val(msf.TextMatrix(msf.Row, 14) * rate)
                Dim discamt As Double
                If msf.TextMatrix(msf.Row, 17) = "" Then
                    discamt = 0
                Else
                    discamt = Val(msf.TextMatrix(msf.Row, 17)) * actamt1 / 100
                End If
                msf.TextMatrix(msf.Row, 18) = discamt.ToString
                Dim disca As Double
                If msf.TextMatrix(msf.Row, 18) = "" Then
                    disca = 0
                Else
                    ' Column 18 is read back after being written, so the net amount uses the
                    ' stored discount text.
                    disca = msf.TextMatrix(msf.Row, 18)
                End If
                Dim amtatfterdisc1 As Double
                amtatfterdisc1 = actamt1 - disca

                msf.TextMatrix(msf.Row, 20) = amtatfterdisc1.ToString
                msf.Row = msf.Row
                msf.Col = 20
                If panelsearch.Visible = False Then
                    g = 1
                End If
                v = msf.Row
            ElseIf msf.Col = 20 Then

                ' Column 20 is the last step. The cursor goes to column 4 while the order total is
                ' recomputed from column 20 of the rows.
                msf.Col = 4
                Dim lb As Integer = msf.Left + (msf.CellLeft / 15)
                txtdispamt.Visible = True
                lbltotal.Visible = True
                dispamt = 0
                dispamt1 = 0
                Dim d1 As Integer = 1
                If cmbpotype.Text = "Indent" Then
                    ' Indent orders add up rows 1 to Rows-2, leaving out the last grid row. Direct
                    ' orders add up to Rows-1.
                    For d1 = 1 To msf.Rows - 2
                        dispamt = Val(msf.TextMatrix(d1, 20))
                        dispamt1 = dispamt1 + dispamt
                    Next
                    txtdispamt.Text = Format(dispamt1, "0.00")
                    ' The total is rounded to whole units by comparing the two decimal digits as
                    ' text. For example, 1234.56 has the decimals "56", which is at least "50", so
                    ' it shows 1235. For 1234.49, it shows 1234.
                    Dim amtarray() As String = txtdispamt.Text.Split(".")
                    Dim decimalamt As String = amtarray(1)
                    If decimalamt >= "50" Then
                        txtdispamt.Text = (amtarray(0) + 1)
                    Else
                        txtdispamt.Text = amtarray(0)
                    End If
                Else
                    For d1 = 1 To msf.Rows - 1
                        dispamt = Val(msf.TextMatrix(d1, 20))
                        dispamt1 = dispamt1 + dispamt
                    Next
                    txtdispamt.Text = Format(dispamt1, "0.00")
                    Dim amtarray() As String = txtdispamt.Text.Split(".")
                    Dim decimalamt As String = amtarray(1)
                    If decimalamt >= "50" Then
                        txtdispamt.Text = (amtarray(0) + 1)
                    Else
                        txtdispamt.Text = amtarray(0)
                    End If
                End If

                If cmbpotype.Text = "Indent" Then
                    ' On an indent order, finishing the second-to-last row ends line entry. The
                    ' editors are hidden, the info label is cleared, focus goes to gridtxtpo1, and
                    ' the handler returns before the editor is repositioned.
                    If (msf.Rows - 2) = msf.Row Then
                        txtpomsf.Visible = False
                        msf2.Visible = False
                        msf.Col = 1

                        Dim mm As Integer = msf.CellTop
                        LBLEFTINFO.Text = ""
                        gridtxtpo1.TextBox1.Focus()
                        Exit Sub
                    End If

                    ' Otherwise the grid grows when the cursor is on its last row, and entry
                    ' continues on the next row at column 5, with its code and name shown in
                    ' LBLEFTINFO.
                    If msf.Row = msf.Rows - 1 Then
                        msf.Rows = msf.Rows + 1
                    End If
                    msf.Row = msf.Row + 1
                    msf.Col = 5
                    Dim ItemCode1 As String = msf.TextMatrix(msf.Row, 2)
                    Dim ItemName As String = msf.TextMatrix(msf.Row, 4)
                    LBLEFTINFO.Text = ItemCode1 & "-" & ItemName
                    msf2.Rows = 1
                    msf2.Rows = 2
                    Dim Indpqty As Double
                    Dim d2 As Integer
                    Dim itemCode As String = msf.TextMatrix(msf.Row, 24)
                    Dim q As Double
                    d2 = 1

                    ' The indent split is rebuilt for the new row in the same way as in the column
                    ' 14 step. An empty quantity gives q = 0, so each matched line keeps its full
                    ' quantity uncovered in column 8 and gets 0 in column 12.
                    q = Val(msf.TextMatrix(msf.Row, 14))
                    Dim f As Integer = 0
                    For d2 = 1 To MSF3.Rows - 2
                        If MSF3.TextMatrix(d2, 2) = itemCode Then

                            Dim IndLineNo As String
                            Dim IndNo As String
                            Dim IndPackNm As String
                            Dim Indqty1 As String
                            Dim IndDeptCode As String
                            Dim Indqty2 As Double

                            IndLineNo = MSF3.TextMatrix(d2, 0)
                            IndNo = MSF3.TextMatrix(d2, 1)
                            IndPackNm = MSF3.TextMatrix(d2, 5)
                            Indqty1 = MSF3.TextMatrix(d2, 4)
                            IndDeptCode = MSF3.TextMatrix(d2, 2)
                            Indqty2 = Val(MSF3.TextMatrix(d2, 8))
                            If f = 0 Then
                                msf2.TextMatrix(msf2.Row, 14) = Indqty2.ToString
                                Indpqty = Indqty2
                                msf.TextMatrix(msf.Row, 8) = Indpqty.ToString
                                f = 1
                            Else
                                msf2.TextMatrix(msf2.Row, 14) = 0
                            End If
                            msf2.TextMatrix(msf2.Row, 2) = IndNo.ToString
                            msf2.TextMatrix(msf2.Row, 4) = IndPackNm.ToString
                            msf2.TextMatrix(msf2.Row, 6) = Indqty1.ToString
                            msf2.TextMatrix(msf2.Row, 10) = IndDeptCode.ToString

                            msf2.TextMatrix(msf2.Row, 0) = IndLineNo.ToString
                            If q >= Indqty1 Then
                                q = q - Indqty1
                                Indqty1 = 0
                                msf2.TextMatrix(msf2.Row, 8) = Indqty1.ToString
                            Else
                                q = Indqty1 - q
                                Indqty1 = q
                                msf2.TextMatrix(msf2.Row, 8) = Indqty1.ToString
                                q = 0

                            End If
                            Dim d4 As Integer = 1
                            For d4 = 1 To MSF3.Rows - 2
                                If MSF3.TextMatrix(d4, 0) = IndLineNo Then
                                    Dim ind As Double
                                    ind = Val(msf2.TextMatrix(msf2.Row, 6)) - Val(msf2.TextMatrix(msf2.Row, 8))
                                    MSF3.TextMatrix(d4, 3) = ind
                                    Dim u As Integer = 1
                                    For u = 1 To msf2.Rows - 1
                                        If msf2.TextMatrix(u, 0) = IndLineNo Then
                                            msf2.TextMatrix(u, 12) = ind
                                        End If
                                    Next
                                End If
                            Next
                            msf2.Rows = msf2.Rows + 1
                            msf2.Row = msf2.Row + 1
                        End If
                    Next
                ElseIf cmbpotype.Text = "Direct" Then
                    ' Direct orders move to the next row, growing the grid if needed. Entry
                    ' restarts at column 2 or column 4, depending on whether the item-code or
                    ' item-name radio button is selected, and the matching lookup box is cleared.
                    If rbdtnitemcd.Checked = True Then
                        If msf.Row = msf.Rows - 1 Then
                            msf.Rows = msf.Rows + 1
                        End If
                        msf.Row = msf.Row + 1
                        txtpomsf.Visible = False
                        gridtxtitemcode.TextBox1.Text = ""
                        msf.Col = 2
                    ElseIf rbdtnitemnm.Checked = True Then
                        If msf.Row = msf.Rows - 1 Then
                            msf.Rows = msf.Rows + 1

                        End If
                        msf.Row = msf.Row + 1
                        txtpomsf.Visible = False
                        gridtxtitemname.TextBox1.Text = ""
                        msf.Col = 4

                    End If

                End If
            End If
            ' This repositions the editor for whichever column the cursor ended on. For indent
            ' orders, column 5 sends focus to txtdesc. For direct orders, columns 2 and 4 use the
            ' item lookup boxes.
            If cmbpotype.Text = "Indent" Then
                If msf.Col = 5 Then
                    txtdesc.Focus()
                End If
                If msf.Col = 14 Or msf.Col = 16 Or msf.Col = 17 Or msf.Col = 20 Then
                    SetTextBox()
                End If
            ElseIf cmbpotype.Text = "Direct" Then
                If msf.Col = 14 Or msf.Col = 16 Or msf.Col = 17 Or msf.Col = 20 Then
                    SetTextBox()
                ElseIf msf.Col = 2 Then
                    SetGridTextBox1()
                ElseIf msf.Col = 4 Then
                    SetGridTextBox2()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete, keycode 46, removes the current row after a Yes/No prompt, but only for Direct
    ''' orders in insert mode.
    ''' </summary>
    Private Sub MSF_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles msf.KeyDownEvent
        If lblmode.Text = "INSERT MODE" And cmbpotype.Text = "Direct" Then
            If e.keyCode = 46 Then

                If MsgBox("Delete This Row !.....", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    ' With only one data row, the grid is reset to a header and a blank row
                    ' instead of calling RemoveItem, so an editable row always remains.
                    If msf.Rows = 2 Then
                        msf.Rows = 1
                        msf.Rows = 2
                    Else
                        msf.RemoveItem(msf.Row)

                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
