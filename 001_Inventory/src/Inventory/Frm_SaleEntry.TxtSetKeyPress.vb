' Handles the item grid (MSF) of a sale entry form: showing item details and current stock,
' choosing a cell editor, and moving between columns when Enter is pressed. A click on a cell
' picks an editor routine by column and fills the item labels from the name in column 4. Enter in
' the TxtSet box checks the current cell and moves to the next column, in an order set by the sale
' type and by whether the entry is a Work Order. Several members (cn, cmd, dr, dr1, sql, v, g) are
' shared state, and each method reuses them.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refills column 41 with each item's CurrStock value, read from MstItm by the item code in
    ''' column 0. Every data row from 1 to Rows - 1 is visited, and each item needs its own query.
    ''' </summary>
    Private Sub fillcurrstock1()
        For i = 1 To MSF.Rows - 1 Step 1
            ' Rows with an empty code, or a code equal to 0, are skipped. A non-numeric code makes
            ' CInt throw, which ends the whole refresh.
            If MSF.get_TextMatrix(i, 0) <> "" Then
                Dim itmcode As Integer
                itmcode = CInt(MSF.get_TextMatrix(i, 0))
                If itmcode <> 0 Then
                    Dim currstock As Double = 0
                    sql = "SELECT CurrStock FROM MstItm WHERE (cditem = @cditem)"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@cditem", itmcode.ToString)
                    ' The shared connection is closed before it is opened, because calling Open on
                    ' an already open SqlConnection throws.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        ' A NULL or empty stock value is stored as 0. If the item has no row,
                        ' currstock also keeps its starting 0.
                        If IsDBNull(dr.GetValue(0)) Or dr.Item(0).ToString = "" Then
                            currstock = 0
                        Else
                            currstock = dr.GetDouble(0)
                        End If
                    End If
                    cn.Close()
                    ' The stock is stored as text, so 12.5 becomes "12.5" in column 41.
                    MSF.set_TextMatrix(i, 41, CStr(currstock))
                End If
            End If
        Next
        cn.Close()
    End Sub

    Private Sub GridtxtSalHead_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Save stays enabled if the user has either the Edit right or the Add right. It is
        ' disabled only when both are 0.
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave.Enabled = False
        Else
            btnsave.Enabled = True
        End If
        ' Checked after the rights, so a Work Order in Edit Mode always has Save disabled,
        ' whatever the rights are.
        If cmbEntryType.Text = "Work Order" And lblmode.Text = "Edit Mode" Then
            btnsave.Enabled = False
        End If
    End Sub

    Private Sub GridtxtSalHead_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The lookup offers only ledger names whose Accty is 'SB'.
        GridtxtSalHead.DbQuery = " SELECT MstLedger.LedNme FROM MstLedger Where Accty='SB'"
        GridtxtSalHead.fieldnm = "LedNme"

    End Sub

    Private Sub MSF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        Dim g1, v1 As Integer
        ' For Work Orders, clicking any cell sends editing to the quantity column 22.
        If cmbEntryType.Text = "Work Order" Then
            MSF.Col = 22
        End If
        ' Whatever this loop assigns, v and g are set to MSF.Row and 1 straight after it.
        For v1 = 1 To MSF.Rows
            If MSF.Row = v1 Then
                v = v1 + 1
                g = 1
            End If
            If MSF.Col = 4 Then
                v = v1
                g = 1
            End If
        Next v1
        v = MSF.Row
        g = 1
        ' Columns 2 and 4 use SetATextBox, column 8 uses SetComboBox, column 19 uses SetComboMcNo,
        ' and every other column uses the plain TxtSet editor.
        If MSF.Col = 4 Or MSF.Col = 2 Then
            SetATextBox()
        ElseIf MSF.Col = 8 Then
            SetComboBox()
        ElseIf MSF.Col = 19 Then
            SetComboMcNo()

        Else
            SetTextBox()
        End If

        ' Joins the item to MstGen twice, once filtered as ITEM GROUP and once as COMPANY NAME, to
        ' get the group and sub-group names for the clicked row's item name.
        sql = " SELECT MstItm.ItemNmE,MstItm.UnitStock, MstGen.Name AS [Item Group], MstGen_1.Name AS [Sub Group]" _
            & " FROM MstItm INNER JOIN " _
            & " MstGen ON MstItm.ItGrCd = MstGen.MstID INNER JOIN " _
            & " MstGen MstGen_1 ON MstItm.ItSGrCd = MstGen_1.MstID " _
            & " WHERE (MstGen.MstName = 'ITEM GROUP') AND (MstGen_1.MstName = 'COMPANY NAME') " _
            & " And MstItm.ItemNme= @ItemNme ORDER BY MstItm.ItemNmE"
        ' The connection is opened only when closed, so a connection already open is reused rather
        ' than reopened.
        If cn.State = ConnectionState.Closed Then cn.Open()

        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ItemNme", nullstr(MSF.get_TextMatrix(MSF.Row, 4)))
        dr1 = cmd.ExecuteReader
        If dr1.Read Then
            lbleftitemnamedisp.Text = nullstr(dr1("ItemNme"))
            lbleftitemgrpdisp.Text = nullstr(dr1("Item Group"))
            lbLeftitemsubgrpdisp.Text = nullstr(dr1("Sub Group"))
            lblcurrstockdisp.Text = nullstr(dr1("UnitStock"))

        Else
            ' With no matching item, the labels are cleared so details from an earlier row are not
            ' left on screen.
            lbleftitemnamedisp.Text = ""
            lbleftitemgrpdisp.Text = ""
            lbLeftitemsubgrpdisp.Text = ""
            lblcurrstockdisp.Text = ""
        End If
        cn.Close()

    End Sub

    ''' <summary>
    ''' Only Enter (character 13) is acted on; every other key passes through unchanged. On Enter
    ''' the current column is checked, the next column is chosen, and the matching editor is shown.
    ''' </summary>
    Private Sub txtset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSet.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Moving on is blocked while the quantity cell is empty or the rate cell reads exactly
            ' "0.00". A rate shown as "0" or blank does not trigger this check.
            If (MSF.get_TextMatrix(MSF.Row, 22) = "" And MSF.Col = 22) Or (MSF.get_TextMatrix(MSF.Row, 24) = "0.00" And MSF.Col = 24) Then
                If MSF.Col = 22 Then
                    MsgBox("Please Enter The Qty !!!")
                    Exit Sub
                ElseIf MSF.Col = 24 Then
                    MsgBox("Please Enter The Rate !!!")
                    Exit Sub
                Else

                End If
            Else
                ' The column order is 4, then 8, then either 14, 16, 18 (PESTISIDE) or 20 (REGULAR
                ' and other types), then 22. After 22 comes 24 and then 38, or 38 directly for
                ' Work Orders.
                If MSF.Col = 4 Then
                    MSF.Col = 8
                ElseIf MSF.Col = 8 Then
                    If cbSaletype.Text = "REGULAR" Then
                        MSF.Col = 20
                    ElseIf cbSaletype.Text = "PESTISIDE" Then
                        MSF.Col = 14
                    Else
                        MSF.Col = 20
                    End If
                ElseIf MSF.Col = 14 Then
                    MSF.Col = 16
                ElseIf MSF.Col = 16 Then
                    MSF.Col = 18
                ElseIf MSF.Col = 18 Then
                    If cbSaletype.Text = "PESTISIDE" Then
                        Dim i As Integer
                        Dim j As Integer
                        i = 0
                        ' j is the number of characters after the first two. Substring(2, j)
                        ' therefore takes the rest of the original text from index 2 onward.
                        j = TxtSet.Text.Length - 2
                        ' Only 6 or 7 characters are accepted, which allows forms such as "3/2024"
                        ' or "12/2024".
                        If TxtSet.Text.Length = 6 Or TxtSet.Text.Length = 7 Then
                            ' The condition re-reads the length each pass, so after the month is
                            ' padded at i = 1, the loop goes on over the longer text.
                            Do While i <> TxtSet.Text.Length
                                If i = 0 Then
                                    ' The first character must be a digit. It must also be 0 or 1,
                                    ' unless the second character is '/' or '\', which marks a
                                    ' one-digit month.
                                    If (Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57) Then
                                        If CDbl(TxtSet.Text.Substring(i, 1)) = 0 Or CDbl(TxtSet.Text.Substring(i, 1)) = 1 Or Asc(TxtSet.Text.Substring(1, 1)) = 92 Or Asc(TxtSet.Text.Substring(1, 1)) = 47 Then
                                        Else
                                            MsgBox("Enter The Only Month And Year", , MsgTitle)
                                            MSF.Col = 18
                                            SetTextBox()
                                            Exit Sub
                                        End If
                                    Else
                                        MsgBox("Enter The Only Month And Year", , MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                ElseIf i = 1 Then
                                    ' A one-digit month is padded with a leading zero. For
                                    ' example, "3/2024" becomes "0" & "3" & "/" & "2024" =
                                    ' "03/2024", and "0/2024" becomes "01/2024".
                                    If (Asc(TxtSet.Text.Substring(i, 1)) = 92 Or Asc(TxtSet.Text.Substring(i, 1)) = 47) Then
                                        If TxtSet.Text.Substring(0, 1) = "0" Then
                                            TxtSet.Text = "01" & TxtSet.Text.Substring(1, 1) & TxtSet.Text.Substring(2, j)
                                        Else
                                            TxtSet.Text = "0" & TxtSet.Text.Substring(0, 1) & TxtSet.Text.Substring(1, 1) & TxtSet.Text.Substring(2, j)
                                        End If
                                    ElseIf (Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57) Then
                                        ' A two-digit month starting with 0 needs a second digit
                                        ' from 1 to 9 (01–09). One starting with 1 needs 0, 1 or 2
                                        ' (10–12).
                                        If TxtSet.Text.Substring(0, 1) = "0" Then
                                            If CDbl(TxtSet.Text.Substring(i, 1)) >= 1 And CDbl(TxtSet.Text.Substring(i, 1)) <= 9 Then
                                            Else
                                                MsgBox("Enter The Only Month And Year", , MsgTitle)
                                                MSF.Col = 18
                                                SetTextBox()
                                                Exit Sub
                                            End If
                                        Else
                                            If CDbl(TxtSet.Text.Substring(i, 1)) = 0 Or CDbl(TxtSet.Text.Substring(i, 1)) = 1 Or CDbl(TxtSet.Text.Substring(i, 1)) = 2 Then
                                            Else
                                                MsgBox("Enter The Only Month And Year", , MsgTitle)
                                                MSF.Col = 18
                                                SetTextBox()
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        MsgBox("Enter The Only Month And Year", , MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                ElseIf i = 2 Then
                                    ' The third character must be a separator. '-' is allowed
                                    ' here, but a one-digit month is never padded when it is
                                    ' followed by '-', so "3-2024" is rejected at i = 0.
                                    If (Asc(TxtSet.Text.Substring(i, 1)) = 92 Or Asc(TxtSet.Text.Substring(i, 1)) = 47 Or Asc(TxtSet.Text.Substring(i, 1)) = 45) Then
                                    Else
                                        MsgBox("Enter The Only Month And Year", , MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                Else
                                    ' The year is the part after the separator and must be exactly four
                                    ' characters and at least 1900; each of its characters must
                                    ' also be a digit.
                                    Dim bchno1() As String = TxtSet.Text.Split("/"c, "\"c, "-"c)
                                    If bchno1(1).Length <> 4 Then
                                        MsgBox("Enter The Only Month And Year", , MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                    Dim yr As Integer
                                    If Integer.TryParse(bchno1(1), yr) AndAlso yr >= 1900 Then
                                        ' Each character from index 3 onward must also be a digit,
                                        ' checked one position per pass.
                                        If (Asc(TxtSet.Text.Substring(i, 1)) >= 48 And Asc(TxtSet.Text.Substring(i, 1)) <= 57) Then
                                            If CDbl(TxtSet.Text.Substring(i, 1)) >= 0 And CDbl(TxtSet.Text.Substring(i, 1)) <= 9 Then
                                            Else
                                                MsgBox("Enter The Only Month And Year", , MsgTitle)
                                                MSF.Col = 18
                                                SetTextBox()
                                                Exit Sub
                                            End If
                                        Else
                                            MsgBox("Enter The Only Month And Year", , MsgTitle)
                                            MSF.Col = 18
                                            SetTextBox()
                                            Exit Sub
                                        End If
                                    Else
                                        MsgBox("Enter The Only Month And Year", , MsgTitle)
                                        MSF.Col = 18
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                End If
                                i = i + 1
                            Loop
                        Else
                            MsgBox("Enter The Only Month And Year", , MsgTitle)
                            MSF.Col = 18
                            SetTextBox()
                            Exit Sub
                        End If
                    Else
                        MSF.Col = 20
                    End If
                    ' GridRota runs whether or not the box is checked. It also runs after the
                    ' non-PESTISIDE move to column 20.
                    If (chkimtoimvat.Checked = True) Then
                        GridRota()
                    Else
                        GridRota()
                    End If
                ElseIf MSF.Col = 19 Then
                    ' For Work Orders, a row is appended when on the last row, and the cursor
                    ' moves down one row. If the new row is the grid's last row (for example Row 3
                    ' of Rows 5, or Row 4 of Rows 5 once it grows to 6), control goes to MSF1
                    ' instead.
                    If cmbEntryType.Text = "Work Order" Then
                        If MSF.Row = MSF.Rows - 1 Then
                            MSF.Rows = MSF.Rows + 1
                        End If
                        MSF.Row = MSF.Row + 1
                        If MSF.Row <= MSF.Rows - 2 Then
                            TxtSet.Visible = True
                            TxtSet.Enabled = True
                        Else
                            ' MSF1 is moved to row 1, column 3 only when it already has a row
                            ' selected above 0.
                            If MSF1.Row > 0 Then
                                MSF1.Row = 1
                                MSF1.Col = 3
                            End If
                            SetTextBox1()
                            Exit Sub
                        End If
                        MSF.Col = 22
                    Else
                        MSF.Col = 20
                    End If

                ElseIf MSF.Col = 20 Then
                    MSF.Col = 22
                ElseIf MSF.Col = 22 Then
                    If cmbEntryType.Text = "Work Order" Then
                        ' Val turns non-numeric text into 0. So a quantity of 5 against a pending
                        ' quantity of 3 in column 21 is refused, and editing stays in column 22.
                        If Val(MSF.get_TextMatrix(MSF.Row, 22).ToString) > Val(MSF.get_TextMatrix(MSF.Row, 21).ToString) Then
                            MsgBox("Can't Enter More Than Pending Qty", , MsgTitle)
                            Exit Sub
                        Else
                            MSF.Col = 38
                        End If
                    Else
                        MSF.Col = 24
                    End If
                ElseIf MSF.Col = 24 Then
                    ' For the rate column, GridRota handles the move when the box is checked.
                    ' Otherwise editing goes straight to column 38.
                    If chkimtoimvat.Checked = True Then
                        GridRota()
                    Else
                        MSF.Col = 38
                    End If
                ElseIf MSF.Col = 26 Then
                    ' Columns 26 to 37 all hand navigation to GridRota. The editor shown
                    ' afterwards depends on the column that GridRota leaves set.
                    GridRota()
                ElseIf MSF.Col = 28 Then
                    GridRota()
                ElseIf MSF.Col = 30 Then
                    GridRota()
                ElseIf MSF.Col = 32 Then
                    GridRota()
                ElseIf MSF.Col = 34 Then
                    GridRota()
                ElseIf MSF.Col = 36 Then
                    GridRota()
                ElseIf MSF.Col = 37 Then
                    GridRota()
                ElseIf MSF.Col = 38 Then
                    ' Leaving column 38 always starts the next row, appending one when on the last
                    ' row.
                    If MSF.Row = MSF.Rows - 1 Then
                        MSF.Rows = MSF.Rows + 1
                    End If
                    MSF.Row = MSF.Row + 1
                    ' Work Orders pass focus to the pending-order grid for the next line, without
                    ' opening a cell editor.
                    If cmbEntryType.Text = "Work Order" Then
                        dgvPendingOrder.Visible = True
                        dgvPendingOrder.Focus()
                        Exit Sub
                    Else
                        MSF.Col = 4
                    End If
                End If
                ' The editor is chosen from the column just selected, using the same mapping as
                ' the click handler, except that column 2 is not handled here.
                If MSF.Col = 4 Then
                    SetATextBox()
                ElseIf MSF.Col = 8 Then
                    SetComboBox()
                ElseIf MSF.Col = 19 Then
                    SetComboMcNo()
                Else
                    ' A Work Order that lands on column 38 gets no editor.
                    If cmbEntryType.Text = "Work Order" And MSF.Col = 38 Then
                    Else
                        SetTextBox()
                    End If
                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' The overlay box is hidden whenever focus leaves it. The Work Order path that returns to the
    ''' grid makes it visible again.
    ''' </summary>
    Private Sub TxtSet_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSet.Leave
        TxtSet.Visible = False
    End Sub

End Class
End Namespace
