' Builds stock reports for inventory items from the inward (TrnMIN/TrnMINL), issue
' (TrnIssue/TrnSubIssueL) and return (TrnReturn/TrnReturnL) tables, and sends them to an HTML
' view, a text printout or Excel. The print button first fills zero rates on issue lines. It then
' picks one of three builders. itm_Sto_Stmt accumulates opening, inward and issue figures into
' MstItm columns and groups them by category, group or both. AGENEW and AgeRpt read a per-host
' tempdb.dbo.Rpt_Age table and list stock rows with their age or total their amounts by age range.
' Each builder reads the company name, runs its query, rewrites the R_Set1 column layout for
' report 'SWIR' and hands both recordsets to ks002Lib, while the checkbox and radio handlers keep
' the filter lookups' visibility, enablement and text in step.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Public Class Frm_StockWiseItemSummary
    ''' <summary>
    ''' Report heading strings shared by the three builders: each one sets t1 to the company name
    ''' from MstCmp, t2 to the date line, t3 to the print-out time and t5 to the title, and passes
    ''' them to the ks002Lib export call.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd, cmd1 As SqlCommand
    ''' <summary>
    ''' Reader that AgeRpt opens from cmd to read the earliest TrnMIN year.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim hfqry As String
    ''' <summary>
    ''' INI file that keeps the chosen output type under section SWI_RPT_Type; Load reads it and
    ''' ComboBox1_TextChanged rewrites it.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Rights for this form's menu entry, filled in Load through Get_Right and checked again by the
    ''' print button.
    ''' </summary>
    Dim URights As URR
    ''' <summary>
    ''' Sets up the lookup queries, the default date range, the saved output type and the user's
    ''' rights. Every report builder relies on the state set here, since Print can only be pressed
    ''' after Load has run.
    ''' </summary>
    Private Sub Frm_StockWiseItemSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        ' The filter text is spliced into the lookup query once, here, with single quotes doubled;
        ' TOP 100 limits how many group names the lookup offers.
        GridtxtitemGroup.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' and Name like '" & GridtxtitemGroup.TextBox1.Text.Replace("'", "''") & "%' order by Name"
        GridtxtitemGroup.fieldnm = "Name"
        GridtxtitemGroup.TabNm = "MstGen"
        ' The item lookup lists only rows with Data 'ITM', the same restriction the stock queries
        ' apply.
        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM'  order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"
        GridtxtitemCate.DbQuery = "select Name,MstID from MstGen Where MstName='ITEM CATEGORY' and Name like '" & GridtxtitemCate.TextBox1.Text.Replace("'", "''") & "%' order by Name"
        GridtxtitemCate.fieldnm = "Name"
        GridtxtitemCate.TabNm = "MstGen"
        GridtxtDept.DbQuery = "select name from mstgen where mstname='DEPARTMENT' order by name"
        GridtxtDept.fieldnm = "Name"
        GridtxtDept.TabNm = "MstGen"
        ' Rewrites every null POEntNo in TrnMINL to 0 each time the form loads, before any report
        ' can run.
        sql = "update TrnMINL set  POEntNo = 0 where POEntNo is null"
        cn1.Execute(sql)

        ' The new-age options stay hidden until the item age report is chosen;
        ' RbItemAge_CheckedChanged and ChkNewAge_CheckedChanged reveal them.
        ChkNewAge.Visible = False
        chkDepartmentWise.Visible = False
        ' The To date defaults to the server date when it lies inside the period fromdate..todate,
        ' otherwise to todate. A server date after the period end therefore gives the range
        ' fromdate to todate.
        If ServerDateTime >= fromdate And ServerDateTime <= todate Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' A missing or empty INI entry selects WIN, the same as an explicit WIN; any other stored
        ' text is shown as it is. Setting ComboBox1.Text can raise TextChanged, which writes the
        ' value back to the file.
        sValue = INIRead(sPath, "SWI_RPT_Type", "SWI RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        sValue = INIRead(sPath, "SWI_Itm_SZ", "SWI Itm SZ", "")
        If sValue = "25" Then

        ElseIf sValue = "" Then

        Else

        End If


        ' After Get_Right, URights' flags build a letter code for LblRight. Each granted right
        ' adds its letter in the fixed order A, E, D, F, V, P, so a user with only Add and
        ' Printing sees AP.
        Get_Right(UserCode, MDIParent1.StockWiseItemReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim rightsText As String = ""
        If URights.Add = 1 Then rightsText = rightsText & "A"
        If URights.Edit = 1 Then rightsText = rightsText & "E"
        If URights.Del = 1 Then rightsText = rightsText & "D"
        If URights.Fshow = 1 Then rightsText = rightsText & "F"
        If URights.VEIW = 1 Then rightsText = rightsText & "V"
        If URights.Printing = 1 Then rightsText = rightsText & "P"
        LblRight.Text = rightsText
        ' A Printing right of 0 disables the print button; the click handler repeats this check
        ' before doing any work.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)

        If URights.Edit = 0 And URights.Add = 0 Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' frmset receives the form after InitializeComponent, so the designer-created controls already
    ''' exist when it runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        frmset(Me)
        ' Add any initialization after the InitializeComponent() call.


    End Sub
    ''' <summary>
    ''' The Paint handlers pass the form and each panel to the shared repaint helpers on every Paint
    ''' event.
    ''' </summary>
    Private Sub Frm_StockWiseItemReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub
    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub


    ''' <summary>
    ''' Fills zero rates on issue lines, then runs one report builder. The item age option takes
    ''' precedence over Summary/Detail: with ChkNewAge ticked it runs AGENEW, otherwise AgeRpt, and
    ''' only when item age is off does Summary or Detail run itm_Sto_Stmt.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        ' The three updates fill zero rates on TrnSubIssueL in order. Take a line with prate 0 and
        ' rate 0 whose TrnMINL line, matched on atonominl = autono and cditem with iseditdel 'c',
        ' has newrate 12.5: the first update leaves prate 0, the second sets rate to 12.5, and the
        ' third copies it to prate. Without a match, ISNULL leaves rate at 0. SQL Server rejects
        ' the update if the subquery matches more than one row.
        sql = "update trnsubissuel set prate=rate where prate = 0"
        cn1.Execute(sql)
        sql = "update trnsubissuel set rate= ISNULL("
        sql = sql & "(select newrate from trnminl where iseditdel='c' and trnsubissuel.atonominl=trnminl.autono "
        sql = sql & " and trnminl.cditem=trnsubissuel.cditem), 0) where trnsubissuel.rate=0 "
        cn1.Execute(sql)

        ' Repeats the first copy so that lines whose rate was just filled also get prate; the
        ' issue values in itm_Sto_Stmt are PQty * Prate.
        cn1.Execute("update trnsubissuel set prate=rate where prate = 0")
        If RbItemAge.Checked Then
            If ChkNewAge.Checked Then
                MsgBox("New Age Report")
                AGENEW()
            Else
                AgeRpt()
            End If
        ElseIf RbSummary.Checked Or Rbdetail.Checked Then
            itm_Sto_Stmt()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the movement report. It zeroes the figure columns on MstItm, adds opening, inward and
    ''' issue quantities and amounts into them with one UPDATE per figure, then selects them grouped
    ''' by category, group or both, with closing = opening + inward - issue. The figures live in the
    ''' MstItm rows themselves and keep the last run's values until the next run zeroes them.
    ''' </summary>
    Private Sub itm_Sto_Stmt()
        Dim icate, ILOC, amt, amt1 As String
        Dim rs, rs2, rs1, rs6 As New ADODB.Recordset
        amt = ""
        ' Dates are formatted as day, abbreviated month name and four-digit year, and are spliced
        ' into the SQL as string literals for the server to parse.
        Dim fd As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        Dim td As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        ' Heading date line; the item age variant shows only the To date.
        t2 = "DATE : " & fd & " TO " & td & ""
        If RbItemAge.Checked Then
            t2 = "Till DATE : " & td & ""
        End If
        ' Only CmpNme is used. An empty MstCmp stops the report before any table is changed.
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, 1, 3)
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
        End If
        ' Null IssReturn becomes 0 before the figures are computed.
        cn1.Execute("Update TrnSubIssueL set IssReturn=0 where issreturn is null")
        ' Zeroes the six figure columns on every MstItm row. Each UPDATE below adds onto or
        ' subtracts from them, so without this a previous run's figures would carry over.
        cn1.Execute(" Update MstItm set OpQty=0.00,OpAmt = 0.00,InwQty=0.00,InwAmt=0.00,IssQty=0.00,IssAmt=0.00 ")

        ' amt is the rate expression that values opening and inward amounts from the
        ' MIN-header-dated TrnMINL lines. Net Rate picks NewRate and the other option picks Rate,
        ' and chips discount adds ISNULL(Chips_Disc, 0). Net Rate with discount gives
        ' (TrnMINL.NewRate + ISNULL(TrnMINL.Chips_Disc, 0)).
        If RbNetRate.Checked = True Then
            If ChkChipsDisc.Checked Then
                amt = "(TrnMINL.NewRate + ISNULL(TrnMINL.Chips_Disc, 0))"
            Else
                amt = "(TrnMINL.NewRate)"
            End If
        Else
            If ChkChipsDisc.Checked Then
                amt = "(TrnMINL.Rate + ISNULL(TrnMINL.Chips_Disc, 0))"
            Else
                amt = "(TrnMINL.Rate)"
            End If
        End If
        If RbSummary.Checked = True Or Rbdetail.Checked = True Then
            t5 = "Stock Wise Item Report ( Purchase Unit Wise )"
            ' First opening pair: confirmed TrnMINL lines of this branch, with no date limit.
            ' Quantity is Approvedqty - PreYearIssue + PreYearReturn, valued at NewRate whatever
            ' rate option is chosen, and branch is compared as text with a value computed from
            ' Entno. In every UPDATE here the CASE turns a NULL SUM (no matching rows, or
            ' MstItm.Data other than 'ITM') into 0, so a column never becomes NULL.
            sql = " UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty- TrnMINL.PreYearIssue + PreYearReturn) IS NOT NULL THEN SUM(TrnMINL.Approvedqty - TrnMINL.PreYearIssue + PreYearReturn)  ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'   )"
            cn1.Execute(sql)
            sql = " UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM((TrnMINL.Approvedqty- TrnMINL.PreYearIssue + PreYearReturn) * TrnMINL.NewRate) IS NOT NULL THEN SUM((TrnMINL.Approvedqty - TrnMINL.PreYearIssue + PreYearReturn) * TrnMINL.NewRate) ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'  )"
            cn1.Execute(sql)

            ' Second opening pair: TrnMINL lines whose TrnMIN header is confirmed, dated before
            ' the From date and of this branchno, valued at amt.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty- TrnMINL.PreYearIssue + PreYearReturn) IS NOT NULL THEN SUM(TrnMINL.Approvedqty- TrnMINL.PreYearIssue + PreYearReturn) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fd & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM((TrnMINL.Approvedqty- TrnMINL.PreYearIssue + PreYearReturn) * " & amt & ") IS NOT NULL THEN SUM((TrnMINL.Approvedqty- TrnMINL.PreYearIssue + PreYearReturn) * " & amt & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & fd & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Issues before the From date reduce the opening figures. They are valued at PQty *
            ' Prate, which is why the print handler fills prate first.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt < '" & fd & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (select abc = CASE WHEN  sum(TrnSubIssueL.PQty * TrnSubIssueL.Prate)IS NOT NULL THEN sum(TrnSubIssueL.PQty * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt < '" & fd & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Returns before the From date add back to opening, valued at TrnReturnL.Rate;
            ' TrnReturn is filtered on its Branch column.
            sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (select abc = CASE WHEN  sum(TrnReturnL.RetQty)IS NOT NULL THEN sum(TrnReturnL.RetQty) Else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt < '" & fd & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (select abc = CASE WHEN  sum(TrnReturnL.RetQty * TrnReturnL.Rate)IS NOT NULL THEN sum(TrnReturnL.RetQty * TrnReturnL.Rate) else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt < '" & fd & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Inward figures cover TrnMIN dates from the From date through the To date inclusive,
            ' with the same quantity formula and amt valuation as opening.
            sql = "UPDATE MstItm SET MstItm.InwQty = MstItm.InwQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty- TrnMINL.PreYearIssue + PreYearReturn) IS NOT NULL THEN SUM(TrnMINL.Approvedqty - TrnMINL.PreYearIssue + TrnMINL.PreYearReturn) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt >= '" & fd & "' AND TrnMIN.MINDt <= '" & td & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.InwAmt = MstItm.InwAmt + (SELECT abc = CASE WHEN SUM((TrnMINL.Approvedqty- TrnMINL.PreYearIssue + PreYearReturn) * " & amt & ") IS NOT NULL THEN SUM((TrnMINL.Approvedqty - TrnMINL.PreYearIssue + TrnMINL.PreYearReturn) * " & amt & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt >= '" & fd & "' AND TrnMIN.MINDt <= '" & td & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            ' Issues dated inside the range build IssQty and IssAmt, again at PQty * Prate.
            sql = "UPDATE MstItm SET MstItm.IssQty = MstItm.IssQty + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty) IS NOT NULL THEN sum(TrnSubIssueL.PQty) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt >= '" & fd & "' AND TrnIssue.IssueDt <= '" & td & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.IssAmt = MstItm.IssAmt + (select abc = CASE WHEN  sum((TrnSubIssueL.PQty) * TrnSubIssueL.PRate)IS NOT NULL THEN sum((TrnSubIssueL.PQty) * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt >= '" & fd & "' AND TrnIssue.IssueDt <= '" & td & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
            cn1.Execute(sql)

            ' Returns inside the range are netted against issues instead of added to inward. With
            ' 8 issued and 2 returned, IssQty ends at 6, and closing = opening + inward - 6.
            sql = "UPDATE MstItm SET MstItm.ISSQTY = MstItm.ISSQty - (select abc = CASE WHEN  sum(TrnReturnL.RetQty)IS NOT NULL THEN sum(TrnReturnL.RetQty) Else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt >= '" & fd & "' And TrnReturn.RetDt <= '" & td & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)
            sql = "UPDATE MstItm SET MstItm.ISSAmt = MstItm.ISSAmt - (select abc = CASE WHEN  sum(TrnReturnL.RetQty * TrnReturnL.Rate)IS NOT NULL THEN sum(TrnReturnL.RetQty * TrnReturnL.Rate) else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt >= '" & fd & "' And TrnReturn.RetDt <= '" & td & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
            cn1.Execute(sql)
        End If
        icate = ""
        amt1 = ""
        ILOC = ""
        Dim amt2 As String = ""
        Dim amt3 As String = ""
        Dim amt4 As String = ""
        Dim amt5 As String = ""
        ' Detail adds ItemNo and ItemNmE to both the select list and the GROUP BY, so each item
        ' gets its own row within its category or group.
        If Rbdetail.Checked = True Then
            icate = " MstItm.ItemNo, MstItm.ItemNmE, "
            amt5 = ",MstItm.ItemNo, MstItm.ItemNmE"
        End If
        ' Each grouping builds its own select, and closing is computed in SQL: OpQty 10, InwQty 5
        ' and IssQty 3 give CloQty 12. The inner joins keep only items whose ItGrCd resolves to an
        ' ITEM GROUP row; in category and group modes, PurchaseUnit must also resolve to a UNIT
        ' row. Each query ends inside its WHERE so that the filters below can be appended with
        ' AND.
        If RbCategory.Checked = True Then
            t5 = "Category Wise Stok Summary"
            sql = "SELECT " & icate & " MstItm.ItCate AS Categery," _
                & "SUM(MstItm.OpQty) AS OpQty,SUM(MstItm.OpAmt) AS OpAmt, SUM(MstItm.InwQty) AS InwQty," _
                & "SUM(MstItm.InwAmt) AS InwAmt,SUM(MstItm.IssQty) AS IssQty, SUM(MstItm.IssAmt) AS IssAmt," _
                & "SUM(MstItm.OpQty + MstItm.InwQty - MstItm.IssQty) AS CloQty, SUM(MstItm.OpAmt + MstItm.InwAmt " _
                & "- MstItm.IssAmt) AS CloAmt " _
                & "FROM MstItm INNER JOIN MstGen ON MstItm.ItGrCd = MstGen.MstID INNER JOIN MstGen MstGen_1 " _
                & "ON MstItm.PurchaseUnit = MstGen_1.MstID WHERE (1 = 1) AND (MstItm.Data = 'ITM') AND " _
                & "(MstGen.MstName = 'ITEM GROUP') AND MstGen_1.MstName = 'UNIT' " _
                & " and (MstItm.opqty + MstItm.inwqty + MstItm.issqty) >= 0 "
        ElseIf RbGroup.Checked = True Then
            t5 = "Group Wise Stok Summary"
            ' The group name is looked up per row from MstGen by itgrcd and returned as group1,
            ' which the ORDER BY below uses.
            sql = "SELECT " & icate & " (SELECT name FROM mstgen WHERE mstname = 'item group' AND mstid = mstitm.itgrcd) AS group1,"
            sql = sql & "SUM(MstItm.OpQty) AS OpQty,SUM(MstItm.OpAmt) AS OpAmt, SUM(MstItm.InwQty) AS InwQty," _
                & "SUM(MstItm.InwAmt) AS InwAmt,SUM(MstItm.IssQty) AS IssQty, SUM(MstItm.IssAmt) AS IssAmt," _
                & "SUM(MstItm.OpQty + MstItm.InwQty - MstItm.IssQty) AS CloQty, SUM(MstItm.OpAmt + " _
                & " MstItm.InwAmt - MstItm.IssAmt) AS CloAmt " _
                & "FROM MstItm INNER JOIN MstGen ON MstItm.ItGrCd = MstGen.MstID INNER JOIN MstGen MstGen_1 " _
                & "ON MstItm.PurchaseUnit = MstGen_1.MstID WHERE  (1 = 1) AND (MstItm.Data = 'ITM') AND " _
                & "(MstGen.MstName = 'ITEM GROUP') AND MstGen_1.MstName = 'UNIT' " _
                & " and (MstItm.opqty + MstItm.inwqty + MstItm.issqty) >= 0 "
        ElseIf RbAllS.Checked = True Then
            t5 = "Group and Category wise Stok Summary"
            ' Group-and-category gives one row per category within a group and returns the group
            ' name twice, as Group1 and Expr1; this variant has no UNIT join.
            sql = "SELECT " & icate & " MstItm.ItCate AS Categery, MstGen.Name as Group1, " _
                & "SUM(MstItm.OpQty) AS OpQty, SUM(MstItm.OpAmt) AS OpAmt, SUM(MstItm.InwQty) AS InwQty, " _
                & "SUM(MstItm.InwAmt) AS InwAmt, SUM(MstItm.IssQty) AS IssQty, SUM(MstItm.IssAmt) AS IssAmt, " _
                & "SUM(MstItm.OpQty + MstItm.InwQty - MstItm.IssQty) AS CloQty, SUM(MstItm.OpAmt + " _
                & "MstItm.InwAmt - MstItm.IssAmt) AS CloAmt, MstGen.Name AS Expr1 " _
                & "FROM MstItm INNER JOIN MstGen ON MstItm.ItGrCd = MstGen.MstID " _
                & "WHERE (1 = 1) AND (MstItm.Data = 'ITM') AND (MstGen.MstName = 'ITEM GROUP') and (MstItm.opqty + MstItm.inwqty + MstItm.issqty) >= 0 "
        End If
        ' Each filter applies whenever its box holds non-blank text, with quotes doubled. The
        ' checkbox handlers clear the text when a box is unticked, so an unticked filter adds
        ' nothing.
        If Len(Trim(gridtxtitemnm.TextBox1.Text)) > 0 Then
            sql = sql & " and MstItm.ItemNmE = '" & gridtxtitemnm.TextBox1.Text.Replace("'", "''") & "' "
        End If
        If Len(Trim(GridtxtitemGroup.TextBox1.Text)) > 0 Then
            sql = sql & " and MstGen.Name = '" & GridtxtitemGroup.TextBox1.Text.Replace("'", "''") & "' "
        End If
        If Len(Trim(GridtxtitemCate.TextBox1.Text)) > 0 Then
            sql = sql & " and MstItm.ItCate = '" & GridtxtitemCate.TextBox1.Text.Replace("'", "''") & "' "
        End If
        If GridtxtDept.TextBox1.Text.Trim.Length > 0 Then
            sql = sql & "and mstgen_1.name = '" & GridtxtDept.TextBox1.Text.Replace("'", "''") & "'"
        End If

        ' The GROUP BY matches the chosen grouping, and amt5 appends the item columns in detail
        ' mode.
        If RbCategory.Checked = True Then
            sql = sql & "GROUP BY MstItm.ItCate " & amt5 & " ORDER BY MstItm.ItCate"
        ElseIf RbGroup.Checked = True Then
            sql = sql & "GROUP BY MstItm.itgrcd " & amt5 & " ORDER BY group1"
        ElseIf RbAllS.Checked = True Then
            sql = sql & "GROUP BY MstItm.ItCate, MstGen.Name " & amt5 & " ORDER BY MstGen.Name, MstItm.ItCate"
        ElseIf RbItemAge.Checked = True Then
            If RbSummary.Checked Then
            Else
                sql = sql & " ORDER BY " & amt3
            End If
        End If


        ' With no matching rows the run ends with a message before R_Set1 is touched.
        rs.Open(sql, cn1, 1, 3)
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        ' R_Set1 holds the column layout for report 'SWIR'. It is deleted and rebuilt on each run,
        ' then read back below ordered by AutoNo.
        cn1.Execute("Delete From R_Set1 where reportname='SWIR'")
        amt2 = ""
        amt4 = ""
        Dim ROWHI As String = ""
        Dim ROWH As String = ""
        If Rbdetail.Checked = True Then
            Inst_RSet1("ItemNo", "ITEM No.", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("ItemNmE", "ITEM NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
        End If
        ' In group-and-category mode, a ticked group box puts group1, and a ticked category box
        ' puts Categery, into the extra arguments given to every numeric column, and that text
        ' column is left out. With neither ticked, both text columns are listed and those
        ' arguments stay empty.
        If RbAllS.Checked = True Then
            If chkitemgroup.Checked = True Then
                If amt2 = "" Then
                    amt2 = "group1"
                End If
            End If
            If chkitemgroup.Checked = False And chkitemcate.Checked = True Then
                ROWH = 1
            Else
                ROWH = 15
            End If
            If chkitemcate.Checked = True Then
                If amt4 = "" Then
                    amt4 = "Categery"
                End If
            End If
            If chkitemgroup.Checked = False And chkitemcate.Checked = True And RbAllS.Checked = False Then
                ROWHI = 1
            Else
                ROWHI = 15
            End If
            If Not chkitemgroup.Checked Then
                Inst_RSet1("Group1", "Group", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            If Not chkitemcate.Checked Then
                Inst_RSet1("Categery", "ITEM CATEGORY", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            ' Every numeric column has the format 0.00, and both arguments carry the grouping
            ' names chosen above.
            Inst_RSet1("OpQty", "OPN QTY", 12, 2, "N", "R", 1, "0.00", amt4, amt2, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("OpAmt", "OPN AMT", 12, 3, "N", "R", 1, "0.00", amt4, amt2, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwQty", "INW QTY", 12, 4, "N", "R", 1, "0.00", amt4, amt2, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwAmt", "INW AMT", 12, 5, "N", "R", 1, "0.00", amt4, amt2, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssQty", "ISS QTY", 12, 6, "N", "R", 1, "0.00", amt4, amt2, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssAmt", "ISS AMT", 12, 7, "N", "R", 1, "0.00", amt4, amt2, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloQty", "CLO QTY", 12, 6, "N", "R", 1, "0.00", amt4, amt2, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloAmt", "CLO AMT", 12, 7, "N", "R", 1, "0.00", amt4, amt2, "", "", "Y", "", "", "SWIR", "N", "")
        ElseIf RbGroup.Checked = True Then
            ' Group mode follows the same rule with group1 only.
            If chkitemgroup.Checked = True Then
                If amt2 = "" Then
                    amt2 = "group1"
                End If
            End If
            If Not chkitemgroup.Checked Then
                Inst_RSet1("group1", "GROUP", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            Inst_RSet1("OpQty", "OPN QTY", 12, 2, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("OpAmt", "OPN AMT", 12, 3, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwQty", "INW QTY", 12, 4, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwAmt", "INW AMT", 12, 5, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssQty", "ISS QTY", 12, 6, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssAmt", "ISS AMT", 12, 7, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloQty", "CLO QTY", 12, 6, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloAmt", "CLO AMT", 12, 7, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
        ElseIf RbCategory.Checked = True Then
            ' Category mode follows the same rule with Categery only; its text column is 20 wide
            ' instead of 15.
            If chkitemcate.Checked = True Then
                If amt2 = "" Then
                    amt2 = "Categery"
                End If
            End If
            If Not chkitemcate.Checked Then
                Inst_RSet1("Categery", "ITEM CATEGORY", 20, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            Inst_RSet1("OpQty", "OPN QTY", 12, 2, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("OpAmt", "OPN AMT", 12, 3, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwQty", "INW QTY", 12, 4, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("InwAmt", "INW AMT", 12, 5, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssQty", "ISS QTY", 12, 6, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("IssAmt", "ISS AMT", 12, 7, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloQty", "CLO QTY", 12, 6, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("CloAmt", "CLO AMT", 12, 7, "N", "R", 1, "0.00", amt2, "", "", "", "Y", "", "", "SWIR", "N", "")
        End If

        ' An empty layout means no column rows were inserted, so the data recordset is closed as
        ' well before leaving.
        sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
        rs6.Open(sql, cn1, 1, 3)
        If rs6.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs6.Close()
            rs.Close()
            Exit Sub
        End If
        ' The layout is applied first, then the data recordset is exported in the format named in
        ' ComboBox1.
        ks002Lib.Set_Repot_Format(rs6)
        iERepoFileName = "C:\temp1\2.html"

        ' ServerDate is called again so the print-out time put into t3 is current.
        ServerDate()
        ' WIN writes HTML to C:\temp1\2.html and opens FrmBrowser with PL set to L. DOS writes
        ' C:\temp1\2.txt and starts the executable in C:\Temp1 with that file as its argument.
        ' EXCEL passes no file name. Any other text produces no output, though both recordsets are
        ' still closed.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1)
        End If
        rs.Close()
        rs6.Close()
    End Sub
    ''' <summary>
    ''' Builds the new stock-age report. It fills tempdb.dbo.Rpt_Age with this host's stock rows up
    ''' to the To date, then either lists them (Detail) or totals their amounts by age range in
    ''' tempdb.dbo.t1, one row per grouping (Summary). Rows carry the host name, so several
    ''' workstations can share the table.
    ''' </summary>
    Private Sub AGENEW()
        ' tempdb is emptied when SQL Server restarts, so the table is created here whenever it is
        ' missing; Host defaults to host_name() of the inserting session.
        sql = "IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Rpt_Age')"
        sql = sql & " CREATE TABLE tempdb.dbo.Rpt_Age ("
        sql = sql & " [Dep] [varchar] (50)  ,"
        sql = sql & " [Grp] [varchar] (50)  ,"
        sql = sql & " [Cat] [varchar] (50)  ,"
        sql = sql & " [cditem] [varchar] (10)  ,"
        sql = sql & " [ItemName] [varchar] (50)  ,"
        sql = sql & " [Qty] [float] NULL,"
        sql = sql & " [Units] [varchar] (10)  ,"
        sql = sql & " [MinAuto][int] null,"
        sql = sql & " [MinEntno] [int] NULL ,"
        sql = sql & " [Age] int null,"
        sql = sql & " [Rate][float] NULL,"
        sql = sql & " [date][datetime] NULL,"
        sql = sql & " [Host]  varchar(50) NULL CONSTRAINT [DF_Rpt_Age_Host] DEFAULT host_name())"
        cn1.Execute(sql)
        Dim icate, ILOC, amt, amt1 As String
        Dim rs, rs2 As New ADODB.Recordset

        amt = ""
        Dim fd As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        Dim td As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        t2 = "DATE : " & fd & " TO " & td & ""

        If RbItemAge.Checked = True Then
            t2 = "Till DATE : " & td & ""
        End If

        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, 1, 3)
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
        End If

        icate = ""
        amt1 = ""
        ILOC = ""

        Dim amt2 As String = ""
        Dim amt3 As String = ""
        Dim amt4 As String = ""

        ' t1 is dropped ahead of the SELECT INTO below, which fails if the table already exists.
        ' The check runs in tempdb through commexe because INFORMATION_SCHEMA reads the current
        ' database.
        sql = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 't1') DROP TABLE t1"
        commexe(sql, "tempdb")
        If chkDepartmentWise.Checked = True Then
            ' Only this host's earlier rows are deleted, so reruns don't duplicate rows and other
            ' workstations' rows stay.
            cn1.Execute("delete from [tempdb].[dbo].[Rpt_Age] where host='" & HostNm.ToString.Replace("'", "''") & "'")
            sql = " INSERT INTO [tempdb].[dbo].[Rpt_Age]"
            sql = sql & " ([Dep],[Grp], [Cat], [cditem],[ItemName],[Qty],[Units],[MinEntno],[Age],[Rate],[date],[Host])"
            ' Quantity on hand per line is approvedqty - Issueunitqty + IssRQty - PreYearIssue +
            ' PreYearReturn, with nulls counted as 0. For 100 approved, 30 issued and 5 returned
            ' and no prior-year figures, Qty is 75.
            sql = sql & " (SELECT   Dept.Name As Dep,MstGen.Name AS GRP, MstItm.ItCate AS CAT,   MstItm.CdItem, MstItm.ItemNmE, SUM(ISNULL(TrnMINL.approvedqty, '0') - ISNULL(TrnMINL.Issueunitqty, '0') + ISNULL(TrnMINL.IssRQty, '0') "
            sql = sql & " - ISNULL(TrnMINL.PreYearIssue, 0) + ISNULL(TrnMINL.PreYearReturn, 0)) AS Qty,MstItm.Unit,TrnMINL.Entno,  "
            ' Age is counted in days up to the To date. It uses the MIN
            ' header date, then the line's min_dt, then a fixed default date.
            sql = sql & "  DATEDIFF(day, ISNULL(TrnMIN.MINDt, ISNULL(TrnMINL.min_dt,'2011-04-01')), '" & td & "') AS Age,TrnMINL.NewRate AS Rate, Trnmin.mindt as dt, host_name() as host "
            ' Dept is a LEFT join, but the WHERE on Dept.MstName drops lines whose item has no
            ' department row.
            sql = sql & " FROM         TrnMINL INNER JOIN"
            sql = sql & " MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN"
            sql = sql & " MstGen ON MstItm.ItGrCd = MstGen.MstID LEFT OUTER JOIN"
            sql = sql & " MstGen As Dept ON MstItm.DeptCd = Dept.MstID LEFT OUTER JOIN"
            sql = sql & " TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo"
            sql = sql & " WHERE     (TrnMINL.IsEditDel = 'C') AND (MstGen.MstName = 'ITEM GROUP')  AND (DEPT.MstName='DEPARTMENT') "
            ' Lines dated after the To date are excluded, so Age is never negative for a dated
            ' line; a line dated 45 days before the To date gets Age 45. Grouping by Entno keeps
            ' one row per item per TrnMINL entry number, rate and age.
            sql = sql & " AND ISNULL(TrnMIN.MINDt, ISNULL(TrnMINL.min_dt,'2011-04-01')) <= '" & td & "' "
            sql = sql & " GROUP BY Dept.Name,MstItm.CdItem, MstItm.ItemNmE, MstItm.Unit, TrnMINL.NewRate, DATEDIFF(day, ISNULL(TrnMIN.MINDt, ISNULL(TrnMINL.min_dt, '2011-04-01')), '" & td & "'), MstItm.ItCate,MstGen.Name,TrnMINL.Entno,TrnMIN.MINdt )"
        Else
            cn1.Execute("delete from [tempdb].[dbo].[Rpt_Age] where host='" & HostNm.ToString.Replace("'", "''") & "'")
            sql = " INSERT INTO [tempdb].[dbo].[Rpt_Age]"
            sql = sql & " ([Grp], [Cat], [cditem],[ItemName],[Qty],[Units],[MinEntno],[Age],[Rate],[date],[Host])"
            sql = sql & " (SELECT   MstGen.Name AS GRP, MstItm.ItCate AS CAT,   MstItm.CdItem, MstItm.ItemNmE, SUM(ISNULL(TrnMINL.approvedqty, '0') - ISNULL(TrnMINL.Issueunitqty, '0') + ISNULL(TrnMINL.IssRQty, '0') "
            sql = sql & " - ISNULL(TrnMINL.PreYearIssue, 0) + ISNULL(TrnMINL.PreYearReturn, 0)) AS Qty,MstItm.Unit,TrnMINL.Entno,  "
            sql = sql & "  DATEDIFF(day, ISNULL(TrnMIN.MINDt, ISNULL(TrnMINL.min_dt,'2011-04-01')), '" & td & "') AS Age,TrnMINL.NewRate AS Rate, Trnmin.mindt as dt, host_name() as host "
            sql = sql & " FROM         TrnMINL INNER JOIN"
            sql = sql & " MstItm ON TrnMINL.CdItem = MstItm.CdItem INNER JOIN"
            sql = sql & " MstGen ON MstItm.ItGrCd = MstGen.MstID LEFT OUTER JOIN"
            sql = sql & " TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo"
            sql = sql & " WHERE     (TrnMINL.IsEditDel = 'C') AND (MstGen.MstName = 'ITEM GROUP')"
            sql = sql & " AND ISNULL(TrnMIN.MINDt, ISNULL(TrnMINL.min_dt,'2011-04-01')) <= '" & td & "' "
            sql = sql & " GROUP BY MstItm.CdItem, MstItm.ItemNmE, MstItm.Unit, TrnMINL.NewRate, DATEDIFF(day, ISNULL(TrnMIN.MINDt, ISNULL(TrnMINL.min_dt, '2011-04-01')), '" & td & "'), MstItm.ItCate,MstGen.Name,TrnMINL.Entno,TrnMIN.MINdt )"
        End If
        ' A single INSERT ... SELECT fills the table; the two variants differ only in the
        ' department column.
        cn1.Execute(sql)

        If chkDepartmentWise.Checked = True Then
            ' The amount is computed here as qty*rate. round(qty,2) > 0 drops exhausted and
            ' negative stock: a quantity of 0.004 rounds to 0 and is left out.
            sql = "SELECT Dep, Grp, Cat, cditem, ItemName, Qty, Units , MinEntno, Age, Rate, date,qty*rate as amt, Host FROM Tempdb.dbo.Rpt_Age where round(isnull(qty,0),2)>0 and host='" & HostNm.ToString.Replace("'", "''") & "' "
        Else
            sql = "SELECT Grp, Cat, cditem, ItemName, Qty, Units ,MinEntno, Age, Rate, date,qty*rate as amt, Host FROM Tempdb.dbo.Rpt_Age where round(isnull(qty,0),2)>0 and host='" & HostNm.ToString.Replace("'", "''") & "' "
        End If

        ' Unlike the other builders, these filters apply only when the checkbox is ticked as well
        ' as the text filled.
        If chkitemwise.Checked And gridtxtitemnm.TextBox1.Text.Trim <> "" Then
            sql = sql & " AND ItemName='" & gridtxtitemnm.TextBox1.Text.Replace("'", "''") & "'"
        End If
        If chkitemgroup.Checked And GridtxtitemGroup.TextBox1.Text.Trim <> "" Then
            sql = sql & " and grp='" & GridtxtitemGroup.TextBox1.Text.Replace("'", "''") & "'"
        End If
        If chkitemcate.Checked And GridtxtitemCate.TextBox1.Text.Trim <> "" Then
            sql = sql & " and cat='" & GridtxtitemCate.TextBox1.Text.Replace("'", "''") & "'"
        End If

        ' The summary groups by the ticked columns, so when none is ticked category is forced on.
        ' Setting the box also runs chkitemcate_CheckedChanged, which enables and focuses the
        ' category lookup.
        If RbSummary.Checked = True Then
            If chkitemwise.Checked = False And chkitemcate.Checked = False And chkitemgroup.Checked = False Then
                chkitemcate.Checked = True
            End If
        End If

        ' Each ticked grouping extends several fragments: amt3 the select columns, amt4 the
        ' conditions tying t1 rows to the outer alias tt1, amt2 the GROUP BY list, amt the ORDER
        ' BY list, and t5 the title. With item and category ticked: amt3 is "ItemName, Cat, ",
        ' amt2 is "ItemName, Cat", amt is "Cat, ItemName" and t5 is "Category, Item Wise Item Item
        ' Stock Age Report".
        t5 = ""
        If chkitemwise.Checked = True Then
            t5 = "Item Wise Item Item Stock Age Report"
            amt3 = "ItemName, "
            amt4 = amt4 & " and rtrim(tempdb.dbo.t1.ItemName)=tt1.ItemName "
            amt2 = "ItemName"
            If amt = "" Then
                amt = "ItemName"
            Else
                amt = amt & "ItemName, "
            End If
        End If

        If chkitemcate.Checked = True Then

            If t5 = "" Then
                t5 = "Category Wise Item Stock Report"
            Else
                t5 = "Category, " & t5
            End If

            icate = " tempdb.dbo.Rpt_Age.Cat," & icate
            amt4 = amt4 & " and rtrim(tempdb.dbo.t1.Cat)=tt1.Cat"
            If amt2 = "" Then
                amt2 = "Cat"
            Else
                amt2 = amt2 & ", Cat"
            End If
            amt3 = amt3 & "Cat, "
            ILOC = ILOC & "Cat, "
            If amt = "" Then
                amt = "Cat"
            Else
                amt = "Cat, " & amt
            End If
        End If

        ' Group is prepended last, so with all three ticked the ORDER BY is Grp, Cat, then
        ' ItemName.
        If chkitemgroup.Checked = True Then
            If t5 = "" Then
                t5 = "Group Wise Item Stock Age Report"
            Else
                t5 = "Group, " & t5
            End If
            If amt1 = "" Then
                amt1 = "MstGen.Name"
            Else
                amt1 = amt1 & "MstGen.Name,"
            End If
            icate = " MstGen.Name AS Grp," & icate
            amt4 = amt4 & " and rtrim(tempdb.dbo.t1.Grp)=tt1.Grp "
            If amt2 = "" Then
                amt2 = "Grp"
            Else
                amt2 = amt2 & ", Grp"
            End If
            amt3 = amt3 & "Grp, "
            ILOC = ILOC & "Grp,"
            If amt = "" Then
                amt = "Grp"
            Else
                amt = "Grp," & amt
            End If
        End If
        Dim amt2_1 As String = ""
        Dim amt3_1 As String = ""
        Dim amt4_1 As String = ""
        Dim amt5_1 As String = ""


        ' In summary mode the row query becomes a derived table copied into tempdb.dbo.t1 with an
        ' extra TotDay column. CAST to varchar without a length makes a 30-character column, wide
        ' enough for the bucket labels set next.
        If RbSummary.Checked = True Then
            sql = "SELECT *,CAST('abc' AS varchar) AS TotDay INTO tempdb.dbo.t1 FROM (" & sql & ") DERIVEDTBL"
            cn1.Execute(sql)
            ' Each update labels rows by Age in days. Because the updates run in this order, an
            ' age of exactly 365 first gets '181 To 365 Days' and then '365 And Above'; an age of
            ' 45 ends in '31 To 60 Days'.
            sql = "update tempdb.dbo.t1 set totday='0 To 30 Days' where age between 0 and 30"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.t1 set totday='31 To 60 Days' where age between 31 and 60"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.t1 set totday='61 To 90 Days' where age between 61 and 90"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.t1 set totday='91 To 120 Days' where age between 91 and 120"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.t1 set totday='121 To 150 Days' where age between 121 and 150"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.t1 set totday='151 To 180 Days' where age between 151 and 180"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.t1 set totday='181 To 365 Days' where age between 181 and 365"
            cn1.Execute(sql)
            sql = "update tempdb.dbo.t1 set totday='365 And Above' where age >= 365"
            cn1.Execute(sql)
            ' Gives one row per group value of tt1. Each bucket column is a correlated subquery
            ' that sums amt over t1 rows with that label and the same group values through amt4,
            ' and Total sums every label. A group with no stock in a bucket shows NULL there. With
            ' only category ticked, the query groups and orders by Cat.
            sql = "select " & amt3 & " " _
                 & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '0 To 30 Days' " & amt4 & ") as [0 To 30 Days], " _
                 & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '31 To 60 Days' " & amt4 & ") as [31 To 60 Days], " _
                 & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '61 To 90 Days' " & amt4 & ") as [61 To 90 Days], " _
                 & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '91 To 120 Days' " & amt4 & ") as [91 To 120 Days], " _
                 & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '121 To 150 Days' " & amt4 & ") as [121 To 150 Days], " _
                 & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '151 To 180 Days' " & amt4 & ") as [151 To 180 Days], " _
                 & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '181 To 365 Days' " & amt4 & ") as [181 To 365 Days], " _
                 & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '365 And Above' " & amt4 & ") as [365 And Above], " _
                 & "(select sum(amt) from tempdb.dbo.t1 where 1=1 " & amt4 & ") as [Total]" _
                 & "from tempdb.dbo.t1 as tt1 group by " & amt2 & " order by " & amt & ""


        End If

        ' Detail rows are sorted by item name, age or amount, ascending or descending, with item
        ' name breaking ties; the department variant sorts by department first.
        If Rbdetail.Checked = True Then

            If chkDepartmentWise.Checked = True Then
                If Rbitem.Checked = True Then
                    If Rbasc.Checked = True Then
                        sql = sql & " ORDER BY Dep,itemname"
                    Else
                        sql = sql & " ORDER BY Dep,itemname Desc"
                    End If
                End If
                If Rbage.Checked = True Then
                    If Rbasc.Checked = True Then
                        sql = sql & " ORDER BY Dep,age, itemname"
                    Else
                        sql = sql & " ORDER BY Dep,age desc, itemname  "
                    End If
                End If
                If Rbamt.Checked = True Then
                    If Rbasc.Checked = True Then
                        sql = sql & " ORDER BY Dep,amt,itemname"
                    Else
                        sql = sql & " ORDER BY Dep,amt desc,itemname "
                    End If
                End If
            Else

                If Rbitem.Checked = True Then
                    If Rbasc.Checked = True Then
                        sql = sql & " ORDER BY itemname"
                    Else
                        sql = sql & " ORDER BY itemname desc"
                    End If
                End If
                If Rbage.Checked = True Then
                    If Rbasc.Checked = True Then
                        sql = sql & " ORDER BY age, itemname"
                    Else
                        sql = sql & " ORDER BY age desc, itemname  "
                    End If
                End If
                If Rbamt.Checked = True Then
                    If Rbasc.Checked = True Then
                        sql = sql & " ORDER BY amt,itemname"
                    Else
                        sql = sql & " ORDER BY amt desc,itemname "
                    End If
                End If
            End If
        End If
        ' The query opened here is either the detail list or the summary, depending on the mode.
        rs.Open(sql, cn1, 1, 3)
        If rs.EOF Then
            MsgBox(" Record Not Found ...", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        cn1.Execute("Delete From R_Set1 where reportname='SWIR'")
        ' Detail layout: the department variant shows Dep where the other shows Units, and both
        ' end with amount and age.
        If Rbdetail.Checked = True Then
            If chkDepartmentWise.Checked = True Then
                Inst_RSet1("cditem", "ITEM No.", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Inst_RSet1("ItemName", "ITEM NAME", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Inst_RSet1("Dep", "DEPARTMENT", 21, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Inst_RSet1("Qty", "QUANTITY", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                Inst_RSet1("Rate", "RATE", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Inst_RSet1("Amt", "AMOUNT", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                Inst_RSet1("Age", "IITEM AGE", 5, 2, "N", "R", 1, "0", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Else
                Inst_RSet1("cditem", "ITEM No.", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Inst_RSet1("ItemName", "ITEM NAME", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Inst_RSet1("Units", "UNITS", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Inst_RSet1("Qty", "QUANTITY", 10, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                Inst_RSet1("Rate", "RATE", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "SWIR", "N", "")
                Inst_RSet1("Amt", "AMOUNT", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
                Inst_RSet1("Age", "IITEM AGE", 5, 2, "N", "R", 1, "0", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
        End If

        ' Summary layout: amt2_1 takes the first ticked of Dept, Grp and Cat, and amt3_1 the next
        ' ticked one not already in amt2_1; both go to every bucket column, and a grouping named
        ' in amt3_1 gets no text column. With group and category ticked, amt2_1 is Grp, amt3_1 is
        ' Cat, and only the Grp text column is inserted. With category alone, amt2_1 is Cat and
        ' the Cat column is inserted.
        If RbSummary.Checked = True Then
            If ChkDept.Checked Then
                If amt2_1 = "" Then
                    amt2_1 = "Dept"
                End If
            ElseIf chkitemgroup.Checked = True Then
                If amt2_1 = "" Then
                    amt2_1 = "Grp"
                End If
            ElseIf chkitemcate.Checked = True Then
                If amt2_1 = "" Then
                    amt2_1 = "Cat"
                End If
            End If
            If chkitemgroup.Checked = True And amt2_1 <> "Grp" Then
                If amt3_1 = "" Then
                    amt3_1 = "Grp"
                End If
            ElseIf chkitemcate.Checked = True And amt2_1 <> "Cat" Then
                If amt3_1 = "" Then
                    amt3_1 = "Cat"
                End If
            End If
            If chkitemwise.Checked = True Then
                Inst_RSet1("ItemName", "ITEM NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            If chkitemgroup.Checked = True And amt3_1 <> "Grp" Then
                Inst_RSet1("Grp", "ITEM GROUP", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            If chkitemcate.Checked = True And amt3_1 <> "Cat" Then
                Inst_RSet1("Cat", "ITEM CATEGORY", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            Inst_RSet1("0 To 30 Days", "0 TO 30 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("31 To 60 Days", "31 TO 60 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("61 To 90 Days", "61 TO 90 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("91 To 120 Days", "91 TO 120 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("121 To 150 Days", "121 TO 150 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("151 To 180 Days", "151 TO 180 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("181 To 365 Days", "181 TO 365 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("365 And Above", "365 And Above", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("Total", "Total", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "", "", "", "SWIR", "N", "")
        End If

        ' Layout loading and export follow the same steps as in itm_Sto_Stmt.
        sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
        rs2.Open(sql, cn1, 1, 3)

        If rs2.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs2.Close()
            rs.Close()
            Exit Sub
        End If
        ks002Lib.Set_Repot_Format(rs2)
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
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1)
        End If
        rs.Close()
        rs2.Close()
    End Sub
    ''' <summary>
    ''' Saves the output type whenever it changes. An emptied box stores WIN, so the next Load also
    ''' starts on WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", "WIN")
        Else
            INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Ticking enables the item lookup and focuses it. Unticking disables it, clears its text so
    ''' the report filters ignore it, and calls gridvis on the control.
    ''' </summary>
    Private Sub chkitemwise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemwise.CheckedChanged
        If chkitemwise.Checked = True Then
            gridtxtitemnm.Enabled = True
            gridtxtitemnm.TextBox1.Focus()
        Else
            gridtxtitemnm.Enabled = False
            gridtxtitemnm.TextBox1.Text = ""
            gridtxtitemnm.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the group lookup; clearing the text is what removes the group filter from
    ''' the queries.
    ''' </summary>
    Private Sub chkitemgroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemgroup.CheckedChanged
        If chkitemgroup.Checked = True Then
            GridtxtitemGroup.Enabled = True
            GridtxtitemGroup.TextBox1.Focus()
        Else
            GridtxtitemGroup.Enabled = False
            GridtxtitemGroup.TextBox1.Text = ""
            GridtxtitemGroup.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the category lookup.
    ''' </summary>
    Private Sub chkitemcate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkitemcate.CheckedChanged
        If chkitemcate.Checked = True Then
            GridtxtitemCate.Enabled = True
            GridtxtitemCate.TextBox1.Focus()
        Else
            GridtxtitemCate.Enabled = False
            GridtxtitemCate.TextBox1.Text = ""
            GridtxtitemCate.gridvis()
        End If
    End Sub

    ''' <summary>
    ''' Switching to the item age report shows the age panels and hides the From date, because these
    ''' reports use only the To date; it also selects Detail and resets the group and category
    ''' boxes. ChkDept is shown, ticked, then unticked and hidden, so its handler runs twice and
    ''' leaves the department lookup disabled and empty. Leaving the age report hides the same
    ''' panels and selects Summary.
    ''' </summary>
    Private Sub RbItemAge_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RbItemAge.CheckedChanged
        If RbItemAge.Checked Then
            GridtxtDept.Visible = True
            ChkDept.Visible = True
            ChkDept.Checked = True
            dtpickerfrom.Visible = False
            lblfrom.Visible = False
            Rbdetail.Checked = True
            ChkDept.Checked = False
            ChkDept.Visible = False
            GridtxtDept.Visible = False
            chkitemgroup.Checked = False
            chkitemgroup.Visible = True
            GridtxtitemGroup.Visible = True
            chkitemcate.Checked = False
            chkitemcate.Visible = True
            GridtxtitemCate.Visible = True
            Panel4.Visible = True
            Panel3.Visible = True
        Else
            Panel4.Visible = False
            Panel3.Visible = False
            GridtxtDept.Visible = False
            ChkDept.Visible = False
            ChkDept.Checked = False
            dtpickerfrom.Visible = True
            lblfrom.Visible = True
            RbSummary.Checked = True
        End If
        ' The age range boxes appear only for the age report in summary mode, and they are cleared
        ' each time they appear.
        If RbItemAge.Checked = True And RbSummary.Checked Then
            Label1.Visible = True
            Label2.Visible = True
            TxtItmAgeFrom.Visible = True
            TxtItmAgeTo.Visible = True
            TxtItmAgeFrom.Clear()
            TxtItmAgeTo.Clear()
        Else
            Label1.Visible = False
            Label2.Visible = False
            TxtItmAgeFrom.Visible = False
            TxtItmAgeTo.Visible = False
        End If

        ' Choosing the age report ticks ChkNewAge, so Print runs AGENEW by default; leaving it
        ' unticks and hides the box.
        If RbItemAge.Checked Then
            ChkNewAge.Visible = True
            ChkNewAge.Checked = True
        Else
            ChkNewAge.Checked = False
            ChkNewAge.Visible = False
        End If
    End Sub

    Private Sub Panel8_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        GropboxRePaint(Panel8)
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    ''' <summary>
    ''' Category grouping is forced on for age summaries; any other combination unticks it and hides
    ''' the age range inputs.
    ''' </summary>
    Private Sub RbSummary_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RbSummary.CheckedChanged
        If RbSummary.Checked = True And RbItemAge.Checked = True Then
            chkitemcate.Checked = True
        Else
            chkitemcate.Checked = False
            Label1.Visible = False
            Label2.Visible = False
            TxtItmAgeFrom.Visible = False
            TxtItmAgeTo.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control, which triggers Validating on this box.
    ''' </summary>
    Private Sub TxtItmAgeFrom_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtItmAgeFrom.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Assigning the text to an Integer converts it; text that doesn't convert throws
    ''' InvalidCastException, which shows a message and cancels, keeping focus in the box. Otherwise
    ''' From must not exceed a filled To box, so From 40 with To 30 is rejected.
    ''' </summary>
    Private Sub TxtItmAgeFrom_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtItmAgeFrom.Validating
        ' Mono validates hidden boxes too when the form closes: an unused age range is not checked.
        If Not TxtItmAgeFrom.Visible Then Exit Sub
        Dim intnumber As Integer
        Try
            intnumber = TxtItmAgeFrom.Text
        Catch ex As System.InvalidCastException
            MsgBox("Please Enter only Numeric Value", MsgBoxStyle.Information, devlop)
            e.Cancel = True
            Exit Sub
        End Try
        If Len(Trim(TxtItmAgeFrom.Text)) = 0 Then
            MsgBox("Please Enter any Number of Days", MsgBoxStyle.Information, devlop)
            e.Cancel = True
        Else
            If Len(Trim(TxtItmAgeTo.Text)) > 0 Then
                If Val(TxtItmAgeFrom.Text) > Val(TxtItmAgeTo.Text) Then
                    MsgBox("Please Enter Days Less Then To Days", MsgBoxStyle.Information, devlop)
                    e.Cancel = True
                Else
                End If
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same Enter-to-Tab behaviour for the To box.
    ''' </summary>
    Private Sub TxtItmAgeTo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtItmAgeTo.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the From check: To 30 with From 40 is rejected from this side too, so the pair is
    ''' checked whichever box loses focus.
    ''' </summary>
    Private Sub TxtItmAgeTo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TxtItmAgeTo.Validating
        ' Mono validates hidden boxes too when the form closes: an unused age range is not checked.
        If Not TxtItmAgeTo.Visible Then Exit Sub
        Dim intnumber As Integer
        Try
            intnumber = TxtItmAgeTo.Text
        Catch ex As System.InvalidCastException
            MsgBox("Please Enter only Numeric Value", MsgBoxStyle.Information, devlop)
            e.Cancel = True
            Exit Sub
        End Try
        If Len(Trim(TxtItmAgeTo.Text)) = 0 Then
            MsgBox("Please Enter any Number of Days", MsgBoxStyle.Information, devlop)
            e.Cancel = True
        Else
            If Len(Trim(TxtItmAgeFrom.Text)) > 0 Then
                If Val(TxtItmAgeFrom.Text) > Val(TxtItmAgeTo.Text) Then
                    MsgBox("Please Enter Days Grater Then From Days", MsgBoxStyle.Information, devlop)
                    e.Cancel = True
                Else
                End If
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets both grouping boxes and shows both lookups. Unticking a ticked box runs its handler,
    ''' which clears that lookup's text and with it the filter.
    ''' </summary>
    Private Sub RbAllS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RbAllS.CheckedChanged
        If RbAllS.Checked Then
            chkitemgroup.Checked = False
            chkitemgroup.Visible = True
            GridtxtitemGroup.Visible = True
            chkitemcate.Checked = False
            chkitemcate.Visible = True
            GridtxtitemCate.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Group mode offers only the group lookup; the category box is unticked and hidden.
    ''' </summary>
    Private Sub RbGroup_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RbGroup.CheckedChanged
        If RbGroup.Checked Then
            chkitemgroup.Checked = False
            chkitemgroup.Visible = True
            GridtxtitemGroup.Visible = True
            chkitemcate.Checked = False
            chkitemcate.Visible = False
            GridtxtitemCate.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Category mode offers only the category lookup; the group box is unticked and hidden.
    ''' </summary>
    Private Sub RbCategory_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RbCategory.CheckedChanged
        If RbCategory.Checked Then
            chkitemgroup.Checked = False
            chkitemgroup.Visible = False
            GridtxtitemGroup.Visible = False
            chkitemcate.Checked = False
            chkitemcate.Visible = True
            GridtxtitemCate.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The department lookup text is cleared on both transitions, so each toggle starts from an
    ''' empty filter.
    ''' </summary>
    Private Sub ChkDept_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkDept.CheckedChanged
        If ChkDept.Checked Then
            GridtxtDept.Enabled = True
            GridtxtDept.TextBox1.Clear()
            GridtxtDept.TextBox1.Focus()
        Else
            GridtxtDept.Enabled = False
            GridtxtDept.TextBox1.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Builds the older stock-age report. It runs the stored procedure AgeRerpot02 with the To
    ''' date, then reads the tempdb.dbo.Rpt_Age rows whose host equals host_name(), and either lists
    ''' them or totals them by age range in t1 as AGENEW does, without a Total column.
    ''' </summary>
    Private Sub AgeRpt()
        Dim icate, ILOC, amt, amt1 As String
        Dim rs, rs2 As New ADODB.Recordset
        amt = ""
        Dim current As String = HostNm
        Dim fd As String = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        Dim td As String = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        t2 = "DATE : " & fd & " TO " & td & ""

        If RbItemAge.Checked = True Then
            t2 = "Till DATE : " & td & ""
        End If

        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs.Open(sql, cn1, 1, 3)
        If rs.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        Else
            t1 = rs.Fields("CmpNme").Value
            rs.Close()
        End If

        ' Same drop of t1 as in AGENEW, for the SELECT INTO further down.
        sql = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 't1') DROP TABLE t1"
        commexe(sql, "tempdb")

        ' Same forced category grouping as in AGENEW when no grouping is ticked for a summary.
        If RbSummary.Checked = True Then
            If chkitemwise.Checked = False And chkitemcate.Checked = False And chkitemgroup.Checked = False Then
                chkitemcate.Checked = True
            End If
        End If

        icate = ""
        amt1 = ""
        ILOC = ""
        Dim amt2 As String = ""
        Dim amt3 As String = ""
        Dim amt4 As String = ""
        Dim amt5 As String = ""
        Dim amt6 As String = ""


        ' Builds the same fragments as AGENEW; the t5 title built here is cleared in the item age
        ' path below.
        If chkitemwise.Checked = True Then
            t5 = "Item Wise Item Item Stock Age Report"
            amt3 = "ItemName, "
            amt4 = amt4 & " and rtrim(tempdb.dbo.t1.ItemName)=tt1.ItemName "
            amt2 = "ItemName"
            If amt = "" Then
                amt = "ItemName"
            Else
                amt = amt & "ItemName, "
            End If
        End If

        If chkitemcate.Checked = True Then

            If t5 = "" Then
                t5 = "Category Wise Item Stock Report"
            Else
                t5 = "Category, " & t5
            End If

            icate = " tempdb.dbo.Rpt_Age.Cat," & icate
            amt4 = amt4 & " and rtrim(tempdb.dbo.t1.Cat)=tt1.Cat"
            If amt2 = "" Then
                amt2 = "Cat"
            Else
                amt2 = amt2 & ", Cat"
            End If
            amt3 = amt3 & "Cat, "
            ILOC = ILOC & "Cat, "
            If amt = "" Then
                amt = "Cat"
            Else
                amt = "Cat, " & amt
            End If
        End If

        If chkitemgroup.Checked = True Then
            If t5 = "" Then
                t5 = "Group Wise Item Stock Age Report"
            Else
                t5 = "Group, " & t5
            End If

            If amt1 = "" Then
                amt1 = "MstGen.Name"
            Else
                amt1 = amt1 & "MstGen.Name,"
            End If

            icate = " MstGen.Name AS Grp," & icate
            amt4 = amt4 & " and rtrim(tempdb.dbo.t1.Grp)=tt1.Grp "
            If amt2 = "" Then
                amt2 = "Grp"
            Else
                amt2 = amt2 & ", Grp"
            End If
            amt3 = amt3 & "Grp, "
            ILOC = ILOC & "Grp,"
            If amt = "" Then
                amt = "Grp"
            Else
                amt = "Grp," & amt
            End If
        End If

        If RbItemAge.Checked = True Then
            ' Runs the stored procedure with @dt set to the To date text. cn is closed and
            ' reopened before the call, and again before the year query that follows.
            Dim myCommand As New System.Data.SqlClient.SqlCommand()
            myCommand = New System.Data.SqlClient.SqlCommand("AgeRerpot02 ", cn)
            myCommand.Parameters.AddWithValue("@dt", td)

            myCommand.CommandType = System.Data.CommandType.StoredProcedure
            cn.Close()
            cn.Open()

            Dim numberOfRecords As Integer = 0
            numberOfRecords = myCommand.ExecuteNonQuery()
            Dim t11 As String
            Dim rdyr As String
            t5 = ""
            t11 = ""
            rdyr = ""
            sql = "SELECT TOP 1 YEAR(MINDt) AS Expr1 FROM TrnMIN ORDER BY MINDt "
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then
                rdyr = dr(0).ToString
            End If
            t11 = rdyr & "-04-01"
            td = VB6.Format(dtpickerto.Text, "yyyy-mm-dd")

            ' t5 is always empty at this point, so the title becomes Item Stock Age Report.
            If t5 = "" Then
                t5 = "Item Stock Age Report"
            End If

            ' icate puts the grouping column first in the detail sort; group replaces category
            ' when both are ticked.
            If chkitemcate.Checked = True Then
                icate = "tempdb.dbo.Rpt_Age.Cat,"
            End If

            If chkitemgroup.Checked = True Then
                icate = "tempdb.dbo.Rpt_Age.grp,"
            End If

            ' Only the key after icate can take Desc, so the grouping column stays ascending. Item
            ' order with category ticked and descending gives tempdb.dbo.Rpt_Age.Cat,
            ' tempdb.dbo.Rpt_Age.ItemNamE Desc, Tempdb.dbo.Rpt_Age.Age.
            If Rbitem.Checked = True Then
                amt1 = icate & " tempdb.dbo.Rpt_Age.ItemNamE " & IIf(Rbasc.Checked = True, "", " Desc ") & ", Tempdb.dbo.Rpt_Age.Age"
            End If
            If Rbage.Checked = True Then
                amt1 = icate & " tempdb.dbo.Rpt_Age.age " & IIf(Rbasc.Checked = True, "", " Desc ") & ", tempdb.dbo.Rpt_Age.ItemNamE"
            End If
            If Rbamt.Checked = True Then
                amt1 = icate & " amt " & IIf(Rbasc.Checked = True, "", " Desc ") & ", tempdb.dbo.Rpt_Age.ItemNamE"
            End If
            ' Keeps rows of this session's host_name() whose quantity is above zero after
            ' rounding; each filter applies whenever its text is filled.
            sql = "SELECT Grp, Cat, cditem, ItemName, Qty, MinEntno, Age, Rate,(qty*rate) as amt, [date], Host FROM tempdb.dbo.Rpt_Age where host= host_name() AND round(QTY,2)>0 "
            If Len(Trim(gridtxtitemnm.TextBox1.Text)) > 0 Then
                sql = sql & " and tempdb.dbo.Rpt_Age.ItemNamE = '" & gridtxtitemnm.TextBox1.Text.Replace("'", "''") & "' "
            End If
            If Len(Trim(GridtxtitemGroup.TextBox1.Text)) > 0 Then
                sql = sql & " and tempdb.dbo.Rpt_Age.grp = '" & GridtxtitemGroup.TextBox1.Text.Replace("'", "''") & "' "
            End If
            If Len(Trim(GridtxtitemCate.TextBox1.Text)) > 0 Then
                sql = sql & " and tempdb.dbo.Rpt_Age.Cat = '" & GridtxtitemCate.TextBox1.Text.Replace("'", "''") & "' "
            End If
            If GridtxtDept.TextBox1.Text.Trim.Length > 0 Then
                sql = sql & "and mstgen_1.name = '" & GridtxtDept.TextBox1.Text.Replace("'", "''") & "'"
            End If
            ' Only the detail query is sorted; the summary query is wrapped in a derived table
            ' below, where SQL Server rejects ORDER BY without TOP.
            If RbItemAge.Checked = True And RbSummary.Checked = False Then
                sql = sql & " ORDER BY " & amt1
            End If
            ' Totals amounts by age range as in AGENEW, but with no Total column.
            If RbSummary.Checked = True Then
                sql = "SELECT *,CAST('abc' AS varchar) AS TotDay INTO tempdb.dbo.t1 FROM (" & sql & ") DERIVEDTBL"
                cn1.Execute(sql)
                sql = "update tempdb.dbo.t1 set totday='0 To 30 Days' where age between 0 and 30"
                cn1.Execute(sql)
                sql = "update tempdb.dbo.t1 set totday='31 To 60 Days' where age between 31 and 60"
                cn1.Execute(sql)
                sql = "update tempdb.dbo.t1 set totday='61 To 90 Days' where age between 61 and 90"
                cn1.Execute(sql)
                sql = "update tempdb.dbo.t1 set totday='91 To 120 Days' where age between 91 and 120"
                cn1.Execute(sql)
                sql = "update tempdb.dbo.t1 set totday='121 To 150 Days' where age between 121 and 150"
                cn1.Execute(sql)
                sql = "update tempdb.dbo.t1 set totday='151 To 180 Days' where age between 151 and 180"
                cn1.Execute(sql)
                sql = "update tempdb.dbo.t1 set totday='181 To 365 Days' where age between 181 and 365"
                cn1.Execute(sql)
                sql = "update tempdb.dbo.t1 set totday='365 And Above' where age >= 365"
                cn1.Execute(sql)

                sql = "select " & amt3 & " " _
                    & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '0 To 30 Days' " & amt4 & ") as [0 To 30 Days], " _
                    & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '31 To 60 Days' " & amt4 & ") as [31 To 60 Days], " _
                    & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '61 To 90 Days' " & amt4 & ") as [61 To 90 Days], " _
                    & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '91 To 120 Days' " & amt4 & ") as [91 To 120 Days], " _
                    & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '121 To 150 Days' " & amt4 & ") as [121 To 150 Days], " _
                    & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '151 To 180 Days' " & amt4 & ") as [151 To 180 Days], " _
                    & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '181 To 365 Days' " & amt4 & ") as [181 To 365 Days], " _
                    & "(select sum(amt) from tempdb.dbo.t1 where tempdb.dbo.t1.totday = '365 And Above' " & amt4 & ") as [365 And Above] " _
                    & "from tempdb.dbo.t1 as tt1 group by " & amt2 & " order by " & amt & ""
            End If
        End If
        ' With no rows the run ends with a message before the R_Set1 layout is rebuilt.
        rs.Open(sql, cn1, 1, 3)
        If rs.EOF Then
            MsgBox(" Record Not Found ...", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If

        Dim amt2_1 As String = ""
        Dim amt3_1 As String = ""
        Dim amt4_1 As String = ""
        Dim amt5_1 As String = ""
        Dim amt6_1 As String = ""

        cn1.Execute("Delete From R_Set1 where reportname='SWIR'")
        ' The detail layout adds the line date, formatted DD-mm-yy.
        If Rbdetail.Checked = True Then
            Inst_RSet1("cditem", "ITEM No.", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("ItemNamE", "ITEM NAME", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Qty", "QUANTITY", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("Rate", "RATE", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Amt", "AMOUNT", 12, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("Age", "IITEM AGE", 5, 2, "N", "R", 1, "0", "", "", "", "", "N", "", "", "SWIR", "N", "")
            Inst_RSet1("Date", "Date", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "SWIR", "N", "")
        ElseIf RbSummary.Checked = True Then
            ' The summary layout picks amt2_1 and amt3_1 and leaves out text columns exactly as in
            ' AGENEW.
            If ChkDept.Checked Then
                If amt2_1 = "" Then
                    amt2_1 = "Dept"
                End If
            ElseIf chkitemgroup.Checked = True Then
                If amt2_1 = "" Then
                    amt2_1 = "Grp"
                End If
            ElseIf chkitemcate.Checked = True Then
                If amt2_1 = "" Then
                    amt2_1 = "Cat"
                End If
            End If
            If chkitemgroup.Checked = True And amt2_1 <> "Grp" Then
                If amt3_1 = "" Then
                    amt3_1 = "Grp"
                End If
            ElseIf chkitemcate.Checked = True And amt2_1 <> "Cat" Then
                If amt3_1 = "" Then
                    amt3_1 = "Cat"
                End If
            End If

            If chkitemwise.Checked = True Then
                Inst_RSet1("ItemName", "ITEM NAME", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            If chkitemgroup.Checked = True And amt3_1 <> "Grp" Then
                Inst_RSet1("Grp", "ITEM GROUP", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            If chkitemcate.Checked = True And amt3_1 <> "Cat" Then
                Inst_RSet1("Cat", "ITEM CATEGORY", 15, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
            End If
            Inst_RSet1("0 To 30 Days", "0 TO 30 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("31 To 60 Days", "31 TO 60 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("61 To 90 Days", "61 TO 90 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("91 To 120 Days", "91 TO 120 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("121 To 150 Days", "121 TO 150 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("151 To 180 Days", "151 TO 180 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("181 To 365 Days", "181 TO 365 DAYS", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
            Inst_RSet1("365 And Above", "365 And ABOVE", 10, 2, "N", "R", 1, "0.00", amt3_1, amt2_1, "", "", "Y", "", "", "SWIR", "N", "")
        End If

        sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
        rs2.Open(sql, cn1, 1, 3)

        If rs2.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs2.Close()
            rs.Close()
            Exit Sub
        End If
        ' Export follows the same steps as the other builders.
        ks002Lib.Set_Repot_Format(rs2)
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
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1)
        End If
        rs.Close()
        rs2.Close()
    End Sub
    ''' <summary>
    ''' chkDepartmentWise is offered only with the new age report, since only AGENEW reads it.
    ''' </summary>
    Private Sub ChkNewAge_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkNewAge.CheckedChanged
        If ChkNewAge.Checked Then
            chkDepartmentWise.Visible = True
        Else
            chkDepartmentWise.Visible = False
        End If
    End Sub
End Class
End Namespace
