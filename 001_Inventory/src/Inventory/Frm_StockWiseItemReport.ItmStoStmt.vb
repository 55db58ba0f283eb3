' Builds the stock-wise item report. It recalculates each item's opening, inward and issue
' quantities and amounts inside MstItm, selects them with closing figures, writes a column layout
' into R_Set1 and passes both to the ks002Lib exporters. The steps run in a fixed order: read the
' company name, fill nulls and return rates in the transaction tables, zero the MstItm totals,
' accumulate them for the chosen unit mode, round and clear them, then query and export. Form
' controls choose the window, unit mode, rate, row filter, layout and output. The header text
' travels in t1, t2, t3 and t5.
Imports KS002.Class1
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_StockWiseItemReport
    Inherits System.Windows.Forms.Form

    '----------------Item Wise Statement-----------------------
    Private Sub itm_Sto_Stmt()
        ' rs first reads the company row and is reopened later for the report rows. rs1 holds the
        ' layout rows. Each Exit Sub closes whichever recordsets are open at that point.
        Dim rs As New Recordset
        Dim rs1 As New Recordset
        ' Chips_Disc ends up holding a piece of SQL text, not a number. Later UPDATE strings
        ' splice it in as the rate applied to each MIN line.
        Dim toDate As String = "", Chips_Disc As Object = "", fromDate As String = ""
        Dim OrderBy As String
        ' In statement mode the window runs from dtpickerfrom to dtpickerto. Both dates are
        ' formatted as day, short month name and four-digit year, then placed into the SQL as
        ' quoted literals.
        If rbstatement.Checked Then
            toDate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
            fromDate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
            ' t2 becomes the date line of the header that every exporter below receives.
            t2 = "DATE : " & fromDate & " TO " & toDate & ""
        ElseIf RbDailyTrj.Checked Then
            ' Daily mode takes both ends from dtpickerto, so the window is that one day. Opening
            ' covers everything before it, and inward and issue cover only that day.
            toDate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
            fromDate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
            t2 = "DATE : " & fromDate & ""
        End If
        ' Only the first MstCmp row is read, for the company name. An empty table stops the report
        ' before any table is changed.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        ' t1, the first header line, is the company name. rs is closed here so it can be reopened
        ' for the report query.
        t1 = rs.Fields("CmpNme").Value
        rs.Close()

        ' IssRQty on each MIN line is recomputed as the sum of confirmed ('C') return quantities
        ' that point to the same MIN entry, PO series and item. The Isnull in the second statement
        ' leaves lines with no returns at 0.
        sql = " Update TrnMinl Set IssRQty =0 where IssRQty is Null"
        cn1.Execute(sql)
        sql = " Update TrnMinl Set IssRQty = (select abc = Isnull( sum(RetQty),0) from TrnReturnL,TrnReturn  Where TrnReturn.entno=TrnReturnl.Entno and TrnReturnl.Minno=TrnMinl.Entno  And TrnReturnl.Poseries=TrnMinl.PoEntNo  And TrnReturnl.Cditem =TrnMinL.CdItem and TrnReturn.IsEditDel='C')"
        cn1.Execute(sql)

        ' These null-to-zero updates matter because later sums use plain arithmetic such as PQty -
        ' IssReturn. A NULL operand turns that line's term into NULL, and SUM then skips it.
        cn1.Execute("Update TrnSubIssueL set IssReturn=0 where issreturn is null")
        cn1.Execute("Update TrnMinl set PreYearIssue=0 where PreYearIssue is null")
        cn1.Execute("Update TrnMinl set PreYearReturn=0 where PreYearReturn is null")
        ' Each return line takes the rate of the issue line with the same MIN number and item, and
        ' its Amount is recomputed. For example, RetQty 4 at issue rate 12.5 gives 50. Every
        ' return deduction below values returns at this Rate.
        cn1.Execute("update TrnReturnl Set TrnReturnl.Rate=TrnSubIssuel.Rate,TrnReturnl.Amount=TrnReturnl.RetQty*TrnSubIssuel.Rate From TrnSubIssuel Where TrnSubIssuel.Minno=TrnReturnl.Minno And TrnSubIssuel.CdItem=TrnReturnl.CdItem")
        ' All six working totals of every item are reset here on each run. Every statement below
        ' only adds to or subtracts from them, so this reset must come first or figures would
        ' build up across runs.
        cn1.Execute(" Update MstItm set OpQty=0.00,OpAmt = 0.00,InwQty=0.00,InwAmt=0.00,IssQty=0.00,IssAmt=0.00 ")

        ' With the box checked, each MIN line is valued at NewRate plus its Chips_Disc, with null
        ' counted as 0. For example, qty 10 at NewRate 50 with Chips_Disc 2 gives 520 instead of
        ' 500. Only statements that splice Chips_Disc use this; the others use NewRate, URate or
        ' NewUrate directly.
        If ChkChipsDisc.Checked = True Then
            Chips_Disc = "(TrnMINL.NewRate + ISNULL(TrnMINL.Chips_Disc, 0))"
        Else
            Chips_Disc = "(TrnMINL.NewRate)"
        End If

        If rbPurUnitWise.Checked = True Then
            t5 = "Stock Wise Item Report ( Purchase Unit Wise )"
            ' This pair takes confirmed MIN lines of every date whose entry number maps to branch.
            ' For an integer EntNo, -3000045 / 1000000 truncates to -3, and * -1 gives 3, which is
            ' compared with branch. Each line adds Approvedqty + PreYearReturn - PreYearIssue. The
            ' CASE yields 0 when nothing matches, because SUM over no rows is NULL and adding NULL
            ' would blank OpQty.
            sql = " UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(Isnull(TrnMINL.Approvedqty,0)+Isnull(PreYearReturn,0)  - Isnull(TrnMINL.PreYearIssue,0)) IS NOT NULL THEN SUM(Isnull(TrnMINL.Approvedqty,0)+Isnull(PreYearReturn,0)- Isnull(TrnMINL.PreYearIssue,0))  ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'   )"
            cn1.Execute(sql)
            ' Values that same all-date net quantity at NewRate alone, without the Chips_Disc
            ' fragment.
            sql = " UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM((TrnMINL.Approvedqty+TrnMINL.PreYearReturn-TrnMINL.PreYearIssue) * TrnMINL.NewRate) IS NOT NULL THEN SUM((TrnMINL.Approvedqty+TrnMINL.PreYearReturn-TrnMINL.PreYearIssue) * TrnMINL.NewRate) ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'  )"
            cn1.Execute(sql)

            ' Next come MIN entries of branchno dated strictly before fromDate. Their approved
            ' quantity is added to opening quantity, and the following statement values it.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty) IS NOT NULL THEN SUM(TrnMINL.Approvedqty) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            ' The earlier lines are valued with the Chips_Disc fragment, so ticking ChkChipsDisc
            ' changes the opening amount as well as the inward amount.
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty * " & Chips_Disc & ") IS NOT NULL THEN SUM(TrnMINL.Approvedqty * " & Chips_Disc & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Pre-year issues recorded on those same earlier MIN lines are taken off opening
            ' quantity and amount.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue) IS NOT NULL THEN SUM(TrnMINL.PreYearIssue) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue * " & Chips_Disc & ") IS NOT NULL THEN SUM(TrnMINL.PreYearIssue * " & Chips_Disc & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            ' This uses the joined UPDATE form instead of a subquery. For an item matched to an
            ' earlier MIN line, it adds PreYearReturn plus the IssRQty computed at the top, so
            ' issue returns reach opening through the MIN lines. Items with no matching line are
            ' left as they are.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + Isnull(TrnMINL.PreYearReturn,0)+ Isnull(TrnMINL.IssRQty,0) FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "'"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (Isnull(TrnMINL.PreYearReturn,0)+ Isnull(TrnMINL.IssRQty,0)) * " & Chips_Disc & "  FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "'"
            cn1.Execute(sql)
            ' Issues dated before fromDate are taken off opening net of what came back on the
            ' issue line. For example, PQty 10 with IssReturn 3 subtracts 7. The next statement
            ' values that net quantity at PRate.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty - TrnSubIssueL.ISSRETURN) Else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt < '" & fromDate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (select abc = CASE WHEN  sum((TrnSubIssueL.PQty -TrnSubIssueL.ISSRETURN) * TrnSubIssueL.Prate) IS NOT NULL THEN sum((TrnSubIssueL.PQty - TrnSubIssueL.ISSRETURN) * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt < '" & fromDate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Inward covers MIN entries dated from fromDate through toDate, both ends included.
            ' Each line adds Approvedqty - PreYearIssue + PreYearReturn, and the amount statement
            ' applies the Chips_Disc rate to the same net quantity.
            sql = "UPDATE MstItm SET MstItm.InwQty = MstItm.InwQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty) IS NOT NULL THEN SUM(TrnMINL.Approvedqty-TrnMINL.PreYearIssue+TrnMINL.PreYearReturn) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt >= '" & fromDate & "' AND TrnMIN.MINDt <= '" & toDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.InwAmt = MstItm.InwAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty * " & Chips_Disc & ") IS NOT NULL THEN SUM((TrnMINL.Approvedqty-TrnMINL.PreYearIssue+TrnMINL.PreYearReturn) * " & Chips_Disc & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt >= '" & fromDate & "' AND TrnMIN.MINDt <= '" & toDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Issue totals for the window are gross PQty at PRate. Returns are netted out in the
            ' pair that follows.
            sql = "UPDATE MstItm SET MstItm.IssQty = MstItm.IssQty + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty) IS NOT NULL THEN sum(TrnSubIssueL.PQty) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt >= '" & fromDate & "' AND TrnIssue.IssueDt <= '" & toDate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.IssAmt = MstItm.IssAmt + (select abc = CASE WHEN  sum((TrnSubIssueL.PQty) * TrnSubIssueL.PRate)IS NOT NULL THEN sum((TrnSubIssueL.PQty) * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt >= '" & fromDate & "' AND TrnIssue.IssueDt <= '" & toDate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Returns in the window reduce the issue figures, valued at the Rate copied in at the
            ' top. Issuing 10 at 5 and getting 2 back leaves IssQty 8 and IssAmt 40. Return
            ' headers are filtered on Branch, not BranchNo.
            sql = "UPDATE MstItm SET MstItm.ISSQTY = MstItm.ISSQty - (select abc = CASE WHEN  sum(TrnReturnL.RetQty)IS NOT NULL THEN sum(TrnReturnL.RetQty) Else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt >= '" & fromDate & "' And TrnReturn.RetDt <= '" & toDate & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.ISSAmt = MstItm.ISSAmt - (select abc = CASE WHEN  sum(TrnReturnL.RetQty * TrnReturnL.Rate)IS NOT NULL THEN sum(TrnReturnL.RetQty * TrnReturnL.Rate) else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt >= '" & fromDate & "' And TrnReturn.RetDt <= '" & toDate & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)

        ElseIf rbunitwise.Checked = True Then
            ' Unit-wise mode uses AppUnitqty with URate or NewUrate for receipts, and the Issue
            ' column with rate for issues before the window.
            t5 = "Stock Wise Item Report( Unit Wise )"
            ' Confirmed branch lines of every date add AppUnitqty + PreYearReturn here.
            ' PreYearIssue is left out of this sum and taken off later in this branch.
            sql = " UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(Isnull(TrnMINL.AppUnitqty,0)+Isnull(PreYearReturn,0)) IS NOT NULL THEN SUM(Isnull(TrnMINL.AppUnitqty,0)+Isnull(PreYearReturn,0))  ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'   )"
            cn1.Execute(sql)
            sql = " UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM((TrnMINL.AppUnitqty+TrnMINL.PreYearReturn) * TrnMINL.URate) IS NOT NULL THEN SUM((TrnMINL.AppUnitqty+TrnMINL.PreYearReturn) * TrnMINL.URate) ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'  )"
            cn1.Execute(sql)

            ' This joined UPDATE adds PreYearReturn from MIN lines dated before fromDate, valued
            ' with the Chips_Disc fragment. Items with no matching line keep their value.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + Isnull(TrnMINL.PreYearReturn,0) FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "'"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + Isnull(TrnMINL.PreYearReturn,0) * " & Chips_Disc & " FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "'"
            cn1.Execute(sql)

            ' Subtracts PreYearIssue of MIN lines dated before fromDate, valued with the
            ' Chips_Disc fragment.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue) IS NOT NULL THEN SUM(TrnMINL.PreYearIssue) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue * " & Chips_Disc & ") IS NOT NULL THEN SUM(TrnMINL.PreYearIssue * " & Chips_Disc & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Earlier MIN entries add AppUnitqty at Urate. This pair filters on the header's
            ' IsEditDel, whereas the other earlier-period MIN statements in this branch filter on
            ' the line's.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(TrnMINL.AppUnitqty) IS NOT NULL THEN SUM(TrnMINL.AppUnitqty) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.AppUnitqty * TrnMINL.Urate) IS NOT NULL THEN SUM(TrnMINL.AppUnitqty * TrnMINL.Urate) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Issues before the window are taken off using the issue line's Issue quantity and its
            ' rate column, not PQty and PRate.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (select abc = CASE WHEN  sum(TrnSubIssueL.Issue)IS NOT NULL THEN sum(TrnSubIssueL.Issue) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt < '" & fromDate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (select abc = CASE WHEN  sum(TrnSubIssueL.Issue * TrnSubIssueL.rate)IS NOT NULL THEN sum(TrnSubIssueL.Issue * TrnSubIssueL.rate) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt < '" & fromDate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            ' Subtracts PreYearIssue of all-date branch lines at URate. This is the counterpart to
            ' the all-date addition at the start of this branch.
            sql = " UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue) IS NOT NULL THEN SUM(TrnMINL.PreYearIssue)  ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'   )"
            cn1.Execute(sql)
            sql = " UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue * TrnMINL.URate) IS NOT NULL THEN SUM(TrnMINL.PreYearIssue * TrnMINL.URate) ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'  )"
            cn1.Execute(sql)

            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue) IS NOT NULL THEN SUM(TrnMINL.PreYearIssue) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue * " & Chips_Disc & ") IS NOT NULL THEN SUM(TrnMINL.PreYearIssue * " & Chips_Disc & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fromDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' In unit-wise mode, returns dated before fromDate are added back to opening straight
            ' from the return tables, valued at the issue Rate copied in at the top.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (select abc = CASE WHEN  sum(TrnReturnL.RetQty)IS NOT NULL THEN sum(TrnReturnL.RetQty) Else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt < '" & fromDate & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (select abc = CASE WHEN  sum(TrnReturnL.RetQty * TrnReturnL.Rate)IS NOT NULL THEN sum(TrnReturnL.RetQty * TrnReturnL.Rate) else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt < '" & fromDate & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Inward in the window is AppUnitqty + PreYearReturn - PreYearIssue per line, valued
            ' at NewUrate.
            sql = "UPDATE MstItm SET MstItm.InwQty = MstItm.InwQty + (SELECT abc = CASE WHEN SUM(TrnMINL.AppUnitqty) IS NOT NULL THEN SUM(TrnMINL.AppUnitqty+TrnMINL.PreYearReturn-TrnMINL.PreYearIssue) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt >= '" & fromDate & "' AND TrnMIN.MINDt <= '" & toDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.InwAmt = MstItm.InwAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.AppUnitqty * TrnMINL.NewUrate) IS NOT NULL THEN SUM((TrnMINL.AppUnitqty+TrnMINL.PreYearReturn-TrnMINL.PreYearIssue) * TrnMINL.NewUrate) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt >= '" & fromDate & "' AND TrnMIN.MINDt <= '" & toDate & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Window returns are subtracted from the issue totals before the issues are added.
            ' Both are plain additions, so their order does not change the result.
            sql = "UPDATE MstItm SET MstItm.ISSQty = MstItm.ISSQty - (select abc = CASE WHEN  sum(TrnReturnL.RetQty)IS NOT NULL THEN sum(TrnReturnL.RetQty) Else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt >= '" & fromDate & "' And TrnReturn.RetDt <= '" & toDate & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.ISSAmt = MstItm.ISSAmt - (select abc = CASE WHEN  sum(TrnReturnL.RetQty * TrnReturnL.Rate)IS NOT NULL THEN sum(TrnReturnL.RetQty * TrnReturnL.Rate) else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt >= '" & fromDate & "' And TrnReturn.RetDt <= '" & toDate & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Window issues use PQty and PRate here, the same as in purchase-unit mode.
            sql = "UPDATE MstItm SET MstItm.IssQty = MstItm.IssQty + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty) IS NOT NULL THEN sum(TrnSubIssueL.PQty) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt >= '" & fromDate & "' AND TrnIssue.IssueDt <= '" & toDate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.IssAmt = MstItm.IssAmt + (select abc = CASE WHEN  sum((TrnSubIssueL.PQty) * TrnSubIssueL.PRate)IS NOT NULL THEN sum((TrnSubIssueL.PQty) * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt >= '" & fromDate & "' AND TrnIssue.IssueDt <= '" & toDate & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

        End If
        ' Any amount left on a zero quantity is cleared. For example, OpQty 0 with OpAmt 0.35 ends
        ' with OpAmt 0, so only items holding quantity carry a value.
        sql = "Update MstItm Set OpAmt = 0 Where OpQty=0"
        cn1.Execute(sql)
        sql = "Update MstItm Set InwAmt = 0 Where InwQty=0"
        cn1.Execute(sql)
        sql = "Update MstItm Set IssAmt = 0 Where IssQty=0"
        cn1.Execute(sql)
        ' Quantities are converted to decimal(14,2), which rounds, so 2.346 becomes 2.35. Amounts
        ' are not rounded here.
        sql = "Update Mstitm Set OpQty = convert(decimal(14,2),OpQty),IssQty=Convert(Decimal(14,2),IssQty),InwQty=Convert(Decimal(14,2),InwQty) "
        cn1.Execute(sql)

        ' Despite its name, OrderBy collects extra leading SELECT columns: the item group name,
        ' which comes out as column name, and the category, aliased Categery. The layout rows
        ' below refer to these columns.
        OrderBy = ""
        If rbunitwise.Checked = True Then
            If chkitemgroup.Checked = True Then
                If OrderBy = "" Then
                    OrderBy = "MstGen.name,"
                Else
                    OrderBy = OrderBy & "MstGen.name,"
                End If
            End If
            If chkitemcate.Checked = True Then
                If OrderBy = "" Then
                    OrderBy = "MstItm.ItCate as Categery,"
                Else
                    OrderBy = OrderBy & "MstItm.ItCate as Categery,"
                End If
            End If
            ' The unit-wise query takes the unit text from MstItm.Unit. Closing quantity is
            ' opening + inward - issue. Closing amount is forced to 0 when that quantity is 0, so
            ' 5 + 10 - 15 = 0 gives CloAmt 0 whatever the amounts net to. WHERE 1 = 1 lets every
            ' appended filter start with 'and'.
            sql = "SELECT " & OrderBy & "  MstItm.CdItem AS ItemCode, MstItm.ItemNo, MstItm.ItemNmE AS ItemName, MstItm.Unit, MstItm.OpQty, MstItm.OpAmt, MstItm.InwQty, MstItm.InwAmt, MstItm.IssQty, MstItm.IssAmt, MstItm.OpQty + MstItm.InwQty - MstItm.IssQty AS CloQty, CloAmt= case when MstItm.OpQty + MstItm.InwQty - MstItm.IssQty<>0 Then MstItm.OpAmt + MstItm.InwAmt - MstItm.IssAmt Else 0 End,MstGen_2.Name as Location,MstGen_3.Name as Department FROM MstItm INNER JOIN MstGen ON MstItm.ItGrCd = MstGen.MstID  LEFT OUTER JOIN MstGen MstGen_2 ON MstItm.LocNm = MstGen_2.MstID  LEFT OUTER JOIN MstGen MstGen_3 ON MstItm.DeptCd = MstGen_3.MstID  WHERE 1 = 1 AND MstItm.Data = 'ITM' AND MstGen.MstName = 'ITEM GROUP' AND MstGen_2.MstName='LOCATION' AND MstGen_3.MstName='DEPARTMENT'"

        ElseIf rbPurUnitWise.Checked = True Then
            If chkitemgroup.Checked = True Then
                If OrderBy = "" Then
                    OrderBy = "MstGen.name,"
                Else
                    OrderBy = OrderBy & "MstGen.name,"
                End If
            End If
            If chkitemcate.Checked = True Then
                If OrderBy = "" Then
                    OrderBy = "MstItm.ItCate as Categery,"
                Else
                    OrderBy = OrderBy & "MstItm.ItCate as Categery,"
                End If
            End If
            ' The purchase-unit query finds the unit name through the MstGen row of type UNIT
            ' named by PurchaseUnit. Its other columns and conditions match the unit-wise query.
            sql = "SELECT  " & OrderBy & " MstItm.CdItem AS ItemCode, MstItm.ItemNo, MstItm.ItemNmE AS ItemName, MstGen_1.Name AS Unit, MstItm.OpQty, MstItm.OpAmt, MstItm.InwQty, MstItm.InwAmt , MstItm.IssQty, MstItm.IssAmt, MstItm.OpQty + MstItm.InwQty - MstItm.IssQty AS CloQty, CloAmt= case when MstItm.OpQty + MstItm.InwQty - MstItm.IssQty<>0 Then MstItm.OpAmt + MstItm.InwAmt - MstItm.IssAmt Else 0 End,MstGen_2.Name as Location,MstGen_3.Name as Department  FROM MstItm INNER JOIN MstGen ON MstItm.ItGrCd = MstGen.MstID INNER JOIN MstGen MstGen_1 ON MstItm.PurchaseUnit = MstGen_1.MstID LEFT OUTER JOIN MstGen MstGen_2 ON MstItm.LocNm = MstGen_2.MstID  LEFT OUTER JOIN MstGen MstGen_3 ON MstItm.DeptCd = MstGen_3.MstID  WHERE 1 = 1 AND MstItm.Data = 'ITM' AND MstGen.MstName = 'ITEM GROUP' AND MstGen_1.MstName = 'UNIT' AND MstGen_2.MstName='LOCATION' AND MstGen_3.MstName='DEPARTMENT'"
        End If
        ' Row filter: daily mode keeps items with any inward or issue on the day. rbopt2, rbopt3
        ' and rbopt4 keep positive, zero and negative closing quantity. rbopt1 keeps rows whose
        ' opening, inward and issue add up to at least zero. Daily mode takes precedence because
        ' it is tested first.
        If RbDailyTrj.Checked = True Then
            sql = sql & " and (MstItm.InwQty + MstItm.IssQty > 0)"
        ElseIf rbopt2.Checked = True Then
            sql = sql & " and (MstItm.OpQty + MstItm.InwQty - MstItm.IssQty) > 0"
        ElseIf rbopt3.Checked = True Then
            sql = sql & " and (MstItm.opqty + MstItm.inwqty - MstItm.issqty) = 0 "
        ElseIf rbopt4.Checked = True Then
            sql = sql & " and (MstItm.opqty + MstItm.inwqty - MstItm.issqty) < 0 "
        ElseIf rbopt1.Checked = True Then
            sql = sql & " and (MstItm.opqty + MstItm.inwqty + MstItm.issqty) >= 0 "
        End If

        If chkActiveInactive.Checked = True Then
        Else
        End If

        ' Each text filter is an exact match. Doubling single quotes keeps a name such as O'Ring
        ' inside the SQL literal as 'O''Ring'.
        If gridtxtitemnm.TextBox1.Text <> "" Then
            sql = sql & " and MstItm.ItemNmE = '" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "' "
        End If

        If GridtxtitemGroup.TextBox1.Text <> "" Then
            sql = sql & " and MstGen.Name = '" & Replace(GridtxtitemGroup.TextBox1.Text, "'", "''") & "' "
        End If

        If GridtxtitemCate.TextBox1.Text <> "" Then
            sql = sql & " and MstItm.ItCate = '" & Replace(GridtxtitemCate.TextBox1.Text, "'", "''") & "' "
        End If

        ' Sorting follows the same checkboxes: group first, then category, then item name.
        If chkitemgroup.Checked = True Then
            sql = sql & " Order By MstGen.Name, MstItm.ItCate, MstItm.ItemNmE"
        ElseIf chkitemcate.Checked = True Then
            sql = sql & " Order By MstItm.ItCate, MstItm.ItemNmE"
        Else
            sql = sql & " Order By MstItm.ItemNmE "
        End If
        ' An empty result shows a message and exits before the old SWIR layout rows are deleted,
        ' so R_Set1 is left unchanged.
        rs.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        ' The layout rows for report name SWIR are rebuilt on each run. The old rows are deleted,
        ' then each Inst_RSet1 call adds one column row whose first argument must match a column
        ' alias of the report query.
        cn1.Execute("Delete From R_Set1 where reportname='SWIR'")

        If RbDailyTrj.Checked = True Then
            ' The daily layout shows quantities only. ItmSZ.Text sets the item-name width, and
            ' non-numeric text there makes Convert.ToInt64 throw.
            Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Department", "Department", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Unit", "UNIT", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("OpQty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwQty", "INW QTY", 10, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssQty", "ISS QTY", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloQty", "CLO QTY", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        ElseIf rbAll.Checked = True Then
            ' OrdBy and RecArr become the group-name and category columns when those boxes are
            ' checked, and every numeric column row receives them. tmpOrdby stays empty.
            Dim tmpOrdby As String = "", OrdBy As Object = "", RecArr As Object = ""

            If chkitemgroup.Checked = True Then
                ' t5 is replaced with a title that names the grouping chosen.
                t5 = "Group Wise Item Stock Report  ( Purchase Unit Wise )"
                If OrdBy = "" Then OrdBy = "name"
            End If
            If chkitemcate.Checked = True Then
                t5 = "Category Wise Item Stock Report  ( Purchase Unit Wise )"
                If RecArr = "" Then RecArr = "Categery"
            End If
            ' This is tested last so the combined title wins when both boxes are ticked.
            If chkitemgroup.Checked = True And chkitemcate.Checked = True Then
                t5 = "Group and Category Wise Item Stock Report  ( Purchase Unit Wise )"
            End If
            Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 1, "T", "L", 1, "", tmpOrdby, "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Department", "Department", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("OpQty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", RecArr, OrdBy, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("OpAmt", "OPN AMT", 10, 3, "N", "R", 1, "0.00", RecArr, OrdBy, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwQty", "INW QTY", 10, 4, "N", "R", 1, "0.00", RecArr, OrdBy, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwAmt", "INW AMT", 20, 5, "N", "R", 1, "0.00", RecArr, OrdBy, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssQty", "ISS QTY", 10, 6, "N", "R", 1, "0.00", RecArr, OrdBy, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssAmt", "ISS AMT", 10, 7, "N", "R", 1, "0.00", RecArr, OrdBy, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloQty", "CLO QTY", 10, 6, "N", "R", 1, "0.00", RecArr, OrdBy, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloAmt", "CLO AMT", 10, 7, "N", "R", 1, "0.00", RecArr, OrdBy, "", "", "Y", "", "", "SWIR", "N", "")
        ElseIf rbqty.Checked = True Then
            ' The quantity layout adds the category column only when its box is checked, matching
            ' the Categery column selected only in that case.
            Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            If chkitemcate.Checked = True Then Inst_RSet1("Categery", "Item Categery", 15, 1, "T", "L", 1, "", "Categery", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")

            Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Department", "Department", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("OpQty", "OPN QTY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwQty", "INW QTY", 10, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssQty", "ISS QTY", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloQty", "CLO QTY", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        ElseIf rbamount.Checked = True Then
            ' The amount layout mirrors the quantity layout but lists the amount columns.
            Inst_RSet1("ItemNo", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")
            Inst_RSet1("ItemName", "Item Name", Convert.ToInt64(ItmSZ.Text), 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            If chkitemcate.Checked = True Then Inst_RSet1("Categery", "Item Categery", 15, 1, "T", "L", 1, "", "Categery", "", "", "", "N", "", "", "SWIR", "Y", "ItemNo")

            Inst_RSet1("Location", "Location", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Department", "Department", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("OpAmt", "OPN AMT", 10, 3, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwAmt", "INW AMT", 10, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssAmt", "ISS AMT", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloAmt", "CLO AMT", 10, 7, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        End If

        ' The layout rows are read back in AutoNo order. If none of the layout branches ran, no
        ' rows exist, so the message appears and both recordsets close.
        sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
        rs1.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        If rs1.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs1.Close() : rs.Close()
            Exit Sub
        End If
        ' The layout recordset goes to ks002Lib before any export call.
        ks002Lib.Set_Repot_Format(rs1)
        ' iERepoFileName names the same HTML file that the WIN export writes.
        iERepoFileName = "C:\temp1\2.html"
        ' ServerDate runs before each branch builds the print-time line t3 from ServerDateTime.
        ServerDate()
        ' ComboBox1 selects the output. WIN writes HTML and shows FrmBrowser, DOS writes a text
        ' file and hands it to dpnt.exe, and EXCEL calls Excel_Export. Any other text exports
        ' nothing.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ' The exporters receive header lines t1 to t5. t4 is not set in this method, so it
            ' carries whatever value it already holds.
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L" : FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            ' Process.Start launches dpnt.exe with the text file path and does not wait for it to
            ' finish.
            Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ' Excel_Export receives an empty string where the other exporters receive a file path.
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        ' Both recordsets close after the export, whatever output was chosen.
        rs.Close() : rs1.Close()
    End Sub
    '----------------Item Wise Statement-----------------------
End Class
End Namespace
