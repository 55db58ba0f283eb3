' Builds gate-pass reports from the database for a date range, an optional party and one of four
' report kinds, then exports them as HTML, plain text or Excel. On load the form sets the date
' pickers from the server date and the fromdate/todate period, restores the last output format
' from an INI file, and reads the user's rights to show a rights string and enable printing. The
' print handler builds a shared WHERE fragment from the check boxes, dates and party, then picks a
' query by the selected radio button. It clears and re-inserts the column layout rows for that
' report in R_Set1, reads them back, and passes the data and the layout to ks002Lib. The
' returnable-with-receipt report first copies rows into a per-user tempdb table and rewrites
' repeated item rows there before reading the table back.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_GatePassReport
    ''' <summary>
    ''' Report header strings handed to the ks002Lib exporters: t1 gets the company name, t2 the
    ''' date range, t3 the print-out time and t5 the report title.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim i, j As Integer
    ''' <summary>
    ''' WHERE fragment for the report query, rebuilt from "" on every print click. Later branches
    ''' append " AND ..." conditions to it.
    ''' </summary>
    Dim hfqry As String
    Dim sql11 As String
    ''' <summary>
    ''' INI file that keeps the chosen output format (WIN, DOS or EXCEL) between sessions.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Filled by Get_Right during Load. The print handler reads it again before it prints anything.
    ''' </summary>
    Dim URights As URR
    ''' <summary>
    ''' Prepares the filters, restores the output format and applies the user's rights before the
    ''' form is shown.
    ''' </summary>
    Private Sub Frm_GatePassReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' ServerDate refreshes ServerDateTime. If the server date falls inside the
        ' fromdate..todate period, the range runs from the period start to today; otherwise the
        ' whole period is shown.
        ServerDate()
        If ServerDateTime >= fromdate And ServerDateTime <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If

        ' Points the party lookup control at ledger names, so the party filter matches
        ' MstLedger.LedNmE in the queries.
        GridtxtPartyName.DbQuery = "Select LedNme FROM MstLedger"
        GridtxtPartyName.fieldnm = "LedNme"
        GridtxtPartyName.TabNm = "MstLedger"

        ' A missing value and "WIN" both give WIN; any other stored text is restored as it is.
        ' Setting ComboBox1.Text fires TextChanged, which writes the value back to the INI file,
        ' so a first run saves WIN.
        sValue = INIRead(sPath, "GATEPASS_RPT_Type", "GATEPASS RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

        ' Rights are looked up for this user and branch under the code held in the menu item's
        ' Tag.
        Get_Right(UserCode, CLng(MDIParent1.GatePassReportToolStripMenuItem.Tag), branch, 1, URights)
        ' Builds one letter per granted right in a fixed order. For example, Add and Printing only
        ' give "AP".
        Dim CrWrite As String
        CrWrite = ""
        If URights.Add = 1 Then CrWrite = CrWrite & "A"
        If URights.Edit = 1 Then CrWrite = CrWrite & "E"
        If URights.Del = 1 Then CrWrite = CrWrite & "D"
        If URights.Fshow = 1 Then CrWrite = CrWrite & "F"
        If URights.VEIW = 1 Then CrWrite = CrWrite & "V"
        If URights.Printing = 1 Then CrWrite = CrWrite & "P"
        LblRight.Text = CrWrite

        ' With no printing right the print button is disabled; the click handler checks this
        ' again.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then
        Else

        End If
        ' Gate pass report is the default selection when the form opens.
        RbGatePassRpt.Checked = True
      
    End Sub
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' frmset runs after InitializeComponent so that the controls it styles already exist.
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Runs the selected report: header lookup, query building, layout rows in R_Set1, then export
    ''' in the chosen format.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        Dim rs, rs1 As ADODB.Recordset
        Dim qry As String = ""
        Dim qtty As Object = ""

        ' Re-evaluates the printing right and leaves quietly without it, since focus can reach
        ' this button by Enter from the party lookup.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub

        Dim srno, RecCount, rcdqty As Object
        Dim t, RetVal As Integer
        Dim gplst As String
        Dim itmlst, gpqty, minentno, recdqty As Object
        Dim h, f As String
        Dim bal As Double

        rs = New ADODB.Recordset
        rs1 = New ADODB.Recordset
        ' Both dates are turned into day/abbreviated-month/year text, because they are pasted into
        ' the SQL as quoted literals.
        f = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        h = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

        ' The company master supplies the report header name. If it has no rows, the report stops
        ' with a message before any query is built.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " & h & " TO " & f & ""
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
            hfqry = ""

            If ChkDirect.Checked = True Then
                hfqry = "where ( (TrnGPR.DirectIC = 'D') "
            End If
            If ChkInspctinon.Checked = True Then
                If hfqry = "" Then
                    hfqry = "where ( (TrnGPR.DirectIC = 'IC') "
                Else
                    hfqry = hfqry & " or (TrnGPR.DirectIC = 'IC')"
                End If

            End If
            If ChkIssue.Checked = True Then
                If hfqry = "" Then
                    hfqry = "where ( (TrnGPR.DirectIC = 'IS') "
                Else
                    hfqry = hfqry & " or (TrnGPR.DirectIC = 'Is') "
                End If
            End If

            If hfqry = "" Then
                hfqry = ""
            Else
                hfqry = hfqry & ")"
            End If
            ' The date range opens the WHERE clause when no source type was checked; otherwise it
            ' is joined with AND.
            If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                If hfqry = "" Then
                    hfqry = " where TrnGPR.GPDt between '" & h & "' and '" & f & "'"
                Else
                    hfqry = hfqry & " and TrnGPR.GPDt between '" & h & "' and '" & f & "'"
                End If
            End If
            ' Single quotes are doubled so a party name containing an apostrophe stays inside the
            ' SQL literal.
            If GridtxtPartyName.TextBox1.Text.Trim <> "" Then
                hfqry = hfqry & " AND MstLedger.LedNmE ='" & Replace(GridtxtPartyName.TextBox1.Text, "'", "''") & "' "
            End If

            ' Plain gate pass report. An issue-only selection uses its own query; every other
            ' combination uses hfqry.
            If RbGatePassRpt.Checked = True Then
                ' With only Issue checked, gate-pass lines are joined to the linked issue's lines
                ' to add the average issue rate per item. This query writes its own WHERE and does
                ' not use hfqry, so the date range is applied in HAVING, which works because GPDt
                ' is among the GROUP BY columns.
                If ChkDirect.Checked = False And ChkIssue.Checked = True And ChkInspctinon.Checked = False Then

                    qry = "SELECT     TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GPNo, TrnGPR.GPDt, TrnGPRL.Qty AS GPQty, TrnGPRL.CdItem, AVG(TrnSubIssueL.Rate) AS RATE, "
                    qry = qry & " MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, MstLedger.LedNmE"
                    qry = qry & " FROM         TrnGPR INNER JOIN"
                    qry = qry & " TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo INNER JOIN"
                    qry = qry & " TrnSubIssueL ON TrnGPRL.CdItem = TrnSubIssueL.CdItem INNER JOIN"
                    qry = qry & " TrnIssue ON TrnGPR.ISSSeries = TrnIssue.Series AND TrnGPR.ISSNo = TrnIssue.CdIssueNo AND TrnSubIssueL.EntNo = TrnIssue.EntNo INNER JOIN"
                    qry = qry & " MstItm ON TrnGPRL.CdItem = MstItm.CdItem INNER JOIN"
                    qry = qry & " MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed"
                    qry = qry & " WHERE     (TrnGPR.DirectIC = 'Is') AND (TrnGPR.IsEditDel = 'C')"
                    If GridtxtPartyName.TextBox1.Text.Trim <> "" Then
                        qry = qry & " AND MstLedger.LedNmE ='" & Replace(GridtxtPartyName.TextBox1.Text, "'", "''") & "' "
                    End If
                    qry = qry & " GROUP BY TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)), TrnGPR.GPDt, TrnGPRL.Qty, TrnGPRL.CdItem, TrnGPR.GPTyp, TrnGPR.DirectIC, MstItm.ItemNo, "
                    qry = qry & " MstItm.ItemNmE, MstItm.Unit, MstLedger.LedNmE"

                    qry = qry & " HAVING      (TrnGPR.GPDt BETWEEN CONVERT(DATETIME, '" & h & "', 102) AND CONVERT(DATETIME, '" & f & "', 102)) AND "
                    qry = qry & " (TrnGPRL.Qty > 0)"

                    qry = qry & " ORDER BY TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo))"

                Else

                    ' The fixed conditions start with AND, so they follow the hfqry text. Casting
                    ' GPNo to float sorts numbers by value, so gate pass 10 comes after 9 and not
                    ' after 1.
                    qry = "SELECT TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GPNo, TrnGPR.GPDt, MstLedger.LedNmE, MstItm.ItemNo, MstItm.ItemNmE, " _
                            & "MstItm.Unit, TrnGPRL.Qty AS GPQty " _
                            & "FROM TrnGPR INNER JOIN " _
                            & "TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo INNER JOIN " _
                            & "MstItm ON TrnGPRL.CdItem = MstItm.CdItem INNER JOIN " _
                            & "MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed " _
                            & hfqry _
                            & " AND (TrnGPR.IsEditDel = 'C') AND (TrnGPRL.Qty > 0)" _
                            & " ORDER BY TrnGPR.GPDt, CAST(TrnGPR.GPNo AS float), MstItm.ItemNmE"
                End If
            ElseIf RbGatePassRetRpt.Checked = True Then
                ' Pending keeps lines with PndStus 'YES' and Clearance keeps 'NO'. With neither
                ' chosen, both kinds are listed.
                If RbPending.Checked = True Then
                    hfqry = hfqry & " AND (TrnGPRL.PndStus = 'YES') "
                End If
                If RbClearance.Checked = True Then
                    hfqry = hfqry & " AND (TrnGPRL.PndStus = 'NO')"
                End If

                ' Returnable (GPTyp 'R') lines with the quantity still out. For example, Qty 10
                ' with RtnQty 4 gives PndQty 6.
                qry = "SELECT TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GPNo, TrnGPR.GPDt, MstLedger.LedNmE, MstItm.ItemNo, MstItm.ItemNmE, " _
                    & "MstItm.Unit, TrnGPRL.Qty AS GPQty, TrnGPRL.RtnQty, " _
                    & "TrnGPRL.Qty - TrnGPRL.RtnQty AS PndQty, " _
                    & "TrnGPRL.PndStus, TrnGPR.ClrStus " _
                    & "FROM TrnGPR INNER JOIN TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo " _
                    & "INNER JOIN MstItm ON TrnGPRL.CdItem = MstItm.CdItem " _
                    & "INNER JOIN MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed " _
                    & hfqry _
                    & " AND (TrnGPR.IsEditDel = 'C') AND (TrnGPR.GPTyp = 'R') AND (TrnGPRL.Qty > 0) " _
                    & "ORDER BY TrnGPR.GPDt, CAST(TrnGPR.GPNo AS float), MstItm.ItemNmE"

            ElseIf rbtReturnWithReceive.Checked = True Then


                ' Working values for the receipt-matching pass below, reset on every click.
                gplst = ""
                itmlst = ""
                RetVal = 0
                RecCount = 0
                srno = 0
                rcdqty = 0
                minentno = 0
                gpqty = 0
                recdqty = 0
                bal = 0

                ' Same pending/cleared filter as the returnable report, taken from this report's
                ' own option buttons.
                If rbtPending.Checked = True Then
                    hfqry = hfqry & " AND (TrnGPRL.PndStus = 'YES') "
                End If
                If rbtClear.Checked = True Then
                    hfqry = hfqry & " AND (TrnGPRL.PndStus = 'NO')"
                End If

                ' The tempdb table name includes UserCode so that each user gets a separate table.
                ' Any cached dataset table and any leftover table are removed first so that SELECT
                ' INTO can create it again.
                qtty = "GprTbl_" & UserCode & ""
                Call ds5_reset(qtty)
                Call DropTempdb(qtty)

                     ' The RIGHT OUTER JOIN keeps returnable gate-pass lines that have no receipt
                     ' line (matched on item and on POEntNo = gate pass EntNo). For such lines
                     ' ISNULL gives RecdQty 0 and Balance equal to the full quantity. The "IS
                     ' NULL" test on TrnMIN.IsEditDel keeps those unmatched rows, whose receipt
                     ' columns are all NULL.
                     qry = "SELECT TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GpNo, TrnGPR.GPDt, MstLedger.LedNmE, MstItm.ItemNo, MstItm.ItemNmE," _
                             & " MstItm.Unit, TrnMIN.EntNo AS MinEntNo, TrnMIN.Series + '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS MinNo," _
                             & " TrnMIN.MINDt, TrnGPRL.Qty AS GpQty, ISNULL(TrnMINL.RecdQty, 0) AS RecdQty," _
                             & " TrnGPRL.Qty - ISNULL(TrnMINL.RecdQty, 0) AS Balance, TrnGPRL.PndStus" _
                             & " into tempdb.dbo." & qtty & " " _
                             & "FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo" _
                             & " RIGHT OUTER JOIN TrnGPR INNER JOIN" _
                             & " MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed INNER JOIN TrnGPRL ON TrnGPR.EntNo =" _
                             & " TrnGPRL.EntNo INNER JOIN MstItm ON TrnGPRL.CdItem = MstItm.CdItem ON TrnMINL.CdItem =" _
                             & " TrnGPRL.CdItem AND TrnMINL.POEntNo = TrnGPRL.EntNo" _
                             & " " & hfqry & " AND (TrnGPR.GPTyp = 'R')" _
                             & " AND (TrnGPR.IsEditDel = 'C') AND (TrnGPRL.Qty > 0) And" _
                             & " (TrnMIN.IsEditDel = 'C' OR" _
                             & " TrnMIN.IsEditDel IS NULL) " _
                             & "ORDER BY TrnGPR.GPDt, CAST(TrnGPR.GPNo AS INTEGER), MstItm.ItemNmE"
               

                commexe(qry, "")

                ' Loads into ds5 every row of any gate pass that has an item appearing in more
                ' than one row, i.e. an item received against several receipts.
                qry = "select * from " & qtty & " where gpno in" _
                      & "(select gpno from " & qtty & " group by gpno,itemno having count(gpno)>1 and count(itemno) > 1)"
                fillds(qry, qtty, "tempdb")
                If ds5.Tables(qtty).Rows.Count > 0 Then
                    If ds5.Tables(qtty).Rows.Count > 0 Then
                        For t = 0 To ds5.Tables(qtty).Rows.Count - 1
                            gplst = ds5.Tables(qtty).rows(t).item("gpno")
                            itmlst = ds5.Tables(qtty).rows(t).item("itemno")
                            minentno = ds5.Tables(qtty).rows(t).item("minentno")
                            gpqty = ds5.Tables(qtty).rows(t).item("gpqty")
                            recdqty = ds5.Tables(qtty).rows(t).item("recdqty")

                            ' Counts the rows for this gate pass and item. Both counts come back
                            ' equal, and RecCount above 1 marks an item with several receipts.
                            qry = "select count(GpNo) as ReptGpno, count(itemno) as ReptItem from tempdb.dbo." & qtty & " where gpno='" & Replace(gplst, "'", "''") & "' and itemno='" & Replace(itmlst.ToString, "'", "''") & "' group by gpno,itemno"
                            fillreder(qry, "")

                            If dr5.HasRows = True Then
                                dr5.Read()
                                RecCount = dr5(0).ToString
                                srno = dr5(1)
                            End If

                            ' For a repeated item, the counter goes up on each of its rows. From
                            ' the second row on, the quantity becomes the previous dataset row's
                            ' quantity minus that row's receipt. For example, Qty 10 with receipts
                            ' 4, 3 and 2: row 2 gets gpqty 6 and balance 3, and row 3 gets 3 and
                            ' 1.
                            If RecCount > 1 Then
                                If srno > 1 Then
                                    RetVal = RetVal + 1
                                    If RetVal >= 2 Then
                                        gpqty = ds5.Tables(qtty).rows(t - 1).item("gpqty")
                                        recdqty = ds5.Tables(qtty).rows(t - 1).item("recdqty")

                                        gpqty = gpqty - recdqty

                                        recdqty = ds5.Tables(qtty).rows(t).item("recdqty")
                                        bal = gpqty - recdqty
                                        ' Writing the reduced quantity back into the dataset row
                                        ' lets the next receipt (rows(t - 1) on the next pass)
                                        ' start from 6 rather than the original 10.
                                        ds5.Tables(qtty).rows(t).item("gpqty") = gpqty
                                        ' Item name and unit are blanked on the rewritten rows so
                                        ' they are not printed again. The update is keyed by gpno,
                                        ' minentno and itemno, so it changes only this receipt's row.
                                        qry = "update tempdb.dbo." & qtty & " set gpqty=" & gpqty & ", Balance=" & bal & ", ItemNme = NULL, Unit=NULL" _
                                            & " where gpno='" & Replace(gplst, "'", "''") & "' and minentno='" & Replace(minentno.ToString, "'", "''") & "' and itemno='" & Replace(itmlst.ToString, "'", "''") & "'"
                                        commexe(qry, "")

                                        ' After the last row of this item the counter returns to
                                        ' 0, so the next repeated item starts again at its first
                                        ' row.
                                        If RecCount = RetVal Then
                                            RetVal = 0
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

                ' The report is read from the adjusted tempdb table, not from the original query.
                Call ds5_reset(qtty)
                qry = "select * from tempdb.dbo." & qtty & ""
            ElseIf RbGatePassNonRetRpt.Checked = True Then
                ' Non-returnable (GPTyp 'N') gate-pass lines, using the same shared filters and
                ' sort as the other reports.
                qry = "SELECT TrnGPR.Series + '-' + LTRIM(STR(TrnGPR.GPNo)) AS GPNo, TrnGPR.GPDt, MstLedger.LedNmE," _
                            & " MstItm.ItemNo, MstItm.ItemNmE, MstItm.Unit, TrnGPRL.Qty AS GPQty" _
                            & " FROM TrnGPR INNER JOIN" _
                            & " TrnGPRL ON TrnGPR.EntNo = TrnGPRL.EntNo INNER JOIN" _
                            & " MstItm ON TrnGPRL.CdItem = MstItm.CdItem INNER JOIN" _
                            & " MstLedger ON TrnGPR.CdPartyNm = MstLedger.CdLed" _
                            & " " & hfqry & " AND (TrnGPR.IsEditDel = 'C') AND (TrnGPR.GPTyp = 'N')" _
                            & " AND (TrnGPRL.Qty > 0) ORDER BY TrnGPR.GPDt, CAST(TrnGPR.GPNo AS float), MstItm.ItemNmE"
            Else
            End If

        End If
        ' The chosen query is run on cn1. An empty result shows a message and stops before any
        ' layout rows are touched.
        rs.Open(qry, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            If RbGatePassRpt.Checked = True Then
                ' Layout rows for this report name are deleted through cn1, then read through cn.
                ' When nothing comes back, one Inst_RSet1 call per output column inserts the
                ' layout again.
                cn1.Execute("Delete From R_Set1 where ReportName='GTPSRpt'")

                sql = "select * from R_Set1 where ReportName='GTPSRpt'"
                cn.Close()

                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then

                Else
                    Inst_RSet1("GPNo", "GP NO.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRpt", "Y", "GPNO")
                    Inst_RSet1("GPDt", "GP DATE", 8, 1, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GTPSRpt", "Y", "GPNO")
                    Inst_RSet1("LedNmE", "PARTY NAME", 45, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRpt", "Y", "GPNO")
                    Inst_RSet1("ItemNo", "ITEM NO.", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRpt", "N", "")
                    Inst_RSet1("ItemNmE", "ITEM NAME", 45, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRpt", "N", "")
                    Inst_RSet1("Unit", "UNIT", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRpt", "N", "")
                    Inst_RSet1("GPQty", "GP QTY", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSRpt", "N", "")
                    ' The RATE column is added only for the issue-only query, which is the only
                    ' query that returns RATE.
                    If ChkDirect.Checked = False And ChkIssue.Checked = True And ChkInspctinon.Checked = False Then
                        Inst_RSet1("RATE", "Rate", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSRpt", "N", "")
                    End If
                End If

                sql = "select * from R_Set1 where ReportName='GTPSRpt' order By AutoNo"
                t5 = "Gate Pass Report"

            ElseIf RbGatePassRetRpt.Checked = True Then
                cn1.Execute("Delete From R_Set1 where ReportName='GTPSRRpt'")
                sql = "select * from R_Set1 where ReportName='GTPSRRpt'"
                cn.Close()

                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then

                Else
                    Inst_RSet1("GPNo", "GP NO.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRpt", "Y", "GPNO")
                    Inst_RSet1("GPDt", "GP DATE", 8, 1, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GTPSRRpt", "Y", "GPNO")
                    Inst_RSet1("LedNmE", "PARTY NAME", 45, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRpt", "Y", "GPNO")
                    Inst_RSet1("ItemNo", "ITEM NO.", 8, 2, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRpt", "N", "")
                    Inst_RSet1("ItemNmE", "ITEM NAME", 45, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRpt", "N", "")
                    Inst_RSet1("Unit", "UNIT", 10, 4, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRpt", "N", "")
                    Inst_RSet1("GPQty", "GP QTY", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSRRpt", "N", "")
                    ' Return and pending quantity columns are left out when only cleared lines are
                    ' shown.
                    If RbClearance.Checked = False Then
                        Inst_RSet1("RtnQty", "RETURN QTY", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSRRpt", "N", "")
                    End If
                    If RbClearance.Checked = False Then
                        Inst_RSet1("PndQty", "PENDING QTY", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSRRpt", "N", "")
                    End If
                    Inst_RSet1("PndStus", "PENDING STATUS", 3, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRpt", "N", "")
                End If

                sql = "select * from R_Set1 where ReportName='GTPSRRpt' order By AutoNo"
                t5 = "Gate Pass Returnable Report"
            ElseIf rbtReturnWithReceive.Checked = True Then
                cn1.Execute("Delete From R_Set1 where ReportName='GTPSRRRpt'")
                sql = "select * from R_Set1 where ReportName='GTPSRRRpt'"
                cn.Close()
                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then

                Else
                    ' The layout lists MINNo, MINDt, RecdQty and Balance, the receipt columns
                    ' produced by the tempdb query.
                    Inst_RSet1("GPNo", "GP NO.", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRRpt", "Y", "GPNO")
                    Inst_RSet1("GPDt", "GP DATE", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GTPSRRRpt", "Y", "GPNO")
                    Inst_RSet1("LedNmE", "PARTY NAME", 45, 4, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRRpt", "Y", "GPNO")
                    Inst_RSet1("ItemNo", "ITEM NO.", 8, 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRRpt", "N", "")
                    Inst_RSet1("ItemNmE", "ITEM NAME", 45, 6, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRRpt", "N", "")
                    Inst_RSet1("Unit", "UNIT", 10, 7, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRRpt", "N", "")
                    Inst_RSet1("MINNo", "MIN NO.", 10, 9, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSRRRpt", "", "")
                    Inst_RSet1("MINDt", "MIN DATE", 8, 10, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GTPSRRRpt", "", "")
                    Inst_RSet1("GPQty", "GP QTY", 10, 8, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSRRRpt", "N", "")
                    Inst_RSet1("RecdQty", "REC QTY", 10, 11, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSRRRpt", "N", "")
                    Inst_RSet1("Balance", "BALANCE", 10, 12, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSRRRpt", "N", "")
                End If

                sql = "select * from R_Set1 where ReportName='GTPSRRRpt' order By AutoNo"
                t5 = "Gate Pass Returnable Report "
            ElseIf RbGatePassNonRetRpt.Checked = True Then
                cn1.Execute("Delete From R_Set1 where ReportName='GTPSNRpt'")
                sql = "select * from R_Set1 where ReportName='GTPSNRpt'"

                cn.Close()

                cn.Open()
                cmd = New SqlClient.SqlCommand(sql, cn)
                dr = cmd.ExecuteReader
                If dr.Read Then

                Else
                    Inst_RSet1("GPNo", "GP NO)", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSNRpt", "Y", "GPNO")
                    Inst_RSet1("GPDt", "GP DATE", 8, 1, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "GTPSNRpt", "Y", "GPNO")
                    Inst_RSet1("LedNmE", "PARTY NAME", 45, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSNRpt", "Y", "GPNO")
                    Inst_RSet1("ItemNo", "ITEM NO", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSNRpt", "N", "")
                    Inst_RSet1("ItemNmE", "ITEM NAME", 45, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSNRpt", "N", "")
                    Inst_RSet1("Unit", "UNIT", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "GTPSNRpt", "N", "")
                    Inst_RSet1("GPQty", "GP QTY", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "GTPSNRpt", "N", "")
                End If

                sql = "select * from R_Set1 where ReportName='GTPSNRpt' order By AutoNo"
                t5 = "Gate Pass NON Returnable Report"


            End If
            ' The SqlClient reader and connection are closed before the layout is read back
            ' through the ADO connection cn1.
            If dr IsNot Nothing Then dr.Close()
            cn.Close()
           
            ' Layout rows ordered by AutoNo. If none exist, both recordsets are closed and no
            ' output is produced.
            rs1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            If rs1.EOF Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs1.Close()
                rs.Close()
                Exit Sub
            Else

                ' The column layout is applied before any export, so all three output formats use
                ' the same columns.
                ks002Lib.Set_Repot_Format(rs1)

                iERepoFileName = "C:\temp1\2.html"

                ' Refreshes ServerDateTime so the print-out stamp in t3 shows the time of
                ' printing.
                Call ServerDate()

                ' WIN writes an HTML file and opens it in the browser form with "L" passed to
                ' both. DOS writes a text file and passes it to an external program. EXCEL exports
                ' directly. Any other text produces no output, and the recordsets are still
                ' closed.
                If ComboBox1.Text = "WIN" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", , , , 8, "L")
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                ElseIf ComboBox1.Text = "DOS" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
                rs.Close()
                rs1.Close()
            End If
        End If
    End Sub
    
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the output format whenever the combo text changes, including the change made during
    ''' Load. An empty text is saved as WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "GATEPASS_RPT_Type", "GATEPASS RPT Type", "WIN")

        Else
            INIWrite(sPath, "GATEPASS_RPT_Type", "GATEPASS RPT Type", ComboBox1.Text)

        End If
    End Sub

    ''' <summary>
    ''' Restyles the form and each panel on every repaint.
    ''' </summary>
    Private Sub Frm_GatePassReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    ''' <summary>
    ''' Panel2 holds the pending/clearance options, which are read only for the returnable report.
    ''' They are unchecked when another report is chosen, so returning to this report starts without
    ''' a status filter.
    ''' </summary>
    Private Sub RbGatePassRetRpt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbGatePassRetRpt.CheckedChanged
        If RbGatePassRetRpt.Checked = True Then
            Panel2.Visible = True
        Else
            Panel2.Visible = False
            RbPending.Checked = False
            RbClearance.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Enter on any report or filter option moves focus to the from-date picker.
    ''' </summary>
    Private Sub RbGatePassRpt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RbGatePassRpt.KeyPress, RbGatePassRetRpt.KeyPress, RbGatePassNonRetRpt.KeyPress, ChkDirect.KeyPress, ChkInspctinon.KeyPress, ChkIssue.KeyPress, RbPending.KeyPress, RbClearance.KeyPress
        If Asc(e.KeyChar) = 13 Then
            dtpickerfrom.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter acts as Tab, moving on to the next control in tab order.
    ''' </summary>
    Private Sub dtpickerfrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerfrom.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub dtpickerto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpickerto.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Panel3 holds the pending/cleared options for the receipt-matching report. They are cleared
    ''' when that report is deselected, in the same way as Panel2.
    ''' </summary>
    Private Sub rbtReturnWithReceive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtReturnWithReceive.CheckedChanged
        If rbtReturnWithReceive.Checked = True Then
            Panel3.Visible = True
        Else
            Panel3.Visible = False
            rbtPending.Checked = False
            rbtClear.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Enter in the party lookup moves focus to the print button, where the click handler checks
    ''' the printing right again.
    ''' </summary>
    Private Sub GridtxtItmName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtPartyName.KeyPress
        If Asc(e.KeyChar) = 13 Then
            btnprint1.Focus()
        End If
    End Sub
End Class
End Namespace
