' Prints Material Inward Note reports. It checks the printing right and reads the company name,
' then builds an SQL query from the filter controls of the selected tab. It rewrites that report's
' column layout rows in R_Set1 through Inst_RSet1 and passes the data and layout recordsets to
' ks002Lib for HTML, text or Excel output. The filtered report builds its WHERE clause in the form
' field hfqry and chooses a detail or summary query, while the register prints one of four line
' listings. State is shared through form fields such as hfqry, t1 to t5, sql11, cmd and dr, and
' through the connections cn1 (ADODB) and cn (SqlClient).
Imports ADODB
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_MINReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A missing right, an empty company table, an empty date range, an empty result or an empty
    ''' layout each ends the method before any report file is written. Only the zero-right case ends
    ''' silently; every other one shows a message box first. On every path that reaches an export,
    ''' the layout rows are deleted, inserted and loaded with Set_Repot_Format before the export
    ''' reads the data recordset.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' stQuery is reused for the company lookup, the report data and the layout read in turn.
        ' Each rs.Open or rsRep.Open therefore runs whatever text was assigned to stQuery most
        ' recently.
        Dim stQuery As String
        Dim fdat, tdat As String
        Dim i, j, k As Integer
        ' ro receives the records-affected count from each cn1.Execute call. Nothing in this
        ' method reads it afterwards.
        Dim ro As Object
        ' strpl collects the group filter for the filtered report, from its where or and prefix
        ' through the comma-separated list of quoted group names.
        Dim strpl As String

        ' The button's enabled state follows the user's printing right. A right of zero disables
        ' it and stops here, and it remains disabled afterwards.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then Exit Sub
        ' rs first holds the company row and is then reopened for the report data. rsRep holds the
        ' layout rows that are read back from R_Set1 after they have been rewritten.
        Dim rs As New ADODB.Recordset
        Dim rsRep As New ADODB.Recordset

        ' Both dates are embedded as text in the BETWEEN clauses and in the header t2. The month
        ' is written as a name rather than a number.
        tdat = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        fdat = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        ' The first company row supplies the report title t1. The cursor is keyset with lock type
        ' 1 (read-only).
        stQuery = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(stQuery, cn1, CursorTypeEnum.adOpenKeyset, 1)

        ' t2 is assigned before the company check, so it holds the new range even when the print
        ' stops there. It puts the from-date first and the to-date second, both in the dd/mmm/yyyy
        ' text made above.
        t2 = "DATE : " & fdat & " TO " & tdat & ""
        ' An empty company table stops every report type before any query is built.
        If rs.EOF = True Then
            ' The same message and early exit are used for an empty company table, an empty data
            ' result and an empty layout, so the message alone does not show which step found
            ' nothing.
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            ' Only CmpNme from the first row is read. The address, phone and contact columns the
            ' query selects are not used here.
            t1 = rs.Fields("CmpNme").Value
            rs.Close()

            ' Tab 1 is the filtered MIN report, tab 0 the register, and tab 2 reuses the output
            ' step.
            If TabControl1.SelectedIndex = 1 Then
                ' t5 is the fifth heading string passed to whichever export call this tab reaches.
                t5 = "Material Inward Note Report"
                ' hfqry is rebuilt from scratch on every print. Each filter below either starts
                ' the clause with " where" or appends " and", so the order of these blocks decides
                ' the clause order.
                hfqry = ""
                ' A ticked supplier box with an empty name adds no supplier condition. Quotes in
                ' the name are doubled so they stay inside the SQL literal.
                If chksuppliernm.Checked = True Then
                    If gridtxtpartynm.TextBox1.Text <> "" Then
                        ' The tablename condition restricts the name match to MstLedger rows
                        ' marked 'Ledger', so a matching name stored under another tablename does
                        ' not select receipts.
                        hfqry = " where MstLedger.LedNme ='" & Replace(gridtxtpartynm.TextBox1.Text, "'", "''") & "' AND MstLedger.tablename = 'Ledger'"

                    Else
                        ' Clearing hfqry here leaves the next active filter responsible for
                        ' opening the WHERE clause with " where".
                        hfqry = ""
                    End If
                End If
                If chkitemnm.Checked = True Then
                    If gridtxtitemnm.TextBox1.Text <> "" Then
                        If hfqry = "" Then
                            hfqry = " where ItemNme='" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "'"

                        Else
                            hfqry = hfqry & " and ItemNme='" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "'"
                        End If
                    End If
                End If
                ' Only Purchase Order ('P') and Direct ('D') add a condition. GatePass Return, or
                ' any other text in cmbtype, leaves receipts of every type in the report.
                If chktype.Checked = True Then
                    ' The match is on the exact combo text, so an entry spelled or cased
                    ' differently adds no type condition.
                    If cmbtype.Text = "Purchase Order" Then
                        If hfqry = "" Then
                            hfqry = " where TrnMIN.MINType='P'"
                        Else
                            hfqry = hfqry + " And TrnMIN.MINType='P'"
                        End If
                    ElseIf cmbtype.Text = "GatePass Return" Then
                    ElseIf cmbtype.Text = "Direct" Then
                        If hfqry = "" Then
                            hfqry = " where TrnMIN.MINType='D'"
                        Else
                            hfqry = hfqry + " And TrnMIN.MINType='D'"
                        End If
                    End If


                End If
                ' Blank pickers simply omit the date condition on this tab. Tabs 0 and 2 instead
                ' refuse to print without both dates.
                If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                    ' BETWEEN includes both ends, so receipts dated on either picker date are
                    ' reported. When both pickers hold text, hfqry is non-empty after this block,
                    ' so every later filter joins with and.
                    If hfqry = "" Then
                        hfqry = " where MINDt between '" & fdat & "' and '" & tdat & "'"

                    Else
                        hfqry = hfqry + " and MINDt between '" & fdat & "' and '" & tdat & "'"
                    End If
                End If
                ' j takes the item count (the ToString result is converted back to Integer). The
                ' loop runs 0 To j, and the i < j guard skips the final pass, so only indexes 0 to
                ' count-1 are read.
                i = Clb.Items.Count
                j = i.ToString
                k = 0
                ' Both branches build the same text. The prefix depends only on whether an earlier
                ' filter has already started the WHERE clause.
                If chksummary.Checked = True Then
                    If hfqry = "" Then
                        strpl = " where MstGen.Name in("
                    Else
                        strpl = " and MstGen.Name in("
                    End If
                Else
                    If hfqry = "" Then
                        strpl = " where MstGen.Name in("
                    Else
                        strpl = " and MstGen.Name in("
                    End If
                End If
                For i = 0 To j

                    If (i < j) Then
                        ' Only checked entries add to the list. genname is a form field, so after
                        ' the loop it still holds the last checked name.
                        If Clb.GetItemChecked(i) Then
                            genname = Clb.Items(i).ToString
                            If hfqry = "" Then
                                ' Each checked name is trimmed and its single quotes doubled
                                ' before it is wrapped in quotes and followed by a comma. For
                                ' example, a group named A'B adds 'A''B', to strpl.
                                strpl = strpl + "'" + Replace(Trim(genname), "'", "''") + "',"
                            Else
                                strpl = strpl + "'" + Replace(Trim(genname), "'", "''") + "',"
                            End If
                        End If
                    End If
                Next
                ' The trailing comma is cut and the list closed only when at least one group is
                ' checked. For example, groups A and B give " and MstGen.Name in('A','B' )". With
                ' none checked, no group condition is added.
                If Clb.CheckedItems.Count > 0 Then
                    strpl = Strings.Left(strpl, Len(strpl) - 1)
                    strpl = strpl & " )"
                    ' strpl is appended to hfqry only here. When no group is checked, its prefix
                    ' text is simply dropped.
                    hfqry = hfqry & strpl
                End If
                ' Drops lines where nothing was received. It is appended after the group list, so
                ' it lands inside the same WHERE clause.
                If chk0RecdQtyRemove.Checked = True Then
                    If hfqry = "" Then
                        hfqry = " Where dbo.TrnMINL.RecdQty<>0"
                    Else
                        ' Because this block follows the group list, the zero-quantity condition
                        ' comes last in hfqry, just before the fixed conditions the chosen query
                        ' adds.
                        hfqry = hfqry & " And dbo.TrnMINL.RecdQty<>0"
                    End If
                End If


                If chksummary.Checked = False Then
                    ' The fixed conditions after hfqry begin with AND, so hfqry must already hold
                    ' a WHERE clause. The date range at 77 supplies one whenever both pickers have
                    ' text. The LEFT JOIN keeps lines with no purchase order, leaving PONO and
                    ' PODate null for them.
                    stQuery = "SELECT MstLedger.CdLed, MstLedger.LedNmE AS SupplierName, TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt, TrnMIN.BillNo, TrnMIN.BillDt, TrnMIN.ChlnNo, TrnMIN.ChlnDt, TrnMIN.GetEntNo, TrnMIN.GetEntDt, TrnMINL.CdItem, MstItm.ItemNmE AS ItemName,MstItm.Unit, TrnMINL.EntNo, TrnMIN.EntNo AS MINCode, TrnMINL.RecdQty AS 'RecdQty',TrnMINL.ApprovedQty AS 'AppQty', TrnMINL.Rate, TrnMINL.NewRate, TrnMIN.Remks AS Remarks, TrnMIN.UserDt As Minudt, TrnMINL.Amount AS Amount, TrnMIN.Ta1, TrnMIN.Ta2, TrnMIN.Ta3, TrnMIN.Ta4, TrnMIN.Ta5, TrnMIN.Ta6, TrnMIN.Ta7, TrnMIN.Ta8, TrnMIN.Ta9, TrnMIN.Ta10, TrnMIN.Ta11, TrnMIN.Ta12, TrnMIN.Ta13, TrnMIN.Ta14, MstEmp.empnm As ReceivedBy, TrnMINL.Cdpono as PONO, TrnPurchaseOrder.PODate as PODate, CONVERT(varchar(20), TrnPurchaseOrder.UserDt, 0)as UserDate " & _
                            "  FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN MstEmp ON TrnMIN.CdReceivedBy = MstEmp.empid left JOIN TrnPurchaseOrder ON TrnMINL.POEntNo = TrnPurchaseOrder.EntNo" & hfqry & "AND TrnMIN.IsEditDel = 'C' And TrnMIN.BranchNo='" & branchno.ToString & "'"
                Else

                    ' Summary modes group by supplier, by date, or by month and year. Quantities
                    ' are summed over every joined line; each receipt's amount and taxes count once.
                    If rdbtnsupplier.Checked = True Then
                        ' For example, suppose one supplier has receipt 1 with lines of 5 and 3
                        ' and header Amt 800, and receipt 2 with one line of 2 and Amt 200. The
                        ' inner query gives per-receipt rows (8, 800) and (2, 200). The outer
                        ' query then reports RecdQty 10 and Amount 1000 for that supplier.
                        stQuery = "SELECT SupplierName, SUM(RecdQty) AS 'RecdQty', SUM(AppQty) AS 'AppQty', SUM(Amount) AS Amount, SUM(Ta1) AS Ta1, SUM(Ta2) AS Ta2, SUM(Ta3) AS Ta3, SUM(Ta4) AS Ta4, SUM(Ta5) AS Ta5, SUM(Ta6) AS Ta6, SUM(Ta7) AS Ta7, SUM(Ta8) AS Ta8, SUM(Ta9) AS Ta9, SUM(Ta10) AS Ta10, SUM(Ta11) AS Ta11, SUM(Ta12) AS Ta12, SUM(Ta13) AS Ta13, SUM(Ta14) AS Ta14 FROM (SELECT MstLedger.LedNmE AS SupplierName, SUM(TrnMINL.Recdqty) AS RecdQty,sum(TrnMINL.ApprovedQty) AS AppQty, MAX(TrnMIN.Amt) AS Amount, MAX(TrnMIN.Ta1) AS Ta1, MAX(TrnMIN.Ta2) AS Ta2, MAX(TrnMIN.Ta3) AS Ta3, MAX(TrnMIN.Ta4) AS Ta4, MAX(TrnMIN.Ta5) AS Ta5, MAX(TrnMIN.Ta6) AS Ta6, MAX(TrnMIN.Ta7) AS Ta7, MAX(TrnMIN.Ta8) AS Ta8, MAX(TrnMIN.Ta9) AS Ta9, MAX(TrnMIN.Ta10) AS Ta10, MAX(TrnMIN.Ta11) AS Ta11, MAX(TrnMIN.Ta12) AS Ta12, MAX(TrnMIN.Ta13) AS Ta13, MAX(TrnMIN.Ta14) AS Ta14 " & _
                    "FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo" & hfqry & " AND TrnMIN.IsEditDel = 'C' And TrnMIN.BranchNo='" & branchno.ToString & "' GROUP BY MstLedger.LedNmE, TrnMIN.EntNo) AS MINSum GROUP BY SupplierName"
                    ElseIf rdbtndtwise.Checked = True Then
                        ' The outer GROUP BY drops EntNo, so every receipt sharing a MINDt value
                        ' merges into one date row, with quantities summed over lines and amounts
                        ' and taxes summed once per receipt.
                        stQuery = "SELECT MINDt, SUM(RecdQty) AS 'recdQty', SUM(AppQty) AS 'AppQty', SUM(Amount) AS Amount, SUM(Ta1) AS Ta1, SUM(Ta2) AS Ta2, SUM(Ta3) AS Ta3, SUM(Ta4) AS Ta4, SUM(Ta5) AS Ta5, SUM(Ta6) AS Ta6, SUM(Ta7) AS Ta7, SUM(Ta8) AS Ta8, SUM(Ta9) AS Ta9, SUM(Ta10) AS Ta10, SUM(Ta11) AS Ta11, SUM(Ta12) AS Ta12, SUM(Ta13) AS Ta13, SUM(Ta14) AS Ta14 FROM (SELECT TrnMIN.MINDt, SUM(TrnMINL.Recdqty) AS RecdQty,sum(TrnMINL.ApprovedQty) AS AppQty, MAX(TrnMIN.Amt) AS Amount, MAX(TrnMIN.Ta1) AS Ta1, MAX(TrnMIN.Ta2) AS Ta2, MAX(TrnMIN.Ta3) AS Ta3, MAX(TrnMIN.Ta4) AS Ta4, MAX(TrnMIN.Ta5) AS Ta5, MAX(TrnMIN.Ta6) AS Ta6, MAX(TrnMIN.Ta7) AS Ta7, MAX(TrnMIN.Ta8) AS Ta8, MAX(TrnMIN.Ta9) AS Ta9, MAX(TrnMIN.Ta10) AS Ta10, MAX(TrnMIN.Ta11) AS Ta11, MAX(TrnMIN.Ta12) AS Ta12, MAX(TrnMIN.Ta13) AS Ta13, MAX(TrnMIN.Ta14) AS Ta14 " & _
                   "FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo" & hfqry & " AND TrnMIN.IsEditDel = 'C' And TrnMIN.BranchNo='" & branchno.ToString & "' GROUP BY TrnMIN.MINDt, TrnMIN.EntNo) AS MINSum GROUP BY MINDt"
                    ElseIf rdbtnmonthsumm.Checked = True Then
                        ' SYear is part of the outer key, so the same month in two different years
                        ' gives two separate rows. This query has no ORDER BY, so the server
                        ' decides the row order.
                        stQuery = "SELECT SMonth, SYear, SUM(RecdQty) AS 'RecdQty', SUM(AppQty) AS 'AppQty', SUM(Amount) AS Amount, SUM(Ta1) AS Ta1, SUM(Ta2) AS Ta2, SUM(Ta3) AS Ta3, SUM(Ta4) AS Ta4, SUM(Ta5) AS Ta5, SUM(Ta6) AS Ta6, SUM(Ta7) AS Ta7, SUM(Ta8) AS Ta8, SUM(Ta9) AS Ta9, SUM(Ta10) AS Ta10, SUM(Ta11) AS Ta11, SUM(Ta12) AS Ta12, SUM(Ta13) AS Ta13, SUM(Ta14) AS Ta14 FROM (SELECT MONTH(TrnMIN.MINDt) AS SMonth, YEAR(TrnMIN.MINDt) AS SYear, SUM(TrnMINL.Recdqty) AS RecdQty,sum(TrnMINL.ApprovedQty) AS AppQty, MAX(TrnMIN.Amt) AS Amount, MAX(TrnMIN.Ta1) AS Ta1, MAX(TrnMIN.Ta2) AS Ta2, MAX(TrnMIN.Ta3) AS Ta3, MAX(TrnMIN.Ta4) AS Ta4, MAX(TrnMIN.Ta5) AS Ta5, MAX(TrnMIN.Ta6) AS Ta6, MAX(TrnMIN.Ta7) AS Ta7, MAX(TrnMIN.Ta8) AS Ta8, MAX(TrnMIN.Ta9) AS Ta9, MAX(TrnMIN.Ta10) AS Ta10, MAX(TrnMIN.Ta11) AS Ta11, MAX(TrnMIN.Ta12) AS Ta12, MAX(TrnMIN.Ta13) AS Ta13, MAX(TrnMIN.Ta14) AS Ta14 " & _
                    "FROM TrnMIN INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo" & hfqry & " AND TrnMIN.IsEditDel = 'C' And TrnMIN.BranchNo='" & branchno.ToString & "' GROUP BY MONTH(TrnMIN.MINDt), YEAR(TrnMIN.MINDt), TrnMIN.EntNo) AS MINSum GROUP BY SMonth, SYear"
                    ElseIf rdbtnmonthdetail.Checked = True Then
                        ' Month detail groups by every selected column, so each row stays one
                        ' line. Rows are ordered by month number and then by MIN number.
                        stQuery = "SELECT TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt,MONTH(TrnMIN.MINDt) AS SMonth, YEAR(TrnMIN.MINDt) AS SYear, TrnMIN.BillNo, TrnMIN.BillDt, TrnMIN.ChlnNo, TrnMIN.ChlnDt, TrnMIN.GetEntNo, TrnMIN.GetEntDt, MstLedger.LedNmE AS SupplierName, MstItm.ItemNmE AS ItemName,MstItm.Unit, TrnMIN.Remks AS Remarks, TrnMINL.Recdqty AS 'RecdQty',TrnMINL.ApprovedQty AS 'AppQty', TrnMINL.Rate, TrnMINL.NewRate, TrnMIN.Amt AS Amount, TrnMIN.Ta1, TrnMIN.Ta2, TrnMIN.Ta3, TrnMIN.Ta4, TrnMIN.Ta5, TrnMIN.Ta6, TrnMIN.Ta7, TrnMIN.Ta8, TrnMIN.Ta9, TrnMIN.Ta10, TrnMIN.Ta11, TrnMIN.Ta12, TrnMIN.Ta13, TrnMIN.Ta14, MstEmp.empnm As ReceivedBy " & _
                     "FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN MstEmp ON TrnMIN.CdReceivedBy = MstEmp.empid " & hfqry & " AND TrnMIN.IsEditDel = 'C' And TrnMIN.BranchNo='" & branchno.ToString & "' GROUP BY MONTH(TrnMIN.MINDt), TrnMINL.RecdQty, MstLedger.LedNmE, TrnMIN.MINDt, TrnMIN.Series, TrnMIN.CdMINNo, MstItm.ItemNmE, TrnMINL.Rate, TrnMINL.NewRate, TrnMIN.Amt, TrnMIN.Remks, TrnMIN.Ta1, TrnMIN.Ta2, TrnMIN.Ta3, TrnMIN.Ta4, TrnMIN.Ta5, TrnMIN.Ta6, TrnMIN.Ta7, TrnMIN.Ta8, TrnMIN.Ta9, TrnMIN.Ta10, TrnMIN.Ta11, TrnMIN.Ta12, TrnMIN.Ta13, TrnMIN.Ta14, MstEmp.empnm, TrnMIN.BillNo, TrnMIN.BillDt, TrnMIN.ChlnNo, TrnMIN.ChlnDt, TrnMIN.GetEntNo, TrnMIN.GetEntDt ,MONTH(TrnMIN.MINDt), YEAR(TrnMIN.MINDt), MstItm.Unit, TrnMINL.ApprovedQty ORDER BY MONTH(TrnMIN.MINDt), TrnMIN.CdMINNo"
                    ElseIf (rdbtnsupplier.Checked = False) And (rdbtndtwise.Checked = False) And (rdbtnmonthsumm.Checked = False) And (rdbtnmonthdetail.Checked = False) And (rdbtnitemwise.Checked = False) Then
                        ' Reached when the summary box is ticked but no summary radio is checked.
                        ' Unlike 129, this joins TrnPurchaseOrder with INNER JOIN, so only lines
                        ' linked to a purchase order appear.
                        stQuery = "SELECT MstLedger.CdLed, MstLedger.LedNmE AS SupplierName, TrnMIN.Series+ '-' + LTRIM(STR(TrnMIN.CdMINNo)) AS CdMINNo, TrnMIN.MINDt, TrnMIN.BillNo, TrnMIN.BillDt, TrnMIN.ChlnNo, TrnMIN.ChlnDt, TrnMIN.GetEntNo, TrnMIN.GetEntDt, TrnMINL.CdItem, MstItm.ItemNmE AS ItemName,MstItm.Unit, TrnMINL.EntNo, TrnMIN.EntNo AS MINCode, TrnMINL.Recdqty AS 'RecdQty',TrnMINL.ApprovedQty AS 'AppQty', TrnMINL.Rate, TrnMINL.NewRate, TrnMIN.Remks AS Remarks, TrnMIN.UserDt, TrnMINL.Amount AS Amount, TrnMIN.Ta1, TrnMIN.Ta2, TrnMIN.Ta3, TrnMIN.Ta4, TrnMIN.Ta5, TrnMIN.Ta6, TrnMIN.Ta7, TrnMIN.Ta8, TrnMIN.Ta9, TrnMIN.Ta10, TrnMIN.Ta11, TrnMIN.Ta12, TrnMIN.Ta13, TrnMIN.Ta14, MstEmp.empnm As ReceivedBy, TrnMINL.Cdpono as PONO, TrnPurchaseOrder.PODate as PODate " & _
                            "FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed INNER JOIN MstEmp ON TrnMIN.CdReceivedBy = MstEmp.empid INNER JOIN " & _
                            "TrnPurchaseOrder ON TrnMINL.POEntNo = TrnPurchaseOrder.EntNo" & hfqry & "AND TrnMIN.IsEditDel = 'C' And TrnMIN.BranchNo='" & branchno.ToString & "'"
                    Else
                        ' The inner grouping is by item, unit and receipt, and the outer query
                        ' then sums per item and unit. Because the inner MAX reads the receipt
                        ' header, a receipt holding two different items adds its full Amt and
                        ' taxes to each of those items' rows.
                        stQuery = "SELECT ItemName, Unit, SUM(RecdQty) AS 'RecdQty', SUM(AppQty) AS 'AppQty', SUM(Amount) AS Amount, SUM(Ta1) AS Ta1, SUM(Ta2) AS Ta2, SUM(Ta3) AS Ta3, SUM(Ta4) AS Ta4, SUM(Ta5) AS Ta5, SUM(Ta6) AS Ta6, SUM(Ta7) AS Ta7, SUM(Ta8) AS Ta8, SUM(Ta9) AS Ta9, SUM(Ta10) AS Ta10, SUM(Ta11) AS Ta11, SUM(Ta12) AS Ta12, SUM(Ta13) AS Ta13, SUM(Ta14) AS Ta14 FROM (SELECT MstItm.ItemNmE AS ItemName,MstItm.Unit, SUM(TrnMINL.Recdqty) AS RecdQty,sum(TrnMINL.ApprovedQty) AS AppQty, MAX(TrnMIN.Amt) AS Amount, MAX(TrnMIN.Ta1) AS Ta1, "
                        stQuery = stQuery + "MAX(TrnMIN.Ta2) AS Ta2, MAX(TrnMIN.Ta3) AS Ta3, MAX(TrnMIN.Ta4) AS Ta4, MAX(TrnMIN.Ta5) AS Ta5, MAX(TrnMIN.Ta6) AS Ta6, MAX(TrnMIN.Ta7) AS Ta7, MAX(TrnMIN.Ta8) AS Ta8, MAX(TrnMIN.Ta9) AS Ta9, MAX(TrnMIN.Ta10) AS Ta10, MAX(TrnMIN.Ta11) AS Ta11, MAX(TrnMIN.Ta12) AS Ta12, MAX(TrnMIN.Ta13) AS Ta13, MAX(TrnMIN.Ta14) AS Ta14 "
                        ' The fixed conditions after hfqry restrict rows to IsEditDel 'C' and the
                        ' current branchno, the same as every other query on this tab.
                        stQuery = stQuery + "FROM TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN MstLedger ON TrnMIN.CdSupplier = MstLedger.CdLed" & hfqry & " AND TrnMIN.IsEditDel = 'C' And TrnMIN.BranchNo='" & branchno.ToString & "' GROUP BY MstItm.ItemNmE, MstItm.Unit, TrnMIN.EntNo) AS MINSum GROUP BY ItemName, Unit"
                    End If
                End If


                ' The ORDER BY is added only for the detail query, because the summary queries end
                ' in their own GROUP BY or ORDER BY. The grouping field comes first so that rows
                ' sharing a supplier or item are consecutive for the group totals set at 436.
                If chksummary.Checked = False Then
                    If chksuppliernm.Checked = True And chkitemnm.Checked = True Then
                        ' Each ORDER BY is appended straight after the closing quote of the
                        ' branchno condition. MstItm.AutoNo is the last key, ordering lines that
                        ' share a date and MIN number.
                        stQuery = stQuery + "order by MstLedger.LedNmE,MstItm.ItemNmE,MINDT,CdMINNo,MstItm.AutoNo"
                    ElseIf chksuppliernm.Checked = True And chkitemnm.Checked = False Then
                        stQuery = stQuery + "order by MstLedger.LedNmE,MINDT,CdMINNo,MstItm.AutoNo"
                    ElseIf chkitemnm.Checked = True And chksuppliernm.Checked = False Then
                        stQuery = stQuery + "order by MstItm.ItemNmE,MINDT,CdMINNo,MstItm.AutoNo"
                    ElseIf chkitemnm.Checked = False And chksuppliernm.Checked = False Then
                        stQuery = stQuery + "order by  MINDT,CdMINNo,MstItm.AutoNo"
                    ElseIf chksuppliernm.Checked = True Or chkitemnm.Checked = True Then

                        If chksuppliernm.Checked = True And chkitemnm.Checked = False Then
                            stQuery = stQuery + "order by MstLedger.LedNmE,MINDT,CdMINNo,MstItm.AutoNo"
                        ElseIf chkitemnm.Checked = True And chksuppliernm.Checked = False Then
                            stQuery = stQuery + "order by MstItm.ItemNmE,MINDT,CdMINNo,MstItm.AutoNo"
                        End If
                    End If
                End If
                ' rs stays open until the export has read it and is closed at 487.
                rs.Open(stQuery, cn1, CursorTypeEnum.adOpenKeyset, 1)
                ' An empty result stops the method before the MINRPT delete, so the layout rows
                ' from the previous print remain in R_Set1.
                If rs.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs.Close()
                    Exit Sub
                Else
                    ' Clearing the MINRPT rows first makes the Inst_RSet1 calls below the whole
                    ' column layout for this run. The layout is read back at the end ordered by
                    ' AutoNo, and any empty layout stops the print with a message.
                    cn1.Execute("Delete From R_Set1 where reportname='MINRPT'", ro)

                    ' Most optional columns here are added only in plain detail mode (no summary
                    ' radio checked) or in month detail. The supplier, date, month and item
                    ' summary queries do not return fields such as BillNo, ChlnNo, GetEntNo or
                    ' Unit.
                    If chkminno.Checked = True Then
                        If chkminno.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            ' Plain detail and month detail are the two queries that return
                            ' CdMINNo, and both make this identical call.
                            Inst_RSet1("CdMINNo", "MINNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "Y", "CdMINNo")
                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("CdMINNo", "MINNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "Y", "CdMINNo")
                            End If
                        End If
                    End If
                    ' In date-wise mode the receipt date column is always added, whether or not
                    ' its checkbox is ticked.
                    If rdbtndtwise.Checked = True And chkqty.Checked = False Then
                        ' The chkqty=False condition keeps the report to a single date column.
                        ' When chkqty is ticked in date-wise mode, the quantity block further down
                        ' adds MINDT itself.
                        Inst_RSet1("MINDt", "MIN Dt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                    End If
                    If chkmindate.Checked = True Then
                        ' Like the MIN number, the date column is offered in plain detail and
                        ' month detail, the modes whose rows each stand for one receipt line.
                        If chkmindate.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("MINDt", "MIN Dt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")

                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("MINDt", "MIN Dt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")

                            End If
                        End If

                    End If
                    ' The PO number column is added when the summary box is clear, or when it is
                    ' ticked with no summary radio checked. Those are the two queries that select
                    ' PONO.
                    If chkpono.Checked = True And (chksummary.Checked = False Or (rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False)) Then
                        Inst_RSet1("PONO", "PONO", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                    Else
                    End If

                    ' PoDate uses the same condition as PONO, because the same two queries return
                    ' it.
                    If chkpodate.Checked = True And (chksummary.Checked = False Or (rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False)) Then
                        Inst_RSet1("PoDate", "PoDate", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                    Else

                    End If
                    ' Userdate (PO user date) is returned only by the non-summary query at 129,
                    ' and Minudt comes from the same query.
                    If chkuserDt.Checked = True And chksummary.Checked = False Then
                        ' The detail query converts the purchase order UserDt to varchar, so this
                        ' column arrives as text and is typed "T".
                        Inst_RSet1("Userdate", "PO User Date", 23, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "Y", "CdMINNo")
                    End If
                    If chkminudt.Checked = True And chksummary.Checked = False Then
                        Inst_RSet1("Minudt", "MIN User Date", 23, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "Y", "CdMINNo")
                    End If

                    If chkbillno.Checked = True Then
                        ' This test reads only the radios, not chksummary. With the summary box
                        ' clear but a radio still checked, the bill number column is not added.
                        If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("BillNo", "BillNo", 6, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("BillNo", "BillNo", 6, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                            End If
                        End If
                    End If
                    If chkbilldt.Checked = True Then

                        If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("BillDt", "Bill Dt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("BillDt", "Bill Dt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                            End If
                        End If

                    End If
                    If chkchallno.Checked = True Then

                        If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("ChlnNo", "ChlnNo", 6, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("ChlnNo", "ChlnNo", 6, 1, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                            End If
                        End If

                    End If
                    If chkchallandate.Checked = True Then

                        If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("ChlnDt", "Chln Dt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("ChlnDt", "Chln Dt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                            End If
                        End If

                    End If
                    If chkgeno.Checked = True Then

                        If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("GetEntNo", "GEntNo", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                ' In month detail, the gate-entry number column gets width 10
                                ' instead of the 15 used in plain detail.
                                Inst_RSet1("GetEntNo", "GEntNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                            End If
                        End If

                    End If

                    If chkgedate.Checked = True Then

                        If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("GetEntDt", "GEntDt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("GetEntDt", "GEntDt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                            End If
                        End If

                    End If

                    ' In supplier summary mode, the supplier filter box also controls whether the
                    ' supplier name column is shown.
                    If chksuppliernm.Checked = True Then
                        If rdbtnsupplier.Checked = True Then
                            ' The width comes from SupSZ. Convert.ToInt64 throws FormatException
                            ' on empty or non-numeric text, so the box must hold a whole number.
                            Inst_RSet1("SupplierName", "Sup. Name", Convert.ToInt64(SupSZ.Text), 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "Y", "CdMINNo")
                        End If
                    End If
                    ' chksuppliername is the column box, separate from the chksuppliernm filter
                    ' box above. Its checks exclude supplier mode, so in that mode the
                    ' SupplierName column comes only from the filter box.
                    If chksuppliername.Checked = True Then
                        If chksuppliername.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then

                            ' Both this call and the month-detail call below read SupSZ, so its
                            ' text must be a whole number whenever the column box is ticked in
                            ' either mode.
                            Inst_RSet1("SupplierName", "Sup. Name", Convert.ToInt64(SupSZ.Text), 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "Y", "CdMINNo")

                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("SupplierName", "Sup. Name", Convert.ToInt64(SupSZ.Text), 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "Y", "CdMINNo")
                            End If
                        End If
                    End If
                    ' Item-wise summary shows the item name only when the item filter is ticked.
                    ' The width comes from ItmSZ, which has the same numeric requirement as SupSZ.
                    If rdbtnitemwise.Checked = True Then
                        If chkitemnm.Checked = True Then
                            Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        End If
                    End If

                    ' chkitemname is the column box, while chkitemnm is the filter box that also
                    ' drives the item-wise column above. Both widths come from ItmSZ.
                    If chkitemname.Checked = True Then
                        If chkitemname.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")

                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 5, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                            End If
                        End If
                    End If

                    If chkUnit.Checked = True Then
                        If chkUnit.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("Unit", "Unit", 6, 11, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        Else
                            If rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("Unit", "Unit", 6, 11, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                            End If

                        End If
                    End If
                    ' Detail quantities use three decimals (0.000), while summary quantities use
                    ' two. In detail mode, the calls differ only in the thirteenth argument, which
                    ' is "Y" when neither supplier nor item filter is ticked.
                    If chkqty.Checked = True Then
                        If chkqty.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            If chksuppliernm.Checked = True Then
                                Inst_RSet1("RecdQty", "RecdQty.", 10, 7, "N", "R", 1, "0.000", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf chkitemnm.Checked = True Then
                                Inst_RSet1("RecdQty", "RecdQty.", 10, 7, "N", "R", 1, "0.000", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            Else
                                ' With neither filter ticked, the thirteenth argument is "Y". The
                                ' filtered cases leave it blank, and those are the cases that
                                ' later receive gtot grouping keys.
                                Inst_RSet1("RecdQty", "RecdQty.", 10, 7, "N", "R", 1, "0.000", "", "", "", "", "Y", "", "", "MINRPT", "N", "")
                            End If

                        Else

                            ' Summary quantities use two decimals, and the month modes caption the
                            ' column TotQty instead of RecdQty.
                            If rdbtnsupplier.Checked = True Then
                                Inst_RSet1("RecdQty", "RecdQty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf rdbtndtwise.Checked = True Then
                                ' Date-wise mode inserts the date column here, next to the
                                ' quantity. This matches the MINDt column that query groups by.
                                Inst_RSet1("MINDT", "MIN Dt", 8, 2, "D", "R", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                                Inst_RSet1("RecdQty", "RecdQty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf rdbtnmonthsumm.Checked = True Then
                                ' SMonth and SYear are the integer results of MONTH and YEAR in
                                ' the summary query, added here as text-typed columns.
                                Inst_RSet1("SMonth", "Month", 8, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                                Inst_RSet1("SYear", "Year", 8, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                                Inst_RSet1("RecdQty", "TotQty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("SMonth", "Month", 8, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                                Inst_RSet1("SYear", "Year", 8, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                                Inst_RSet1("RecdQty", "TotQty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            Else
                                Inst_RSet1("SMonth", "Month", 8, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                                Inst_RSet1("SYear", "Year", 8, 2, "T", "R", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                                Inst_RSet1("RecdQty", "RecdQty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "MINRPT", "N", "")
                            End If

                        End If
                    End If

                    If ChkAppQty.Checked = True Then
                        ' Every query on this tab selects a column named AppQty, so this column is
                        ' added without any mode condition.
                        Inst_RSet1("Appqty", "AppQty.", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "MINRPT", "N", "")
                    End If


                    If chkrate.Checked = True Then
                        ' The three detail branches make identical calls, so Rate has the same
                        ' settings whichever filter is ticked. Among the summary modes, only month
                        ' detail selects TrnMINL.Rate, and only it adds this column.
                        If chkrate.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            If chksuppliernm.Checked = True Then
                                Inst_RSet1("Rate", "Rate", 8, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf chkitemnm.Checked = True Then
                                Inst_RSet1("Rate", "Rate", 8, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            Else
                                Inst_RSet1("Rate", "Rate", 8, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            End If
                        Else
                            If rdbtnmonthdetail.Checked = True Then

                                Inst_RSet1("Rate", "Rate", 8, 5, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")


                            End If

                        End If

                    End If

                    ' Detail amounts are captioned Amount and summary amounts TotAmt. Every
                    ' summary mode adds the same column.
                    If chkamount.Checked = True Then
                        If chkamount.Checked = True And rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            If chksuppliernm.Checked = True Then
                                Inst_RSet1("Amount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf chkitemnm.Checked = True Then
                                Inst_RSet1("Amount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            Else
                                ' As with quantity, the no-filter case passes "Y" as the
                                ' thirteenth argument, and the supplier or item cases leave it
                                ' blank.
                                Inst_RSet1("Amount", "Amount", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "MINRPT", "N", "")

                            End If


                        Else

                            If rdbtnsupplier.Checked = True Then
                                Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf rdbtndtwise.Checked = True Then
                                Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf rdbtnmonthsumm.Checked = True Then
                                Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            ElseIf rdbtnmonthdetail.Checked = True Then
                                Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            Else
                                Inst_RSet1("Amount", "TotAmt", 10, 9, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRPT", "N", "")
                            End If


                        End If
                    End If
                    i = Clb1.Items.Count
                    j = i.ToString
                    k = 0


                    ' Received By is added in every mode when ticked, because both branches make
                    ' the same call.
                    If chkRecievedBy.Checked = True Then
                        If rdbtnsupplier.Checked = False And rdbtndtwise.Checked = False And rdbtnmonthsumm.Checked = False And rdbtnmonthdetail.Checked = False And rdbtnitemwise.Checked = False Then
                            Inst_RSet1("ReceivedBy", "Rece.By", 10, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        Else
                            Inst_RSet1("ReceivedBy", "Rece.By", 10, 3, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRPT", "N", "")
                        End If
                    End If


                    ' Group-total keys are set only on the numeric (dtyp='N') layout rows, and
                    ' only for the detail report. Supplier plus item uses supplier as the first
                    ' grouping and item as the second. With neither filter ticked, no gtot keys
                    ' are set.
                    If chksummary.Checked = False Then
                        If chksuppliernm.Checked = True And chkitemnm.Checked = True Then
                            sql11 = " gtot1='SupplierName',gtot2 ='ItemName'"
                            ' For supplier plus item, the statement sent is "update r_set1 set
                            ' gtot1='SupplierName',gtot2 ='ItemName' where dtyp='N'". The leading
                            ' space in sql11 separates it from set.
                            cn1.Execute("update r_set1 set" + sql11 + " where dtyp='N'", ro)
                        ElseIf chksuppliernm.Checked = True And chkitemnm.Checked = False Then
                            sql11 = " gtot1='SupplierName'"
                            cn1.Execute("update r_set1 set" + sql11 + " where dtyp='N'", ro)

                        ElseIf chkitemnm.Checked = True And chksuppliernm.Checked = False Then
                            sql11 = " gtot1='ItemName'"
                            cn1.Execute("update r_set1 set" + sql11 + " where dtyp='N'", ro)
                        ElseIf chksuppliernm.Checked = True Or chkitemnm.Checked = True Then
                            If chksuppliernm.Checked = True And chkitemnm.Checked = False Then
                                sql11 = " gtot1='SupplierName'"
                                cn1.Execute("update r_set1 set" + sql11 + " where dtyp='N'", ro)
                            ElseIf chkitemnm.Checked = True And chksuppliernm.Checked = False Then
                                sql11 = " gtot1='ItemName'"
                                cn1.Execute("update r_set1 set" + sql11 + " where dtyp='N'", ro)
                            End If
                        End If

                    Else
                    End If
                    ' This is the only place the MINRPT layout is read. If it is empty, both
                    ' recordsets are closed before leaving.
                    stQuery = "select * from R_Set1 where reportName='MINRPT' order By AutoNo"
                    rsRep.Open(stQuery, cn1, CursorTypeEnum.adOpenKeyset, 1)
                    If rsRep.EOF = True Then
                        MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                        rsRep.Close()
                        rs.Close()
                        Exit Sub
                    End If
                    ' The layout must be set before any export call, since the exports receive
                    ' only the data recordset.
                    ks002Lib.Set_Repot_Format(rsRep)
                    ' The viewer path is set to the same file the WIN export writes.
                    iERepoFileName = "C:\temp1\2.html"

                    ' ServerDate refreshes ServerDateTime just before it is stamped into t3 as the
                    ' print-out time.
                    ServerDate()
                    ' Output depends on the exact text in ComboBox1: WIN, DOS or EXCEL. Any other
                    ' text builds the layout but produces no output.
                    If ComboBox1.Text = "WIN" Then
                        ' t4 is not assigned anywhere in this method, so every export receives
                        ' whatever value the form field already held.
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ' FrmBrowser.PL is set before Show, so the browser form has the value when
                        ' it opens. iERepoFileName was already set to the same path this export
                        ' writes.
                        ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                        FrmBrowser.PL = "L"
                        FrmBrowser.Show()
                    ElseIf ComboBox1.Text = "DOS" Then

                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                        ' dpnt.exe is started on the text file written by Text_Rpt just above,
                        ' using the same path.
                        Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                    ElseIf ComboBox1.Text = "EXCEL" Then

                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ' Excel output is written to C:\temp1\2.xls. No viewer or process is
                        ' started for it here.
                        ks002Lib.Excel_Export(rs, "C:\temp1\2.xls", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                    End If

                    ' Both recordsets are closed after whichever export ran, including when
                    ' ComboBox1 matched none of the three texts.
                    rs.Close()
                    rsRep.Close()
                End If

            ElseIf TabControl1.SelectedIndex = 0 Then
                ' The register tab requires both dates and overwrites hfqry with the date range.
                ' Filters left over from tab 1 are not carried here.
                If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                    hfqry = " where (dbo.TrnMIN.MINDt between '" & fdat & "' and '" & tdat & "')"
                Else
                    ' MsgTitle is a form-level value used as the message box title. This check
                    ' runs before any register query is opened.
                    MsgBox("Give Proper Date Range.", , MsgTitle)
                    Exit Sub
                End If
                ' This checkbox is separate from the one on tab 1, and it applies only to the
                ' register.
                If chkRemove0recdqty.Checked = True Then
                    ' hfqry cannot be empty here, because the date range was just assigned or the
                    ' method has already exited. The And branch is therefore the one taken.
                    If hfqry = "" Then
                        hfqry = " Where dbo.TrnMINL.RecdQty<>0"
                    Else
                        hfqry = hfqry & " And dbo.TrnMINL.RecdQty<>0"
                    End If
                End If

                ' The four register queries return the same line columns and differ mainly in
                ' ORDER BY. Both the header and the line must have IsEditDel = 'C'.
                If rbminreg1.Checked = True Then
                    t5 = "MIN Register Report"
                    ' MINNo joins Series and CdMINNo with a hyphen, and LTRIM removes the leading
                    ' spaces that STR pads with. For example, Series A and CdMINNo 12 give A-12.
                    ' This register orders lines by series and then by number.
                    stQuery = "SELECT dbo.TrnMIN.Series + '-' + LTRIM(STR(dbo.TrnMIN.CdMINNo)) AS MINNo, dbo.TrnMIN.MINDt, dbo.MstLedger.LedNmE, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE,dbo.MstItm.Unit,dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty,dbo.TrnMINL.ApprovedQty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount,TrnMIN.MINType " & _
           "FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed " + hfqry + " and (dbo.TrnMIN.Branchno = '" + branchno + "') AND (dbo.TrnMIN.IsEditDel = 'C') AND (dbo.TrnMINl.IsEditDel = 'C') ORDER BY dbo.TrnMIN.Series,dbo.TrnMIN.CdMINNo"

                ElseIf rbminregparty1.Checked = True Then
                    t5 = "MIN Register Party Wise Report"
                    ' It has the same columns as the plain register, but is ordered by party name
                    ' first, so each supplier's lines are consecutive.
                    stQuery = "SELECT dbo.TrnMIN.Series + '-' + LTRIM(STR(dbo.TrnMIN.CdMINNo)) AS MINNo, dbo.TrnMIN.MINDt, dbo.MstLedger.LedNmE, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE,dbo.MstItm.Unit, dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty,dbo.TrnMINL.ApprovedQty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount,TrnMIN.MINType " & _
                        "FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed " + hfqry + " and (dbo.TrnMIN.Branchno = '" + branchno + "') AND (dbo.TrnMIN.IsEditDel = 'C') AND (dbo.TrnMINl.IsEditDel = 'C') ORDER BY dbo.MstLedger.LedNmE,dbo.TrnMIN.Series,dbo.TrnMIN.CdMINNo"

                ElseIf rbminregitem1.Checked = True Then
                    t5 = "MIN Register Item Wise Report"
                    ' Ordering by item name first keeps each item's lines together across receipts
                    ' and suppliers.
                    stQuery = "SELECT dbo.TrnMIN.Series + '-' + LTRIM(STR(dbo.TrnMIN.CdMINNo)) AS MINNo, dbo.TrnMIN.MINDt, dbo.MstLedger.LedNmE, dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstItm.Unit,dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty,dbo.TrnMINL.ApprovedQty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount,TrnMIN.MINType " & _
                    "FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed " + hfqry + " and (dbo.TrnMIN.Branchno = '" + branchno + "') AND (dbo.TrnMIN.IsEditDel = 'C') AND (dbo.TrnMINl.IsEditDel = 'C') ORDER BY dbo.MstItm.ItemNmE,dbo.TrnMIN.Series,dbo.TrnMIN.CdMINNo"

                ElseIf rbMinRegItGroup.Checked = True Then
                    ' Item group names come from MstGen rows whose MstName is ITEM GROUP, matched
                    ' through MstItm.ItGrCd. Items with no matching group are dropped by the inner
                    ' join.
                    t5 = "MIN Register Item Group Wise Report"
                    ' This register adds MstGen.Name to the selected columns and sorts by it
                    ' first, so lines of one item group are consecutive.
                    stQuery = "SELECT dbo.TrnMIN.Series + '-' + LTRIM(STR(dbo.TrnMIN.CdMINNo)) AS MINNo, dbo.TrnMIN.MINDt, dbo.MstLedger.LedNmE," & _
                    " dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.MstItm.Unit,dbo.TrnMINL.POQty, dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty,dbo.TrnMINL.ApprovedQty, dbo.TrnMINL.Rate, dbo.TrnMINL.DisAmt, dbo.TrnMINL.Amount,TrnMIN.MINType" & _
                    " FROM dbo.MstItm INNER JOIN dbo.TrnMINL ON dbo.MstItm.CdItem = dbo.TrnMINL.CdItem INNER JOIN dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed Inner" & _
                    " Join MstGen on MstGen.MstId=MstItm.ItGrCd " + hfqry + " and (dbo.TrnMIN.Branchno = '" + branchno + "') " & _
                    "AND (dbo.TrnMIN.IsEditDel = 'C') AND (dbo.TrnMINl.IsEditDel = 'C') and dbo.MstGen.MstName='ITEM GROUP' ORDER BY dbo.MstGen.Name,dbo.TrnMIN.Series,dbo.TrnMIN.CdMINNo"


                End If

                ' The register data is opened before its layout is rebuilt. An empty result exits
                ' before any R_Set1 rows for the register are deleted.
                rs.Open(stQuery, cn1, CursorTypeEnum.adOpenKeyset, 1)
                If rs.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs.Close()
                    Exit Sub
                End If
                If rbminreg1.Checked = True Then
                    ' Each register keeps its own ReportName in R_Set1, and this delete removes
                    ' only that name's rows.
                    cn1.Execute("Delete From R_Set1 where ReportName='MINReg'", ro)
                    stQuery = "select * from R_Set1 where ReportName='MINReg'"
                    ' The SqlClient connection cn is closed and reopened before ExecuteReader.
                    ' SqlConnection allows only one open data reader at a time, and this drops any
                    ' reader left open on it.
                    cn.Close()
                    cn.Open()
                    ' cmd and dr are form fields, so the new command and reader stay assigned to
                    ' them after this method returns.
                    cmd = New Data.SqlClient.SqlCommand(stQuery, cn)
                    dr = cmd.ExecuteReader
                    ' The rows for this report were just deleted at 539, so Read normally finds
                    ' nothing. The default layout is therefore rebuilt on every print.
                    If dr.Read Then
                    Else
                        ' In the plain register, the header-level columns MINNo, MINDt, MINType
                        ' and LedNmE pass "Y" and "MINNo" as their last two arguments. The
                        ' line-level columns pass "N" and an empty string.
                        Inst_RSet1("MINNo", "MINNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "Y", "MINNo")
                        Inst_RSet1("MINDt", "MIN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINReg", "Y", "MINNo")
                        ' MINType holds the one-letter receipt type ('P' or 'D', as filtered on
                        ' tab 1), so it gets width 1 and the caption "$".
                        Inst_RSet1("MINType", "$", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "Y", "MINNo")
                        Inst_RSet1("LedNmE", "Party Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "Y", "MINNo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "N", "")
                        Inst_RSet1("ItemNmE", "Item Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "N", "")
                        Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "N", "")
                        ' The quantity and amount columns pass "Y" as the thirteenth argument.
                        ' Rate passes an empty string and DisAmt passes "N".
                        Inst_RSet1("POQty", "Qty.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "MINReg", "N", "")
                        Inst_RSet1("ChlnQty", "ClnQty.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "MINReg", "N", "")
                        Inst_RSet1("RecdQty", "RecQty.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "MINReg", "N", "")
                        Inst_RSet1("ApprovedQty", "AppQty.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "MINReg", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINReg", "N", "")
                        Inst_RSet1("DisAmt", "DisAmt", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "MINReg", "N", "")
                        Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "MINReg", "N", "")
                    End If

                ElseIf rbminregparty1.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='MINRegParty'", ro)
                    stQuery = "select * from R_Set1 where ReportName='MINRegParty'"
                    ' The party, item and item-group registers repeat the plain register's close,
                    ' reopen and reader steps, each under its own report name. After the delete,
                    ' Read normally finds nothing, so their Else branches rebuild the layout.
                    cn.Close()
                    cn.Open()
                    cmd = New Data.SqlClient.SqlCommand(stQuery, cn)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                    Else
                        ' For Excel only, the party name is inserted first as an extra leading
                        ' column. LedNmE is still added again at 579.
                        If ComboBox1.Text = "EXCEL" Then
                            Inst_RSet1("LedNmE", "Party Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegParty", "Y", "MINNo")
                        End If

                        ' Apart from the Excel-only leading column, the party register lists the
                        ' plain register's columns with ItemNo narrowed to 8, and sets LedNmE as
                        ' the grouping field on its totals.
                        Inst_RSet1("MINNo", "MINNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegParty", "Y", "MINNo")
                        Inst_RSet1("MINDt", "MIN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRegParty", "Y", "MINNo")
                        Inst_RSet1("MINType", "$", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegParty", "Y", "MINNo")
                        Inst_RSet1("LedNmE", "Party Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegParty", "Y", "MINNo")
                        Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("ItemNmE", "Item Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegParty", "N", "")
                        ' Quantity and amount columns name LedNmE, the first ORDER BY key of the
                        ' party register, as their grouping field.
                        Inst_RSet1("POQty", "Qty.", 10, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("ChlnQty", "ClnQty.", 10, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("RecdQty", "RecQty.", 10, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("ApprovedQty", "AppQty.", 10, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("DisAmt", "DisAmt", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "LedNmE", "", "", "", "Y", "", "", "MINRegParty", "N", "")
                        Inst_RSet1("cdpono", "PONO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "N", "")

                    End If
                ElseIf rbminregitem1.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='MINRegItm'", ro)
                    stQuery = "select * from R_Set1 where ReportName='MINRegItm'"
                    cn.Close()
                    cn.Open()
                    cmd = New Data.SqlClient.SqlCommand(stQuery, cn)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                    Else
                        If ComboBox1.Text = "EXCEL" Then
                            ' As in the party register, Excel output gets the grouping field as an
                            ' extra leading column. Here that field is the item name.
                            Inst_RSet1("ItemNmE", "Item Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItm", "N", "")

                        End If
                        ' In the item register only MINDt passes "Y" as the seventeenth argument.
                        ' MINNo, MINType and LedNmE pass "N", whereas the plain register passes
                        ' "Y" for all four.
                        Inst_RSet1("MINNo", "MINNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItm", "N", "MINNo")
                        Inst_RSet1("MINDt", "MIN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRegItm", "Y", "MINNo")
                        Inst_RSet1("MINType", "$", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItm", "N", "MINNo")
                        Inst_RSet1("LedNmE", "Party Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItm", "N", "MINNo")
                        Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("ItemNmE", "Item Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItm", "N", "")
                        ' Here the grouping field is ItemNmE, matching the item register's ORDER
                        ' BY.
                        Inst_RSet1("POQty", "Qty.", 10, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("ChlnQty", "ClnQty.", 10, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("Recdqty", "RecQty.", 10, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("Approvedqty", "AppQty.", 10, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("DisAmt", "DisAmt", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "ItemNmE", "", "", "", "Y", "", "", "MINRegItm", "N", "")
                        Inst_RSet1("cdpono", "PONO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "N", "")
                    End If
                ElseIf rbMinRegItGroup.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='MINRegItGrp'", ro)
                    stQuery = "select * from R_Set1 where ReportName='MINRegItGrp'"
                    cn.Close()
                    cn.Open()
                    cmd = New Data.SqlClient.SqlCommand(stQuery, cn)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                    Else
                        If ComboBox1.Text = "EXCEL" Then
                            ' Excel output of the item group register gets the group name as a
                            ' leading column, in the same way as the party and item registers.
                            Inst_RSet1("Name", "Item Group Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItGrp", "N", "")
                        End If
                        ' The header columns here follow the item register's argument pattern,
                        ' with only MINDt passing "Y" as the seventeenth argument.
                        Inst_RSet1("MINNo", "MINNo", 13, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItGrp", "N", "MINNo")
                        Inst_RSet1("MINDt", "MIN Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "MINRegItGrp", "Y", "MINNo")
                        Inst_RSet1("MINType", "$", 1, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItGrp", "N", "MINNo")
                        Inst_RSet1("LedNmE", "Party Name", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItGrp", "N", "MINNo")
                        Inst_RSet1("ItemNo", "ItemNo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("ItemNmE", "Item Name", 18, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("Unit", "Unit", 6, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINRegItGrp", "N", "")
                        ' Here the grouping field is Name, the item group name, which leads the
                        ' group register's ORDER BY.
                        Inst_RSet1("POQty", "Qty.", 10, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("ChlnQty", "ClnQty.", 10, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("Recdqty", "RecQty.", 10, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("Approvedqty", "AppQty.", 10, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("DisAmt", "DisAmt", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "Name", "", "", "", "Y", "", "", "MINRegItGrp", "N", "")
                        Inst_RSet1("cdpono", "PONO", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MINReg", "N", "")
                    End If
                End If
                ' The layout is read back under the same report name the branch above cleared and
                ' refilled.
                If rbminreg1.Checked = True Then
                    stQuery = "select * from R_Set1 where ReportName='MINReg' order By AutoNo"
                ElseIf rbminregparty1.Checked = True Then
                    stQuery = "select * from R_Set1 where ReportName='MINRegParty' order By AutoNo"
                ElseIf rbminregitem1.Checked = True Then
                    stQuery = "select * from R_Set1 where ReportName='MINRegItm' order By AutoNo"
                ElseIf rbMinRegItGroup.Checked = True Then
                    stQuery = "select * from R_Set1 where ReportName='MINRegItGrp' order By AutoNo"
                End If
                rsRep.Open(stQuery, cn1, CursorTypeEnum.adOpenKeyset, 1)
                If rsRep.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rsRep.Close()
                    rs.Close()
                    Exit Sub
                End If
                ks002Lib.Set_Repot_Format(rsRep)
                iERepoFileName = "C:\temp1\2.html"

                ServerDate()
                ' Output selection matches the filtered report. WIN writes and shows
                ' C:\temp1\2.html, DOS writes C:\temp1\2.txt and starts dpnt.exe on it, and EXCEL
                ' writes C:\temp1\2.xls.
                If ComboBox1.Text = "WIN" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                ElseIf ComboBox1.Text = "DOS" Then

                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    Process.Start("C:\Temp1\dpnt.exe", "C:\temp1\2.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then

                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Excel_Export(rs, "C:\temp1\2.xls", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)

                End If

            ElseIf TabControl1.SelectedIndex = 2 Then
                ' Tab 2 also requires both dates before printing.
                If dtpickerto.Text <> "" And dtpickerfrom.Text <> "" Then
                    ' This tab builds the same bracketed date range as the register tab, using the
                    ' same formatted from and to dates.
                    hfqry = " where (dbo.TrnMIN.MINDt between '" & fdat & "' and '" & tdat & "')"
                Else
                    MsgBox("Give Proper Date Range.", , MsgTitle)
                    Exit Sub
                End If


                rs.Open(stQuery, cn1, CursorTypeEnum.adOpenKeyset, 1)
                If rs.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs.Close()
                    Exit Sub
                End If
                ks002Lib.Set_Repot_Format(rsRep)
                iERepoFileName = "C:\temp1\2.html"

                ServerDate()
                If ComboBox1.Text = "WIN" Then
                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                ElseIf ComboBox1.Text = "DOS" Then

                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    Process.Start("C:\Temp1\dpnt.exe", "C:\temp1\2.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then

                    t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                    ' C:\Temp1 and C:\temp1 name the same folder, because Windows file paths are
                    ' not case-sensitive. All three tabs therefore write their Excel output to one
                    ' file.
                    ks002Lib.Excel_Export(rs, "C:\Temp1\2.xls", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)

                End If

            End If
        End If
    End Sub

End Class
End Namespace
