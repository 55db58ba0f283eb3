' Handles Enter-key navigation and lookups for the overlay editors that sit on the MIN form's
' grids. In the MSF grid, Enter writes the editor's text into the current cell and moves to a
' later column. After column 28 it moves down a row, adding one when on the last row, and then
' opens the editor that matches the new column. In the MSFTax grid, the cursor alternates between
' columns 3 and 4 and steps over cashrow, vatrow and avatrow when cbimtoimvat is checked. Reaching
' the end of that grid calls Tot_Amt and sends focus to the remarks box. Header handlers run in
' order: type to supplier, then series to MIN number to date. Database queries fetch item codes
' and names, tax rates and the next MIN number.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Partial Public Class Frm_MIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when cbimtoimvat is checked. It finds the item's tax code from the name in
    ''' Atxtset, then reads the tax rate that applies on the MIN date, and writes the rate and cess
    ''' into the current MSF row.
    ''' </summary>
    Sub vatcal()
        If cbimtoimvat.Checked = True Then
            cmd = New SqlCommand("select ItTxCd from MstItm where itemnme = @itemnme", cn)
            cmd.Parameters.AddWithValue("@itemnme", Atxtset.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()

            If dr.Read() Then
                ' ItTxCd is read as a 64-bit integer and kept as text. When no item name matches,
                ' it becomes empty and the rate query below then runs with an empty code.
                itcd = Convert.ToString(dr.GetInt64(0))
            Else
                itcd = ""
            End If
            Dim ad As String

            ' The MIN date is reformatted with a three-letter month and sent to the query as a
            ' string parameter.
            ad = VB6.Format(mtbmindate.Text, "dd/mmm/yyyy")

            ' Filtering on date1 <= MIN date and ordering by date1 descending picks the most
            ' recent rate already in force. A rate dated after the MIN date is ignored, even if it
            ' is the newest row.
            cmd = New SqlCommand("select top 1 TaxRate,cess from msttaxl where cdtax = @cdtax and date1 <= @date1 order by date1 desc", cn)
            cmd.Parameters.AddWithValue("@cdtax", itcd)
            cmd.Parameters.AddWithValue("@date1", ad)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                tr = dr.GetDouble(0)
                ce = dr.GetDouble(1)
                ' Column 30 gets the rate and column 38 the cess. When no tax row is found, both
                ' cells keep whatever they held before.
                MSF.TextMatrix(MSF.Row, 30) = tr.ToString
                MSF.TextMatrix(MSF.Row, 38) = ce.ToString
            End If
            cn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the unit combo commits its text to the current MSF cell and steps two columns
    ''' forward, from 2 up to 28.
    ''' </summary>
    Private Sub cmbunit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbunit.KeyPress

        ' Character 13 is the Enter key; every other key is left to the combo.
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = cmbunit.Text
            If MSF.Col = 2 Then
                MSF.Col = 4
            ElseIf MSF.Col = 4 Then
                MSF.Col = 6
            ElseIf MSF.Col = 6 Then
                MSF.Col = 8
            ElseIf MSF.Col = 8 Then
                MSF.Col = 10
            ElseIf MSF.Col = 10 Then
                MSF.Col = 12
            ElseIf MSF.Col = 12 Then
                MSF.Col = 14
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
                MSF.Col = 26
            ElseIf MSF.Col = 26 Then
                MSF.Col = 28
            ElseIf MSF.Col = 28 Then
                ' The grid grows by one row only when the cursor is on the last row, so moving
                ' down always has a row to land on.
                If MSF.Row = MSF.Rows - 1 Then
                    MSF.Rows = MSF.Rows + 1
                End If
                ' Only the row changes here and the column stays 28, so the next row opens with
                ' the plain text box on column 28.
                MSF.Row = MSF.Row + 1
            Else
            End If
            ' Picks the editor for the new column: 2 or 4 open the item look-up, 14 the location
            ' look-up, 6 the unit combo, and any other column the plain text box. For example,
            ' Enter on column 4 moves to 6 and shows the combo.
            If MSF.Col = 2 Or MSF.Col = 4 Then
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
    ''' Same Enter handling as the unit combo, but for the location look-up, and with different
    ''' jumps: columns 2, 4 and 6 all go straight to 8.
    ''' </summary>
    Private Sub AtxtsetLoc_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtxtsetLoc.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            MSF.Text = AtxtsetLoc.TextBox1.Text
            If MSF.Col = 2 Then
                MSF.Col = 8
            ElseIf MSF.Col = 4 Then
                MSF.Col = 8
            ElseIf MSF.Col = 6 Then
                MSF.Col = 8
            ElseIf MSF.Col = 8 Then
                MSF.Col = 10
            ElseIf MSF.Col = 10 Then
                MSF.Col = 12
            ElseIf MSF.Col = 12 Then
                MSF.Col = 14
            ElseIf MSF.Col = 14 Then
                ' From column 14, only a "Purchase Order" visits columns 16 and 18. Any other type
                ' goes straight to 20.
                If cmbtype.Text = "Purchase Order" Then
                    MSF.Col = 16
                Else
                    MSF.Col = 20
                End If
            ElseIf MSF.Col = 16 Then
                MSF.Col = 18
            ElseIf MSF.Col = 18 Then
                MSF.Col = 20
            ElseIf MSF.Col = 20 Then
                MSF.Col = 22
            ElseIf MSF.Col = 22 Then
                MSF.Col = 24
            ElseIf MSF.Col = 24 Then
                MSF.Col = 26
            ElseIf MSF.Col = 26 Then
                MSF.Col = 28
            ElseIf MSF.Col = 28 Then
                If MSF.Row = MSF.Rows - 1 Then
                    MSF.Rows = MSF.Rows + 1
                End If
                MSF.Row = MSF.Row + 1
            Else
            End If
            If MSF.Col = 2 Or MSF.Col = 4 Then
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
    ''' Columns 3 and 4 of MSFTax accept only what onlynumber lets through. Enter copies the text
    ''' into the cell and moves on.
    ''' </summary>
    Private Sub TxtSet1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSet1.KeyPress
        Dim a As Integer
        If MSFTax.Col = 3 Or MSFTax.Col = 4 Then
            e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), TxtSet1))
        End If
        If Asc(e.KeyChar) = 13 Then
            MSFTax.Text = TxtSet1.Text

            ' With cbimtoimvat unchecked, Enter goes from 3 to 4, then to column 3 of the next
            ' row. On the last row it totals using txtassval and moves focus to remarks.
            If cbimtoimvat.Checked = False Then
                If MSFTax.Col = 3 Then
                    MSFTax.Col = 4
                    SetTextBox1()
                ElseIf MSFTax.Col = 4 Then
                    If MSFTax.Row = MSFTax.Rows - 1 Then
                        Tot_Amt(Val(txtassval.Text))
                        txtremarks.Focus()
                    Else
                        MSFTax.Col = 3
                        MSFTax.Row = MSFTax.Row + 1
                        SetTextBox1()
                    End If
                End If
            Else
                ' If the cursor sits on a reserved row, up to three reserved rows in a row are
                ' stepped over before column 3 opens. For example, with vatrow 2 and avatrow 3,
                ' starting on row 2 ends on row 4.
                If MSFTax.Row = cashrow Or MSFTax.Row = vatrow Or MSFTax.Row = avatrow Then
                    MSFTax.Row = MSFTax.Row + 1
                    If MSFTax.Row = cashrow Or MSFTax.Row = vatrow Or MSFTax.Row = avatrow Then
                        MSFTax.Row = MSFTax.Row + 1
                        If MSFTax.Row = cashrow Or MSFTax.Row = vatrow Or MSFTax.Row = avatrow Then
                            MSFTax.Row = MSFTax.Row + 1
                        End If
                    End If
                    MSFTax.Col = 3
                    SetTextBox1()
                ElseIf MSFTax.Col = 3 Then
                    MSFTax.Col = 4
                    SetTextBox1()
                ElseIf MSFTax.Col = 4 Then
                    ' a is the following row number, except on row 1, where it is set to 1.
                    If MSFTax.Row = 1 Then
                        a = 0
                        a = a + 1
                    Else
                        a = MSFTax.Row + 1
                    End If
                    ' When the following row is reserved, the cursor jumps to the row after it. If
                    ' the reserved row is the last one, the grid is totalled instead.
                    If a = cashrow Or a = vatrow Or a = avatrow Then
                        If MSFTax.Row = MSFTax.Rows - 1 Then
                            Tot_Amt(Val(txtassval.Text))
                            txtremarks.Focus()
                        ElseIf MSFTax.Row = MSFTax.Rows - 1 Then
                            Tot_Amt(Val(txtassval.Text))
                            txtremarks.Focus()
                        Else
                            If a = MSFTax.Rows - 1 Then
                                TxtSet1.Visible = False
                                Tot_Amt(Val(txtassval.Text))
                                txtremarks.Focus()
                            Else
                                MSFTax.Row = a + 1
                                MSFTax.Col = 3
                                SetTextBox1()
                            End If
                        End If
                        ' After the jump, if the row reached is still a reserved one, the cursor
                        ' moves one more row. If that lands on the last row, it totals instead of
                        ' opening the editor.
                        If MSFTax.Row = cashrow Or MSFTax.Row = vatrow Or MSFTax.Row = avatrow Then
                            If MSFTax.Row = MSFTax.Rows - 1 Then
                                Tot_Amt(Val(txtassval.Text))
                                txtremarks.Focus()
                            Else
                                MSFTax.Row = MSFTax.Row + 1
                                If MSFTax.Row = MSFTax.Rows - 1 Then
                                    Tot_Amt(Val(txtassval.Text))
                                    txtremarks.Focus()
                                Else
                                    SetTextBox1()
                                End If
                            End If
                        End If
                    ElseIf MSFTax.Row = MSFTax.Rows - 1 Then
                        Tot_Amt(Val(txtassval.Text))
                        txtremarks.Focus()
                    Else
                        MSFTax.Col = 3
                        MSFTax.Row = MSFTax.Row + 1
                        SetTextBox1()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns CdItem for an exact ItemNme match, narrowed from a 64-bit value to Integer. When no
    ''' row matches, the result is never assigned, so the function returns 0.
    ''' </summary>
    Function GetItemCode(ByVal ItemName As String) As Integer

        sql = "select CdItem From MstItm where ItemNme=@ItemNme"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", ItemName.ToString)
        dr = cmd.ExecuteReader()
        If dr.Read() Then
            GetItemCode = dr.GetInt64(0)
        End If
        cn.Close()
    End Function

    ''' <summary>
    ''' Fires when the selection moves in the item look-up grid. It shows "code - name" in lbldesc
    ''' and queries mstitm (data='ITM') for whichever half the grid does not show, as chosen by
    ''' rbitemcode or rbitemname.
    ''' </summary>
    Private Sub Atxtset_TGridCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.TGridCurrentCellChanged
        Dim itemname As String = ""
        Dim itemcode As String = ""
        Dim cellindex As Integer
        ' For a Gate Pass the look-up is hidden and focus goes to remarks. The rest of the handler
        ' still runs.
        If cmbtype.Text = "Gate Pass" Then
            Atxtset.Visible = False
            If Atxtset.Visible = False Then
                txtremarks.Focus()
            End If
        End If
        ' An item is described only once a supplier is entered. Without one, insert mode warns and
        ' returns focus to the supplier box, while other modes do nothing.
        If Gridtxtsupplier.TextBox1.Text <> "" Then
            ' The row index is taken from the current cell.
            cellindex = Atxtset.DataGridView1.CurrentCell.RowIndex
            If cellindex >= 0 Then
                ' A database null in the first cell leaves lbldesc unchanged.
                If Atxtset.DataGridView1.Rows(cellindex).Cells(0).Value.Equals(DBNull.Value) Then
                    Exit Sub
                End If
                If rbitemcode.Checked Then
                    itemcode = Atxtset.DataGridView1.Rows(cellindex).Cells(0).Value
                    cmd = New SqlCommand("select ItemNmE from mstitm where ItemNo=@ItemNo and mstitm.data='ITM'", cn)
                    cmd.Parameters.AddWithValue("@ItemNo", itemcode)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        itemname = dr.GetString(0)
                    End If
                    cn.Close()
                    ' If the code has no matching name, the label shows the code followed by " - "
                    ' and nothing after it.
                    lbldesc.Text = itemcode & " - " & itemname
                ElseIf rbitemname.Checked Then
                    itemname = Atxtset.DataGridView1.Rows(cellindex).Cells(0).Value
                    cmd = New SqlCommand("select ItemNo from mstitm where ItemNmE=@ItemNmE and mstitm.data='ITM'", cn)
                    cmd.Parameters.AddWithValue("@ItemNmE", itemname)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        itemcode = dr.GetString(0)
                    End If
                    cn.Close()
                    lbldesc.Text = itemcode & " - " & itemname
                End If

            End If
        Else
            If lblmode.Text = "INSERT MODE" Then
                MsgBox("Please Enter The SupplierName !!!", MsgBoxStyle.OkOnly, MsgTitle)
                Gridtxtsupplier.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each Leave handler hides its editor, so an overlay disappears whenever focus moves off it.
    ''' </summary>
    Private Sub Atxtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Atxtset.Leave
        Atxtset.Visible = False
    End Sub

    Private Sub AtxtsetLoc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AtxtsetLoc.Leave
        AtxtsetLoc.Visible = False
    End Sub

    Private Sub Txtset_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtset.Leave
        Txtset.Visible = False
    End Sub

    Private Sub cmbunit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbunit.Leave
        cmbunit.Visible = False
    End Sub

    Private Sub TxtSet1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet1.Leave
        TxtSet1.Visible = False
    End Sub

    ''' <summary>
    ''' Insert mode does nothing, edit mode moves focus to the transporter name, and any other mode
    ''' also does nothing.
    ''' </summary>
    Private Sub PndingGetPass()
        If lblmode.Text = "INSERT MODE" Then
            Exit Sub
        ElseIf lblmode.Text = "EDIT MODE" Then
            txttransname.Focus()
        End If
    End Sub
    ''' <summary>
    ''' On Enter, "Direct" and "Direct Stock" call flx_Gr and hide CheckedListBox1. "Gate Pass"
    ''' calls flx_Gr and shows it. Any other type shows the list without calling flx_Gr.
    ''' </summary>
    Private Sub cmbtype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbtype.KeyPress

        If Asc(e.KeyChar) = 13 Then
            If cmbtype.Text = "Direct" Or cmbtype.Text = "Direct Stock" Then
                flx_Gr()
                CheckedListBox1.Visible = False
            ElseIf cmbtype.Text = "Gate Pass" Then
                flx_Gr()
                CheckedListBox1.Visible = True
            Else
                CheckedListBox1.Visible = True
            End If
            ' Focus is set on the supplier control and then on its inner text box, so typing lands
            ' in the text field.
            Gridtxtsupplier.Focus()
            Gridtxtsupplier.TextBox1.Focus()
        End If

    End Sub

    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        ' A space keypress also sends a Backspace keystroke.
        If Asc(e.KeyChar) = 32 Then
            SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = 13 Then
            ' The next MIN number is the highest CdMINNo plus one, among rows with IsEditDel='C'
            ' for this series and branch. For example, a maximum of 41 gives 42.
            sql = "select Max(CdMINNo) from TrnMIN where Series = @Series and IsEditDel='C' And TrnMIN.BranchNo=@BranchNo"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
            cmd.Parameters.AddWithValue("@BranchNo", branchno.ToString)
            Dim a As Integer
            Dim k As String
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read = True Then
                k = Convert.ToString(dr.GetValue(0))
                ' MAX over no matching rows returns a database null, and that case starts
                ' numbering at 1.
                If k <> " " And Not dr.IsDBNull(0) = True Then
                    a = dr.GetInt64(0)
                    a = a + 1
                    txtminno.Text = a
                Else
                    txtminno.Text = 1
                End If
            End If
            cn.Close()
            ' Without ADminlog, focus skips the number box and goes to the date, so the computed
            ' number stays as it is. With it, the number can be edited first.
            If ADminlog = False Then
                mtbmindate.Focus()
            Else
                txtminno.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only characters that onlynumber allows reach the MIN number box. Enter moves focus on to the
    ''' MIN date.
    ''' </summary>
    Private Sub txtminno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtminno.KeyPress
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtminno))
        If Asc(e.KeyChar) = 13 Then
            mtbmindate.Focus()
        End If

    End Sub

End Class
End Namespace
