' Drives Enter-key navigation on a sale entry form, moving focus through the header fields and the
' MSF item grid and checking typed names against the database along the way. The party-name
' handler confirms the ledger name and builds a one-line address from five columns. For credit
' work-order entries it also lists that party's pending orders in a grid placed over MSF1. The
' unit and machine-number editors write their value into the current MSF cell, step MSF.Col
' forward, then call SetATextBox, SetComboBox, SetComboMcNo or SetTextBox for the new column.
' Flex_Data refills the MSF1 tax grid with the commodity's tax fields in effect on the bill date.
' All queries share the form-level cn, cmd, dr and sql, so each one closes and reopens cn before
' running its reader.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs only on Enter and rejects an empty name. CREDIT requires the name to exist in
    ''' MstLedger, fills the address and, for work orders, lists pending orders. CASH accepts
    ''' unknown names. A known cash party gets its address filled and skips ahead to txtbook; an
    ''' unknown one is left for the address to be typed by hand.
    ''' </summary>
    Private Sub GridtxtPartyNm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtPartyNm.TKeyPress

        ' Keys.Enter is 13, the same code as the carriage return that Enter produces in KeyPress,
        ' so only Enter passes this test.
        If Asc(e.KeyChar) = Keys.Enter Then
            If GridtxtPartyNm.TextBox1.Text = "" Then
                MsgBox("Enter Proper Party Name", MsgBoxStyle.OkOnly, MsgTitle)
                GridtxtPartyNm.TextBox1.Focus()
                Exit Sub
            End If

            ' Cleared on every Enter, whatever the bill type turns out to be.
            CheckedListBox1.Items.Clear()
            If cmbtype.Text = "CREDIT" Then
                If GridtxtPartyNm.TextBox1.Text <> "" Then
                    sql = "SELECT MstLedger.LedNme FROM MstLedger where MstLedger.LedNme=@LedNme "
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                    ' Closing first lets Open succeed even if an earlier handler left the shared
                    ' connection open, because Open on an already-open SqlConnection throws.
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    ' This first query only proves the name exists. Closing cn below ends its
                    ' reader so the same connection can run the address query.
                    If dr.Read Then
                        Dim bilad1 As String
                        cn.Close()
                        cmd = New SqlCommand("select Address1,Address2,City,District,State from MstLedger where LedNme=@LedNme", cn)
                        cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                        cn.Open()
                        dr = cmd.ExecuteReader

                        If dr.Read Then

                            ' A column is appended only when it is neither NULL nor a single
                            ' space; Convert.ToString turns DBNull into an empty string, so the
                            ' comparison never throws. Example: "12 Main Rd", NULL, "Town", " ",
                            ' "State" gives "12 Main Rd Town State". When Address1 is skipped, the
                            ' result starts with a space, for example " Town".
                            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                                bilad1 = dr.GetString(0)
                            Else
                                bilad1 = ""
                            End If

                            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                                bilad1 = bilad1 + " " + dr.GetString(1)
                            Else
                                bilad1 = bilad1 + ""
                            End If

                            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                                bilad1 = bilad1 + " " + dr.GetString(2)
                            Else
                                bilad1 = bilad1 + ""
                            End If

                            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                                bilad1 = bilad1 + " " + dr.GetString(3)
                            Else
                                bilad1 = bilad1 + ""
                            End If

                            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                                bilad1 = bilad1 + " " + dr.GetString(4)
                            Else
                                bilad1 = bilad1 + ""
                            End If

                            txtadd1.Text = bilad1

                            ' Pending orders are fetched only for work-order entries. The address
                            ' is already filled at this point whatever the query returns.
                            If cmbEntryType.SelectedItem = "Work Order" Then
                                dgvPendingOrder.DataSource = Nothing
                                Dim da As SqlDataAdapter
                                Dim ds As DataSet
                                ' Lists the party's order lines dated on or before @OrderDt whose
                                ' status is not 'Y' and whose pending quantity is above zero,
                                ' sorted by order number and then item name. The column aliases
                                ' are the names used to size columns below, so renaming one needs
                                ' the same change there.
                                sql = "SELECT  TrnWorkOrder.Entno,TrnWorkOrder.OrderDT [Order Date],TrnWorkOrder.OrderNo [Order No.], MstItm.ItemNmE [Item Name], TrnWorkOrderL.PendQty [Pending Qty.] " & _
                                    "FROM TrnWorkOrder INNER JOIN TrnWorkOrderL ON TrnWorkOrder.EntNo = TrnWorkOrderL.Entno " & _
                                    "INNER JOIN MstLedger ON TrnWorkOrder.CdLed = MstLedger.CdLed INNER JOIN MstItm ON TrnWorkOrderL.CdItem = MstItm.CdItem " & _
                                    "WHERE (TrnWorkOrder.OrderDT <= @OrderDt) AND (TrnWorkOrderL.Status <> N'Y') AND (TrnWorkOrderL.PendQty > 0) AND (MstLedger.LedNmE = @LedNme) ORDER BY TrnWorkOrder.OrderNo, MstItm.ItemNmE"
                                cn.Close()
                                cn.Open()
                                da = New SqlDataAdapter(sql, cn)
                                ' Passes dat, or an empty string when dat is Nothing.
                                da.SelectCommand.Parameters.AddWithValue("@OrderDt", If(dat, ""))
                                da.SelectCommand.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                                ds = New DataSet
                                da.Fill(ds, "PndOrder")
                                cn.Close()
                                ' With no pending rows the grid stays unbound, because DataSource
                                ' was cleared above, and focus returns to the party name.
                                If ds.Tables(0).Rows.Count <= 0 Then
                                    MsgBox("No Any Pending Order For Selected Party ! ! !", MsgBoxStyle.OkOnly, MsgTitle)
                                    GridtxtPartyNm.TextBox1.Focus()
                                    Exit Sub
                                Else
                                    dgvPendingOrder.Visible = True
                                    dgvPendingOrder.DataSource = ds.Tables(0)
                                    ' Entno stays in the bound table so each row still holds the
                                    ' order's entry number, but it is not shown.
                                    dgvPendingOrder.Columns.Item("Entno").Visible = False
                                    dgvPendingOrder.Columns.Item("Order Date").Width = 100
                                    dgvPendingOrder.Columns.Item("Order No.").Width = 100
                                    dgvPendingOrder.Columns.Item("Item Name").Width = 400
                                    dgvPendingOrder.Columns.Item("Pending Qty.").Width = 100
                                    dgvPendingOrder.Columns.Item("Pending Qty.").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                                    dgvPendingOrder.Columns.Item("Pending Qty.").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                    ' Placed at MSF1's position, so it covers the tax grid area.
                                    dgvPendingOrder.Location = New Point(MSF1.Location.X, MSF1.Location.Y)
                                    dgvPendingOrder.Visible = True
                                End If
                            End If

                            ' Exit Sub skips the generic txtadd1 focus at the end, which is
                            ' reached only when the address query finds no row.
                            txtadd1.Focus()
                            Exit Sub
                        End If
                    Else
                        ' For credit sales, the party must already be a ledger account.
                        MsgBox("Please Check The PartyName !!!", MsgBoxStyle.OkOnly, MsgTitle)
                        GridtxtPartyNm.Focus()
                        Exit Sub
                    End If
                Else
                    MsgBox("Please Enter The PartyName !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    GridtxtPartyNm.Focus()
                    Exit Sub
                End If
            ElseIf cmbtype.Text = "CASH" Then
                ' Cleared first so that an unknown cash party does not keep the previous party's
                ' address.
                txtadd1.Text = ""
                If GridtxtPartyNm.TextBox1.Text <> "" Then
                    sql = "select LedNme from MstLedger where LedNme=@LedNme"
                    cmd = New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        Dim bilad1 As String
                        cn.Close()
                        ' Shrinks the control back to the height of its inner text box.
                        GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                        cmd = New SqlCommand("select Address1,Address2,City,District,State from MstLedger where LedNme=@LedNme", cn)
                        cmd.Parameters.AddWithValue("@LedNme", GridtxtPartyNm.TextBox1.Text)
                        cn.Open()
                        dr = cmd.ExecuteReader

                        If dr.Read Then

                            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                                bilad1 = dr.GetString(0)
                            Else
                                bilad1 = ""
                            End If

                            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                                bilad1 = bilad1 + " " + dr.GetString(1)
                            Else
                                bilad1 = bilad1 + ""
                            End If

                            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                                bilad1 = bilad1 + " " + dr.GetString(2)
                            Else
                                bilad1 = bilad1 + ""
                            End If

                            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                                bilad1 = bilad1 + " " + dr.GetString(3)
                            Else
                                bilad1 = bilad1 + ""
                            End If

                            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                                bilad1 = bilad1 + " " + dr.GetString(4)
                            Else
                                bilad1 = bilad1 + ""
                            End If

                            txtadd1.Text = bilad1

                            ' A known cash party already has an address, so focus jumps past it to
                            ' txtbook.
                            txtbook.Focus()
                            Exit Sub
                        End If
                    Else
                        ' An unknown cash party gets no message; the typed name is kept and focus
                        ' goes to the address box.
                        GridtxtPartyNm.Height = GridtxtPartyNm.TextBox1.Height
                        txtadd1.Focus()
                        Exit Sub
                    End If
                Else
                    MsgBox("Please Enter The PartyName !!!", MsgBoxStyle.OkOnly, MsgTitle)
                    GridtxtPartyNm.TextBox1.Focus()
                    Exit Sub
                End If
            End If
            ' Reached when cmbtype is neither CREDIT nor CASH, or when the address query returns
            ' no row.
            txtadd1.Focus()
        End If
    End Sub

    Private Sub cmbtype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbtype.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtbillno.Focus()
        End If
    End Sub

    Private Sub txtorderno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtorderno.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            cbSaletype.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Starts item entry in MSF row 1. Work orders begin at column 19, or column 22 when EnggOff is
    ''' not 0; other entry types begin at column 4, the column cmbunit_KeyPress also pairs with
    ''' SetATextBox.
    ''' </summary>
    Private Sub GridtxtRegCol_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtRegCol.TKeyPress

        If Asc(e.KeyChar) = Keys.Enter Then
            GridtxtRegCol.Height = GridtxtPartyNm.TextBox1.Height

            ' Focus moves to MSF before Row and Col are set, so the Set... helper below works on
            ' the chosen cell.
            MSF.Focus()
            MSF.Row = 1
            If cmbEntryType.SelectedItem = "Work Order" Then
                If EnggOff = 0 Then
                    MSF.Col = 19
                Else
                    MSF.Col = 22
                End If
            Else
                MSF.Col = 4
            End If
            ' g is reset here only while Panel6 is hidden; v is reset on every Enter.
            If Panel6.Visible = False Then
                g = 1
            End If
            v = 1
            If cmbEntryType.SelectedItem = "Work Order" Then
                SetTextBox()
            Else
                SetATextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The cash book selector and its label are shown only for CASH bills.
    ''' </summary>
    Private Sub cmbtype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbtype.SelectedIndexChanged

        If cmbtype.Text = "CASH" Then
            cbcashbook.Visible = True
            lblcashbook.Visible = True
        Else
            cbcashbook.Visible = False
            lblcashbook.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the current cell into the combo and queues an Enter key. That Enter reaches
    ''' cmbunit_KeyPress, which checks the unit and advances the cell without the user typing.
    ''' </summary>
    Private Sub cmbunit_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbunit.GotFocus
        cmbunit.Text = MSF.Text
        SendKeys.Send("{enter}")
    End Sub

    ''' <summary>
    ''' Unlike cmbunit, no Enter is sent, so the user must confirm the machine number.
    ''' </summary>
    Private Sub cmbMcNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMcNo.GotFocus
        cmbMcNo.Text = MSF.Text
    End Sub

    ''' <summary>
    ''' Accepts the unit only if MstGen has a UNIT row with that name; otherwise it shows a message
    ''' and stays on the cell. On success it stores the unit in the cell and advances the column.
    ''' Columns 14 to 36 step by 2, column 38 wraps to column 4 of the next row, and column 8
    ''' depends on the sale type.
    ''' </summary>
    Private Sub cmbunit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbunit.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            sql = "select Name from MstGen where Mstname='UNIT' and name=@name"
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@name", cmbunit.Text)
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                MsgBox("Invalid Unit Name , Unit Name Not In Database Check It Out The Unit Name !!!", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            Else
                cn.Close()
                MSF.Text = cmbunit.Text
                If MSF.Col = 4 Then
                    MSF.Col = 8
                ElseIf MSF.Col = 8 Then
                    ' Every sale type except PESTISIDE leaves column 8 through GridRota; the
                    ' chkimtoimvat state leads to the same call in both branches.
                    If cbSaletype.Text = "REGULAR" Then
                        If chkimtoimvat.Checked = True Then
                            GridRota()
                        Else
                            GridRota()
                        End If
                    ElseIf cbSaletype.Text = "PESTISIDE" Then
                        MSF.Col = 14
                    Else
                        If chkimtoimvat.Checked = True Then
                            GridRota()
                        Else
                            GridRota()
                        End If
                    End If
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
                    ' Wrapping adds a row only on the last one. Example: Rows 4, Row 3, Col 38
                    ' becomes Rows 5, Row 4, Col 4.
                    If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                    MSF.Row = MSF.Row + 1
                    MSF.Col = 4
                End If

                ' The editor is chosen by the new column: 4 uses SetATextBox, 8 SetComboBox, 19
                ' SetComboMcNo, and any other column SetTextBox.
                If MSF.Col = 4 Then
                    SetATextBox()
                ElseIf MSF.Col = 8 Then
                    SetComboBox()
                ElseIf MSF.Col = 19 Then
                    SetComboMcNo()
                Else
                    SetTextBox()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Takes the item name from column 4 of the current MSF row and finds its cdItem. It then
    ''' requires a trneqp row with iseditdel 'C' for that item code that is free, meaning CdSale is
    ''' NULL or is not another confirmed sale. Only then is the combo text written into the cell.
    ''' </summary>
    Private Sub cmbMcNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbMcNo.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Dim CdItm As String
            sql = "Select cdItem,Data From MstItm Where ItemNme = @ItemNme"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@ItemNme", MSF.TextMatrix(MSF.Row, 4))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                cn.Close()
                MsgBox("No stock found for Selected Equipment !!!", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If
            ' The item code, not the name, is what the equipment query matches against
            ' trneqp.eqpnm.
            CdItm = dr("Cditem").ToString

            ' CdNo is excluded from the confirmed-sale list, so equipment already tied to the sale
            ' being edited still counts as free.
            sql = "Select entno,series,docno,eqpno,eqpnm,cdSale  from trneqp  " & _
                   " where iseditdel='C' and (CdSale Not In (Select Entno From TrnSale Where TrnSale.IsEditDel='C' " & _
                   "and entno<> " & CdNo & ") OR TRNEQP.CDSALE IS NULL) " & _
                   "and trneqp.eqpnm=@eqpnm"

            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@eqpnm", CdItm)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read = False Then
                cn.Close()
                MsgBox("No stock found for Selected Equipment !!!", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If

            cn.Close()
            cn.Close()

            ' Col is left unchanged, so SetTextBox works on the same cell that was just filled.
            MSF.Text = cmbMcNo.Text
            SetTextBox()
        End If
    End Sub

    ''' <summary>
    ''' Hidden on leave, so these editors are visible only while a cell is being edited.
    ''' </summary>
    Private Sub cmbunit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbunit.Leave
        cmbunit.Visible = False
    End Sub

    Private Sub cmbMcNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMcNo.Leave
        cmbMcNo.Visible = False
    End Sub

    ''' <summary>
    ''' Unchecking clears the invoice number, so no stale value remains in the disabled box.
    ''' </summary>
    Private Sub chkinvno_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkinvno.CheckedChanged
        If chkinvno.Checked = True Then
            txtinvoiceno.Enabled = True
            txtinvoiceno.Focus()
        Else
            txtinvoiceno.Enabled = False
            txtinvoiceno.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Unchecking clears the party filter and collapses the control to its text box height.
    ''' </summary>
    Private Sub chkparty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkparty.CheckedChanged
        If chkparty.Checked = True Then
            Gridtxtparty.Enabled = True
            Gridtxtparty.TextBox1.Focus()
        Else
            Gridtxtparty.Enabled = False
            Gridtxtparty.TextBox1.Text = ""
            Gridtxtparty.Height = Gridtxtparty.TextBox1.Height
        End If
    End Sub

    ''' <summary>
    ''' The checkbox state is saved through INIWrite to sPath, section DateWise, key Sal_CHDate, as
    ''' the text "True" or "False".
    ''' </summary>
    Private Sub chkdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkdate.CheckedChanged
        If chkdate.Checked = True Then
            dtpfrom.Enabled = True
            dtpto.Enabled = True
            dtpfrom.Focus()
            INIWrite(sPath, "DateWise", "Sal_CHDate", "True")
        Else
            dtpfrom.Enabled = False
            dtpto.Enabled = False
            INIWrite(sPath, "DateWise", "Sal_CHDate", "False")
        End If
    End Sub

    ''' <summary>
    ''' Shared by the invoice box and the end-date picker; Enter in either moves focus to btnfind.
    ''' </summary>
    Private Sub txtinvoiceno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtinvoiceno.KeyPress, dtpto.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            btnfind.Focus()
        End If
    End Sub

    Private Sub Gridtxtparty_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxtparty.TKeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            btnfind.Focus()
        End If
    End Sub

    Private Sub cbcashbook_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbcashbook.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            txtother2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in any listed control sends Tab, so the next stop is set by the form's tab order.
    ''' Reordering tabs changes where Enter leads.
    ''' </summary>
    Private Sub txtchallanno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkdate.KeyPress, chkparty.KeyPress, chkinvno.KeyPress, txtbook.KeyPress, txtcode.KeyPress, cmbbilltype.KeyPress, txttrans.KeyPress, chkinttran.KeyPress, dtpfrom.KeyPress, ChkVatAmt.KeyPress, txtchallanno.KeyPress, txtamt.KeyPress, txttotvat.KeyPress, txtnetamt.KeyPress, txtrndoff.KeyPress, txtassval.KeyPress

        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub txtbillno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbillno.KeyPress
        ' The key is replaced by the code onlynumber returns, and the Enter test below sees that
        ' returned value.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtbillno))
        If Asc(e.KeyChar) = Keys.Enter Then

            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Loads the double-clicked sale: CdNo comes from cell 0 and bno from cell 4. The JV account
    ''' and remark are cleared before the check, so they are cleared even when nothing loads.
    ''' </summary>
    Private Sub DGV_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DGV.MouseDoubleClick

        Dim rowIdx As String
        ' The selected row's index (its ToString text differs between runtimes). At least one row
        ' must be selected, or SelectedRows(0) throws.
        rowIdx = DGV.SelectedRows(0).Index.ToString
        ' The round trip through Int16 throws OverflowException for an index above 32767.
        rowIdx = Convert.ToString(Convert.ToInt16(rowIdx))
        CdNo = DGV.Rows(rowIdx).Cells(0).Value
        bno = DGV.Rows(rowIdx).Cells(4).Value
        gridtxtJVAc.TextBox1.Text = ""
        txtJVRemark.Text = ""
        ' Comparing with Nothing matches CdNo's default value, so an empty first cell ends here
        ' without loading anything.
        If CdNo = Nothing Then
            Exit Sub
        Else
            ' After the sale loads, the party and invoice filters are cleared and their checkboxes
            ' unticked, which also disables those boxes through their CheckedChanged handlers.
            FillBuildData(CdNo)
            Gridtxtparty.TextBox1.Text = ""
            txtinvoiceno.Text = ""
            chkinvno.Checked = False
            chkparty.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' After the commodity, focus goes to the address if it is empty, otherwise to txtbook.
    ''' </summary>
    Private Sub cmbcomd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbcomd.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            If txtadd1.Text = "" Then
                txtadd1.Focus()
            Else
                txtbook.Focus()
            End If
        End If
    End Sub

    Private Sub txtother2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtother2.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            chkimtoimvat.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the MSF1 tax grid for the commodity chosen in cmbcomd. It reads the commodity's
    ''' MstGen id, then loads the tax fields of the latest rate entry effective on or before the
    ''' bill date, filling one grid row per field. If no commodity matches, it exits with the grid
    ''' reset to a single blank row.
    ''' </summary>
    Private Sub Flex_Data()
        Dim sql As String
        Dim TblNm As String
        Dim CdItm As Integer
        Dim com As Integer
        Dim Rw As Integer
        Dim Col As Integer
        Dim Data As String
        Dim dat1 As String
        Dim Val As Integer
        Dim Tex As Byte
        Dim Dis As Single
        Dim Tname As String
        Dim Adj As Double
        Dim DPV As Double
        Dim SOrder As Int16
        Dim IsPer As Byte
        Dim Ext As Byte

        Dim rVal As String
        Dim FldType As String
        Dim dat2 As String
        Dim dtbai As String
        Dim i As Integer

        ' SqlConnection is a class, so cn1 and cn now refer to the same connection object.
        cn1 = cn
        ' Setting Rows to 1 drops every data row, and then 2 adds one empty row to fill.
        MSF1.Rows = 1
        MSF1.Rows = 2

        Dim VatFillDt, VatMstCom As String


        cmd = New SqlClient.SqlCommand("select mstid from mstgen where MStName = 'COMMODITY' and name = @name Order by Mstid ", cn)
        cmd.Parameters.AddWithValue("@name", cmbcomd.Text)

        Dim id As Integer
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            id = dr.GetInt32(0)
        Else
            Exit Sub
        End If

        cn.Close()
        ' "/  /" is the text of the empty masked bill-date box; in that case @Effdt is passed as
        ' an empty string.
        If dtpbilldt.Text.Trim = "/  /" Then
            VatFillDt = ""
        Else
            ' Formatted as day, three-letter month and four-digit year.
            VatFillDt = Format(Convert.ToDateTime(dtpbilldt.Text), "dd/MMM/yyyy")
        End If


        ' The subquery picks the single MstComTax entry for this commodity with the latest EffDt
        ' not after the bill date. A bill dated between two rate changes therefore uses the
        ' earlier one. Each field is joined by SOrder to MstTaxFeildM for its tax name and rate.
        Dim adFunc As String = " SELECT MstTaxFeild.*, MstTaxFeildM.TaxName1 AS tname,MstTaxFeildM.Taxper1 AS ReportString " _
               & " FROM MstTaxFeild INNER JOIN MstTaxFeildM ON MstTaxFeild.SOrder = MstTaxFeildM.Entno " _
               & " WHERE MstTaxFeild.EntNo =  " _
               & " (SELECT TOP 1 Entno FROM MstComTax WHERE Mstid = @Mstid " _
               & " AND Effdt <= @Effdt ORDER BY EffDt DESC )" _
               & " ORDER BY MstTaxFeild.DOrder "

        VatMstCom = adFunc

        cmd = New SqlClient.SqlCommand(VatMstCom, cn)
        cmd.Parameters.AddWithValue("@Mstid", id)
        cmd.Parameters.AddWithValue("@Effdt", VatFillDt)
        cn.Open()

        dr = cmd.ExecuteReader
        Dim x As Int32
        x = 0
        MSF1.Rows = 1
        MSF1.Rows = 2
        ' Ordinals follow the SELECT order, which begins with every MstTaxFeild column, so any
        ' change to that table's columns shifts these positions.
        While (dr.Read())
            Adj = 0
            DPV = 0
            SOrder = 0
            IsPer = 0
            Ext = 0


            ' The serial is the current row count minus one; on the first pass Rows is 2, so the
            ' serial is "1".
            rVal = MSF1.Rows - 1
            MSF1.TextMatrix(MSF1.Row, 0) = rVal.ToString
            rVal = If(dr.IsDBNull(10), "", dr.GetString(10))
            MSF1.TextMatrix(MSF1.Row, 1) = rVal.ToString
            rVal = If(dr.IsDBNull(3), "+", dr.GetString(3))
            MSF1.TextMatrix(MSF1.Row, 2) = rVal.ToString
            ' Adj is a Double, so the two-decimal text becomes a number again and the cell shows
            ' Adj.ToString. For example, 12.50 appears as 12.5, and NULL appears as 0.
            Adj = If(dr.IsDBNull(4), "0.00", Format(dr.GetDouble(4), "0.00"))
            MSF1.TextMatrix(MSF1.Row, 3) = Adj.ToString
            rVal = ""
            MSF1.TextMatrix(MSF1.Row, 4) = rVal.ToString
            rVal = If(dr.IsDBNull(5), "", dr.GetString(5))
            MSF1.TextMatrix(MSF1.Row, 5) = rVal.ToString
            Tex = If(dr.IsDBNull(7), CByte(0), dr.GetByte(7))
            MSF1.TextMatrix(MSF1.Row, 6) = Tex.ToString
            Tex = If(dr.IsDBNull(6), CByte(0), dr.GetByte(6))
            MSF1.TextMatrix(MSF1.Row, 7) = Tex.ToString
            Tex = If(dr.IsDBNull(9), CByte(0), dr.GetByte(9))
            MSF1.TextMatrix(MSF1.Row, 8) = Tex.ToString

            ' Field 11 is compared in upper case with exact text, so "Vat" matches but "VAT " does
            ' not. Rows that match none of the four names leave vatrow, avatrow, cashrow and
            ' skimrow as they were before this fill.
            If dr.GetString(11).ToUpper = "VAT" Then
                vatrow = MSF1.Row
            End If

            If dr.GetString(11).ToUpper = "AVAT" Then
                avatrow = MSF1.Row
            End If

            If dr.GetString(11).ToUpper = "CASH DISCOUNT" Then
                cashrow = MSF1.Row
            End If

            If dr.GetString(11).ToUpper = "SKIM DISC" Then
                skimrow = MSF1.Row
            End If

            ' Tax_Calc runs once per row, after that row's cells are filled and before the next
            ' row is added.
            Call Tax_Calc()
            MSF1.Rows = MSF1.Rows + 1
            MSF1.Row = MSF1.Row + 1


        End While

        cn.Close()
        ' Removes the blank row left by the last pass. With no tax fields, Rows drops from 2 to 1
        ' and Row becomes 0.
        MSF1.Rows = MSF1.Rows - 1
        MSF1.Row = MSF1.Rows - 1

        ' Highlights columns 1 to 4 of the last row.
        MSF1.Col = 1
        MSF1.CellBackColor = Color.LightSkyBlue

        MSF1.Col = 2
        MSF1.CellBackColor = Color.LightSkyBlue

        MSF1.Col = 3
        MSF1.CellBackColor = Color.LightSkyBlue

        MSF1.Col = 4
        MSF1.CellBackColor = Color.LightSkyBlue

        MSF1.Visible = True

    End Sub


End Class
End Namespace
