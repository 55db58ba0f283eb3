' Loads one saved goods receipt into the form for editing, using the entry number passed to
' builddata. It reads the header row from TrnGRN into text boxes, pickers and combos, then the tax
' amounts into MSFTax. Next it loads the linked journal voucher and its taxes into the JV fields
' and MSF001. It then rebuilds CheckedListBox1 with work order or inspection certificate numbers,
' ticks the ones saved with this receipt, and uses the ticked ones to fill the item grid MSF, or
' hands work orders to BildMSf_Wo. Every query goes through the shared Module1.cn connection, and
' several steps pass data through form-level fields such as sql, cmd, dr, dr5 and hfqry1.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_GRN
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' entno1 is the TrnGRN entry number. Most queries below embed it as a quoted literal; the JV
    ''' queries embed it bare or quoted. Apart from the message at the end of the header step, each
    ''' later step runs even when the header row was not found.
    ''' </summary>
    Private Sub builddata(ByVal entno1 As Integer)
        Dim mcnt As Integer, cnt As Integer, ml As Integer
        Dim ms As String = ""
        Dim cn As SqlClient.SqlConnection
        Dim i As Integer
        Dim dblvalue As Double
        Dim secondcolFill As Integer
        Dim y As Integer
        Dim sql8 As String = ""
        ' Hides the search panel and shows the title and mode labels, so the form switches from
        ' searching to showing one entry.
        panelsearch.Visible = False
        lbltitle.Visible = True
        lblmode.Visible = True
        lblsearch.Visible = False
        lblmode.Text = "EDIT MODE"
        ' The label was set on the line above, so this block runs on every call. It locks party,
        ' series, GRN number and date while the entry is being edited.
        If lblmode.Text = "EDIT MODE" Then
            gridtxtpartynm.Enabled = False
            gridtxtseries.Enabled = False
            txtgrnno.Enabled = False
            mtbgrndate.Enabled = False
        End If

        ' Each optional field pair is shown only when its flag is set. The values for these fields
        ' are loaded further down whether the controls are visible or not.
        If IsGRNHead Then
            LbGrnHd.Visible = True
            CmbGrnHd.Visible = True
        End If
        If IsRevCap Then

            lblRevCap.Visible = True
            cmbRevCap.Visible = True

        End If
        If IsExpenses Then
            lblExpenses.Visible = True
            txtExpenses.Visible = True
        End If
        If IsModvateType Then
            lblModvateType.Visible = True
            cmbModvateType.Visible = True
        End If
        If IsExcAmount Then
            lblExcAmount.Visible = True
            txtExcAmount.Visible = True
        End If


        Dim msCmb As String = ""
        Dim Rdr As SqlClient.SqlDataReader
        cn = New SqlClient.SqlConnection
        ' The new connection on the previous line is replaced straight away, so every query in
        ' this method shares the module's connection.
        cn = Module1.cn
        ' The header query uses inner joins to the supplier ledger, the preparer employee and the
        ' COMMODITY row of MstGen, so an entry missing any of these returns no row. The purchase
        ' head comes through a left join and may be NULL. The reads below take columns by position
        ' 0 to 26, so the select list order must stay as it is.
        sql = "SELECT TrnGRN.EntNo, TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt, MstLedger.LedNmE, TrnGRN.BillNo, TrnGRN.BillDt, TrnGRN.Remks, MstEmp.empnm, TrnGRN.Amt, TrnGRN.TotAmt, MstGen.Name, TrnGRN.ItoI, TrnGRN.AssVal, TrnGRN.RndOff, TrnGRN.PassingAmt, TrnGRN.BillType," & _
            "TrnGRN.RegCol, TrnGRN.GRNEncloseStatus, MstLedger_1.LedNmE AS PurHead,TrnGRN.RevCap,TrnGRN.Expenses,TrnGRN.ExcAmount,TrnGrn.ModvateType,TrnGrn.ModvateAmt,BillAmt,BillAmtRemak" & _
            " FROM TrnGRN INNER JOIN" & _
          " MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed INNER JOIN" & _
          " MstEmp ON TrnGRN.CdPreparedBy = MstEmp.empid INNER JOIN" & _
          " MstGen ON TrnGRN.CdComd = MstGen.MstID left outer JOIN" & _
          " MstLedger MstLedger_1 ON isnull(TrnGRN.PurHead,0) = MstLedger_1.CdLed where TrnGRN.EntNo = '" & entno1.ToString & "' AND MstGen.MstName = 'COMMODITY' and TrnGrn.IsEditDel='C'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' Closing first means the shared connection is opened fresh whatever state earlier code
        ' left it in. Closing a connection that is already closed does nothing.
        cn.Close()
        cn.Open()
        Rdr = cmd.ExecuteReader()
        ' Only the first row is used; EntNo identifies a single receipt.
        If Rdr.Read Then
            ' Each field is copied only when the column is not NULL and is not a single space.
            ' Convert.ToString turns DBNull into an empty string, so the two tests cover different
            ' cases. In this fill the column types must match the typed getters: GetInt64 for
            ' bigint, GetDateTime for dates, GetDouble for float.
            If (Convert.ToString(Rdr.GetValue(0)) <> " ") And Not Rdr.IsDBNull(0) Then
                txtcode.Text = Rdr.GetInt64(0)
            End If
            If (Convert.ToString(Rdr.GetValue(1)) <> " ") And Not Rdr.IsDBNull(1) Then
                ' The series is also kept in the form-level ser, and the GRN number in bno below.
                ' gridvis is called after the text is set, as with every other picker control in
                ' this method.
                gridtxtseries.TextBox1.Text = Rdr.GetString(1)
                ser = Rdr.GetString(1)
                gridtxtseries.gridvis()
            End If
            If (Convert.ToString(Rdr.GetValue(2)) <> " ") And Not Rdr.IsDBNull(2) Then
                txtgrnno.Text = Rdr.GetInt64(2)
                bno = Rdr.GetInt64(2)
            End If
            If (Convert.ToString(Rdr.GetValue(3)) <> " ") And Not Rdr.IsDBNull(3) Then
                ' Only the date part of the stored datetime is written to the masked box.
                mtbgrndate.Text = Rdr.GetDateTime(3).Date
            End If
            If (Convert.ToString(Rdr.GetValue(4)) <> " ") And Not Rdr.IsDBNull(4) Then
                gridtxtpartynm.TextBox1.Text = Rdr.GetString(4)
                gridtxtpartynm.gridvis()
            End If
            If (Convert.ToString(Rdr.GetValue(5)) <> " ") And Not Rdr.IsDBNull(5) Then
                txtbillno.Text = Rdr.GetString(5)
            End If
            If (Convert.ToString(Rdr.GetValue(6)) <> " ") And Not Rdr.IsDBNull(6) Then
                mtbbilldate.Text = Rdr.GetDateTime(6).Date
            End If
            If (Convert.ToString(Rdr.GetValue(7)) <> " ") And Not Rdr.IsDBNull(7) Then
                txtrmks.Text = Rdr.GetString(7)
            End If
            If (Convert.ToString(Rdr.GetValue(8)) <> " ") And Not Rdr.IsDBNull(8) Then
                gridtxtpreparedby.TextBox1.Text = Rdr.GetString(8)
                gridtxtpreparedby.gridvis()
            End If
            If (Convert.ToString(Rdr.GetValue(9)) <> " ") And Not Rdr.IsDBNull(9) Then
                txtamount.Text = Rdr.GetDouble(9)
            End If

            If (Convert.ToString(Rdr.GetValue(10)) <> " ") And Not Rdr.IsDBNull(10) Then
                txtnetamount.Text = Rdr.GetDouble(10)
                ' The net total is also kept in finalamt, apart from the text box.
                finalamt = Rdr.GetDouble(10)
            End If
            If (Convert.ToString(Rdr.GetValue(11)) <> " ") And Not Rdr.IsDBNull(11) Then
                ' The commodity name is held in msCmb and only written to cmbcomd after all other
                ' header fields, just before the register column lookup.
                msCmb = Rdr.GetString(11)
            End If
            If (Convert.ToString(Rdr.GetValue(12)) <> " ") And Not Rdr.IsDBNull(12) Then
                ' ItoI is read as text and converted with CType, which accepts "True"/"False" or
                ' numeric text: "1" gives True and "0" gives False. Any other text raises a cast
                ' error.
                cbimtoimvat.Checked = CType(Rdr.GetString(12), Boolean)
            End If
            If (Convert.ToString(Rdr.GetValue(13)) <> " ") And Not Rdr.IsDBNull(13) Then
                txtassval.Text = Rdr.GetDouble(13)
            End If
            If (Convert.ToString(Rdr.GetValue(14)) <> " ") And Not Rdr.IsDBNull(14) Then
                txtrndoff.Text = Rdr.GetDouble(14)
            End If
            If (Convert.ToString(Rdr.GetValue(15)) <> " ") And Not Rdr.IsDBNull(15) Then
                txtpassingamount.Text = Rdr.GetDouble(15)
            End If
            If (Convert.ToString(Rdr.GetValue(16)) <> " ") And Not Rdr.IsDBNull(16) Then
                ' One-letter bill type codes map to the combo text: T gives TAX, R RETAIL, C CST
                ' and L LABOUR. Any other code leaves the combo as it was.
                If Rdr.GetString(16) = "T" Then
                    cmbbilltype.Text = "TAX"
                ElseIf Rdr.GetString(16) = "R" Then
                    cmbbilltype.Text = "RETAIL"
                ElseIf Rdr.GetString(16) = "C" Then
                    cmbbilltype.Text = "CST"
                ElseIf Rdr.GetString(16) = "L" Then
                    cmbbilltype.Text = "LABOUR"
                End If
            End If
            Dim sql5 As String = "", sql6 As String = ""
            ' Column 18 is GRNEncloseStatus and is read before column 17. A value of "1" disables
            ' Save and Delete, so an enclosed receipt can be viewed but not changed from here.
            If (Convert.ToString(Rdr.GetValue(18)) <> " ") And Not Rdr.IsDBNull(18) Then
                sql5 = Rdr.GetString(18).ToString
            End If
            If sql5 = "1" Then
                btnsave1.Enabled = False
                btndelete1.Enabled = False
            End If
            If (Convert.ToString(Rdr.GetValue(17)) <> " ") And Not Rdr.IsDBNull(17) Then
                ' RegCol is a bigint id. It is kept as text in ms for the MstGen REGCOLOUM lookup
                ' further down, before ms is reused for grid text.
                ms = Rdr.GetInt64(17).ToString
            End If
            ' These later checks compare with an empty string rather than a single space. When a
            ' purchase head exists, the combo is filled first by fillCmbGrnHd so the name can be
            ' selected; otherwise the combo is emptied.
            If (Convert.ToString(Rdr.GetValue(19)) <> "") And Not Rdr.IsDBNull(19) Then
                fillCmbGrnHd()
                CmbGrnHd.SelectedItem = Rdr.GetString(19)
            Else
                CmbGrnHd.Items.Clear()
            End If
            If (Convert.ToString(Rdr.GetValue(20)) <> "") And Not Rdr.IsDBNull(20) Then

                sql6 = Rdr.GetString(20).ToString
                ' R selects Revenue and C selects Capital. Any other code leaves the current
                ' selection.
                Select Case sql6

                    Case "R"
                        cmbRevCap.SelectedItem = "Revenue"
                    Case "C"
                        cmbRevCap.SelectedItem = "Capital"
                    Case Else

                End Select
            End If
            If (Convert.ToString(Rdr.GetValue(21)) <> "") And Not Rdr.IsDBNull(21) Then
                txtExpenses.Text = Rdr.GetDouble(21)
            End If

            If (Convert.ToString(Rdr.GetValue(22)) <> "") And Not Rdr.IsDBNull(22) Then
                txtExcAmount.Text = Rdr.GetDouble(22)

            End If
            If (Convert.ToString(Rdr.GetValue(23)) <> "") And Not Rdr.IsDBNull(23) Then
                cmbModvateType.SelectedItem = Convert.ToString(Rdr.GetValue(23))
            End If
            If (Convert.ToString(Rdr.GetValue(24)) <> "") And Not Rdr.IsDBNull(24) Then
                ' The MODVAT amount goes only into the form-level ModAmt; no control shows it
                ' here.
                ModAmt = Rdr.GetDouble(24)
            End If

            ' These two columns are read by index with ToString, so a NULL becomes empty text and
            ' clears the box. The remark label and box are shown only when a remark exists.
            If Len(Trim(Rdr(25).ToString())) > 0 Then
                TxtBillAmt.Text = Rdr(25).ToString()
            Else
                TxtBillAmt.Clear()
            End If
            If Len(Trim(Rdr(26).ToString())) > 0 Then

                TxtBillAmtRmk.Visible = True
                LbbillAmtRmk.Visible = True
                TxtBillAmtRmk.Text = Rdr(26).ToString()

            Else
                TxtBillAmtRmk.Clear()
                TxtBillAmtRmk.Visible = False
                LbbillAmtRmk.Visible = False
            End If
            cmbcomd.Text = (msCmb.ToString)
            ' Turns the RegCol id kept in ms into its name. All header values have already been
            ' copied out of Rdr, because the connection is closed and reopened here before the
            ' next reader.
            sql8 = "select Name from mstgen where MStName = 'REGCOLOUM' and MstId='" & ms.ToString & "'"
            cmd1 = New SqlClient.SqlCommand(sql8, cn)
            cn.Close()
            cn.Open()
            Dim Rdr1 As SqlClient.SqlDataReader
            Rdr1 = cmd1.ExecuteReader()
            If Rdr1.Read Then
                GridtxtRegCol.TextBox1.Text = Rdr1.GetString(0)
                GridtxtRegCol.gridvis()
            End If
            cn.Close()
        Else
            ' With no header row, only this message appears; the method carries on with the tax,
            ' JV and item steps.
            MsgBox("Record Not Fetch !!", MsgBoxStyle.OkOnly, MsgTitle)
        End If

        ' The fourteen tax slots are stored as percent and amount pairs. Slot n has its percent at
        ' reader index 2n-2 and its amount at 2n-1.
        sql = "SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6, Tp7, Ta7, Tp8, Ta8," & _
              " Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Tp13, Ta13, Tp14, Ta14 FROM TrnGRN where EntNo = '" & entno1.ToString & "'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()


        mcnt = 1
        secondcolFill = 0       'here we pass tax column number of grid filled.
        If dr.Read Then

            ' Row 0 of MSFTax is the header, so data rows run from 1. Column 7 of each row names
            ' the tax slot. For example, a row holding 3 reads index 4 (Tp3) into column 3 and
            ' index 5 (Ta3) into column 4. Column 7 must hold a number from 1 to 14 so the index
            ' stays within the 28 selected columns.
            For mcnt = 1 To MSFTax.Rows - 1
                secondcolFill = MSFTax.TextMatrix(mcnt, 7)
                If Convert.ToString(dr.GetValue((secondcolFill * 2) - 2)) <> " " And Not IsDBNull(dr.GetValue((secondcolFill * 2) - 2)) Then
                    dblvalue = dr.GetDouble(secondcolFill * 2 - 2)
                    MSFTax.TextMatrix(mcnt, 3) = dblvalue.ToString
                Else
                    ' A NULL or single-space value is shown as 0, so every tax row gets both cells
                    ' filled.
                    dblvalue = 0
                    MSFTax.TextMatrix(mcnt, 3) = dblvalue.ToString
                End If

                'for 2nd column here 2nd column is col number total field here.
                If Convert.ToString(dr.GetValue((secondcolFill * 2) - 1)) <> " " And Not IsDBNull(dr.GetValue((secondcolFill * 2) - 1)) Then
                    dblvalue = dr.GetDouble(secondcolFill * 2 - 1)
                    MSFTax.TextMatrix(mcnt, 4) = dblvalue.ToString
                Else
                    dblvalue = 0
                    MSFTax.TextMatrix(mcnt, 4) = dblvalue.ToString
                End If
                'till here
                secondcolFill = secondcolFill + 2
                If mcnt = MSFTax.Rows Then
                    cn.Close()
                    Exit Sub
                End If
            Next

            cn.Close()
        End If
        ' Finds the journal voucher linked to this receipt through Grn_EntNo, active rows only.
        ' The query goes through fillreder and its result is read from dr5; only the first row is
        ' used.
        sql = "SELECT TrnGrnJv.EntNo, TrnGrnJv.Series, TrnGrnJv.CdJvNo, TrnGrnJv.[Date], TrnGrnJv.AssVal, TrnGrnJv.DiffAmt, TrnGrnJv.RndOff, TrnGrnJv.Remks, MstLedger.LedNmE " & _
            "FROM TrnGrnJv INNER JOIN MstLedger ON TrnGrnJv.CdSupplier = MstLedger.CdLed WHERE TrnGrnJv.Grn_EntNo = " & entno1 & " and iseditdel='C'"
        fillreder(sql, "")
        If dr5.HasRows Then
            dr5.Read()
            If Not IsDBNull(dr5("EntNo")) Then
                TxtJvEntNo.Text = dr5("EntNo")
            End If

            ' The JV number is shown as series and number joined by a dash, e.g. series JV with
            ' number 15 gives "JV-15". It is shown only when both columns have values.
            If Not IsDBNull(dr5("Series")) And Not IsDBNull(dr5("CdJvNo")) Then
                TxtJvNo.Text = dr5("Series") & "-" & dr5("CdJvNo")
            End If
            If Not IsDBNull(dr5("Date")) Then
                ' The VB6 format pattern gives day, month and year separated by slashes.
                LblDt.Text = VB6.Format(dr5("Date"), "DD/mm/yyyy")
            End If
            If Not IsDBNull(dr5("AssVal")) Then
                TxtJvAmt.Text = dr5("AssVal")
            End If
            If Not IsDBNull(dr5("DiffAmt")) Then
                TxtJvDiffAmt.Text = dr5("Diffamt")
            End If
            If Not IsDBNull(dr5("RndOff")) Then
                LblJvRndOff.Text = dr5("RndOff")
            End If
            If Not IsDBNull(dr5("Remks")) Then
                TxtJvRmk.Text = dr5("Remks")
            End If
            If Not IsDBNull(dr5("LedNme")) Then

                GridtxtAcHd.TextBox1.Text = dr5("LedNme")
                GridtxtAcHd.gridvis()
            End If

        End If
        ' Same slot layout as the receipt's own taxes, read from the linked JV into MSF001. This
        ' loop stops at Rows - 2, so the last row of MSF001 is not filled from the table.
        sql = "SELECT Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6, Tp7, Ta7, Tp8, Ta8," & _
           " Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Tp13, Ta13, Tp14, Ta14 FROM TrnGrnJv where Grn_EntNo = '" & entno1 & "' and iseditdel='C'"
        fillreder(sql, "")
        mcnt = 1
        secondcolFill = 0       'here we pass tax column number of grid filled.
        If dr5.Read Then

            For mcnt = 1 To MSF001.Rows - 2
                secondcolFill = MSF001.TextMatrix(mcnt, 7)
                If Convert.ToString(dr5.GetValue((secondcolFill * 2) - 2)) <> " " And Not IsDBNull(dr5.GetValue((secondcolFill * 2) - 2)) Then
                    dblvalue = dr5.GetDouble(secondcolFill * 2 - 2)
                    ' The Double is stored straight into the grid cell, which turns it into text;
                    ' here it is not converted with ToString first.
                    MSF001.TextMatrix(mcnt, 3) = dblvalue
                Else
                    dblvalue = 0
                    MSF001.TextMatrix(mcnt, 3) = dblvalue
                End If

                'for 2nd column here 2nd column is col number total field here.
                If Convert.ToString(dr5.GetValue((secondcolFill * 2) - 1)) <> " " And Not IsDBNull(dr5.GetValue((secondcolFill * 2) - 1)) Then
                    dblvalue = dr5.GetDouble(secondcolFill * 2 - 1)
                    MSF001.TextMatrix(mcnt, 4) = dblvalue
                Else
                    dblvalue = 0
                    MSF001.TextMatrix(mcnt, 4) = dblvalue
                End If
                'till here
                secondcolFill = secondcolFill + 2
                If mcnt = MSF001.Rows Then

                    Exit Sub
                End If


            Next

        End If
        ' The order or certificate numbers saved on this receipt's lines are listed first, each
        ' checked. DISTINCT keeps one entry per number even when several lines share it.
        sql = "SELECT DISTINCT ICNO FROM TrnGRNL where EntNo = '" & entno1.ToString & "'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        CheckedListBox1.Items.Clear()
        y = 0
        Do While dr.Read
            CheckedListBox1.Items.Add(dr.GetString(0))
            CheckedListBox1.SetItemChecked(y, True)
            y = y + 1
        Loop
        cn.Close()

        ' The GRN date is reformatted as day, short month name and year for the CONVERT calls
        ' below. Only orders or certificates dated on or before the receipt are offered.
        dt = VB6.Format(mtbgrndate.Text, "dd/mmm/yyyy")
        ' Work orders come from tenders of this party that have actual start and end dates, with
        ' the end on or before the GRN date and GRNStatus not yet '1'. Otherwise the list shows
        ' inspection certificates of this party and branch that are dated on or before the GRN
        ' date and still have GRNStatus '0'.
        If cmbcomd.Text = "WORK ORDER" Then
            sql = "SELECT TrnTender.OrderNo FROM TrnTender INNER JOIN MstLedger ON " & _
            "TrnTender.CdLed = MstLedger.CdLed WHERE (TrnTender.ActualSdt IS NOT NULL) " & _
            "AND (TrnTender.ActualEdt IS NOT NULL) AND (TrnTender.IsEditDel = 'c') AND " & _
            "TrnTender.ActualEdt<= CONVERT(DateTime, '" & dt & "', 102) " & _
            "AND (MstLedger.LedNmE = @PartyNm) AND " & _
            "(ISNULL(TrnTender.GRNStatus,'0')<>'1') order by Trntender.autono"
        Else
            sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo FROM TrnInspection " & _
              "INNER JOIN TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed " & _
              "where TrnInspection.ICDate <= CONVERT(DateTime, '" & dt & "', 102) AND " & _
              "TrnInspection.IsEditDel = 'C' AND MstLedger.LedNmE = @PartyNm AND " & _
              "TrnInspection.GRNStatus = '0' and TrnInspection.Branch='" & branchno.ToString & "' ORDER BY TrnInspection.AutoNo"
        End If
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' The party name goes in as the @PartyNm parameter instead of being spliced into the text.
        cmd.Parameters.AddWithValue("@PartyNm", gridtxtpartynm.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' Open entries are appended after the saved ones. mcnt starts at 0, so each row read
        ' unchecks the item at mcnt counted from the top of the list, which can include saved
        ' entries. For example, with 2 saved and 3 open entries, items 0 to 2 end up unchecked.
        ' That is why the saved numbers are read again below and checked again.
        mcnt = 0
        Do While dr.Read
            If cmbcomd.Text = "WORK ORDER" Then
                CheckedListBox1.Items.Add(dr(0).ToString)
            Else
                CheckedListBox1.Items.Add(dr.GetString(0).ToString & " " & dr.GetInt64(1).ToString)
            End If
            CheckedListBox1.SetItemChecked(mcnt, False)
            mcnt = mcnt + 1
        Loop
        cn.Close()

        ' Checks the first y items again, relying on the saved numbers still sitting at the top of
        ' the list in the same count and order.
        sql = "SELECT DISTINCT ICNO FROM TrnGRNL where EntNo = '" & entno1.ToString & "'"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        y = 0
        Do While dr.Read
            CheckedListBox1.SetItemChecked(y, True)
            y = y + 1
        Loop
        cn.Close()
        ' Setting Rows to 1 and then 2 drops every data row and leaves one empty row for filling.
        MSF.Rows = 1
        MSF.Rows = 2
        Dim count As Integer
        ' cnt holds the total number of list items and ml the number checked. Both pass through a
        ' string conversion on the way.
        count = CheckedListBox1.Items.Count
        cnt = count.ToString
        count = CheckedListBox1.CheckedItems.Count
        ml = count.ToString
        ' With nothing checked, the grid stays empty and the user is sent back to the list. The
        ' window title step further down is skipped too, since it sits in the Else branch.
        If ml = 0 Then
            MSF.Rows = 1
            MSF.Rows = 2
            MsgBox("Please Checked Atleast One Number.", MsgBoxStyle.OkOnly, MsgTitle)
            CheckedListBox1.Focus()
        Else
            ' Builds an IN list from the checked order numbers, doubling any quotes. For example,
            ' checking 101 and 105 gives " AND TrnTender.OrderNo in('101','105' )".
            If cmbcomd.Text = "WORK ORDER" Then
                Dim sql1 As String = "", sql2 As String = ""
                sql2 = ""
                sql1 = " AND TrnTender.OrderNo in("
                For i = 0 To cnt - 1
                    If i <= cnt Then
                        If CheckedListBox1.GetItemChecked(i) Then
                            Dim crow As String = CheckedListBox1.Items(i).ToString
                            sql2 = sql2 + "'" & Trim(crow).Replace("'", "''") & "',"
                        End If
                    End If
                Next
                If CheckedListBox1.CheckedItems.Count > 0 Then
                    ' Drops the trailing comma left by the loop before the list is closed.
                    sql2 = Microsoft.VisualBasic.Left(sql2, Len(sql2) - 1)
                    sql2 = sql2 + " )"
                    sql1 = sql1 + sql2
                End If
                ' Selects work order lines whose order is tied to this receipt through
                ' TrnGRNL.ICNO, narrowed by the checked list. The statement is left in the
                ' form-level sql before BildMSf_Wo is called; this method does not run it itself.
                sql = "SELECT     TrnTender.OrderNo, TrnTenderL.NmOWork, TrnTenderL.Unit, TrnTenderL.Qty, TrnTenderL.Rate, TrnTenderL.Amount"
                sql = sql + " FROM TrnTenderL INNER JOIN"
                sql = sql + " TrnTender ON TrnTenderL.Entno = TrnTender.Entno"
                sql = sql + " WHERE (TrnTender.IsEditDel = 'c') AND EXISTS (SELECT 1 FROM TrnGRN INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo"
                sql = sql + " WHERE TrnGRNL.ICNO = CONVERT(varchar, TrnTender.OrderNo) AND (TrnGRN.IsEditDel = 'c') AND TrnGRN.EntNo = '" & entno1.ToString & "')"
                sql = sql + " " & sql1.ToString
                BildMSf_Wo()
            Else
                Dim total As Integer = 0, tamt As Double = 0, camt As Integer = 0, hfqry As String = "", ICqry As String = "", Sno As Integer = 0
                Dim minType As String = ""
                Dim PEntNo As Integer = 0
                Dim ICNo As String, ICSeries As String
                ' Each checked certificate adds its own series and number pair, joined with OR,
                ' so a certificate passes only when both match one checked entry. Checking "A 1"
                ' and "B 2" builds "where ((ICSeries = 'A' AND CdICNo = '1') OR (ICSeries = 'B'
                ' AND CdICNo = '2') ) AND ICSeries in('A','B' )".
                hfqry1 = ""
                ' hfqry1 is a form field and was cleared just above, so no filter from an earlier
                ' load carries over. Both branches open the clause the same way.
                If hfqry1 = "" Then
                    ICqry = "  where ("
                Else
                    ICqry = "  where ("
                End If
                For camt = 0 To cnt - 1
                    If camt <= cnt Then
                        If CheckedListBox1.GetItemChecked(camt) Then
                            Dim k As String = CheckedListBox1.Items(camt).ToString
                            Dim temp() As String = Nothing
                            Dim tempICNo As String = Nothing
                            ' Each list item reads as "series number", the form the certificate
                            ' list above builds. temp(0) is taken as the series and temp(1) as the
                            ' number, so an item without a space has no temp(1).
                            temp = k.Split(" ")
                            tempICNo = temp(1)
                            ICNo = tempICNo
                            If hfqry1 = "" Then
                                ICqry = ICqry + "(dbo.TrnInspection.ICSeries = '" + Trim(temp(0)).Replace("'", "''") + "' AND dbo.TrnInspection.CdICNo = '" + Trim(ICNo).Replace("'", "''") + "') OR "
                            Else
                                ICqry = ICqry + "(dbo.TrnInspection.ICSeries = '" + Trim(temp(0)).Replace("'", "''") + "' AND dbo.TrnInspection.CdICNo = '" + Trim(ICNo).Replace("'", "''") + "') OR "
                            End If
                        End If
                    End If
                Next
                If CheckedListBox1.CheckedItems.Count > 0 Then
                    ' Cuts the final " OR " (four characters) before closing the bracket.
                    ICqry = Microsoft.VisualBasic.Left(ICqry, Len(ICqry) - 4)
                    ICqry = ICqry + " )"
                    hfqry1 = hfqry1 + ICqry
                End If
                ' Once the pair list is in hfqry1, the series list is joined to it with AND.
                ' This branch is only reached with at least one entry checked, so hfqry1 is never
                ' empty here.
                If hfqry1 = "" Then
                    ICqry = "  where dbo.TrnInspection.ICSeries in("
                Else
                    ICqry = "  AND dbo.TrnInspection.ICSeries in("
                End If
                For camt = 0 To cnt - 1
                    If camt <= cnt Then
                        If CheckedListBox1.GetItemChecked(camt) Then
                            Dim k As String = CheckedListBox1.Items(camt).ToString
                            Dim temp() As String = Nothing
                            Dim tempICSeries As String = Nothing
                            temp = k.Split(" ")
                            tempICSeries = temp(0)
                            ICSeries = tempICSeries
                            If hfqry1 = "" Then
                                ICqry = ICqry + "'" + Trim(ICSeries).Replace("'", "''") + "',"
                            Else
                                ICqry = ICqry + "'" + Trim(ICSeries).Replace("'", "''") + "',"
                            End If
                        End If
                    End If
                Next
                If CheckedListBox1.CheckedItems.Count > 0 Then
                    ' Cuts the trailing comma before closing the series list.
                    ICqry = Microsoft.VisualBasic.Left(ICqry, Len(ICqry) - 1)
                    ICqry = ICqry + " )"
                    hfqry1 = hfqry1 + ICqry
                End If
                ' This first query only fetches the MIN type of the first matching line by AutoNo.
                ' That one value decides which column layout the item query below returns.
                sql = "SELECT TrnMIN.MINType FROM MstItm INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem " & _
                "INNER JOIN TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo " & _
               "INNER JOIN MstGen ON TrnMINL.CdLocation = MstGen.MstID " & _
                 "INNER JOIN MstGen MstGen_1 ON TrnMINL.CdPurUnit = MstGen_1.MstID " & _
                     "INNER JOIN TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo " & hfqry1 & " AND TrnMINL.ISEDITDEL='C' AND TrnInspection.IsEditDel = 'C' AND MstGen.MstName = 'LOCATION' AND  MstGen_1.MstName = 'UNIT' AND TrnInspection.Branch = '" & branchno.ToString & "' ORDER BY TrnMINL.AutoNo"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader()
                If dr.Read() Then
                    minType = dr.GetString(0)
                Else
                    minType = ""
                End If
                ' For type D the select ends with AutoNo at index 16. Other types add the purchase
                ' order rate at 16, so AutoNo moves to 17. The read loop follows the same split.
                If minType = "D" Then
                    If cbimtoimvat.Checked = True Then
                        sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo, MstItm.ItemNo, MstItm.ItemNmE, " & _
                      "TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Approvedqty, TrnMINL.Rate, " & _
                      "TrnMINL.DisPer, TrnMINL.DisAmt, TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, " & _
                      "TrnMINL.AVatAmt, TrnMINL.Amount, TrnInspection.EntNo AS InspectionEntNo, TrnMINL.AutoNo FROM MstItm " & _
                      "INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN " & _
                      "TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo INNER JOIN " & _
                      "MstGen ON TrnMINL.CdLocation = MstGen.MstID INNER JOIN " & _
                       "MstGen MstGen_1 ON TrnMINL.CdPurUnit = MstGen_1.MstID " & hfqry1 & " AND TrnMINL.ISEDITDEL='C' AND TrnInspection.IsEditDel = 'C' AND MstGen.MstName = 'LOCATION' AND MstGen_1.MstName = 'UNIT' AND TrnInspection.Branch = '" & branchno.ToString & "' ORDER BY TrnMINL.AutoNo"

                    Else
                        sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo, MstItm.ItemNo, MstItm.ItemNmE, " & _
                  "TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Approvedqty, TrnMINL.Rate, " & _
                  "TrnMINL.DisPer, TrnMINL.DisAmt, TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, " & _
                  "TrnMINL.AVatAmt, TrnMINL.Amount, TrnInspection.EntNo AS InspectionEntNo, TrnMINL.AutoNo FROM MstItm " & _
                  "INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN " & _
                  "TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo INNER JOIN " & _
                  "MstGen ON TrnMINL.CdLocation = MstGen.MstID INNER JOIN " & _
                   "MstGen MstGen_1 ON TrnMINL.CdPurUnit = MstGen_1.MstID " & hfqry1 & " AND TrnMINL.ISEDITDEL='C' AND TrnInspection.IsEditDel = 'C' AND MstGen.MstName = 'LOCATION' AND MstGen_1.MstName = 'UNIT' AND TrnInspection.Branch = '" & branchno.ToString & "' ORDER BY TrnMINL.AutoNo"
                    End If
                Else
                    If cbimtoimvat.Checked = True Then
                        sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo, MstItm.ItemNo, MstItm.ItemNmE, " & _
                     "TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Approvedqty, TrnMINL.Rate, " & _
                     "TrnMINL.DisPer, TrnMINL.DisAmt, TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, " & _
                     "TrnMINL.AVatAmt, TrnMINL.Amount, TrnInspection.EntNo AS InspectionEntNo, TrnPOL.Rate AS PORate, TrnMINL.AutoNo FROM MstItm " & _
                     "INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN " & _
                     "TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo INNER JOIN " & _
                     "MstGen ON TrnMINL.CdLocation = MstGen.MstID INNER JOIN " & _
                      "MstGen MstGen_1 ON TrnMINL.CdPurUnit = MstGen_1.MstID LEFT OUTER JOIN TrnPOL ON TrnMINL.POEntNo = TrnPOL.EntNo " & _
                      "AND TrnMINL.CdItem = TrnPOL.CdItem " & hfqry1 & " AND TrnMINL.ISEDITDEL='C' AND TrnInspection.IsEditDel = 'C' AND MstGen.MstName = 'LOCATION' AND MstGen_1.MstName = 'UNIT' and TrnInspection.Branch='" & branchno.ToString & "' ORDER BY TrnMINL.AutoNo"
                    Else
                        sql = "SELECT TrnInspection.ICSeries, TrnInspection.CdICNo, MstItm.ItemNo, MstItm.ItemNmE, " & _
                     "TrnMINL.ChlnQty, TrnMINL.RecdQty, TrnMINL.Approvedqty, TrnMINL.Rate, " & _
                     "TrnMINL.DisPer, TrnMINL.DisAmt, TrnMINL.VatPer, TrnMINL.VatAmt, TrnMINL.AVatPer, " & _
                     "TrnMINL.AVatAmt, TrnMINL.Amount, TrnInspection.EntNo AS InspectionEntNo, TrnPOL.Rate AS PORate, TrnMINL.AutoNo FROM MstItm " & _
                     "INNER JOIN TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN " & _
                     "TrnInspection ON TrnMINL.EntNo = TrnInspection.MinEntNo INNER JOIN " & _
                     "MstGen ON TrnMINL.CdLocation = MstGen.MstID INNER JOIN " & _
                      "MstGen MstGen_1 ON TrnMINL.CdPurUnit = MstGen_1.MstID LEFT OUTER JOIN TrnPOL ON TrnMINL.POEntNo = TrnPOL.EntNo " & _
                      "AND TrnMINL.CdItem = TrnPOL.CdItem " & hfqry1 & " AND TrnMINL.ISEDITDEL='C' AND TrnInspection.IsEditDel = 'C' AND MstGen.MstName = 'LOCATION' AND MstGen_1.MstName = 'UNIT' and TrnInspection.Branch='" & branchno.ToString & "' ORDER BY TrnMINL.AutoNo"
                    End If
                End If
                cmd = New SqlClient.SqlCommand(sql, cn)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader()
                ' Each row is written at the grid's current row. The grid then grows by one and
                ' the current row moves down, so the grid ends with an empty trailing row.
                Do While dr.Read
                    MSF.TextMatrix(MSF.Row, 0) = MSF.Row
                    ' Column 2 gets series and number joined by a space, e.g. "A 12". A missing
                    ' series gives " 12".
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not IsDBNull(dr.GetValue(0)) Then
                        ms = dr.GetString(0)
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(1)) <> " " And Not IsDBNull(dr.GetValue(1)) Then
                        ms = ms & " " & dr.GetInt64(1).ToString
                    Else
                        ms = ms & " "
                    End If
                    MSF.TextMatrix(MSF.Row, 2) = ms.ToString
                    If Convert.ToString(dr.GetValue(2)) <> " " And Not IsDBNull(dr.GetValue(2)) Then
                        ms = dr.GetString(2)
                        MSF.TextMatrix(MSF.Row, 4) = ms.ToString
                    Else
                        ms = ""

                    End If
                    If Convert.ToString(dr.GetValue(3)) <> " " And Not IsDBNull(dr.GetValue(3)) Then
                        ms = dr.GetString(3)
                        MSF.TextMatrix(MSF.Row, 6) = ms.ToString

                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(4)) <> " " And Not IsDBNull(dr.GetValue(4)) Then
                        ' ms is a String, so the Double is converted to text on assignment before
                        ' it goes into the cell.
                        ms = dr.GetDouble(4)
                        MSF.TextMatrix(MSF.Row, 8) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(5)) <> " " And Not IsDBNull(dr.GetValue(5)) Then
                        ms = dr.GetDouble(5)
                        MSF.TextMatrix(MSF.Row, 10) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(6)) <> " " And Not IsDBNull(dr.GetValue(6)) Then
                        ms = dr.GetDouble(6)
                        MSF.TextMatrix(MSF.Row, 12) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(7)) <> " " And Not IsDBNull(dr.GetValue(7)) Then
                        ms = dr.GetDouble(7)
                        MSF.TextMatrix(MSF.Row, 14) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(8)) <> " " And Not IsDBNull(dr.GetValue(8)) Then
                        ms = dr.GetDouble(8)
                        MSF.TextMatrix(MSF.Row, 16) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(9)) <> " " And Not IsDBNull(dr.GetValue(9)) Then
                        ms = dr.GetDouble(9)
                        MSF.TextMatrix(MSF.Row, 18) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(10)) <> " " And Not IsDBNull(dr.GetValue(10)) Then
                        ms = dr.GetDouble(10)
                        MSF.TextMatrix(MSF.Row, 20) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(11)) <> " " And Not IsDBNull(dr.GetValue(11)) Then
                        ms = dr.GetDouble(11)
                        MSF.TextMatrix(MSF.Row, 22) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(12)) <> " " And Not IsDBNull(dr.GetValue(12)) Then
                        ms = dr.GetDouble(12)
                        ' The grid columns do not follow reader order: AVatPer goes to 28, AVatAmt
                        ' to 24, Amount to 26 and the inspection entry number to 30. Check this
                        ' mapping against the grid layout before changing it.
                        MSF.TextMatrix(MSF.Row, 28) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(13)) <> " " And Not IsDBNull(dr.GetValue(13)) Then
                        ms = dr.GetDouble(13)
                        MSF.TextMatrix(MSF.Row, 24) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(14)) <> " " And Not IsDBNull(dr.GetValue(14)) Then
                        ms = dr.GetDouble(14)
                        MSF.TextMatrix(MSF.Row, 26) = ms.ToString
                    Else
                        ms = ""
                    End If
                    If Convert.ToString(dr.GetValue(15)) <> " " And Not IsDBNull(dr.GetValue(15)) Then
                        ms = dr.GetInt64(15)
                        MSF.TextMatrix(MSF.Row, 30) = ms.ToString
                    Else
                        ms = ""
                    End If
                    ' AutoNo is read as Int32 into column 40 in both layouts. For non-D types the
                    ' PO rate is written to column 13.
                    If minType = "D" Then
                        If Convert.ToString(dr.GetValue(16)) <> " " And Not IsDBNull(dr.GetValue(16)) Then
                            ms = dr.GetInt32(16)
                            MSF.TextMatrix(MSF.Row, 40) = ms.ToString
                        Else
                            ms = ""
                        End If
                    Else
                        If Convert.ToString(dr.GetValue(16)) <> " " And Not IsDBNull(dr.GetValue(16)) Then
                            ms = dr.GetDouble(16)
                            MSF.TextMatrix(MSF.Row, 13) = ms.ToString
                        Else
                            ms = ""
                        End If
                        If Convert.ToString(dr.GetValue(17)) <> " " And Not IsDBNull(dr.GetValue(17)) Then
                            ms = dr.GetInt32(17)
                            MSF.TextMatrix(MSF.Row, 40) = ms.ToString
                        Else
                            ms = ""
                        End If
                    End If
                    ' Column 32 gets challan quantity minus received quantity, and column 34
                    ' column gets received minus approved. Val turns empty cells into 0. With 100
                    ' on the challan, 95 received and 90 approved, both come to 5.
                    ms = Val(MSF.TextMatrix(MSF.Row, 8)) - Val(MSF.TextMatrix(MSF.Row, 10))
                    MSF.TextMatrix(MSF.Row, 32) = ms.ToString
                    ms = Val(MSF.TextMatrix(MSF.Row, 10)) - Val(MSF.TextMatrix(MSF.Row, 12))
                    MSF.TextMatrix(MSF.Row, 34) = ms.ToString
                    MSF.Rows = MSF.Rows + 1
                    MSF.Row = MSF.Row + 1
                Loop
                cn.Close()

            End If
            ' Looks up who last saved the receipt and from which host. Both are left joins, so a
            ' missing user or host reads as NONE instead of dropping the row.
            sql = "SELECT MstAddUser.UserNm, TrnGRN.UserDt, MstHost.HostNm FROM TrnGRN LEFT OUTER JOIN MstHost ON TrnGRN.Host = MstHost.Id LEFT OUTER JOIN MstAddUser ON TrnGRN.CdUser = MstAddUser.CdUser WHERE TrnGRN.EntNo = '" & entno1.ToString & "'"

            cmd = New SqlClient.SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                Me.Text = "GRN"
                If Not IsDBNull(dr.GetValue(0)) Then
                    username = dr.GetString(0)
                Else
                    username = "NONE"
                End If
                If Not IsDBNull(dr.GetValue(2)) Then
                    hostname = dr.GetString(2)
                Else
                    hostname = "NONE"
                End If
                ' The title reads "GRN", ten spaces, the user, five spaces, UserDt, five spaces
                ' and the host. UserDt is read without a NULL check, so the column must hold a
                ' value.
                Me.Text = Me.Text + Space(10) + username + Space(5) + dr.GetDateTime(1) + Space(5) + hostname
            End If
            cn.Close()
            ' Leaves the cursor on the bill number once the whole entry is loaded.
            txtbillno.Focus()
        End If


    End Sub
End Class
End Namespace
