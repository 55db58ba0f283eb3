' Runs the goods receipt note form's entry grid, its keyboard flow, the journal-voucher panel for
' a gap between passing and bill amounts, a back-dated entry check and the work-order path that
' loads tender lines and totals. Choosing WORK ORDER in cmbcomd swaps MSF for MSFWo and repoints
' the supplier lookup. Checking orders in CheckedListBox1 then lets FilMSF_Wo build an OrderNo
' filter, fill MSFWo through BildMSf_Wo and add order totals into the amount fields. The methods
' share cn, cmd, dr, sql and hfqry1, so each query reopens cn and replaces the previous command
' and reader. GRN_date_check stores its outcome in datestate and lastdate instead of returning it.
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 5 of the double-clicked row holds the entry code put into oldcode. The supplier query
    ''' is rebuilt first because its non-work-order form embeds oldcode, and a code of 0 loads
    ''' nothing.
    ''' </summary>
    Private Sub DGV_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.DoubleClick
        Dim inte As String
        inte = DGV.CurrentRow.Index
        inte = Convert.ToString(Convert.ToInt16(inte))
        oldcode = DGV.Rows(inte).Cells(5).Value
        GridTxtPartynmQuery()
        If oldcode = 0 Then
        Else
            Call builddata(oldcode)
        End If
    End Sub

    Private Sub btnshow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnshow.Click
        Pri1.Visible = True
        DGV.Visible = True
    End Sub

    Private Sub PanBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanBtn.Paint
        GropboxRePaint(PanBtn)
    End Sub

    ''' <summary>
    ''' Reads the check_date property for the GRN form. When it is 1, it compares the newest
    ''' completed GRN date of this branch with the date typed in mtbgrndate. For a last GRN on 10
    ''' March and an entered 8 March, Date.Compare(da, dt) is positive, and the same day gives 0.
    ''' datestate becomes 2 when the check is off or the branch has no completed GRN, and stays
    ''' unchanged when the property row is missing.
    ''' </summary>
    Sub GRN_date_check()
        ' Close before Open lets the shared connection be reused whatever state an earlier call
        ' left it in, since Close on a closed connection does nothing.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand("SELECT ProValN FROM MstProperty WHERE (ProNm = 'check_date') AND (ProForm = 'GRN')", cn)
        dr = cmd.ExecuteReader()
        If dr.Read() = True Then
            Dim Valn As Integer
            Valn = Convert.ToInt32(dr.GetValue(0))
            If Valn = 1 Then ' Checking ON
                ' Closing cn also ends the property reader, which must be gone before a second
                ' reader runs on the same connection.
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand("SELECT TOP 1 GRNDt FROM TrnGRN where IsEditDel='C' And Branchno=@Branchno ORDER BY GRNDt DESC", cn)
                cmd.Parameters.AddWithValue("@Branchno", branchno.ToString)
                dr = cmd.ExecuteReader()
                If dr.Read() = True Then

                    ' compare & find out which date is earlier: 
                    Dim da As Date, dt As Date
                    ' Only calendar days are compared: .Date drops the time of both the stored and
                    ' the typed date.
                    dt = dr.GetDateTime(0)
                    da = dt.Date

                    Dim datenew As Date
                    datenew = Convert.ToDateTime(mtbgrndate.Text)
                    dt = datenew.Date

                    'Date comparision 
                    lastdate = dr.GetDateTime(0).Date
                    datestate = Date.Compare(da, dt)

                    cn.Close()

                Else
                    datestate = 2
                End If
            Else
                datestate = 2
            End If
        End If
        ' The property reader is still open when the check is off; the save reads on cn next.
        cn.Close()
    End Sub

    Private Sub lblmode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmode.DoubleClick

        AllShow()

    End Sub

    ''' <summary>
    ''' AllHide runs first. The JV panel then toggles: it opens only when hidden, JV for amount
    ''' differences is enabled and the passing and bill amounts differ, and otherwise it closes.
    ''' </summary>
    Private Sub lblmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmode.Click
        AllHide()
        If PanelJv.Visible = False And ISGrn_Amt_Diff_Jv = True And Val(txtpassingamount.Text) <> Val(TxtBillAmt.Text) Then
            PanelJv.Visible = True
        Else
            PanelJv.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Persists the save-and-print choice to the INI file at sPath, section GRNchk, key GRN_chk, as
    ''' the text True or False.
    ''' </summary>
    Private Sub chksaveprint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksaveprint.CheckedChanged
        If chksaveprint.Checked = True Then
            INIWrite(sPath, "GRNchk", "GRN_chk", "True")
        Else
            INIWrite(sPath, "GRNchk", "GRN_chk", "False")
        End If
    End Sub

    Private Sub txtExpenses_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExpenses.KeyPress
        If e.KeyChar = Chr(13) Then
            If IsExcAmount = True Then ' Tab from Expence (Rs.) to Excise Amount (Rs.)
                txtExcAmount.Focus()
            Else
                txtpassingamount.Focus()
            End If
        End If
    End Sub
    Private Sub txtExcAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExcAmount.KeyPress
        If e.KeyChar = Chr(13) Then
            txtpassingamount.Focus()
        End If
    End Sub


    Private Sub cmbModvateType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbModvateType.KeyPress
        If e.KeyChar = Chr(13) Then
            txtExpenses.Focus()
        End If
    End Sub
    Private Sub cmbcomd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbcomd.KeyPress
        If Asc(e.KeyChar) = 13 Then
            gridtxtseries.Focus()
        End If
    End Sub

    ''' <summary>
    ''' On Enter with JV differences disabled, a bill-amount remark is asked for instead. Otherwise
    ''' whole-unit rounded amounts decide whether the JV panel opens.
    ''' </summary>
    Private Sub TxtBillAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBillAmt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If ISGrn_Amt_Diff_Jv = False Then
                LbbillAmtRmk.Visible = True
                TxtBillAmtRmk.Visible = True
                TxtBillAmtRmk.Focus()
            Else
                ' Decimal.Round without places rounds to whole units, halves to even. So passing
                ' 1000.4 against bill 1000 counts as equal, while 1000.6 against 1000 (1001 vs
                ' 1000) opens the panel with the unrounded difference 0.6.
                If Decimal.Round(Convert.ToDecimal(Val(txtpassingamount.Text))) <> Decimal.Round(Convert.ToDecimal(Val(TxtBillAmt.Text))) Then
                    TxtJvDiffAmt.Text = Val(txtpassingamount.Text) - Val(TxtBillAmt.Text)
                    TxtJvAmt.Text = Val(txtpassingamount.Text) - Val(TxtBillAmt.Text)
                    Call Tax_Calc_1(0)
                    PanelJv.Visible = True
                    GridtxtAcHd.TextBox1.Focus()
                Else
                    PanelJv.Visible = False
                    LbbillAmtRmk.Visible = False
                    TxtBillAmtRmk.Visible = False
                    btnsave1.Focus()
                End If
            End If
        End If


    End Sub

    Private Sub TxtBillAmtRmk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBillAmtRmk.KeyPress
        ' Enter, or Tab (code 9), moves focus to Save.
        If Asc(e.KeyChar) = 13 Or Asc(e.KeyChar) = 9 Then
            btnsave1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' An empty GRN head is refused. Otherwise editing starts on row 1 of the tax grid (column 3)
    ''' for work orders, or of MSF (column 14) for other entries.
    ''' </summary>
    Private Sub CmbGrnHd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbGrnHd.KeyPress
        If Asc(e.KeyChar) = 13 Then
            If CmbGrnHd.Text = "" Then
                MsgBox("Select GRN Head !!!")
                CmbGrnHd.Focus()
            Else
                If cmbcomd.Text = "WORK ORDER" Then
                    MSFTax.Row = 1
                    MSFTax.Col = 3
                    Call SetTextBox1()
                Else
                    MSF.Row = 1
                    MSF.Col = 14
                    Call SetTextBox()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both layouts end at a bottom edge of 438 (144 + 294 and 315 + 123), so checking ChkJv makes
    ''' the panel grow upward over the form.
    ''' </summary>
    Private Sub ChkJv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkJv.CheckedChanged
        If ChkJv.Checked = True Then
            PanelJv.Size = New System.Drawing.Point(330, 294)
            PanelJv.Location = New System.Drawing.Point(401, 144)
        Else
            PanelJv.Size = New System.Drawing.Point(330, 123)
            PanelJv.Location = New System.Drawing.Point(401, 315)
        End If
    End Sub

    ''' <summary>
    ''' Enter closes the JV panel and moves to the bill remark whether or not ChkJv is checked.
    ''' </summary>
    Private Sub ChkJv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkJv.KeyPress
        If Asc(e.KeyChar) = 13 Then
            LbbillAmtRmk.Visible = True
            TxtBillAmtRmk.Visible = True
            TxtBillAmtRmk.Focus()
            PanelJv.Visible = False
            If ChkJv.Checked = False Then
            Else
            End If
        End If
    End Sub

    Private Sub mtbgrndate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtbgrndate.TextChanged
        LblDt.Text = mtbgrndate.Text
    End Sub

    ''' <summary>
    ''' One handler serves both controls: Enter is turned into a Tab keystroke so focus follows the
    ''' form's tab order.
    ''' </summary>
    Private Sub Gridtxtachd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtAcHd.KeyPress, TxtJvRmk.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub


    Private Sub GridtxtAcHd_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtAcHd.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            TxtJvRmk.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Moves the floating editor through MSF001 cell by cell on Enter. Columns 3 and 4 are edited,
    ''' and the last row hands focus to the remarks box.
    ''' </summary>
    Private Sub TxtSetJv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSetJv.KeyPress
        Dim rowno As Integer
        ' Characters for columns 3 and 4 pass through onlynumber before the Enter test.
        If MSF001.Col = 3 Or MSF001.Col = 4 Then
            e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), TxtSetJv))
        End If
        If Asc(e.KeyChar) = 13 Then
            ' The typed text is written into the current cell before the cursor moves.
            MSF001.Text = TxtSetJv.Text
            ' With cbimtoimvat unchecked the walk is plain: column 3, then column 4, then column 3
            ' of the next row.
            If cbimtoimvat.Checked = False Then 'Import To Impot
                If MSF001.Col = 3 Then
                    MSF001.Col = 4
                    Call SetTextBox2()
                ElseIf MSF001.Col = 4 Then
                    If MSF001.Row = MSF001.Rows - 1 Then
                        txtrmks.Focus()
                    Else

                        MSF001.Col = 3
                        MSF001.Row = MSF001.Row + 1
                        Call SetTextBox2()
                    End If
                End If
            Else

                ' With cbimtoimvat checked, rows equal to cashrow, vatrow or avatrow are skipped,
                ' up to three in a row. For example, on row 2 with cashrow 2 and vatrow 3, the
                ' editor lands on row 4, column 3.
                If MSF001.Row = cashrow Or MSF001.Row = vatrow Or MSF001.Row = avatrow Then
                    MSF001.Row = MSF001.Row + 1
                    If MSF001.Row = cashrow Or MSF001.Row = vatrow Or MSF001.Row = avatrow Then
                        MSF001.Row = MSF001.Row + 1
                        If MSF001.Row = cashrow Or MSF001.Row = vatrow Or MSF001.Row = avatrow Then
                            MSF001.Row = MSF001.Row + 1
                        End If
                    End If
                    MSF001.Col = 3
                    Call SetTextBox2()
                ElseIf MSF001.Col = 3 Then
                    MSF001.Col = 4
                    Call SetTextBox2()
                ElseIf MSF001.Col = 4 Then
                    ' rowno is the row to test next. On row 1 it is 2, and on row 5 it is 6.
                    If MSF001.Row = 1 Then
                        rowno = 1
                        rowno = rowno + 1
                    Else
                        rowno = MSF001.Row + 1
                    End If
                    ' When the next row is a special one, the cursor jumps to rowno + 1, and one
                    ' more row if that is special too. For example, on row 4 with vatrow 5,
                    ' editing continues on row 6, column 3.
                    If rowno = cashrow Or rowno = vatrow Or rowno = avatrow Then
                        If MSF001.Row = MSF001.Rows - 1 Then
                            txtrmks.Focus()
                        Else
                            If MSF001.Row = MSF001.Rows - 1 Then
                                txtrmks.Focus()
                            ElseIf rowno = MSF001.Rows - 1 Then
                                ' The special row is the grid's last, so the editor is hidden and
                                ' focus leaves for the remarks box.
                                TxtSetJv.Visible = False
                                txtrmks.Focus()
                            Else
                                MSF001.Row = rowno + 1
                                MSF001.Col = 3
                                Call SetTextBox2()
                            End If
                            If MSF001.Row = cashrow Or MSF001.Row = vatrow Or MSF001.Row = avatrow Then
                                If MSF001.Row = MSF001.Rows - 1 Then
                                    txtrmks.Focus()
                                Else
                                    MSF001.Row = MSF001.Row + 1
                                    If MSF001.Row = MSF001.Rows - 1 Then
                                        txtrmks.Focus()

                                    Else
                                        Call SetTextBox2()
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' The next row is ordinary: go to its column 3, or to the remarks box from
                        ' the last row.
                        If MSF001.Row = MSF001.Rows - 1 Then
                            txtrmks.Focus()
                        Else
                            MSF001.Col = 3
                            MSF001.Row = MSF001.Row + 1
                            Call SetTextBox2()
                        End If

                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Leaving the editor closes the JV panel and moves on to the bill remark.
    ''' </summary>
    Private Sub TxtSetJv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSetJv.Leave
        LbbillAmtRmk.Visible = True
        TxtBillAmtRmk.Visible = True
        TxtBillAmtRmk.Focus()
        PanelJv.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on every keystroke, so the MSF001 cell and the Tax_Calc_1 recalculation follow the text
    ''' as it is typed.
    ''' </summary>
    Private Sub TxtSetJv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSetJv.TextChanged
        Dim ascessP As Double
        ascessP = Val(txtassval.Text)
        ' Column 3 values above 100 are cleared. Clearing Text raises this event again, which then
        ' runs with a value of 0.
        If MSF001.Col = 3 And Val(TxtSetJv.Text) > 100 Then
            TxtSetJv.Text = ""
        End If
        ' A zero entry that differs from MSF's current cell text resets column 4 of the current
        ' MSF001 row to "0".
        If TxtSetJv.Text <> MSF.Text And Val(TxtSetJv.Text) = 0 Then
            Dim editval As Integer
            editval = 0
            MSF001.TextMatrix(MSF001.Row, 4) = editval.ToString
        End If
        MSF001.Text = Val(TxtSetJv.Text)
        Call Tax_Calc_1(0)
    End Sub

    ''' <summary>
    ''' Right-aligns two list columns once the form is first displayed.
    ''' </summary>
    Private Sub Frm_GRN_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        DGV.Columns("Column5").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DGV.Columns("Column7").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    ''' <summary>
    ''' Sets the supplier lookup's source query, field and table for the current entry type.
    ''' CheckValue is set True on both branches.
    ''' </summary>
    Private Sub GridTxtPartynmQuery()
        If cmbcomd.Text = "WORK ORDER" Then
            ' Work orders list ledgers of completed tenders: both actual start and end dates are
            ' set, IsEditDel is 'c', and GRNStatus is not 1, with null read as 0.
            gridtxtpartynm.DbQuery = "SELECT    DISTINCT MstLedger.LedNmE FROM TrnTender INNER JOIN MstLedger ON TrnTender.CdLed = MstLedger.CdLed WHERE  (TrnTender.ActualSdt IS NOT NULL) AND (TrnTender.ActualEdt IS NOT NULL) AND (TrnTender.IsEditDel = 'c') AND (ISNULL(TrnTender.GRNStatus,'0')<>'1')"
            gridtxtpartynm.fieldnm = "MstLedger.LedNmE"
            gridtxtpartynm.TabNm = "Mstledger"
            gridtxtpartynm.CheckValue = True
        Else
            ' Other entries list suppliers of inspections whose GRNStatus is not 1 and whose MIN
            ' is C or O. Inspections already linked to GRN oldcode are added back, so an edited
            ' GRN still finds its own supplier. Quotes in oldcode are doubled before embedding.
            gridtxtpartynm.DbQuery = "SELECT DISTINCT MstLedger.LedNmE FROM TrnInspection INNER JOIN TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed WHERE (((TrnInspection.IsEditDel = 'C') AND (TrnInspection.GRNStatus <> 1 OR TrnInspection.GRNStatus IS NULL) AND (TrnMIN.IsEditDel = 'C' or TrnMIN.IsEditDel = 'O')) OR TrnInspection.Entno in (Select icentno from trngrnl Where TrnGrnl.Entno = '" & Replace(Convert.ToString(oldcode), "'", "''") & "')) Order By MstLedger.LedNmE"
            gridtxtpartynm.fieldnm = "MstLedger.LedNmE"
            gridtxtpartynm.TabNm = "MstLedger"
            gridtxtpartynm.CheckValue = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds MSFWo from the orders checked in CheckedListBox1. With nothing checked the grid is
    ''' just cleared.
    ''' </summary>
    Private Sub FilMSF_Wo()
        Dim str As String
        str = CheckedListBox1.CheckedItems.Count.ToString
        If str = 0 Then
            ' Setting Rows to 1 and then 2 drops every data row and leaves one blank row under the
            ' header.
            MSFWo.Rows = 1
            MSFWo.Rows = 2
        Else
            MSFWo.Rows = 1
            MSFWo.Rows = 2
            Dim cnt1, cnt, r As Integer
            Dim qryt As String
            Dim qryt1 As String
            Dim c As Integer, co As Integer
            Dim conn As SqlClient.SqlConnection
            Dim dr As SqlClient.SqlDataReader
            cnt1 = CheckedListBox1.Items.Count.ToString
            cnt = CheckedListBox1.CheckedItems.Count.ToString
            If cnt = 0 Then
                MSFWo.Rows = 1
                MSFWo.Rows = 2
            Else
                r = 0
                qryt = ""
                qryt1 = ""
                c = 0
                co = 0
                ' hfqry1 is reset on each call, so the filter carries only the current selection.
                hfqry1 = ""
                If hfqry1 = "" Then
                    qryt = "  AND dbo.TrnTender.OrderNo IN ("
                Else
                    qryt = "  AND dbo.TrnTeder.OrderNo IN ("
                End If
                Dim cnt11 As Integer
                cnt11 = cnt1 - 1

                For c = 0 To cnt11
                    If c <= cnt1 Then
                        If CheckedListBox1.GetItemChecked(c) = True Then
                            If hfqry1 = "" Then
                                ' Each checked order number is quoted with inner quotes doubled.
                                ' Checking A1 and B'2 gives " AND dbo.TrnTender.OrderNo IN
                                ' ('A1','B''2' )" once the trailing comma is trimmed.
                                qryt = qryt & "'" & Replace(CheckedListBox1.Items(c).ToString, "'", "''") & "',"
                            Else
                                qryt = qryt & "'" & Replace(CheckedListBox1.Items(c).ToString, "'", "''") & "',"
                            End If
                        End If
                    End If
                Next
                If CheckedListBox1.CheckedItems.Count > 0 Then
                    ' Drops the comma left after the last order number before closing the list.
                    qryt = Microsoft.VisualBasic.Left(qryt, Microsoft.VisualBasic.Len(qryt) - 1)
                    qryt = qryt & " )"
                    hfqry1 = hfqry1 & qryt
                End If
                sql = "SELECT     TrnTender.OrderNo, TrnTenderL.NmOWork, TrnTenderL.Unit, TrnTenderL.Qty, TrnTenderL.Rate, TrnTenderL.Amount"

                sql = sql & " FROM         TrnTenderL INNER JOIN"
                sql = sql & "  TrnTender ON TrnTenderL.Entno = TrnTender.Entno INNER JOIN  MstLedger ON TrnTender.CdLed = MstLedger.CdLed"

                sql = sql & " WHERE     (TrnTender.IsEditDel = 'c') AND TrnTender.actualedt is not null and TrnTender.actualsdt is not null"
                sql = sql & hfqry1
                ' While ChkBillNo001 is False, a call only sets it, leaving MSFWo at its blank
                ' row. Calls after that fill the grid.
                If ChkBillNo001 = False Then
                    ChkBillNo001 = True
                Else
                    ' BildMSf_Wo runs the line-level query in sql, so it must come before sql is
                    ' replaced with the totals query.
                    Call BildMSf_Wo()
                    conn = cn
                    ' The join with TrnTenderL repeats each order once per line. DISTINCT on
                    ' OrderNo and Totamt collapses those repeats, so orders of 1000 and 250.5 add
                    ' to 1250.5, not a multiple.
                    sql = "SELECT DISTINCT    TrnTender.OrderNo, TrnTender.Totamt"

                    sql = sql & " FROM         TrnTenderL INNER JOIN"
                    sql = sql & "  TrnTender ON TrnTenderL.Entno = TrnTender.Entno INNER JOIN  MstLedger ON TrnTender.CdLed = MstLedger.CdLed"

                    sql = sql & " WHERE     (TrnTender.IsEditDel = 'c') AND TrnTender.actualedt is not null and TrnTender.actualsdt is not null"
                    sql = sql & hfqry1
                    cmd = New SqlClient.SqlCommand(sql, conn)
                    conn.Close()
                    conn.Open()
                    dr = cmd.ExecuteReader()
                    ' The Totamt of every returned order is added up for the amount and the
                    ' assessable value.
                    Dim sumtot As Double
                    Dim hastot As Boolean
                    sumtot = 0
                    hastot = False
                    While dr.Read
                        If Convert.ToString(dr(1)) <> "" And Not IsDBNull(dr(1)) Then
                            sumtot = sumtot + Val(dr(1).ToString)
                            hastot = True
                        End If
                    End While
                    ' When no order returns a total, the amount fields keep their previous values.
                    If hastot Then
                        txtamount.Text = sumtot.ToString
                        txtassval.Text = sumtot.ToString
                        Call Tot_Amt(Val(txtassval.Text))
                    End If
                    Call Flex_Data()
                    Call Flex_Data_1()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs the query held in sql and writes one MSFWo row per record. Column 0 gets the row
    ''' number, and reader columns 0 to 5 go to grid columns 1, 3, 5, 7, 9 and 11.
    ''' </summary>
    Private Sub BildMSf_Wo()
        Dim Txt As String
        Txt = ""
        MSFWo.Visible = True
        Dim conn As SqlClient.SqlConnection
        Dim dr As SqlClient.SqlDataReader
        conn = cn
        cmd = New SqlClient.SqlCommand(sql, conn)
        conn.Close()
        conn.Open()
        dr = cmd.ExecuteReader()
        MSFWo.Rows = 1
        MSFWo.Rows = 2
        While dr.Read
            MSFWo.TextMatrix(MSFWo.Row, 0) = MSFWo.Row
            If Convert.ToString(dr(0)) <> "" And Not IsDBNull(dr(0)) Then
                Txt = dr(0).ToString
            Else
                Txt = ""
            End If
            MSFWo.TextMatrix(MSFWo.Row, 1) = Txt.ToString

            If Convert.ToString(dr(1)) <> "" And Not IsDBNull(dr(0)) Then
                Txt = dr(1).ToString
            Else
                Txt = ""
            End If
            MSFWo.TextMatrix(MSFWo.Row, 3) = Txt.ToString

            If Convert.ToString(dr(2)) <> "" And Not IsDBNull(dr(2)) Then
                Txt = dr(2).ToString
            Else
                Txt = ""
            End If
            MSFWo.TextMatrix(MSFWo.Row, 5) = Txt.ToString

            If Convert.ToString(dr(3)) <> "" And Not IsDBNull(dr(3)) Then
                Txt = dr(3)
            Else
                Txt = ""
            End If
            MSFWo.TextMatrix(MSFWo.Row, 7) = Txt.ToString

            If Convert.ToString(dr(4)) <> "" And Not IsDBNull(dr(4)) Then
                Txt = dr(4).ToString
            Else
                Txt = ""
            End If
            MSFWo.TextMatrix(MSFWo.Row, 9) = Txt.ToString


            If Convert.ToString(dr(5)) <> "" And Not IsDBNull(dr(5)) Then
                Txt = dr(5).ToString
            Else
                Txt = ""
            End If
            MSFWo.TextMatrix(MSFWo.Row, 11) = Txt.ToString

            ' Each record appends a row and moves Row onto it. After the loop, Row sits on a
            ' trailing blank row, which Cal_TotAmt relies on by adding rows 1 to Row - 1.
            MSFWo.Rows = MSFWo.Rows + 1
            MSFWo.Row = MSFWo.Row + 1

        End While
        dr.Close()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Switching the entry type refreshes the supplier lookup and shows MSFWo for work orders or
    ''' MSF otherwise before Flex_Data runs.
    ''' </summary>
    Private Sub cmbcomd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbcomd.SelectedIndexChanged
        GridTxtPartynmQuery()
        If cmbcomd.Text = "WORK ORDER" Then
            MSF.Visible = False
            MSFWo.Visible = True
            MSFWo.BringToFront()
            gridtxtpartynm.BringToFront()
        Else
            MSF.Visible = True
            MSFWo.Visible = False
        End If
        Call Flex_Data()
    End Sub
    ''' <summary>
    ''' Only work-order entries trigger Flex_Data here.
    ''' </summary>
    Private Sub Fil_Tax()
        If cmbcomd.Text = "WORK ORDER" Then
            Call Flex_Data()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Adds column 11 of the filled MSFWo rows into the amount and assessable value. Amounts of 400
    ''' and 600 with Row on 3 give 1000.
    ''' </summary>
    Private Sub Cal_TotAmt()
        Dim val1 As Double
        Dim r As Integer
        val1 = 0
        For r = 1 To MSFWo.Row - 1
            val1 = val1 + Val(MSFWo.TextMatrix(r, 11))
        Next
        txtamount.Text = val1.ToString
        txtassval.Text = val1.ToString
    End Sub


    ''' <summary>
    ''' Checks that this supplier has no other completed GRN with the same bill number within the
    ''' company period Per1 to Per2.
    ''' </summary>
    Private Sub txtbillno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtbillno.Validating
        If txtbillno.Text.Trim.Length > 0 Then
            Dim str As String
            ' The current entry is excluded by EntNo. Val of an empty code is 0, so a new entry is
            ' compared with every saved one.
            str = "SELECT DISTINCT TrnGRN.BillNo, MstLedger.LedNmE FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed CROSS JOIN MstCmp  WHERE (TrnGRN.BillNo = '" & txtbillno.Text.Trim.Replace("'", "''") & "') AND (MstLedger.LedNmE = '" & gridtxtpartynm.TextBox1.Text.Replace("'", "''") & "') AND (TrnGRN.IsEditDel = 'C') AND (TrnGRN.GRNDt BETWEEN MstCmp.Per1 AND MstCmp.Per2) AND TrnGRN.EntNo<>" & Val(txtcode.Text.Trim)
            fillreder(str, "")
            ' A duplicate only brings a message and refocuses the bill number; e.Cancel stays
            ' False.
            If dr5.HasRows Then
                MsgBox("Duplicate Bill No. For The Supplier")
                txtbillno.Focus()
            Else

            End If
        End If
    End Sub
End Class
End Namespace
