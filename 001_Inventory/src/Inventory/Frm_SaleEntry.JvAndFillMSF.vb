' Posts a sale's ledger rows, drives the panel that shows the gap between the net and passing
' amounts, and loads pending work-order lines into the MSF grid. Insert_TrnLed writes balancing
' TrnLedger rows through the shared CmdCommit command on ConCommit. Edits to either amount box,
' and the form's Shown event, all run Disp_JVPanel. The entry type combo saves its choice to the
' INI file and switches the order controls. FillMSF picks a path from lblmode and the entry type
' and calls buildmsf, which reads the selected dgvPendingOrder row and queries its lines through
' cn, cmd1 and dr1.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Data
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_SaleEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a pair of rows with the same entry, bill and amount. Serial 1 credits the sale head
    ''' account against the party, and serial 2 debits the party against the sale head. Parameters
    ''' are cleared first so none left from an earlier command remain, and are kept between the two
    ''' executions because both texts use them.
    ''' </summary>
    Private Sub Insert_TrnLed(ByVal cdSalhead As Integer, ByVal partycode As Integer)
        Dim passamt As String = ""
        ' The net amount is used unless its text is blank or exactly "0", in which case the
        ' passing amount is used. Example: net "", passing "500" gives 500; net "480" gives 480.
        ' The test compares text, so net "0.00" is used as it stands.
        passamt = IIf(txtnetamt.Text = "" Or txtnetamt.Text = "0", txtPassingAmt.Text, txtnetamt.Text)
        CmdCommit.Parameters.Clear()
        CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text.ToString)
        CmdCommit.Parameters.AddWithValue("@BillNo", txtbillno.Text.ToString)
        ' When the trimmed date text is only the separators "/  /", no date was entered and NULL
        ' is stored. Otherwise the date is stored in dd/mmm/yyyy form.
        CmdCommit.Parameters.AddWithValue("@LedDt", IIf(Me.dtpbilldt.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(dtpbilldt.Text, "dd/mmm/yyyy")))
        CmdCommit.Parameters.AddWithValue("@PassAmt", passamt)
        CmdCommit.Parameters.AddWithValue("@JVRemark", txtJVRemark.Text)
        CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'" & "Sal" & "','" & "1" & "',@BillNo,@LedDt," & "'" & cdSalhead.ToString & "'" & ",'" & partycode.ToString & "','0'" & ",@PassAmt,'','',Null,'0','','SAL')"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()
        ' Mirror of the serial 1 row, with CdAcc and CdRef swapped and the amount moved to the
        ' debit column, so the two rows balance.
        CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'" & "Sal" & "','" & "2" & "',@BillNo,@LedDt," & "'" & partycode.ToString & "','" & cdSalhead.ToString & "',@PassAmt,'0','','',Null,'0','','SAL')"
        CmdCommit.Connection = ConCommit
        CmdCommit.ExecuteNonQuery()

        ' Val gives 0 for blank or non-numeric text. The block is entered only when net is
        ' non-zero and differs from passing, for example net 1000 with passing 950.
        If (Val(txtnetamt.Text) <> Val(txtPassingAmt.Text) And Val(txtnetamt.Text) <> 0) Then
            Dim JvAmt As Double = 0
            JvAmt = Val(txtnetamt.Text) - Val(txtPassingAmt.Text)

            JvAmt = 0
            ' The sign of JvAmt chooses the pair. A positive value writes Sdr rows 3 and 4 between
            ' the form's CdDebit account and the party. A negative value writes Scr rows between
            ' CdCredit and the party. In both cases the amount appears on opposite sides of the
            ' two rows.
            If JvAmt > 0 Then
                ' Added only here, because only this pair's SQL uses @CdDebit.
                CmdCommit.Parameters.AddWithValue("@CdDebit", CdDebit.ToString)
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CDREF,DRAMT,CRAMT,SLIPNO,CHQNO,cLEARINGdT,cdbank,LedDesc,DATA) values(@EntNo,'" & "Sdr" & "','" & "3" & "',@BillNo," & _
                                      "@LedDt,@CdDebit,'" & partycode.ToString & "','" & JvAmt.ToString & "','0'" & ",'','',Null,'0',@JVRemark,'SAL')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'" & "Sdr" & "','" & "4" & "',@BillNo,@LedDt," & "'" & partycode.ToString & "',@CdDebit,'0','" & JvAmt.ToString & "','','',Null,'0',@JVRemark,'SAL')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
            ElseIf JvAmt < 0 Then
                CmdCommit.Parameters.AddWithValue("@CdCredit", CdCredit.ToString)
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'" & "Scr" & "','" & "3" & "',@BillNo," & _
                                     "@LedDt,@CdCredit,'" & partycode.ToString & "','0','" & JvAmt.ToString & "','','',Null,'0',@JVRemark,'SAL')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
                CmdCommit.CommandText = "insert into TrnLedger(Entno,ETyp,Serial,BillNo,LedDt,CdAcc,CdRef,DrAmt,CrAmt,SlipNo,ChqNo,ClearingDt,CdBank,LedDesc,DATA) values(@EntNo,'" & "Scr" & "','" & "4" & "',@BillNo,@LedDt," & "'" & partycode.ToString & "',@CdCredit,'" & JvAmt.ToString & "','0','','',Null,'0',@JVRemark,'SAL')"
                CmdCommit.Connection = ConCommit
                CmdCommit.ExecuteNonQuery()
            End If
        End If
        ' Leaves CmdCommit with no parameters for its next user.
        CmdCommit.Parameters.Clear()
    End Sub

    Private Sub txtnetamt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnetamt.TextChanged
        Disp_JVPanel()
    End Sub

    Private Sub txtPassingAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassingAmt.TextChanged
        Disp_JVPanel()
    End Sub

    ''' <summary>
    ''' Panel9 is hidden and the colour reset first, so the panel shows only when passing is
    ''' non-zero and differs from net. The JV amount is net minus passing. Example: net 1000,
    ''' passing 950 gives 50, a green box and "Cr A/c". Net 900, passing 950 gives -50, a red box
    ''' and "Dr A/c". Passing 0 always hides the panel.
    ''' </summary>
    Private Sub Disp_JVPanel()
        Panel9.Visible = False
        txtPassingAmt.BackColor = Color.White
        If Val(txtPassingAmt.Text) <> 0 Then
            If Val(txtPassingAmt.Text) <> Val(txtnetamt.Text) Then
                Panel9.Visible = True
                txtJVAmt.Text = Str(Val(txtnetamt.Text) - Val(txtPassingAmt.Text))
                If Val(txtJVAmt.Text) > 0 Then
                    txtPassingAmt.BackColor = Color.Green
                    lblJvAc.Text = "Cr A/c"
                End If
                If Val(txtJVAmt.Text) < 0 Then
                    lblJvAc.Text = "Dr A/c"
                    txtPassingAmt.BackColor = Color.Red
                End If
            End If
        End If
    End Sub

    Private Sub Frm_SaleEntry_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Brings the panel in line with amounts loaded before the form appeared.
        Disp_JVPanel()
        Me.cmbEntryType.Focus()
    End Sub

    Private Sub gridtxtJVAc_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtJVAc.TKeyPress
        ' Enter moves focus from the JV account to the remark, then to the save button.
        If e.KeyChar = Chr(13) Then
            txtJVRemark.Focus()
        End If
    End Sub

    Private Sub txtJVRemark_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtJVRemark.KeyPress
        If e.KeyChar = Chr(13) Then
            btnsave.Focus()
        End If
    End Sub

    Private Sub cmbEntryType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbEntryType.KeyPress
        If e.KeyChar = Chr(13) Then
            GridtxtSalHead.TextBox1.Focus()
        End If
    End Sub

    Private Sub cmbEntryType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEntryType.SelectedIndexChanged
        ' The choice is stored in section SAL_Type, key Type. An empty selection is saved as
        ' "Direct".
        If (cmbEntryType.Text = "") Then
            INIWrite(sPath, "SAL_Type", "Type", "Direct")
        Else
            INIWrite(sPath, "SAL_Type", "Type", cmbEntryType.Text)
        End If
        ' Work Order disables the order number box and shows the checked list, disabled, in front
        ' of other controls. Any other type hides the list and re-enables the box.
        If (Me.cmbEntryType.SelectedItem = "Work Order") Then
            txtorderno.Enabled = False
            CheckedListBox1.Visible = True
            CheckedListBox1.Enabled = False
            CheckedListBox1.BringToFront()
        Else
            txtorderno.Enabled = True
            CheckedListBox1.Visible = False
            CheckedListBox1.Enabled = False
            CheckedListBox1.SendToBack()
        End If
    End Sub

    Private Sub CheckedListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckedListBox1.KeyDown
        ' Pressing Space unchecks every item.
        If e.KeyCode = Keys.Space Then
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, False)
            Next
        End If
    End Sub

    Private Sub CheckedListBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckedListBox1.MouseClick
        ' Any mouse click on the list unchecks every item.
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub FillMSF()
        Dim ckCnt As String = CheckedListBox1.CheckedItems.Count.ToString()
        ckCnt = 1
        If ckCnt = 0 Then
            MsgBox("Please Select One Order No", MsgBoxStyle.OkOnly, MsgTitle)
            If (MSF.Rows > 1) Then MSF.Rows = 1
            CheckedListBox1.Focus()
        ElseIf (lblmode.Text = "Insert Mode") Then
            If (Me.cmbEntryType.Text = "Direct") Then
            ElseIf (Me.cmbEntryType.Text = "Work Order") Then
                Call buildmsf()
            End If
        ElseIf (lblmode.Text = "Edit Mode") Then
            ' In Edit Mode, Work Order disables saving before the grid is rebuilt.
            If (Me.cmbEntryType.Text = "Work Order") Then btnsave.Enabled = False
            ' Setting Rows to 1 drops every row after the first. Setting it to 2 adds back one
            ' empty row for buildmsf to fill.
            MSF.Rows = 1
            MSF.Rows = 2
            Call buildmsf()
        End If
    End Sub

    ''' <summary>
    ''' Runs only for Work Order. It takes the order number and item name from the current
    ''' dgvPendingOrder row. It then fetches that order's lines that have a pending quantity above
    ''' zero, Status not 'Y', IsEditDel 'C' and a unit name from MstGen with MstName 'UNIT'.
    ''' </summary>
    Private Sub buildmsf()
        Dim sComCd As String = ""
        Dim cnt, cnt1 As Integer
        cnt = CheckedListBox1.Items.Count.ToString()
        cnt1 = CheckedListBox1.CheckedItems.Count.ToString()
        sComCd = ""
        If (Me.cmbEntryType.Text = "Work Order") Then
            cnt = 1
            cnt1 = 1
            If cnt1 = 0 Then
                MSF.Rows = 1
                MSF.Rows = 2
                MsgBox("Please Select Order No.", MsgBoxStyle.OkOnly, MsgTitle)
                CheckedListBox1.Focus()
                If (MSF.Rows > 1) Then MSF.Rows = 1
                Return
            End If
            Dim vRow, OrderQty, RowNo, FromLrRowNo As Integer
            Dim cdItem, OrdNo, itmnm, UnitPo As String
            Dim UnitRt As Double
            vRow = 0
            OrdNo = ""
            FromLrRowNo = 0
            OrderQty = 0
            sComCd = ""
            ' This needs a current row in the pending order grid; with none, CurrentRow is Nothing
            ' and there is nothing to load.
            If dgvPendingOrder.CurrentRow Is Nothing Then Return
            RowNo = dgvPendingOrder.CurrentRow.Index
            ' Cells are read by column header name, so renaming the grid's "Order No." or "Item
            ' Name" columns breaks this lookup.
            OrdNo = dgvPendingOrder.Item("Order No.", RowNo).Value
            itmnm = dgvPendingOrder.Item("Item Name", RowNo).Value
            ' The IN list holds a single bound parameter, so it matches exactly one order number.
            sComCd = " dbo.TrnWorkOrder.OrderNo in(@OrdNo) and MstItm.ItemNme = @ItemNm"
            sql = " SELECT TrnWorkOrder.EntNo, TrnWorkOrder.OrderNo, TrnWorkOrder.OrderDT, TrnWorkOrder.ItoI, TrnWorkOrderL.CdItem, MstItm.ItemNo, MstItm.ItemNmE,TrnWorkOrderL.Unit, MstGen.Name, TrnWorkOrderL.Rate,TrnWorkOrderL.PendQty  FROM TrnWorkOrder INNER JOIN  TrnWorkOrderL ON TrnWorkOrder.EntNo = TrnWorkOrderL.Entno INNER JOIN  MstItm ON TrnWorkOrderL.CdItem = MstItm.CdItem INNER JOIN  MstGen ON TrnWorkOrderL.Unit = MstGen.MstID  WHERE (MstGen.MstName = 'UNIT') AND (TrnWorkOrderL.PendQty > 0) AND (TrnWorkOrderL.Status <> N'Y') AND (TrnWorkOrder.IsEditDel = 'C') AND " & sComCd
            cmd1 = New SqlClient.SqlCommand(sql, cn)
            cmd1.Parameters.AddWithValue("@OrdNo", OrdNo)
            cmd1.Parameters.AddWithValue("@ItemNm", itmnm)
            ' Closing before opening lets the open succeed whether or not cn was already open.
            cn.Close()
            cn.Open()
            dr1 = cmd1.ExecuteReader
            Do While dr1.Read
                Dim EntNo As Integer = 0
                ' Convert.ToString turns NULL into an empty string, so a NULL or empty value
                ' leaves the grid cell as it was. Each record is written to the same MSF.Row, so
                ' when several records match, the values of the last one read remain.
                If Convert.ToString(dr1.GetValue(0)) <> "" Then
                    If Not dr1.IsDBNull(0) Then
                        EntNo = dr1.GetValue(0)
                        ' Column mapping: 42 entry number, 0 item code, 1 row number, 2 item
                        ' number, 4 item name, 8 unit name, 24 rate, 21 and 22 pending quantity.
                        MSF.set_TextMatrix(MSF.Row, 42, EntNo.ToString)
                    End If
                End If
                If Convert.ToString(dr1.GetValue(4)) <> "" Then
                    If Not dr1.IsDBNull(4) Then
                        cdItem = dr1.GetValue(4)
                        MSF.set_TextMatrix(MSF.Row, 0, cdItem.ToString)
                    End If
                End If
                MSF.set_TextMatrix(MSF.Row, 1, MSF.Row.ToString)
                If Convert.ToString(dr1.GetValue(5)) <> "" Then
                    If Not dr1.IsDBNull(5) Then
                        cdItem = dr1.GetString(5)
                        MSF.set_TextMatrix(MSF.Row, 2, cdItem.ToString)
                    End If
                End If
                If Convert.ToString(dr1.GetValue(6)) <> "" Then
                    If Not dr1.IsDBNull(6) Then
                        cdItem = dr1.GetString(6)
                        MSF.set_TextMatrix(MSF.Row, 4, cdItem.ToString)
                    End If
                End If
                If Convert.ToString(dr1.GetValue(8)) <> "" Then
                    If Not dr1.IsDBNull(8) Then
                        UnitPo = dr1.GetString(8)
                        MSF.set_TextMatrix(MSF.Row, 8, UnitPo.ToString)
                    End If
                End If
                If Convert.ToString(dr1.GetValue(9)) <> "" Then
                    If Not dr1.IsDBNull(9) Then
                        ' GetDouble throws unless the column's SQL type is float.
                        UnitRt = dr1.GetDouble(9)
                        MSF.set_TextMatrix(MSF.Row, 24, UnitRt.ToString)
                    End If
                End If
                If Convert.ToString(dr1.GetValue(10)) <> "" Then
                    If Not dr1.IsDBNull(10) Then
                        UnitRt = dr1.GetDouble(10)
                        MSF.set_TextMatrix(MSF.Row, 21, UnitRt.ToString)
                    End If
                End If

                ' The pending quantity is written a second time, into column 22, where focus lands
                ' after loading.
                If Convert.ToString(dr1.GetValue(10)) <> "" Then
                    If Not dr1.IsDBNull(10) Then
                        UnitRt = dr1.GetDouble(10)
                        MSF.set_TextMatrix(MSF.Row, 22, UnitRt.ToString)
                    End If
                End If
            Loop
            cn.Close()
            ' For Work Order, focus goes to column 22 of the grid so the quantity can be edited
            ' first.
            If (Me.cmbEntryType.SelectedItem = "Work Order") Then
                GridtxtRegCol.Height = GridtxtPartyNm.TextBox1.Height
                MSF.Focus()
                MSF.Col = 22
            End If
            SetTextBox()
        End If
    End Sub

End Class
End Namespace
