' Builds a one-day raw-material stock statement for a single item group and sends it to an HTML,
' text or Excel report. On load, the form sets the queries behind the three lookup controls and
' runs two normalising updates on TrnMINL. It also sets the date pickers, restores the output type
' and item-column width from an INI file, and turns the user's rights into a letter code. On
' print, itm_Sto_Stmt rebuilds tempdb.dbo.TempMstItm from MstItm for the chosen group and fills
' its quantity columns with a chain of UPDATE statements. It then reads the filtered rows back,
' writes the column layout into R_Set1 under 'SWIR' and calls the export. The fields t1 to t5
' carry the header texts from itm_Sto_Stmt to the export calls, and URights, filled in Load,
' decides whether printing is allowed.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Public Class Frm_RowMaterialStatment
    ''' <summary>
    ''' Report header texts: t1 holds the company name, t2 the date line, t3 the print-out time and
    ''' t5 the title; t4 is passed to the export calls but is not set in this class.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim hfqry As String
    ''' <summary>
    ''' Settings file read in Load and rewritten by the two TextChanged handlers, under the keys
    ''' SWI_RPT_Type and SWI_Itm_SZ.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' Filled by Get_Right in Load; btnprint1_Click checks its Printing flag again before each
    ''' report.
    ''' </summary>
    Dim URights As URR
    Private Sub Frm_RowMaterialStatment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ServerDate()
        ' The filter text is taken once, at load, with each single quote doubled so the SQL
        ' literal stays well formed; an empty box gives LIKE '%', which matches every group,
        ' capped at 100 rows.
        GridtxtitemGroup.DbQuery = "select TOP 100 Name,MstID from MstGen where MstName ='ITEM GROUP' and Name like '" & Replace(GridtxtitemGroup.TextBox1.Text, "'", "''") & "%' order by Name"
        GridtxtitemGroup.fieldnm = "Name"
        GridtxtitemGroup.TabNm = "MstGen"
        ' The item lookup has no name filter and no row cap, and lists only MstItm rows whose Data
        ' is 'ITM'.
        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM'  order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"

        GridtxtitemCate.DbQuery = "select Name,MstID from MstGen Where MstName='ITEM CATEGORY' and Name like '" & Replace(GridtxtitemCate.TextBox1.Text, "'", "''") & "%' order by Name"
        GridtxtitemCate.fieldnm = "Name"
        GridtxtitemCate.TabNm = "MstGen"

        ''''For_Edit'''''
        sql = "update TrnMINL set  POEntNo = 0 where POEntNo is null"
        ' Null POEntNo values become 0 first, because the next update joins on POENTNO = POEntNo
        ' and a NULL never compares equal in SQL.
        cn1.Execute(sql)

        ' Recomputes Issueunitqty for every TrnMINL row as the sum of confirmed ('C') issue lines
        ' with the same MIN number, item and PO entry; the update has no WHERE, so a row with no
        ' match, or one not marked 'C', is set to NULL.
        sql = "update  TrnMINL set  TrnMINL.Issueunitqty = (select SUM(TrnSubIssueL.Issue)  from TrnSubIssueL, TrnIssue where TrnIssue.EntNo = TrnSubIssueL.EntNo and TrnSubIssueL.MINNo = TrnMINL.EntNo and  TrnSubIssueL.CdItem = TrnMINL.CdItem and TrnSubIssueL.POENTNO = TrnMINL.POEntNo and TrnIssue.IsEditDel = 'C' and  TrnMINL.IsEditDel = 'C')"
        cn1.Execute(sql)
        rbPurUnitWise.Checked = True
        ' Within the fromdate..todate range, the to-picker defaults to the server date; outside
        ' it, it defaults to todate, so the chosen day stays inside the range.
        If CDate(ServerDateTime) >= fromdate And CDate(ServerDateTime) <= todate Then
            dtpickerfrom.Text = CStr(fromdate)
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = CStr(fromdate)
            dtpickerto.Text = CStr(todate)
        End If

        ' A missing key reads as "", which falls back to "WIN"; any other stored text is shown as
        ' it is, though itm_Sto_Stmt acts only on WIN, DOS and EXCEL.
        sValue = INIRead(sPath, "SWI_RPT_Type", "SWI RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        Else
            If sValue = "" Then
                ComboBox1.Text = "WIN"
            Else
                ComboBox1.Text = sValue
            End If
        End If

        ' Same fallback for the item-column width: empty gives "25", and any other stored text is
        ' used unchanged.
        sValue = INIRead(sPath, "SWI_Itm_SZ", "SWI Itm SZ", "")
        If sValue = "25" Then
            ItmSZ.Text = "25"
        Else
            If sValue = "" Then
                ItmSZ.Text = "25"
            Else
                ItmSZ.Text = sValue
            End If
        End If

        ' Rights come from the menu item's Tag for this user and branch; the letters are appended
        ' in the fixed order A, E, D, F, V, P, so Add=1 with Printing=1 shows "AP".
        Get_Right(UserCode, CLng(MDIParent1.StockWiseItemReportToolStripMenuItem.Tag), branch, 1, URights)
        Dim GetRight As String = ""
        If URights.Add = 1 Then
            GetRight = GetRight & "A"
        End If
        If URights.Edit = 1 Then
            GetRight = GetRight & "E"
        End If

        If URights.Del = 1 Then
            GetRight = GetRight & "D"
        End If
        If URights.Fshow = 1 Then
            GetRight = GetRight & "F"
        End If
        If URights.VEIW = 1 Then
            GetRight = GetRight & "V"
        End If
        If URights.Printing = 1 Then
            GetRight = GetRight & "P"
        End If
        LblRight.Text = GetRight
        ' Printing is allowed only when the Printing right is nonzero.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        chkitemwise.Focus()
    End Sub

    Public Sub New()
        InitializeComponent()
        ' frmset runs after InitializeComponent so that the controls it works on already exist.
        frmset(Me)
    End Sub

    Private Sub Frm_StockWiseItemReport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        FormRePaint(Me)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    ''' <summary>
    ''' Enter (character 13) in these check boxes moves focus to the next control, as Tab would.
    ''' </summary>
    Private Sub chkitemwise_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkitemwise.KeyPress, chkitemgroup.KeyPress, chkitemcate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    ''' <summary>
    ''' Unchecking also clears the text, because itm_Sto_Stmt filters on the lookup's text, not on
    ''' this check box.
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
    ''' Same pattern for the group lookup; itm_Sto_Stmt needs its text, so clearing it here blocks
    ''' the report until a group is chosen again.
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
    ''' The category text filters the report, while the check box itself also decides whether the
    ''' rows are grouped and a category column is added.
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
    ''' The rights are checked again on every click; only the daily option produces a report, so
    ''' other radio choices do nothing here.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint1.Enabled = False Then
            Exit Sub
        End If
        If RbDailyTrj.Checked = True Then
            itm_Sto_Stmt()
        End If
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Produces the statement: validates the header and group, rebuilds and fills the temp item
    ''' table, filters and sorts it, lays out the columns and exports. Every early exit shows a
    ''' message first.
    ''' </summary>
    Private Sub itm_Sto_Stmt()
        Dim rsrpt As New ADODB.Recordset
        Dim rsrpt1 As New ADODB.Recordset
        Dim stdate, edate As String
        stdate = ""
        edate = ""
        Dim grpnm, commonqry, qrystring, MstID As String

        ' In daily mode, both bounds are the to-date; the from-picker is hidden in this mode.
        If RbDailyTrj.Checked = True Then
            stdate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
            edate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
            t2 = "DATE : " & stdate & ""
        End If
        ''''''''''For_Head'''''
        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        ' Only the company name is used; an empty MstCmp table stops the report.
        rsrpt.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If rsrpt.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsrpt.Close()
            Exit Sub
        Else
            t1 = rsrpt("CmpNme").Value
            rsrpt.Close()
        End If
        ' Null IssReturn values are zeroed because SUM(PQty) - SUM(ISSRETURN) is NULL when every
        ' IssReturn is NULL, and the CASE below would then drop the whole issued quantity to 0.
        cn1.Execute("Update TrnSubIssueL set IssReturn=0 where issreturn is null")
        grpnm = ""
        ' A blank group ticks the group box, which enables its lookup through
        ' chkitemgroup_CheckedChanged, and then stops.
        If Len(Trim(GridtxtitemGroup.TextBox1.Text)) > 0 Then
            grpnm = Trim(GridtxtitemGroup.TextBox1.Text)
        Else
            chkitemgroup.Checked = True
            MsgBox("Please Select Item Group", vbInformation, devlop)
            Exit Sub
        End If


        ''''For_Cal_Closing_Stock'''''
        commonqry = "select MstID from MstGen where Name='" & Replace(grpnm, "'", "''") & "' and MstName='ITEM GROUP'"
        ' fillreder leaves its result in the shared reader dr5; only the first row is read.
        fillreder(commonqry, "")
        MstID = ""
        If dr5.HasRows Then
            dr5.Read()
            MstID = dr5(0)
        End If
        ' An unknown group name leaves MstID empty. MstID is placed unquoted into the next SELECT,
        ' so it has to hold the numeric ID text.
        If MstID = "" Then
            MsgBox("Please Select Item Group", vbInformation, devlop)
            Exit Sub
        End If

        commonqry = "IF EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'TempMstItm')DROP TABLE TempMstitm"
        ' SELECT INTO fails if the target table exists, so any TempMstItm left by an earlier run
        ' is dropped first.
        commexe(commonqry, "Tempdb")

        ' Copies every MstItm column for the group, adds the group name as ItGrp, and adds five
        ' work columns cast to float so they take fractional quantities.
        commonqry = "SELECT MstItm.*, MstGen.Name as ItGrp ,cast(0 as float) as OpQtyMonth,cast(0 as float) as OpAmtMonth, cast(0 as float) as InwUpdate, cast(0 as float) as IssUpdate, cast(0 as float) as CloQty into tempdb.dbo.TempMstItm FROM MstItm INNER JOIN MstGen ON MstItm.ItGrCd = MstGen.MstID WHERE (MstItm.ItGrCd = " & MstID & ") AND (MstGen.MstName = 'ITEM GROUP')"
        commexe(commonqry, "")

        ' The master's own OpQty, OpAmt, InwQty and IssQty columns are copied values too, so they
        ' are zeroed along with the work columns to keep the UPDATE chain below from adding to
        ' stored figures.
        commonqry = " Update TempMstItm set OpQtyMonth=0.00,OpAmtMonth=0.00,OpQty=0.00,OpAmt = 0.00,InwQty=0.00,InwAmt=0.00, IssQty=0.00,IssAmt=0.00,InwUpdate=0.00,IssUpdate=0.00,CloQty=0.00"
        commexe(commonqry, dbnm01)
        Dim I As Integer

        ' Pass 0 computes the opening stock at the first of the month, into OpQtyMonth; pass 1
        ' computes the opening stock at the chosen day, that day's movements and the month-to-date
        ' totals.
        For I = 0 To 1
            If I = 0 Then
                ' For a to-date on day 15 of a month, stdate becomes day 01 of the same month and
                ' year, and every "< stdate" test in this pass counts movements before the month
                ' began.
                stdate = VB6.Format(dtpickerto.Text, "mmm/yyyy")
                stdate = "01/" & stdate & ""
                edate = stdate

                ''''For_Opening_Amt_On_Month'''''
                sql = " UPDATE TempMstItm SET TempMstItm.OpQtyMonth = TempMstItm.OpQtyMonth + (SELECT abc = CASE WHEN SUM(TL.Approvedqty) IS NOT NULL THEN SUM(TL.Approvedqty)  ELSE 0 END  FROM " & DbName & ".dbo.TrnMINL as TL WHERE TL.IsEditDel = 'C' AND TempMstItm.Data = 'ITM' AND TL.CdItem = TempMstItm.CdItem  And TL.Entno/1000000 * - 1  = '" & branch.ToString & "'   )"
                ' The query just run adds TrnMINL approved quantity chosen by arithmetic on EntNo
                ' against branch, with no date test, so those rows count toward the opening
                ' however they are dated.
                commexe(sql, dbnm01)
                ' Each of these updates wraps SUM in a CASE that gives 0 when no rows match;
                ' adding a bare NULL would make the column NULL for items without movement.
                sql = "UPDATE TempMstItm SET TempMstItm.OpQtyMonth = TempMstItm.OpQtyMonth + (SELECT abc = CASE WHEN SUM(TL.Approvedqty) IS NOT NULL THEN SUM(TL.Approvedqty) ELSE 0 END FROM " & DbName & ".dbo.TrnMINL as TL," & DbName & ".dbo.TrnMIN as T WHERE T.IsEditDel = 'C' AND TempMstItm.Data = 'ITM' AND T.MINDt < '" & stdate & "' AND T.EntNo = TL.EntNo AND (TL.CdItem= TempMstItm.CdItem) And T.BranchNo='" & branchno.ToString & "')"
                commexe(sql, dbnm01)
                ' Issues before the month start are subtracted and returns before it are added
                ' back, giving opening = undated entries + earlier receipts - earlier issues +
                ' earlier returns.
                sql = "UPDATE TempMstItm SET TempMstItm.OpQtyMonth = TempMstItm.OpQtyMonth - (select abc = CASE WHEN  sum(TSL.PQty)IS NOT NULL THEN sum(TSL.PQty) Else 0 End from " & DbName & ".dbo.TrnSubIssueL as TSL, " & DbName & ".dbo.TrnIssue as TI where TI.IsEditDel = 'C' And TempMstItm.Data = 'ITM' and  TI.IssueDt < '" & stdate & "' And TI.EntNo = TSL.EntNo AND (TSL.CdItem = TempMstItm.CdItem) And TI.BranchNo='" & branchno.ToString & "')"
                commexe(sql, dbnm01)
                sql = "UPDATE TempMstItm SET TempMstItm.OpQtyMonth = TempMstItm.OpQtyMonth + (select abc = CASE WHEN  sum(TRL.RetQty)IS NOT NULL THEN sum(TRL.RetQty) Else 0 End from " & DbName & ".dbo.TrnReturnL as TRL, " & DbName & ".dbo.TrnReturn as TR where TR.IsEditDel = 'C' And TempMstItm.Data = 'ITM' and  TR.RetDt < '" & stdate & "' And TR.EntNo = TRL.EntNo AND (TRL.CdItem = TempMstItm.CdItem) And TR.Branch='" & branchno.ToString & "')"
                commexe(sql, dbnm01)
            ElseIf I = 1 Then
                ' edate is now the chosen day, and stdate keeps the first of its month from pass
                ' 0.
                edate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
                t2 = "DATE : " & edate & ""
                ' The same four steps repeat into OpQty with edate, so OpQty is the stock before
                ' the chosen day.
                sql = " UPDATE TempMstItm SET TempMstItm.OpQty = TempMstItm.OpQty + (SELECT abc = CASE WHEN SUM(T.Approvedqty) IS NOT NULL THEN SUM(T.Approvedqty)  ELSE 0 END  FROM " & DbName & ".dbo.TrnMINL as T WHERE T.IsEditDel = 'C' AND  TempMstItm.Data = 'ITM' AND T.CdItem = TempMstItm.CdItem  And T.Entno/1000000 * - 1  = '" & branch.ToString & "'   )"
                commexe(sql, dbnm01)
                sql = "UPDATE TempMstItm SET TempMstItm.OpQty = TempMstItm.OpQty + (SELECT abc = CASE WHEN SUM(TL.Approvedqty) IS NOT NULL THEN SUM(TL.Approvedqty) ELSE 0 END FROM " & DbName & ".dbo.TrnMINL as TL," & DbName & ".dbo.TrnMIN as T WHERE T.IsEditDel = 'C' AND TempMstItm.Data = 'ITM' AND T.MINDt < '" & edate & "' AND T.EntNo = TL.EntNo AND TL.CdItem =TempMstItm.CdItem And T.BranchNo='" & branchno.ToString & "')"
                commexe(sql, dbnm01)
                sql = "UPDATE TempMstItm SET TempMstItm.OpQty = TempMstItm.OpQty - (select abc = CASE WHEN  sum(TSL.PQty)IS NOT NULL THEN sum(TSL.PQty) Else 0 End from " & DbName & ".dbo.TrnSubIssueL as TSL, " & DbName & ".dbo.TrnIssue as TI where TI.IsEditDel = 'C' And TempMstItm.Data = 'ITM' and  TI.IssueDt < '" & edate & "' And TI.EntNo = TSL.EntNo AND TSL.CdItem = TempMstItm.CdItem And TI.BranchNo='" & branchno.ToString & "')"
                commexe(sql, dbnm01)
                sql = "UPDATE TempMstItm SET TempMstItm.OpQty = TempMstItm.OpQty + (select abc = CASE WHEN  sum(TRL.RetQty)IS NOT NULL THEN sum(TRL.RetQty) Else 0 End from " & DbName & ".dbo.TrnReturnL as TRL, " & DbName & ".dbo.TrnReturn as TR where TR.IsEditDel = 'C' And TempMstItm.Data = 'ITM' and  TR.RetDt < '" & edate & "' And TR.EntNo = TRL.EntNo AND TRL.CdItem = TempMstItm.CdItem And TR.Branch='" & branchno.ToString & "')"
                commexe(sql, dbnm01)



                ' Both bounds are edate, so only receipts dated that day count.
                sql = "UPDATE TempMstItm SET TempMstItm.InwQty = TempMstItm.InwQty + (SELECT abc = CASE WHEN SUM(TL.Approvedqty) IS NOT NULL THEN SUM(TL.Approvedqty) ELSE 0 END FROM " & DbName & ".dbo.TrnMINL as TL, " & DbName & ".dbo.TrnMIN as T WHERE T.IsEditDel = 'C' AND TempMstItm.Data = 'ITM' AND T.MINDt >= '" & edate & "' AND T.MINDt <= '" & edate & "' AND T.EntNo = TL.EntNo AND TL.CdItem = TempMstItm.CdItem And T.BranchNo='" & branchno.ToString & "')"
                commexe(sql, dbnm01)
                ' The day's issues are counted net of IssReturn, which the earlier null fix makes
                ' safe to subtract.
                sql = "UPDATE TempMstItm SET TempMstItm.IssQty = TempMstItm.IssQty + (select abc = CASE WHEN  sum(TSL.PQty)- sum(TSL.ISSRETURN) IS NOT NULL THEN sum(TSL.PQty)- sum(TSL.ISSRETURN) else 0 End from " & DbName & ".dbo.TrnSubIssueL as TSL, " & DbName & ".dbo.TrnIssue as TI where TI.IsEditDel = 'C' And TempMstItm.Data = 'ITM' and  TI.IssueDt >= '" & edate & "' AND TI.IssueDt <= '" & edate & "' And TI.EntNo = TSL.EntNo AND TSL.CdItem = TempMstItm.CdItem And TI.BranchNo='" & branchno.ToString & "')"
                commexe(sql, dbnm01)

                ' stdate..edate inclusive gives month-to-date receipts, including the chosen day.
                sql = "UPDATE TempMstItm SET TempMstItm.InwUpdate = TempMstItm.InwUpdate + (SELECT abc = CASE WHEN SUM(TL.Approvedqty) IS NOT NULL THEN SUM(TL.Approvedqty) ELSE 0 END FROM " & DbName & ".dbo.TrnMINL as TL, " & DbName & ".dbo.TrnMIN as T WHERE T.IsEditDel = 'C' AND TempMstItm.Data = 'ITM' AND T.MINDt >= '" & stdate & "' AND T.MINDt <= '" & edate & "' AND T.EntNo = TL.EntNo AND TL.CdItem = TempMstItm.CdItem And T.BranchNo='" & branchno.ToString & "')"
                commexe(sql, dbnm01)

                ' Month-to-date issues, also net of issue returns.
                sql = "UPDATE TempMstItm SET TempMstItm.IssUpdate = TempMstItm.IssUpdate + (select abc = CASE WHEN  sum(TSL.PQty)- sum(TSL.ISSRETURN) IS NOT NULL THEN sum(TSL.PQty)- sum(TSL.ISSRETURN) else 0 End from " & DbName & ".dbo.TrnSubIssueL as TSL, " & DbName & ".dbo.TrnIssue as TI where TI.IsEditDel = 'C' And TempMstItm.Data = 'ITM' and  TI.IssueDt >= '" & stdate & "' AND TI.IssueDt <= '" & edate & "' And TI.EntNo = TSL.EntNo AND TSL.CdItem = TempMstItm.CdItem And TI.BranchNo='" & branchno.ToString & "')"
                commexe(sql, dbnm01)
                ''''For_Closing_Amt'''''
                sql = "UPDATE TempMstItm SET TempMstItm.CloQty = OpQty + InwQty - IssQty "
                ' The closing stock is the opening stock plus the day's receipts minus the day's
                ' net issues; for example, 100 + 20 - 30 gives 90.
                commexe(sql, dbnm01)
            End If
        Next

        t5 = "RAW MATERIAL STATEMENT"
        Dim Qrystr As String = ""
        Dim orderstr As String = " M.itemnme "

        ' The filters join with "and"; for example, item X and category Y give " Where  M.ItemNmE
        ' = 'X'  and M.ItCate = 'Y' ", and empty boxes give no WHERE.
        If gridtxtitemnm.TextBox1.Text <> "" Then
            Qrystr = " M.ItemNmE = '" & Replace(gridtxtitemnm.TextBox1.Text, "'", "''") & "' "
        End If
        If GridtxtitemCate.TextBox1.Text <> "" And Qrystr = "" Then
            Qrystr = Qrystr & " M.ItCate = '" & Replace(GridtxtitemCate.TextBox1.Text, "'", "''") & "' "
        ElseIf GridtxtitemCate.TextBox1.Text <> "" And Qrystr <> "" Then
            Qrystr = Qrystr & " and M.ItCate = '" & Replace(GridtxtitemCate.TextBox1.Text, "'", "''") & "' "
        End If




        ' A ticked category box sorts by category before item name.
        If chkitemcate.Checked Then
            orderstr = " M.ItCate, " & orderstr
        End If

        If Qrystr <> "" Then
            Qrystr = " Where " & Qrystr
        End If

        ' orderstr always has at least the item name here, so an Order By clause is always added.
        If orderstr <> "" Then
            orderstr = "Order By" & orderstr
        End If
        ' TodayInv is the closing stock times the item's Rate copied from MstItm, and Blank is an
        ' empty text column that backs the TRANSIT and REMARKS columns.
        commonqry = "select M.itgrp,M.itemnme,M.ItCate,M.opqtymonth,M.opqty,M.inwupdate,M.inwqty,M.issupdate,M.issqty,M.cloqty ,(M.CloQty * Rate) AS TodayInv, '' as Blank  from tempdb.dbo.TempMstItm as M " & Qrystr & " " & orderstr
        rsrpt.Open(commonqry, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        If rsrpt.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsrpt.Close()
            Exit Sub
        End If

        ' Old SWIR layout rows are removed before Inst_RSet1 inserts the new ones, which are read
        ' back ordered by AutoNo.
        cn1.Execute("Delete From R_Set1 where reportname='SWIR'")
        commonqry = "drop table TempMstItm"
        commexe(commonqry, dbnm01)

        ''For Report Set

        Dim itmWidth As Integer
        ' Non-numeric width text falls back to 25; the item-name and category columns share this
        ' width.
        If Not Integer.TryParse(ItmSZ.Text, itmWidth) Then itmWidth = 25
        Inst_RSet1("itemnme", "ITEM NAME", itmWidth, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")

        If chkitemcate.Checked Then
            Inst_RSet1("itcate", "ITEM CATEGORY", itmWidth, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
        End If

        Inst_RSet1("opqtymonth", "OPENING STOCK ON MONTH", 8, 2, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        Inst_RSet1("opqty", "OPNING STOCK", 8, 3, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        Inst_RSet1("inwupdate", "UPTO RECEIPT", 8, 4, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        Inst_RSet1("inwqty", "TODAY RECEIPT", 8, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        Inst_RSet1("issupdate", "UPTO ISSUE", 8, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        Inst_RSet1("issqty", "TODAY ISSUE", 8, 5, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        Inst_RSet1("CloQty", "CLOSING STOCK", 8, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "SWIR", "N", "")
        Inst_RSet1("Blank", "TRANSIT", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")
        Inst_RSet1("Blank", "REMARKS", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "SWIR", "N", "")

        sql = "select * from R_Set1 where reportName='SWIR' order By AutoNo"
        rsrpt1.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' An empty layout closes both recordsets before leaving.
        If rsrpt1.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsrpt1.Close()
            rsrpt.Close()
            Exit Sub
        Else
            ks002Lib.Set_Repot_Format(rsrpt1)
        End If

        ' The output goes to fixed files under C:\temp1.
        iERepoFileName = "C:\temp1\2.html"
        ServerDate()
        ' WIN writes HTML and opens FrmBrowser, DOS writes a text file and starts an external
        ' program on it, and EXCEL exports directly. Any other text exports nothing, but both
        ' recordsets are still closed.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.HTML_Export(rsrpt, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rsrpt, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rsrpt, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        rsrpt.Close()
        rsrpt1.Close()
        Exit Sub
    End Sub

    Private Sub ItmSZ_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ItmSZ.KeyPress
        ' onlynumber decides which keystroke is kept for the width box.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), ItmSZ))
    End Sub

    ''' <summary>
    ''' Every change is saved at once; empty text is stored as "WIN", matching the default used in
    ''' Load.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", "WIN")
        Else
            INIWrite(sPath, "SWI_RPT_Type", "SWI RPT Type", ComboBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Every change is saved at once; empty text is stored as "25".
    ''' </summary>
    Private Sub ItmSZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItmSZ.TextChanged
        If ItmSZ.Text = "" Then
            INIWrite(sPath, "SWI_Itm_SZ", "SWI Itm SZ", "25")
        Else
            INIWrite(sPath, "SWI_Itm_SZ", "SWI Itm SZ", ItmSZ.Text)
        End If
    End Sub

    ''' <summary>
    ''' The daily statement uses only the to-date, so the from-date picker and its label are hidden
    ''' while this option is on.
    ''' </summary>
    Private Sub RbDailyTrj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDailyTrj.CheckedChanged
        If RbDailyTrj.Checked = True Then
            dtpickerfrom.Visible = False
            lblfrom.Visible = False
        Else
            dtpickerfrom.Visible = True
            lblfrom.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Enter acts as Tab for these controls; ItmSZ also has a separate KeyPress filter, and both
    ''' handlers run.
    ''' </summary>
    Private Sub RbDailyTrj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RbDailyTrj.KeyPress, rbunitwise.KeyPress, rbPurUnitWise.KeyPress, dtpickerfrom.KeyPress, dtpickerto.KeyPress, ItmSZ.KeyPress, ComboBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub GridtxtitemGroup_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtitemGroup.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub

    Private Sub GridtxtitemCate_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridtxtitemCate.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub
    ''' <summary>
    ''' Enter in the item lookup jumps straight to the width box instead of tabbing.
    ''' </summary>
    Private Sub gridtxtitemnm_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtitemnm.TKeyPress
        If Asc(e.KeyChar) = 13 Then
            ItmSZ.Focus()
        End If
    End Sub
End Class
End Namespace
