' Handles the Enter key in the grid's floating edit box on an inward entry form. It saves the
' typed text into the current MSF cell, shows the item description and stops items that are not
' approved. It then checks the cell against the entry type chosen in cmbtype and moves the editor
' to the next cell. Item settings come from MstItm and MstProperty through the shared cn, cmd and
' dr objects, and cn is reopened before each query. The grid layout is fixed by position: column 4
' is the item name, 6 the purchase unit, 12 the unit qty, 18 the PO or pending qty, 20 the challan
' qty, 22 the received qty, 24 the rate, 36 the amount and 46 the balance. SetUnitQtyFromReceived
' keeps column 12 in step with column 22 each time the received quantity changes.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_MIN
	Inherits System.Windows.Forms.Form
	
    Private Sub Txtset_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtset.KeyPress
        ' Only the numeric columns filter keystrokes. For these columns the typed character is
        ' replaced by whatever onlynumber returns for its code. Text columns such as 2, 4 and 6
        ' accept any key.
        If MSF.Col = 12 Or MSF.Col = 10 Or MSF.Col = 20 Or MSF.Col = 22 Or MSF.Col = 24 Or MSF.Col = 26 Or MSF.Col = 28 Or MSF.Col = 30 Or MSF.Col = 32 Or MSF.Col = 34 Or MSF.Col = 36 Then
            eventArgs.KeyChar = Chr(onlynumber(Asc(eventArgs.KeyChar), Txtset))
        End If
        ' Every other key is left to the text box. Only Enter (code 13) saves the text into the
        ' cell and moves on.
        If Asc(eventArgs.KeyChar) = 13 Then
            MSF.Text = Txtset.Text
            Dim Value1, item As String
            Dim Value, itmcode As Integer
            Dim PurQty, PQty, Bal, TotAmt, QQuantity As Double
            Dim BalQty As String
            Dim assval As Double
            item = ""
            ' The category lookup is skipped when no item name has been chosen yet. In that case
            ' item stays empty and the label ends with " - ".
            If MSF.TextMatrix(MSF.Row, 4) <> "" Then
                sql = "Select MstItm.ItCate from MstItm where MstItm.ItemNme = @ItemNme"
                ' Closing first lets the shared connection be opened again whatever state the
                ' previous query left it in, including an open reader. A SqlConnection allows only
                ' one open reader by default.
                cn.Close()
                cn.Open()
                cmd.CommandText = sql
                cmd.Connection = cn
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(MSF.Row, 4))
                dr = cmd.ExecuteReader()
                If dr.Read() = True Then
                    item = (NullStr(dr.Item(0)))
                End If
            End If

            lbldesc.Text = MSF.TextMatrix(MSF.Row, 2) & " - " & MSF.TextMatrix(MSF.Row, 4) & " - " & item.ToString

            If Not MSF.TextMatrix(MSF.Row, 4) = "" Then
                sql = "SELECT Approve FROM MstItm where MstItm.ItemNme = @ItemNme"
                cn.Close()
                cn.Open()
                cmd.CommandText = sql
                cmd.Connection = cn
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(MSF.Row, 4))

                dr = cmd.ExecuteReader()
                If dr.Read() = True Then
                    ' NullStr's result is stored in an Integer because Option Strict is off. If no
                    ' MstItm row matches, Value keeps its default 0 and the item is treated as not
                    ' approved.
                    Value = NullStr(dr.Item(0))
                End If

                ' Any Approve value other than 1 rejects the row. The form is then reset through
                ' btnnew1_Click, and nothing typed on the row is checked further.
                If Value <> 1 Then
                    MsgBox("Please Approve The Item '" & MSF.TextMatrix(MSF.Row, 4) & "'Before Inward")
                    btnnew1_Click(eventSender, eventArgs)
                    Exit Sub
                End If
            End If
            If cmbtype.Text = "Purchase Order" Then
                lbldesc.Visible = True
                lbldesc.BringToFront()
            End If
            If cmbtype.Text = "Purchase Order" Then
                ' In a Purchase Order, a challan qty of "0" means nothing arrived for this row.
                ' Received is forced to 0, the amount to 0.00, and the balance in column 46 to the
                ' full PO qty from column 18.
                If MSF.Col = 20 Then
                    If MSF.TextMatrix(MSF.Row, 20) = "0" Then
                        ' Rows - 2 is the last data row. On that row the editor jumps to the
                        ' amount column and the method keeps going. On any other row it moves to
                        ' the same column one row down and stops.
                        If MSF.Row = MSF.Rows - 2 Then
                            MSF.TextMatrix(MSF.Row, 22) = "0"
                            MSF.TextMatrix(MSF.Row, 36) = "0.00"
                            MSF.TextMatrix(MSF.Row, 46) = MSF.TextMatrix(MSF.Row, 18)
                            MSF.Row = MSF.Row
                            MSF.Col = 36
                            SetTextBox()
                        Else
                            MSF.TextMatrix(MSF.Row, 22) = "0"
                            MSF.TextMatrix(MSF.Row, 36) = "0.00"
                            MSF.TextMatrix(MSF.Row, 46) = MSF.TextMatrix(MSF.Row, 18)
                            MSF.Row = MSF.Row + 1
                            MSF.Col = 20
                            SetTextBox()
                            Exit Sub
                        End If
                    End If
                End If
                ' For a Purchase Order the column moves further down run only while column 20 of
                ' the current row has text, whatever column is being edited. An empty challan qty
                ' always ends in one of the two branches below, each of which exits.
                If MSF.TextMatrix(MSF.Row, 20) <> "" Then
                ElseIf cbimtoimvat.Checked = True Then

                    ' The mask "/  /" is what an empty date field shows. Both a commodity and a
                    ' real bill date are required before the tax grid can be edited.
                    If cmbcomd.Text <> "" And mtbmindate.Text.Trim <> "/  /" Then
                        lbldesc.SendToBack()
                        lbldesc.Visible = False
                        MSFTax.Row = 1
                        MSFTax.Col = 3
                        Value = MSFTax.Row
                        ' The loop stops at the first tax row that is none of cashrow, vatrow or
                        ' avatrow and opens the editor there in column 3. Column 3 was set just
                        ' above, so only the row checks decide the match.
                        For Value = 1 To MSFTax.Rows - 2
                            If ((MSFTax.Col = 3 And Not Value = cashrow) Or (MSFTax.Col = 4 And Not Value = cashrow)) And ((MSFTax.Col = 3 And Not Value = vatrow) Or (MSFTax.Col = 4 And Not Value = vatrow)) And ((MSFTax.Col = 3 And Not Value = avatrow) Or (MSFTax.Col = 4 And Not Value = avatrow)) Then
                                If Value = MSFTax.Rows Then
                                    Tot_Amt(Val(txtassval.Text))
                                    txtremarks.Focus()
                                Else
                                    MSFTax.Row = Value
                                    MSFTax.Col = 3
                                    SetTextBox1()
                                    Exit For
                                End If
                            End If
                        Next
                    Else
                        MsgBox("Please Enter The Bill Date Or Commodity !!!", , MsgTitle)
                        mtbmindate.Focus()
                    End If
                    Exit Sub
                Else
                    lbldesc.SendToBack()
                    lbldesc.Visible = False

                    ' When the challan qty is empty on the last data row, the editor moves to the
                    ' first tax row. On any other row it drops one row in the same column.
                    If MSF.Row = MSF.Rows - 2 Then
                        MSFTax.Row = 1
                        MSFTax.Col = 3
                        SetTextBox1()
                    Else
                        MSF.Row = MSF.Row + 1
                        MSF.Col = MSF.Col
                        SetTextBox()
                    End If
                    Exit Sub
                End If
            End If

            ' From here on, each branch checks the column just finished and sets MSF.Col to the
            ' next one. The shared block at the end opens the right editor for that column.
            If MSF.Col = 2 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 6
            ElseIf MSF.Col = 6 Then
                MSF.Col = 12
            ElseIf MSF.Col = 8 Then
                If MSF.TextMatrix(MSF.Row, 6) = "" Then
                    MsgBox("Please Enter The Purchase Unit !!", , MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 4
                    SetATextBox()
                    Exit Sub
                End If
                If MSF.TextMatrix(MSF.Row, 8) = "" Then
                    MsgBox("Please Enter The Purchase Qty !!", , MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 8
                    SetTextBox()
                    Exit Sub
                End If

                If cmbtype.Text = "Purchase Order" Then
                    ' Equal values pass. Only a purchase qty above the PO qty in column 18 is
                    ' rejected and sent back to column 8.
                    If Val(MSF.TextMatrix(MSF.Row, 8)) <= Val(MSF.TextMatrix(MSF.Row, 18)) Then
                    Else
                        MsgBox("Purchase Qty Must Be Less Then PO Quantity !!", , MsgTitle)
                        MSF.Row = MSF.Row
                        MSF.Col = 8
                        SetTextBox()
                        Exit Sub
                    End If
                End If
                If MSF.TextMatrix(MSF.Row, 8) <> "" Then
                    PurQty = CDbl(MSF.TextMatrix(MSF.Row, 8))
                    ' Rounding through Format keeps two decimals before the value is copied into
                    ' the received qty column. For example, 12.345 becomes 12.35 in column 22
                    ' (Format rounds, it does not cut off).
                    PurQty = CDbl(Format(PurQty, "0.00"))

                    MSF.TextMatrix(MSF.Row, 22) = PurQty.ToString
                End If
                MSF.Col = 12

                Atxtset.TextBox1.Visible = False
            ElseIf MSF.Col = 10 Then
                If MSF.TextMatrix(MSF.Row, 6) = "" Then
                    MsgBox("Please Enter The Purchase Unit !!", , MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 4
                    SetATextBox()
                    Exit Sub
                End If
                MSF.Col = 12
            ElseIf MSF.Col = 12 Then
                ' When the purchase unit differs from the unit in column 10, the unit qty goes
                ' through GetPurQty with the item's code. A result of exactly 0 stops the method
                ' and leaves the editor where it is. When the two units are the same, the value is
                ' copied unchanged.
                If MSF.TextMatrix(MSF.Row, 6) <> MSF.TextMatrix(MSF.Row, 10) Then
                    If Val(MSF.TextMatrix(MSF.Row, 12)) <= 0 Then
                        MsgBox("Please Enter The Unit Qty Greter Then 0 !!", , MsgTitle)
                        MSF.Row = MSF.Row
                        MSF.Col = 12
                        SetTextBox()
                        Exit Sub
                    End If

                    itmcode = GetItemCode(MSF.TextMatrix(MSF.Row, 4))
                    PQty = GetPurQty((MSF.TextMatrix(MSF.Row, 12)), itmcode)
                    If PQty = 0 Then Exit Sub

                    MSF.TextMatrix(MSF.Row, 22) = PQty.ToString
                Else
                    MSF.TextMatrix(MSF.Row, 22) = MSF.TextMatrix(MSF.Row, 12)
                End If
                ' The purchase unit check runs after the conversion. Leaving column 6 empty makes
                ' the two unit cells differ unless column 10 is empty too, so the conversion runs
                ' first and this check follows.
                If MSF.TextMatrix(MSF.Row, 6) = "" Then
                    MsgBox("Please Enter The Purchase Unit !!", , MsgTitle)
                    MSF.Row = MSF.Row
                    MSF.Col = 4
                    SetATextBox()
                    Exit Sub
                End If
                MSF.Col = 16
            ElseIf MSF.Col = 14 Then
                ' LN skips the columns in between and goes straight to the rate column 24 from
                ' both 14 and 20.
                If LN Then
                    MSF.Col = 24
                Else
                    MSF.Col = 16
                End If
            ElseIf MSF.Col = 16 Then
                MSF.Col = 18
            ElseIf MSF.Col = 18 Then
                MSF.Col = 20
            ElseIf MSF.Col = 20 Then
                If LN Then
                    MSF.Col = 24
                Else
                    MSF.Col = 22
                End If
            ElseIf MSF.Col = 22 Then
                ' Columns 20 and 22 are painted yellow together when received and challan qty
                ' differ, and white when they match. MSF.Col is switched to each cell in turn
                ' because CellBackColor applies to the current cell. It ends on 22.
                If Val(MSF.TextMatrix(MSF.Row, 22)) <> Val(MSF.TextMatrix(MSF.Row, 20)) Then
                    MSF.Col = 22
                    MSF.CellBackColor = Color.Yellow
                    MSF.Col = 20
                    MSF.CellBackColor = Color.Yellow
                    MSF.Col = 22
                Else
                    MSF.Col = 22
                    MSF.CellBackColor = Color.White
                    MSF.Col = 20
                    MSF.CellBackColor = Color.White
                    MSF.Col = 22
                End If
                ' Column 12 is updated before any check below can exit. A rejected received qty is
                ' therefore still reflected in the unit qty.
                SetUnitQtyFromReceived()
                If cmbtype.Text = "Purchase Order" Or cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                    If cmbtype.Text = "Purchase Order" Then

                        BalQty = ""
                        QQuantity = 0
                        sql = "SELECT InwardQtyPlusMinus, InwardQty FROM MstItm WHERE ItemNmE = @ItemNme"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(MSF.Row, 4))
                        dr = cmd.ExecuteReader
                        If dr.Read = True Then
                            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then BalQty = dr.GetString(0)
                            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then QQuantity = dr.GetDouble(1)
                        End If
                        cn.Close()
                        ' The tolerance is either a fixed qty or a percentage of the PO qty. For
                        ' example, with a PO qty of 200, "Qty(%)" and InwardQty 5, the tolerance
                        ' is 10 and the highest received qty allowed is 210. With "Qty", 5 is
                        ' added directly, giving 205.
                        If BalQty.Trim = "Qty" Then
                            QQuantity = QQuantity
                        ElseIf BalQty.Trim = "Qty(%)" Then
                            QQuantity = (Val(MSF.TextMatrix(MSF.Row, 18)) * QQuantity / 100)
                        End If
                        TotAmt = Val(MSF.TextMatrix(MSF.Row, 18)) + QQuantity

                        ' A received qty above the tolerance limit stops the method with no cell
                        ' change. A qty up to the PO qty passes silently. A qty between the two
                        ' asks for confirmation: Yes opens the rate editor and continues, No
                        ' returns to column 22.
                        If Val(MSF.TextMatrix(MSF.Row, 22)) > TotAmt Then
                            MsgBox("You Can Enter Qty Less Then Or Equal " & TotAmt.ToString & "", , MsgTitle)
                            Exit Sub
                        ElseIf Val(MSF.TextMatrix(MSF.Row, 22)) <= Val(MSF.TextMatrix(MSF.Row, 18)) Then
                        ElseIf MsgBox("Received Qty Must Be Less Then PO Quantity !!", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                            MSF.Row = MSF.Row
                            MSF.Col = 24
                            SetTextBox()
                        Else
                            MSF.Row = MSF.Row
                            MSF.Col = 22
                            SetTextBox()
                            Exit Sub
                        End If
                    End If
                    ' A received qty above the challan qty can be accepted only by clamping it. On
                    ' Yes, column 22 takes the challan value, the highlight is cleared and column
                    ' 12 is recomputed to match.
                    If Val(MSF.TextMatrix(MSF.Row, 22)) <= Val(MSF.TextMatrix(MSF.Row, 20)) Then
                    ElseIf MsgBox("Received Qty Must Be Less Then Challan Quantity !!", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                        MSF.TextMatrix(MSF.Row, 22) = MSF.TextMatrix(MSF.Row, 20)
                        MSF.Col = 20
                        MSF.CellBackColor = Color.White
                        MSF.Col = 22
                        MSF.CellBackColor = Color.White
                        SetUnitQtyFromReceived()
                        MSF.Row = MSF.Row
                        MSF.Col = 24
                        SetTextBox()
                    Else
                        MSF.Row = MSF.Row
                        MSF.Col = 22
                        SetTextBox()
                        Exit Sub
                    End If
                    ' The balance is the PO qty minus the received qty. For example, 100 ordered
                    ' and 60 received stores 40 in column 46.
                    Bal = Val(MSF.TextMatrix(MSF.Row, 18)) - Val(MSF.TextMatrix(MSF.Row, 22))
                    MSF.TextMatrix(MSF.Row, 46) = Bal.ToString
                End If
                ' For a Gate Pass, the balance is written here before the pending qty check on the
                ' next condition. Column 46 already holds the new value when that check rejects
                ' the row.
                If cmbtype.Text = "Gate Pass" And Val(MSF.TextMatrix(MSF.Row, 22)) <= Val(MSF.TextMatrix(MSF.Row, 20)) Then
                    Value1 = Val(MSF.TextMatrix(MSF.Row, 18)) - Val(MSF.TextMatrix(MSF.Row, 22))
                    MSF.TextMatrix(MSF.Row, 46) = Value1
                ElseIf cmbtype.Text = "Gate Pass" Then
                    MsgBox("Received Qty Must Be Less Then Challan Quantity !!", )
                    Exit Sub
                End If
                If cmbtype.Text = "Gate Pass" And Val(MSF.TextMatrix(MSF.Row, 18)) < Val(MSF.TextMatrix(MSF.Row, 22)) Then
                    MsgBox("Gate Pass Return Pending Qty is: " & Val(MSF.TextMatrix(MSF.Row, 18)).ToString & " Received Qty Must Be Less Then Get Pass Return Pending Quantity !!", )
                    Exit Sub
                End If
                MSF.Col = 24
            ElseIf MSF.Col = 24 Then
                If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then

                    ' Rate limits apply only when this MstProperty flag reads 1. Reorderlvl and
                    ' Rate from MstItm then serve as the lowest and highest allowed rate.
                    sql = "SELECT ProValN FROM MstProperty WHERE ProNm = 'MinMax_Check_Rate' AND ProForm = 'MIN' AND ProDsp = 'LN'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    If dr.Read = True Then
                        If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                            If dr.GetDouble(0) = 1 Then
                                cn.Close()
                                sql = "SELECT Reorderlvl, Rate FROM MstItm WHERE ItemNmE = @ItemNme"
                                cn.Close()
                                cn.Open()
                                cmd = New SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(MSF.Row, 4))
                                dr = cmd.ExecuteReader
                                If dr.Read = True Then
                                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) And Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then
                                        ' Both limits are rounded to whole numbers by
                                        ' Convert.ToInt64 before the zero test. Limits such as 0.3
                                        ' and 0.4 therefore also count as not set.
                                        If Convert.ToInt64(dr.GetDouble(0)) = 0 And Convert.ToInt64(dr.GetDouble(1)) = 0 Then
                                            MsgBox("Please Enter the MinRate & MaxRate In Item Master !!", MsgBoxStyle.Information, MsgTitle)
                                            Exit Sub
                                        Else
                                            ' The range includes both ends. With limits 10 and 15,
                                            ' rates of 10, 12 or 15 pass and 16 is rejected.
                                            If Val(MSF.TextMatrix(MSF.Row, 24)) >= dr.GetDouble(0) And Val(MSF.TextMatrix(MSF.Row, 24)) <= dr.GetDouble(1) Then
                                            Else
                                                MsgBox("Rate Must Be Between Then " & dr.GetDouble(0).ToString & " And " & dr.GetDouble(1).ToString & " Or Equal To " & dr.GetDouble(0).ToString & " Or " & dr.GetDouble(1).ToString & "", MsgBoxStyle.Information, MsgTitle)
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                ElseIf cmbtype.Text = "Purchase Order" Then
                    ' Column 17 holds the PO rate. A received rate equal to it is allowed.
                    If Val(MSF.TextMatrix(MSF.Row, 24)) > Val(MSF.TextMatrix(MSF.Row, 17)) Then
                        MsgBox("Rate Should Not Greater Than PO Rate ", MsgBoxStyle.Information, MsgTitle)
                        Exit Sub
                    End If

                End If
                ' The tax columns 26 to 34 are visited only when cbimtoimvat is checked. Otherwise
                ' the rate leads straight to the amount.
                If cbimtoimvat.Checked = False Then
                    MSF.Col = 36
                Else
                    MSF.Col = 26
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
                ' The value typed in column 34 is also copied into column 4 of the tax grid's
                ' avatrow.
                MSFTax.TextMatrix(avatrow, 4) = Txtset.Text
                MSF.Col = 36
            ElseIf MSF.Col = 36 Then
                ' To Check Amount Must Not Be 0
                If Val(MSF.TextMatrix(MSF.Row, 22)) > 0 Then
                    If Val(MSF.TextMatrix(MSF.Row, 24)) > 0 Then
                        ' A zero amount is refused only when both qty and rate are positive. A row
                        ' marked "A" in column 52 is allowed through.
                        If Val(MSF.TextMatrix(MSF.Row, 36)) <= 0 And Not MSF.TextMatrix(MSF.Row, 52).ToString = "A" Then
                            MsgBox("Amount Must Greater Than Zero", MsgBoxStyle.Information, MsgTitle)
                            MSF.Row = MSF.Row
                            MSF.Col = 36
                            SetTextBox()
                            Exit Sub
                        End If
                    End If
                End If

                ' When the last grid row is reached, one more row is added before moving down.
                ' This way the cursor always has a row to land on.
                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1

                MSF.Row = MSF.Row + 1

                If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then

                    ' In insert mode a new row starts at the item name or code column. In other
                    ' modes, reaching the last row ends entry, after the previous row's amount has
                    ' been recalculated.
                    If lblmode.Text = "INSERT MODE" Then
                        rbitemname.Checked = True
                        If rbitemcode.Checked = True Then
                            MSF.Col = 2
                        Else
                            MSF.Col = 4
                        End If
                    Else
                        If MSF.Row = MSF.Rows - 1 Then
                            If ChkVatAmt.Checked = False And cbimtoimvat.Checked = False Then
                                assval = Val(MSF.TextMatrix(MSF.Row - 1, 22)) * Val(MSF.TextMatrix(MSF.Row - 1, 24))
                                MSF.TextMatrix(MSF.Row - 1, 36) = assval.ToString
                            End If
                            txtremarks.Focus()
                            Exit Sub
                        Else
                            MSF.Col = 12
                        End If
                    End If
                ElseIf cmbtype.Text = "Purchase Order" Or cmbtype.Text = "Gate Pass" Then
                    MSF.Col = 20
                End If
                ' Unless either VAT option is checked, the amount of the row just finished is
                ' recalculated as received qty times rate, replacing what was typed. For example,
                ' 10 × 2.5 stores 25 in column 36.
                If ChkVatAmt.Checked = False Then
                    If cbimtoimvat.Checked = False Then
                        assval = Val(MSF.TextMatrix(MSF.Row - 1, 22)) * Val(MSF.TextMatrix(MSF.Row - 1, 24))
                        MSF.TextMatrix(MSF.Row - 1, 36) = assval.ToString
                    End If
                End If
                If cmbtype.Text = "Purchase Order" Or cmbtype.Text = "Gate Pass" Then
                    ' Purchase Order and Gate Pass rows come from an existing document, so the
                    ' grid is not extended for them. Moving past the last data row hands focus to
                    ' the remarks box.
                    If MSF.Row <= MSF.Rows - 2 Then
                        Txtset.Visible = True
                        Txtset.Enabled = True
                    Else
                        txtremarks.Focus()
                        lbldesc.SendToBack()
                        lbldesc.Visible = False
                        Exit Sub
                    End If
                End If
            End If

            ' Each column has its own editor. Columns 2 and 4 get SetATextBox, column 14 gets
            ' SetATextBoxloc, column 6 gets a combo box, and every other column gets the plain
            ' text box.
            If (MSF.Col = 2 Or MSF.Col = 4) = True Then
                SetATextBox()
            ElseIf MSF.Col = 14 Then
                SetATextBoxloc()
            ElseIf MSF.Col = 6 Then
                SetComboBox()
            Else
                SetTextBox()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Column 12 is recomputed from the received qty (column 22) of the current row. This is the
    ''' reverse of the conversion done on column 12.
    ''' </summary>
    Private Sub SetUnitQtyFromReceived()
        Dim itmcode As Integer
        Dim UnitQty As Double
        Dim JUnit, newqty As String
        ' When the two unit cells match, the received qty is copied straight across with two
        ' decimals. For example, 7.5 becomes "7.50". Otherwise GetUQty converts it using the item
        ' code found from the name in column 4.
        If MSF.TextMatrix(MSF.Row, 6) = MSF.TextMatrix(MSF.Row, 10) Then
            newqty = VB6.Format(Val(MSF.TextMatrix(MSF.Row, 22)), "0.00")
            MSF.TextMatrix(MSF.Row, 12) = newqty.ToString
        Else
            itmcode = GetItemCode(MSF.TextMatrix(MSF.Row, 4))
            UnitQty = GetUQty(Val(MSF.TextMatrix(MSF.Row, 22)), itmcode)
            JUnit = VB6.Format(UnitQty, "0.00")
            MSF.TextMatrix(MSF.Row, 12) = JUnit.ToString
        End If
    End Sub

End Class
End Namespace
