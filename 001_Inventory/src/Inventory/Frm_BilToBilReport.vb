' Builds bill-to-bill payment reports for sale or purchase invoices over a date range, optionally
' limited to one ledger party: a daily collection list, and outstanding or received listings in
' detail or summary form. Load sets up the party lookup, the user's rights, the combo defaults and
' the dates. The print button reads the company name. For every report except daily collection it
' first calls Updt_Data, which rewrites Tm_RecAmt on the sale or purchase table, because those
' reports read that column. It then builds the report query, rewrites the column layout rows in
' R_Set1, passes them to the formatter, and exports to HTML, text or Excel.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Public Class Frm_BilToBilReport
    ''' <summary>
    ''' t1, t2, t3 and t5 carry the header lines handed to every exporter call in btnprint1_Click:
    ''' company name, date range line, print time and report title.
    ''' </summary>
    Private t1, t2, t3, t4, t5 As String
    Private hfqry As String
    Private cmd As SqlClient.SqlCommand
    Private dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Filled by Get_Right during Load; its Printing flag decides whether btnprint1 is usable.
    ''' </summary>
    Private URights As URR
    Private Sub Frm_BilToBilReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ll As String

        condb()
        ' The lookup offers each ledger name once, alphabetically. Whatever ends up in its
        ' TextBox1 is later matched exactly against LedNmE in every report query.
        gridtxtmacnm.DbQuery = "select distinct MstLedger.LedNme From MstLedger order by MstLedger.LedNme"
        gridtxtmacnm.fieldnm = "LedNme"
        gridtxtmacnm.TabNm = "MstLedger"
        gridtxtmacnm.CheckValue = True
        ' Rights are looked up by the user code, the Tag of this report's menu item and the
        ' current branch.
        Get_Right(UserCode, MDIParent1.BillToBillReportToolStripMenuItem.Tag, branch, 1, URights)
        ' ll collects one letter per granted right in a fixed order, so a user with only Add and
        ' Printing sees "AP" in LblRight.
        ll = ""
        If URights.Add = 1 Then ll = ll + "A"
        If URights.Edit = 1 Then ll = ll + "E"
        If URights.Del = 1 Then ll = ll + "D"
        If URights.Fshow = 1 Then ll = ll + "F"
        If URights.VEIW = 1 Then ll = ll + "V"
        If URights.Printing = 1 Then ll = ll + "P"

        LblRight.Text = ll
        ' Only a Printing value of 0 disables printing; any other value enables it.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        ' The report code compares ComboBox1 with "SALE"/"PURCHASE" and ComboBox2 with
        ' "WIN"/"DOS"/"EXCEL", so each combo starts on its first item rather than empty.
        ComboBox1.Text = ComboBox1.Items(0)
        ComboBox2.Text = ComboBox2.Items(0)
        gridtxtmacnm.BringToFront()
        ' The party lookup stays disabled until CheckParty is ticked, see
        ' CheckParty_CheckedChanged.
        gridtxtmacnm.Enabled = False
        gridtxtmacnm.gridvis()

        RbdailyCollection.Checked = True

        ' When today lies inside the fromdate..todate period, the range ends at the server date;
        ' otherwise the whole period is used.
        If Now >= fromdate And Now <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
    End Sub
    ''' <summary>
    ''' Recomputes Tm_RecAmt (amount settled through bill-to-bill links) for the invoice table
    ''' chosen in ComboBox1. It works through a scratch table tempdb.dbo.TmpData. For any ComboBox1
    ''' text other than "SALE" or "PURCHASE", no invoice rows are changed.
    ''' </summary>
    Private Sub Updt_Data()
        Dim dt1, dt2, tblnm, sqlst3, sqlst1 As String
        ' Dates become text such as day/month-abbreviation/year and are embedded as quoted
        ' literals in the SQL below.
        dt1 = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        dt2 = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        tblnm = " tempdb.dbo.TmpData"
        ' SELECT ... INTO fails if the target table already exists, so any leftover TmpData is
        ' dropped first.
        sqlst3 = " if  EXISTS (SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES   WHERE TABLE_NAME = 'TmpData') DROP table " + tblnm
        cn1.Execute(sqlst3)

        If ComboBox1.Text = "SALE" Then
            ' Every sale row is zeroed first, so invoices with no qualifying receipts end at 0
            ' instead of keeping an earlier total.
            sqlst3 = "Update Trnsale Set Tm_RecAmt = 0"
            cn1.Execute(sqlst3)

            ' Sums the linked amounts per invoice. Only links are counted where the receipt entry
            ' is 'C' and of type REC, the ledger has BilSta = 1, and both invoice date and receipt
            ' date fall inside the range. Example: two receipts of 300 and 200 against one invoice
            ' give ToAmt 500.
            sqlst3 = " SELECT I.Entno, SUM(B.TotAmt) AS ToAmt  into " + tblnm + "  FROM TrnPayRec T INNER JOIN TrnBilToBil B ON T.Entno = B.PayRecEntno INNER JOIN  Trnsale I ON B.PurSalEntno = I.Entno " _
        + " INNER JOIN MstLedger L ON I.CdLed = L.CdLed  where t.ISEDITDEL ='C' "
            sqlst3 = sqlst3 & " and L.BilSta = 1 "
            sqlst3 = sqlst3 & " and I.Invdt between '" & dt1 & "' and '" & dt2 & "'"
            sqlst3 = sqlst3 & " and T.trndt between '" & dt1 & "' and '" & dt2 & "'"
            sqlst3 = sqlst3 & " and T.ETyp = 'REC' AND T.ISEDITDEL = 'C' "
            ' The party filter applies only when CheckParty is ticked and a name is present;
            ' single quotes are doubled so the name stays inside the SQL literal.
            If CheckParty.Checked = True Then
                If gridtxtmacnm.TextBox1.Text <> "" Then
                    sqlst3 = sqlst3 & " and L.LednmE = '" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "'"
                End If
            End If
            sqlst3 = sqlst3 & " Group by I.Entno Order by I.Entno "
            cn1.Execute(sqlst3)

            ' Copies each total back by Entno; sale rows absent from TmpData keep the 0 set above.
            sqlst3 = " Update Trnsale Set Tm_RecAmt = " & tblnm & ".ToAmt from " & tblnm & " where Trnsale.Entno = " & tblnm & ".entno "
            cn1.Execute(sqlst3)
            ' The scratch table is dropped so the next run can recreate it.
            cn1.Execute(" drop Table " & tblnm)

        Else
            sqlst3 = " if  EXISTS (SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES   WHERE TABLE_NAME = 'TmpData') DROP table " + tblnm
            cn1.Execute(sqlst3)

            If ComboBox1.Text = "PURCHASE" Then
                ' Same steps as the sale branch, but against TrnPur and receipt entries of type
                ' 'Pay'.
                sqlst3 = "Update Trnpur Set Tm_RecAmt = 0"
                cn1.Execute(sqlst3)

                sqlst3 = " SELECT I.Entno, SUM(B.TotAmt) AS ToAmt  into " + tblnm + "  FROM TrnPayRec T INNER JOIN TrnBilToBil B ON T.Entno = B.PayRecEntno INNER JOIN  Trnpur I ON B.PurSalEntno = I.Entno " _
            + " INNER JOIN MstLedger L ON I.CdLed = L.CdLed  where t.ISEDITDEL ='C' "
                sqlst3 = sqlst3 & " and L.BilSta = 1 "
                sqlst3 = sqlst3 & " and I.Invdt between '" & dt1 & "' and '" & dt2 & "'"
                sqlst3 = sqlst3 & " and T.trndt between '" & dt1 & "' and '" & dt2 & "'"
                sqlst3 = sqlst3 & " and T.ETyp = 'Pay' AND T.ISEDITDEL = 'C' "
                If CheckParty.Checked = True Then
                    If gridtxtmacnm.TextBox1.Text <> "" Then
                        sqlst3 = sqlst3 & " and L.LednmE = '" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "'"
                    End If
                End If
                sqlst3 = sqlst3 & " Group by I.Entno Order by I.Entno "
                cn1.Execute(sqlst3)

                sqlst3 = " Update TrnPur Set Tm_RecAmt = " & tblnm & ".ToAmt from " & tblnm & " where Trnpur.Entno = " & tblnm & ".entno "
                cn1.Execute(sqlst3)
                cn1.Execute(" drop Table " & tblnm)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Produces the report chosen by the radio buttons for the sale or purchase side. It first
    ''' requires a company row, then rebuilds Tm_RecAmt for non-daily reports, runs the report
    ''' query, and stops with a message if that query returns nothing. Otherwise it writes and reads
    ''' back the column layout and exports in the format chosen in ComboBox2.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        Dim rs, rs1 As New ADODB.Recordset
        Dim dt1, tblnm, dt2 As String
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        dt1 = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        dt2 = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        ' tblnm is reused as the SQL text holder for every query in this method.
        tblnm = "SELECT CmpNme,Add1,add2,city,phone,mobile FROM MstCmp "
        rs.Open(tblnm, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " & dt1 & " TO " & dt2 & ""


        ' Without a company row nothing is built or exported.
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            t1 = rs("CmpNme").Value
            rs.Close()
            ' Daily collection reads TrnBilToBil directly. The other reports depend on Tm_RecAmt
            ' being current for the chosen range and party.
            If RbdailyCollection.Checked = False Then
                Updt_Data()
            End If

            If RbdailyCollection.Checked = True Then
                ' Daily collection gives one row per bill-to-bill link. It filters on the payment
                ' voucher date only, takes the party from the payment entry, and sorts by party
                ' first so the layout can total per LedNmE.
                If ComboBox1.SelectedItem = "PURCHASE" Then
                    tblnm = "SELECT T.InvNo,T.InvDT,L.LedNmE,B.PurSalEntNo,B.CdParty,B.TotAmt,P.ETyp,P.VouNo,P.TrnDt, T.Ta15"
                    tblnm = tblnm & " FROM TrnBilToBil B INNER JOIN TrnPayRec P ON B.PayRecEntNo = P.Entno INNER JOIN TrnPur T ON B.PurSalEntNo = T.EntNo INNER JOIN MstLedger L ON P.CdPty = L.CdLed"
                    tblnm = tblnm & " WHERE P.ETyp = 'Pay' "
                    If CheckParty.Checked = True Then
                        MsgBox("Pl.Selected Party", MsgBoxStyle.OkOnly, MsgTitle)
                        If gridtxtmacnm.TextBox1.Text <> "" Then
                            tblnm = tblnm & " and L.LednmE = '" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "'"
                        End If
                    End If
                    tblnm = tblnm & " and p.trndt between '" & dt1 & "' and '" & dt2 & "'"
                    tblnm = tblnm & " Order by L.LedNmE,P.TrnDt,P.VouNo,T.invno"

                ElseIf ComboBox1.SelectedItem = "SALE" Then
                    tblnm = "SELECT T.InvNo,T.InvDT,L.LedNmE,B.PurSalEntNo,B.CdParty,B.TotAmt,P.ETyp,P.VouNo,P.TrnDt, T.Ta15"
                    tblnm = tblnm & " FROM TrnBilToBil B INNER JOIN TrnPayRec P ON B.PayRecEntNo = P.Entno INNER JOIN TrnSale T ON B.PurSalEntNo = T.EntNo INNER JOIN MstLedger L ON P.CdPty = L.CdLed"
                    tblnm = tblnm & " WHERE P.ETyp = 'Rec'  "
                    If CheckParty.Checked = True Then
                        If gridtxtmacnm.TextBox1.Text <> "" Then
                            tblnm = tblnm & " and L.LednmE = '" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "'"
                        End If
                    End If
                    tblnm = tblnm & " and p.trndt between '" & dt1 & "' and '" & dt2 & "'"
                    tblnm = tblnm & " Order by L.LedNmE,P.TrnDt,P.VouNo,T.invno"
                End If
            End If
            ' Detail reports give one row per invoice with its total (Ta15), received amount and
            ' pending difference. day is the age in days minus DueDay: a 40-day-old invoice with
            ' DueDay 30 gives 10. DueDt is InvDT plus DueDay.
            If RbOutDetail.Checked = True Or RbReceiveDetail.Checked = True Then
                If ComboBox1.SelectedItem = "PURCHASE" Then
                    tblnm = " SELECT L.LedNmE,t.invno,t.invdt, T.Ta15 as ToAmt , T.Tm_RecAmt AS RecAmt, " _
                    + " T.Ta15 - T.Tm_RecAmt AS PenAmt, L.DueDay, DATEDIFF(day, T.InvDT, " _
                    + " GETDATE()) - L.DueDay AS day, DATEADD(day, L.DueDay, T.InvDT) AS DueDt " _
                    + " FROM TrnPur T INNER JOIN MstLedger L ON T.CdLed = L.CdLed "
                    ' One of the two radios is always checked inside this block, so a WHERE is
                    ' always present and the following " and" clauses attach to it.
                    If RbOutDetail.Checked = True Then
                        tblnm = tblnm + " WHERE (t.ta15 - T.Tm_RecAmt) > 0 "
                    ElseIf RbReceiveDetail.Checked = True Then
                        tblnm = tblnm + " WHERE T.Tm_RecAmt > 0 "
                    End If
                    If CheckParty.Checked = True Then
                        If gridtxtmacnm.TextBox1.Text <> "" Then
                            tblnm = tblnm & " and L.LednmE = '" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "'"
                        End If
                    End If
                    ' Detail queries leave out invoices whose status is 'Y' and filter on invoice
                    ' date.
                    tblnm = tblnm & " and T.status <> 'Y' and t.INVdt between '" & dt1 & "' and '" & dt2 & "'"
                    tblnm = tblnm + " ORDER BY L.LedNmE,t.invdt,t.invno "
                ElseIf ComboBox1.SelectedItem = "SALE" Then
                    tblnm = " SELECT L.LedNmE,t.invdt,t.invno, T.Ta15 AS ToAmt, T.Tm_RecAmt AS RecAmt, " _
                     + " T.Ta15 - T.Tm_RecAmt AS PenAmt,L.DueDay, DATEDIFF(day, T.InvDT, " _
                     + " GETDATE()) - L.DueDay AS day, DATEADD(day, L.DueDay, T.InvDT) AS DueDt " _
                     + " FROM TrnSale T INNER JOIN MstLedger L ON T.CdLed = L.CdLed "
                    If RbOutDetail.Checked = True Then
                        tblnm = tblnm + " WHERE (t.ta15 - T.Tm_RecAmt) > 0 "
                    ElseIf RbReceiveDetail.Checked = True Then
                        tblnm = tblnm + " WHERE T.Tm_RecAmt > 0 "
                    End If
                    If CheckParty.Checked = True Then
                        If gridtxtmacnm.TextBox1.Text <> "" Then
                            tblnm = tblnm & " and L.LednmE = '" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "'"
                        End If
                    End If
                    tblnm = tblnm & " and T.status <> 'Y' and t.INVdt between '" & dt1 & "' and '" & dt2 & "'"
                    tblnm = tblnm + " ORDER BY L.LedNmE,t.invdt,t.invno "
                End If

            End If
            ' Summary reports give one row per party with summed invoice, received and pending
            ' amounts. The outstanding/received condition is applied per invoice before grouping.
            If RbOutSammary.Checked = True Or RbReceiveSummary.Checked = True Then
                If ComboBox1.SelectedItem = "PURCHASE" Then
                    tblnm = " SELECT L.LedNmE, SUM(T.Ta15) AS ToAmt, SUM(T.Tm_RecAmt) AS RecAmt, SUM(T.Ta15 - T.Tm_RecAmt) AS PenAmt"
                    tblnm = tblnm + " FROM TrnPur T INNER JOIN MstLedger L ON T.CdLed = L.CdLed "
                    If RbOutSammary.Checked = True Then
                        tblnm = tblnm + " WHERE (t.ta15 - T.Tm_RecAmt) > 0 "
                    ElseIf RbReceiveSummary.Checked = True Then
                        tblnm = tblnm + " WHERE T.Tm_RecAmt > 0 "
                    End If
                    If CheckParty.Checked = True Then
                        If gridtxtmacnm.TextBox1.Text <> "" Then
                            tblnm = tblnm & " and L.LednmE = '" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "'"
                        End If
                    End If
                    tblnm = tblnm & " and t.INVdt between '" & dt1 & "' and '" & dt2 & "'"
                    tblnm = tblnm + " GROUP BY L.LedNmE "
                    tblnm = tblnm + " ORDER BY L.LedNmE "
                ElseIf ComboBox1.SelectedItem = "SALE" Then
                    tblnm = " SELECT L.LedNmE, SUM(T.Ta15) AS ToAmt, SUM(T.Tm_RecAmt) AS RecAmt, SUM(T.Ta15 - T.Tm_RecAmt) AS PenAmt"

                    tblnm = tblnm + " FROM TrnSale T INNER JOIN MstLedger L ON T.CdLed = L.CdLed "
                    If RbOutSammary.Checked = True Then
                        tblnm = tblnm + " WHERE (t.ta15 - T.Tm_RecAmt) > 0 "
                    ElseIf RbReceiveSummary.Checked = True Then
                        tblnm = tblnm + " WHERE T.Tm_RecAmt > 0 "
                    End If
                    If CheckParty.Checked = True Then
                        If gridtxtmacnm.TextBox1.Text <> "" Then
                            tblnm = tblnm & " and L.LednmE = '" & Replace(gridtxtmacnm.TextBox1.Text, "'", "''") & "'"
                        End If
                    End If
                    tblnm = tblnm & " and t.INVdt between '" & dt1 & "' and '" & dt2 & "'"
                    tblnm = tblnm + " GROUP BY L.LedNmE "
                    tblnm = tblnm + " ORDER BY L.LedNmE "
                End If

            End If
            rs1.Open(tblnm, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            ' An empty result stops here, before the layout rows in R_Set1 are touched.
            If rs1.EOF = True Then
                MsgBox("Record Not Found", MsgBoxStyle.Critical)
                rs1.Close()
                Exit Sub
            Else
                If RbdailyCollection.Checked = True Then
                    ' The layout rows for this report name are deleted and reinserted on each
                    ' print. The first argument of each Inst_RSet1 row names a column alias from
                    ' the report query, so these must match the SELECT lists above.
                    cn1.Execute("Delete From R_Set1 where ReportName='BILCOL'")

                    Call Inst_RSet1("VouNo", "Vou No.", 7, 1, "N", "R", 1, "", "", "", "", "", "", "", "", "BILCOL", "N", "")
                    Call Inst_RSet1("TrnDt", "Vou DATE", 9, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "BILCOL", "N", "")

                    Call Inst_RSet1("InvDt", "Inv DATE", 9, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "BILCOL", "N", "")
                    Call Inst_RSet1("InvNo", "Inv No.", 12, 1, "N", "R", 1, "", "", "", "", "", "", "", "", "BILCOL", "N", "")

                    Call Inst_RSet1("Ta15", "Inv.Amt", 12, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "BILCOL", "N", "")
                    ' Of this layout set, only this row passes LedNmE, the first sort column of
                    ' the daily query, along with "Y".
                    Call Inst_RSet1("TotAmt", "Rec.Amt", 12, 1, "N", "R", 1, "0.00", "", "LedNmE", "", "LedNme", "Y", "", "", "BILCOL", "N", "")


                ElseIf RbOutDetail.Checked = True Or RbReceiveDetail.Checked = True Then    'outstanding detail+Receive Detail

                    ' Detail layout, shared by the outstanding and received variants; three amount
                    ' columns pass LedNmE as the daily total row does.
                    cn1.Execute("Delete From R_Set1 where ReportName='BILRPT'")

                    Call Inst_RSet1("InvNo", "Inv.No.", 6, 1, "N", "R", 1, "", "", "", "", "", "", "", "", "BILRPT", "N", "")
                    Call Inst_RSet1("InvDt", "Inv.DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "BILRPT", "N", "")
                    Call Inst_RSet1("DueDt", "Due.DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "BILRPT", "N", "")

                    Call Inst_RSet1("DueDay", "Due Days", 5, 1, "T", "L", 1, "", "", "", "", "", "", "", "", "BILRPT", "N", "")
                    Call Inst_RSet1("Toamt", "Inv.Amt", 10, 1, "N", "R", 1, "0.00", "", "LedNmE", "", "LedNmE", "Y", "", "", "BILRPT", "N", "")
                    Call Inst_RSet1("RECAmt", "Rec.Amt", 10, 1, "N", "R", 1, "0.00", "", "LedNmE", "", "LedNme", "Y", "", "", "BILRPT", "N", "")
                    Call Inst_RSet1("PenAMT", "Pen.Amt", 10, 1, "N", "R", 1, "0.00", "", "LedNmE", "", "LedNmE", "Y", "", "", "BILRPT", "N", "")

                ElseIf RbOutSammary.Checked = True Or RbReceiveSummary.Checked = True Then ' Outstanding Summary
                    ' Summary layout: party name plus the three summed amount columns.
                    cn1.Execute("Delete From R_Set1 where ReportName='BILSUM'")

                    Call Inst_RSet1("LEDNME", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "", "", "", "BILSUM", "N", "")
                    Call Inst_RSet1("TOAMT", "Inv.Amt", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "BILSUM", "N", "")
                    Call Inst_RSet1("RECAmt", "Rec.Amt", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "BILSUM", "N", "")
                    Call Inst_RSet1("PenAMT", "Pen.Amt", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "BILSUM", "N", "")
                End If

                ' Layout rows are read back in AutoNo order, so column order follows the order of
                ' the Inst_RSet1 calls.
                If RbdailyCollection.Checked = True Then
                    tblnm = "select * from R_Set1 where ReportName='BILCOL' order By AutoNo"
                ElseIf RbOutDetail.Checked = True Or RbReceiveDetail.Checked = True Then
                    tblnm = "select * from R_Set1 where ReportName='BILRPT' order By AutoNo"
                ElseIf RbOutSammary.Checked = True Or RbReceiveSummary.Checked = True Then
                    tblnm = "select * from R_Set1 where ReportName='BILSUM' order By AutoNo"
                End If
                rs.Open(tblnm, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

                ' A missing layout also aborts, before any export.
                If rs.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs.Close()
                    Exit Sub
                End If

                ks002Lib.Set_Repot_Format(rs)
                ' iERepoFileName is set to the same path the WIN branch writes its HTML to.
                iERepoFileName = "C:\temp1\5.html"

                If RbdailyCollection.Checked = True Then
                    t5 = "Party Wise Daily Collection Report"
                ElseIf RbOutDetail.Checked = True Then
                    t5 = "Party Wise Outstanding Report"
                ElseIf RbReceiveDetail.Checked = True Then
                    t5 = "Party Wise Receive Detail Report"
                ElseIf RbOutSammary.Checked = True Then
                    t5 = "Party Wise Outstanding Summary Report"
                ElseIf RbReceiveSummary.Checked = True Then
                    t5 = "Party Wise Outstanding ReceiveSummary Report"
                End If
                ' ServerDate refreshes ServerDateTime, which is stamped into t3 by each branch
                ' below.
                ServerDate()
                ' "WIN" writes HTML and shows FrmBrowser with PL = "P". "DOS" writes a text file,
                ' passing 60, and hands it to dpnt.exe. "EXCEL" writes an .xls file.
                If ComboBox2.Text = "WIN" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""

                    ks002Lib.HTML_Export(rs1, "C:\temp1\5.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                    FrmBrowser.PL = "P"
                    FrmBrowser.Show()
                ElseIf ComboBox2.Text = "DOS" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Text_Rpt(rs1, "C:\temp1\5.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\5.txt,,,0")
                ElseIf ComboBox2.Text = "EXCEL" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Excel_Export(rs1, "C:\temp1\5.xls", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
                ' Both recordsets are closed here; the early-exit paths above close only the one
                ' they opened.
                rs.Close()
                rs1.Close()
            End If
        End If


    End Sub
    ''' <summary>
    ''' frmset runs after InitializeComponent so it works on the created controls.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        MainMod.frmset(Me)
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Call Me.Close()
    End Sub
    ''' <summary>
    ''' Form and panel painting is delegated to shared MainMod routines.
    ''' </summary>
    Private Sub Frm_BilToBilReport_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        MainMod.FormRePaint(Me)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        MainMod.GropboxRePaint(Panel4)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        MainMod.GropboxRePaint(Panel5)
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Enter acts like Tab; marking the key handled stops the combo from processing it as well.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{tab}")
            e.Handled = True
        End If
    End Sub

    Private Sub gridtxtmacnm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtmacnm.TKeyPress
        ' Enter in the party lookup moves focus straight to the print button.
        If Asc(e.KeyChar) = Keys.Enter Then
            btnprint1.Focus()
        End If
    End Sub

    Private Sub CheckParty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckParty.CheckedChanged
        ' Ticking enables and focuses the lookup and prompts for a party.
        If CheckParty.Checked = True Then
            gridtxtmacnm.Enabled = True
            gridtxtmacnm.Focus()
            MsgBox("Pl.Selected Party", MsgBoxStyle.OkOnly, MsgTitle)
        Else
            ' Unticking disables the lookup and clears its text, so no earlier party name can
            ' filter the next report.
            gridtxtmacnm.Enabled = False
            gridtxtmacnm.TextBox1.Text = ""
            gridtxtmacnm.gridvis()
        End If

    End Sub
End Class
End Namespace
