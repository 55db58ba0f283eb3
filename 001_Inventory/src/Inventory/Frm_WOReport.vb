' Builds work-order reports from SQL Server tables and hands the rows to ks002Lib for HTML, text
' or Excel output. The load handler prepares the shared tempdb.dbo.Rpt_Target table, the lookup
' queries, the default dates, the saved output type and the user's rights, and btnprint1_Click
' does all the reporting each time Show is pressed. That click builds a WHERE clause in hfqry and
' chooses a query from the checked radio button and the selected tab. It then opens the rows in
' rsrpt, rewrites the report's column layout in R_Set1 through Inst_RSet1, reads that layout back
' into rsrpt1 and passes it to Set_Repot_Format before exporting rsrpt. The Monthly Target report
' first calls updatetarget, which refills Rpt_Target from sales and work orders and spreads each
' order's monthly figures over calendar-month columns. The handlers share the class fields t1 to
' t5, hfqry, cmd and dr as well as the sql string, so each step overwrites what the step before it
' left there.
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
''' <summary>
''' The fields keep their values between clicks. t1, t2, t5 and hfqry are assigned again on each
''' Show. URights is filled once at load and then reused by every later click. cmd and dr always
''' refer to the last command and reader created on cn, until the next one replaces them.
''' </summary>
Public Class Frm_WOReport

    ''' <summary>
    ''' t1 holds the company name, t2 the date line and t5 the report title. Every export uses them
    ''' as headers.
    ''' </summary>
    Dim t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' A new SqlCommand is created for every layout check and again in updatetarget, so no command
    ''' object is reused for a second query.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Holds whichever reader was opened last. In btnprint1_Click only the first row of each reader
    ''' is read, to learn whether layout rows exist. updatetarget reads its reader to the end while
    ''' it writes through cn1.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim i As Integer
    Dim j As Integer = 0
    ''' <summary>
    ''' hfqry is the WHERE clause for the register queries, rebuilt from empty on each Show.
    ''' </summary>
    Dim hfqry As String
    Dim sql11 As String
    ''' <summary>
    ''' Frm_WOReport_Load reads the output type from this file, and ComboBox1_TextChanged writes it
    ''' back using the same two name strings. The saved choice is found again on the next load only
    ''' while both places keep those strings identical.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"

    ''' <summary>
    ''' Used only in Frm_WOReport_Load, to hold the raw setting before ComboBox1 is set from it.
    ''' </summary>
    Dim sValue As String
    Dim sql1 As String

#Region "Rights Code"

    ''' <summary>
    ''' Get_Right fills URights in Frm_WOReport_Load. A flag of 1 grants a right and 0 withholds it.
    ''' </summary>
    Dim URights As URR

#End Region

    ''' <summary>
    ''' Runs once when the form loads, and the order of its steps matters. ServerDate runs before
    ''' ServerDateTime is read for the default to-date. The Rpt_Target table is ensured before any
    ''' report can run, and ComboBox1 is set from the INI file before the rights are loaded. Setting
    ''' ComboBox1.Text raises ComboBox1_TextChanged, so the value read here is written straight back
    ''' to the file. The rights step comes last and decides whether btnprint1 can be used.
    ''' </summary>
    Private Sub Frm_WOReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call ServerDate()

        ' tempdb is emptied whenever SQL Server restarts, so the table is checked and created on
        ' every load rather than once. It is one table for all users, not a per-session temporary
        ' table.
        sql = " IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES " & _
            "WHERE TABLE_NAME = 'Rpt_Target')  CREATE TABLE tempdb.dbo.Rpt_Target ( " & _
            "[AutoNo] [int] IDENTITY (1, 1) NOT NULL , [orderNo] [bigint] NULL,[StartDt] [bigint] NULL," & _
            "[DT1]  smalldatetime,[DT2]  smalldatetime,[Capacity] [bigint] NULL, [Partynm] [varchar](50) NOT NULL," & _
            " [TotOrder] [float] NULL ,[TotSal] [float] NULL ," & _
            "[T1] [float] NULL ,[T2] [float] NULL ,[T3] [float] NULL ,[T4] [float] NULL ," & _
            "[T5] [float] NULL ,[T6] [float] NULL ,[T7] [float] NULL ,[T8] [float] NULL ," & _
            "[T9] [float] NULL ,[T10] [float] NULL ,[T11] [float] NULL ,[T12] [float] NULL, " & _
            "[A1] [float] NULL ,[A2] [float] NULL ,[A3] [float] NULL ,[A4] [float] NULL ,[A5] [float] NULL ,[A6] [float] NULL " & _
            ",[A7] [float] NULL ,[A8] [float] NULL ,[A9] [float] NULL ,[A10] [float] NULL ,[A11] [float] NULL ,[A12] [float] NULL )"
        ' IF NOT EXISTS turns the statement into a no-op when the table is already there, so
        ' opening the form a second time does not try to create it again. The T1 to T12 and A1 to
        ' A12 names are the columns that updatetarget builds from month numbers, and the aliases
        ' in the Monthly Target query read them back.
        cn1.Execute(sql)

        ' Every later use of cn in this form closes and reopens it before creating a command, so
        ' leaving it closed here does not affect the reports.
        cn.Close()

        ' The party filter on the second tab compares MstLedger.LedNme with gridtxtPartnm.TextBox1
        ' for an exact match, so this lookup and that filter work on the same column.
        gridtxtPartnm.DbQuery = "Select LedNme from MstLedger order by LedNme"
        gridtxtPartnm.fieldnm = "LedNme"
        gridtxtPartnm.TabNm = "MstLedger"

        ' Every report query that joins MstItm applies the same Data = 'ITM' restriction. An item
        ' name outside that set could never match a report row.
        gridtxtitemnm.DbQuery = "Select ItemNmE FROM MstItm where Data = 'ITM' order by ItemNmE"
        gridtxtitemnm.fieldnm = "ItemNmE"
        gridtxtitemnm.TabNm = "MstItm"

        ' The All Date box starts out hidden and cleared, and rbpendWOreg_CheckedChanged shows it
        ' when the pending register is chosen. If the box had been ticked, clearing it here also
        ' runs ChkPndWOAllDt_CheckedChanged, which enables both date pickers.
        ChkPndWOAllDt.Visible = False
        ChkPndWOAllDt.Checked = False
        ' Inside the period from fromdate to todate, the range ends at the server's current date.
        ' Outside it, the whole period is shown.
        If Now >= fromdate And Now <= todate Then
            ' Both branches start the range at fromdate. Only the to-date differs between them.
            dtpickerfrom.Text = fromdate
            ' The to-date comes from ServerDateTime, not from the local clock that the test above
            ' compares with the period.
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            ' Outside the period both ends are the period bounds. A user who opens the form after
            ' the period has ended therefore sees the whole period by default.
            dtpickerto.Text = todate
        End If



        ' A missing or empty setting falls back to WIN. Any other stored text is shown as it is,
        ' and if it is not WIN, DOS or EXCEL, no export branch in btnprint1_Click matches it.
        sValue = INIRead(sPath, "WO_RPT_Type", "WO RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If

#Region "Rights Code"
        ' URights has to be filled here, before the letters and the button state below are worked
        ' out. btnprint1_Click reads the same URights on every click and does not call Get_Right
        ' again, so a change to the user's rights takes effect only when the form is opened again.
        Get_Right(UserCode, MDIParent1.ToolStripMenuItem7.Tag, branch, 1, URights)

        ' Starts empty, so a user with no rights at all gets a blank LblRight.
        Dim StrRight As String = ""
        ' The letters appear in LblRight in the fixed order A, E, D, F, V, P. A user with add and
        ' printing rights sees "AP".
        If URights.Add = 1 Then StrRight = StrRight & "A"
        If URights.Edit = 1 Then StrRight = StrRight & "E"
        If URights.Del = 1 Then StrRight = StrRight & "D"
        If URights.Fshow = 1 Then StrRight = StrRight & "F"
        If URights.VEIW = 1 Then StrRight = StrRight & "V"
        If URights.Printing = 1 Then StrRight = StrRight & "P"
        LblRight.Text = StrRight

        ' Only the printing flag controls the Show button.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
            Exit Sub
        End If


#End Region
    End Sub

    ''' <summary>
    ''' frmset receives the form after InitializeComponent, once all its controls exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        frmset(Me)
    End Sub

    ''' <summary>
    ''' Performs the whole Show action in one pass: the rights check, the date range and header, the
    ''' company name, the WHERE clause, and then one branch per tab. Tab 0 serves all seven report
    ''' choices. It uses the shared register query for the five register reports and separate
    ''' queries for Monthly Target and Order Payment. Tab 1 serves the five register reports with
    ''' queries of its own and adds the party and item filters. Each branch runs the same fixed
    ''' sequence: open the report rows, stop if empty, rebuild the layout rows, read them back, stop
    ''' if empty, format, then export.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        ' Rights are checked again on each click, so a user without printing rights cannot run the
        ' report even if the button was re-enabled elsewhere.
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        ' This exit comes before any recordset is created, so there is nothing to close.
        If btnprint1.Enabled = False Then Exit Sub

        ' rsrpt carries the report rows that are exported, and rsrpt1 carries the layout rows read
        ' from R_Set1. Both recordsets are created new on each click, so neither one from an
        ' earlier Show is reused.
        Dim rsrpt, rsrpt1 As Recordset
        Dim fdate, tdate As String

        rsrpt = New Recordset
        rsrpt1 = New Recordset

        hfqry = ""

        ' Spelling the month, as in 05/Apr/2024, keeps the date literal from depending on
        ' day/month order.
        tdate = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")

        ' All Date moves the start of the range to 01/01/2010 and changes the header text. The
        ' to-date from the picker still applies, even while the picker is disabled.
        If ChkPndWOAllDt.Checked = True Then
            ' The fixed start goes into the same quoted literal in hfqry that a picked date would
            ' use, and the header no longer shows a start date. A pending register run with All
            ' Date ticked therefore reads every order from the start of 2010 up to the picked
            ' to-date.
            fdate = "01/01/2010"
            t2 = "DATE : All Date"
        Else
            ' Uses the same dd/mmm/yyyy form as tdate, so both ends of the BETWEEN share one
            ' layout.
            fdate = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

            ' t2 becomes the second header line, in the form DATE : from TO to. The Order Payment
            ' branch later rebuilds it the same way.
            t2 = "DATE : " & fdate & " TO " & tdate & ""
        End If


        'SELECTION CRETERIA

        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        If rsrpt.State = 1 Then rsrpt.Close()
        ' Only the first row's CmpNme is used. The other selected columns are not read anywhere in
        ' this handler.
        rsrpt.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        ' An empty MstCmp table stops every report on either tab before any filter or query is
        ' built.
        If rsrpt.EOF = True Then
            ' The same Record Not Found text appears for an empty company table, an empty report
            ' and missing layout rows, so the message alone does not show which step stopped the
            ' run.
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsrpt.Close()
            Exit Sub
        Else
            t1 = rsrpt.Fields("CmpNme").Value
            rsrpt.Close()

            ' hfqry was emptied above, so when the pickers hold dates this opens the WHERE clause.
            ' Every later filter appends with " and ". The register query puts further AND
            ' conditions directly after hfqry and depends on that WHERE being present.
            If (dtpickerto.Text <> "" And dtpickerfrom.Text <> "") Then
                ' hfqry is empty at this point on every click, so the first branch is the one that
                ' runs. The else branch follows the same append rule as the filters below.
                If hfqry = "" Then
                    hfqry = " where dbo.TrnWorkOrder.OrderDT between '" & fdate & "' and '" & tdate & "'"
                Else
                    hfqry = hfqry & " and dbo.TrnWorkOrder.OrderDT between '" & fdate & "' and '" & tdate & "'"
                End If
            End If

            ' The first tab ignores the party and item checkboxes. Only the date range, the
            ' pending or cleared quantity filter and the report choice shape the rows here.
            If TabControl1.SelectedIndex = 0 Then

                ' Pending means some quantity is still open on the line. A line with 10 ordered
                ' and 4 pending passes this test, while a line with 0 pending does not.
                If rbpendworeg.Checked = True Then
                    If hfqry = "" Then
                        hfqry = " where TrnWorkOrderL.PendQty > 0"
                    Else
                        hfqry = hfqry & " and TrnWorkOrderL.PendQty > 0"
                    End If
                End If

                ' Cleared is the opposite test. With the same date range, the pending and cleared
                ' reports split the lines with zero and positive PendQty between them.
                If rbworegclr.Checked = True Then
                    If hfqry = "" Then
                        hfqry = " where TrnWorkOrderL.PendQty = 0"
                    Else
                        hfqry = hfqry & " and TrnWorkOrderL.PendQty = 0"
                    End If

                End If

                ' SalQty is derived as ordered less pending: ItQty 10 with PendQty 4 gives SalQty
                ' 6 and BalQty 4. Only orders with IsEditDel = 'C', MstItm rows with Data = 'ITM'
                ' and MstGen rows named 'UNIT' are joined in. Converting OrderNo to Integer in the
                ' sort puts order 9 before order 10 within the same date.
                sql = "SELECT TrnWorkOrder.OrderNo , TrnWorkOrder.OrderDT, TrnWorkOrder.Capacity, TrnWorkOrder.Entno, MstLedger.LedNmE AS PartyName, " & _
                          "MstItm.ItemNo, MstItm.ItemNmE AS ItemName, " & _
                          " MstGen.Name AS Unit, TrnWorkOrderL.ItQty As WOQty, TrnWorkOrderL.ItQty-TrnWorkOrderL.PendQty As SalQty,TrnWorkOrderL.PendQty As BalQty,TrnWorkOrderL.Rate, TrnWorkOrderL.ItAmt AS Amount, TrnWorkOrder.Ta15 AS TotalAmount, " & _
                          " TrnWorkOrder.AgreementNo " & _
                          " FROM TrnWorkOrder INNER JOIN " & _
                          " TrnWorkOrderL ON TrnWorkOrder.EntNo = TrnWorkOrderL.Entno INNER JOIN " & _
                          " MstLedger ON TrnWorkOrder.CdLed = MstLedger.CdLed INNER JOIN " & _
                          " MstItm ON TrnWorkOrderL.CdItem = MstItm.CdItem INNER JOIN " & _
                          " MstGen ON TrnWorkOrderL.Unit = MstGen.MstID " & hfqry & " And MstGen.MstName = 'UNIT' AND TrnWorkOrder.IsEditDel = 'C' AND MstItm.Data = 'ITM'  ORDER BY TrnWorkOrder.OrderDT, Convert(Integer,TrnWorkOrder.OrderNo) , TrnWorkOrderL.Autono "


                ' Every branch sets t5, the title line. The five register choices keep the sql
                ' built above. Monthly Target and Order Payment replace it with a query of their
                ' own that does not use hfqry.
                If rbworeg.Checked = True Then
                    t5 = "WO Register Report"
                ElseIf rbpendworeg.Checked = True Then
                    t5 = "Pending WO Register Report"
                ElseIf rbworegclr.Checked = True Then
                    t5 = "Clear WO Register Report"
                ElseIf rbworegparty.Checked = True Then
                    t5 = "WO Register Party Wise Report"
                ElseIf rbworegitem.Checked = True Then
                    t5 = "WO Register Item Wise Report"

                ElseIf rbmonthlytarget.Checked = True Then
                    t5 = "Monthly Target Report"
                    ' Rpt_Target is rebuilt before the query below reads it, so the report
                    ' reflects sales at the moment Show is pressed.
                    updatetarget()
                    ' updatetarget never fills Rpt_Target's own StartDt column, so the start date
                    ' shown here is DT1 under the alias StartDt. The month aliases Jan to Dec and
                    ' Jan_Achive to Dec_Achive are the names that the layout rows built further
                    ' down refer to. No date range applies to this query, so every row in
                    ' Rpt_Target is listed.
                    sql = " SELECT     tempdb.dbo.Rpt_Target.orderNo, tempdb.dbo.Rpt_Target.DT1 AS StartDt, " & _
                          "tempdb.dbo.Rpt_Target.Capacity As Capacity, tempdb.dbo.Rpt_Target.Partynm AS PartyName, " & _
                          "tempdb.dbo.Rpt_Target.TotOrder AS TotalOrder, tempdb.dbo.Rpt_Target.TotSal AS TotalSale, " & _
                          "tempdb.dbo.Rpt_Target.T1 AS Jan, tempdb.dbo.Rpt_Target.T2 AS Feb, tempdb.dbo.Rpt_Target.T3 AS Mar, " & _
                          "tempdb.dbo.Rpt_Target.T4 AS Apr,  " & _
                          "tempdb.dbo.Rpt_Target.T5 AS May, tempdb.dbo.Rpt_Target.T6 AS Jun, tempdb.dbo.Rpt_Target.T7 AS Jul, " & _
                          "tempdb.dbo.Rpt_Target.T8 AS Aug, tempdb.dbo.Rpt_Target.T9 AS Sep, " & _
                          "tempdb.dbo.Rpt_Target.T10 AS Oct, tempdb.dbo.Rpt_Target.T11 AS Nov, tempdb.dbo.Rpt_Target.T12 AS Dec  , " & _
                          "tempdb.dbo.Rpt_Target.A1 AS Jan_Achive, tempdb.dbo.Rpt_Target.A2 AS Feb_Achive, tempdb.dbo.Rpt_Target.A3 AS " & _
                          "Mar_Achive, tempdb.dbo.Rpt_Target.A4 AS Apr_Achive,  " & _
                          "tempdb.dbo.Rpt_Target.A5 AS May_Achive, tempdb.dbo.Rpt_Target.A6 AS Jun_Achive, tempdb.dbo.Rpt_Target.A7 AS Jul_Achive," & _
                          " tempdb.dbo.Rpt_Target.A8 AS Aug_Achive, tempdb.dbo.Rpt_Target.A9 AS Sep_Achive, " & _
                          "tempdb.dbo.Rpt_Target.A10 AS Oct_Achive, " & _
                          "tempdb.dbo.Rpt_Target.A11 AS Nov_Achive, tempdb.dbo.Rpt_Target.A12 AS Dec_Achive " & _
                          " FROM tempdb.dbo.Rpt_Target order by tempdb.dbo.Rpt_Target.DT1"
                ElseIf rborderpaymt.Checked = True Then
                    t5 = "Order Payment Report"
                    ' rsrpt was closed after the first company read, so it can be opened again
                    ' here for the same query, and the row found gives the same t1.
                    sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
                    rsrpt.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                    t2 = "DATE : " & fdate & " TO " & tdate & ""
                    If rsrpt.EOF = True Then
                        MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                        rsrpt.Close()
                        Exit Sub
                    Else
                        t1 = rsrpt.Fields("CmpNme").Value
                        rsrpt.Close()
                        ' The columns for one order work out like this. Take WoAmt 100000, SaleAmt
                        ' 50000, bill-to-bill amounts against its sales 20000 and advances 30000
                        ' on its agreement number. Then Balance = 50000, Per40 = 40000, Per60 =
                        ' 30000, BalDue = 70000, RecAmt = 50000, BalPayable = 20000 and BalWO =
                        ' 50000. ISNULL keeps orders with no sales, receipts or advances in the
                        ' list with zeros instead of NULL totals. The date range covers whole
                        ' days, from 00:00:00 on fdate to 23:59:59 on tdate. Sales are tied back
                        ' to the order through TrnSaleL.CdWONo equal to the order's EntNo.
                        sql = "Select LedNme,Entno,AgreementNo, OrderNo,ISNULL(WoAmt,0) WoAmt ,ISNULL(SaleAmt,0) SaleAmt,ISNULL(Balance,0) Balance ,ISNULL(Per40,0) Per40,ISNULL(Per60,0) Per60,ISNULL(RecAmt,0) RecAmt,ISNULL(Per40,0)+ISNULL(Per60,0) as BalDue,ISNULL(Per40,0)+ISNULL(Per60,0)-ISNULL(RecAmt,0) as BalPayable,ISNULL(WoAmt,0)-ISNULL(RecAmt,0) as BalWO From (Select  LedNme,WO.Entno, " & " WO.OrderNo,WO.AgreementNo,ISNULL(WOAmt,0) WoAmt,ISNULL(SaleAmt,0) SaleAmt,ISNULL(WOAMT,0)-ISNULL(SaleAmt,0) as Balance, ISNULL(WOAmt,0)*40/100 As Per40, ISNULL(SaleAmt,0)*60/100 As Per60,ISNULL(Sale.RecAmt,0)+ISNULL(WO.Advance,0) as RecAmt " & " From (SELECT MstLedger.LedNmE , TrnWorkOrder.EntNo,TrnWorkOrder.AgreementNo, TrnWorkOrder.OrderNo,ISNULL(SUM(TrnWorkOrder.Ta15),0) WOAmt ,ISNULL(Sum(TrnPayRec.Amt),0) As Advance " & _
                                  " FROM TrnWorkOrder Left Outer JOIN " & _
                                  " MstLedger ON TrnWorkOrder.CdLed = MstLedger.CdLed Left Outer Join (Select AgreementNo, Sum(Amt) Amt From TrnPayRec Where IsEditDel='C' Group By AgreementNo) TrnPayRec On TrnWorkOrder.AgreementNo= TrnPayRec.AgreementNo WHERE (TrnWorkOrder.IsEditDel = 'C') GROUP BY MstLedger.LedNmE, TrnWorkOrder.EntNo,TrnWorkOrder.AgreementNo, TrnWorkOrder.OrderNo, TrnWorkOrder.OrderDT   HAVING (TrnWorkOrder.OrderDT >= CONVERT(DATETIME, '" & fdate & " 00:00:00', 106)) AND (TrnWorkOrder.OrderDT <= Convert(DateTime,'" & tdate & " 23:59:59', 106)))  WO " & " left outer join " & _
                                  " (Select Salel.CdWoNo, ISNULL(Sum(TrnSale.Ta15),0) SaleAmt,ISNULL(Sum(RecAmt),0) as RecAmt   From " & _
                                  "(Select * from TrnSale Where IsEditDel='C') TrnSale left outer join (SELECT DISTINCT TrnSaleL.Entno, TrnSalel.CdWONo,ISNULL(Sum(TotAmt),0) RecAmt " & _
                                  "  FROM TrnSaleL Left Outer Join (Select * from TrnBilToBil Where IsEditDel='C') TrnBilToBil  On  TrnSalel.Entno=TrnBilToBil.PurSalEntno Group By TrnSaleL.Entno, TrnSalel.CdWONo ) " & _
                                  "SaleL on trnsale.entno=salel.entno" & _
                                  " group by  Salel.CdWoNo)  Sale  on  (WO.ENTNO = SALE.CDWONO)) Qry"

                    End If

                End If

                ' An empty result ends the click before any R_Set1 layout is touched.
                rsrpt.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                If rsrpt.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rsrpt.Close()
                    Exit Sub
                End If
                ' Both tabs store their layout under the same report names, WOReg here and WOReg
                ' on the second tab. Whichever tab ran last therefore leaves its own columns in
                ' R_Set1, and each run starts again from its own column set.
                If rbworeg.Checked = True Then
                    ' The layout rows for this report are deleted first, so the read below
                    ' normally finds none and the Inst_RSet1 calls rebuild the columns on every
                    ' run. Change widths, captions or column order in these calls. Edits made
                    ' directly in R_Set1 are wiped by this delete.
                    cn1.Execute("Delete From R_Set1 where ReportName='WOReg'")
                    sql = "select * from R_Set1 where ReportName='WOReg'"
                    ' Closing and reopening cn also closes any SqlDataReader an earlier run left
                    ' open on it. A SqlConnection without multiple active result sets refuses a
                    ' second open reader.
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        ' The first argument of each call repeats a column alias from the report
                        ' query above. Renaming an alias there means renaming it here.
                        Inst_RSet1("OrderNo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "Y", "OrderNo")
                        ' OrderDT is the only column in this set with D as the fifth argument, 2
                        ' as the fourth and a DD-mm-yy pattern. The numeric columns use N, R and
                        ' 0.00 in those places. When adding a column, copy the row of an existing
                        ' column of the same kind.
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WOReg", "Y", "OrderNo")
                        ' The trailing Y and OrderNo arguments appear on OrderNo, OrderDT,
                        ' PartyName and TotalAmount. Every other column in this set ends with N
                        ' and an empty string. Keep that pairing when moving a column from one
                        ' group to the other.
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "Y", "OrderNo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WOReg", "N", "")
                        ' Rate is the only numeric column here whose thirteenth argument is empty.
                        ' WOQty, Amount and TotalAmount carry Y in that position.
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "WOReg", "N", "")
                        Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WOReg", "N", "")
                        Inst_RSet1("TotalAmount", "TotAmt", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WOReg", "Y", "OrderNo")
                        Inst_RSet1("AgreementNo", "Agreement No", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "N", "")
                    End If

                ElseIf rbpendworeg.Checked = True Then
                    ' Follows the same steps as the full register, under the name PendWOReg.
                    ' BalQty is the column shown with the PendQty. caption, and SalQty from the
                    ' query has no layout row in this set. Of the trailing pairs, only OrderNo and
                    ' PartyName carry Y and OrderNo.
                    cn1.Execute("Delete From R_Set1 where ReportName='PendWOReg'")
                    sql = "select * from R_Set1 where ReportName='PendWOReg'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        Inst_RSet1("OrderNo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "Y", "OrderNo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "Y", "OrderNo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("BalQty", "PendQty.", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PendWOReg", "N", "")
                    End If

                ElseIf rbworegclr.Checked = True Then
                    ' Cleared lines have PendQty 0, so BalQty shows 0 and SalQty equals WOQty. For
                    ' example, a line ordered at 10 gives SalQty 10 - 0 = 10.
                    cn1.Execute("Delete From R_Set1 where ReportName='WORegclr'")
                    sql = "select * from R_Set1 where ReportName='WORegclr'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        Inst_RSet1("OrderNo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "Y", "OrderNo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WORegclr", "N", "")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "Y", "OrderNo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegclr", "N", "")
                        Inst_RSet1("SalQty", "SalQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegclr", "N", "")
                        Inst_RSet1("BalQty", "BalQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegclr", "N", "")
                    End If

                ElseIf rbworegparty.Checked = True Then
                    ' PartyName is not a column of its own here. Instead it is passed as the ninth
                    ' argument of WOQty and Amount, with Y as the eleventh. The rows come from the
                    ' shared register query, which sorts by order date and order number rather
                    ' than by party.
                    cn1.Execute("Delete From R_Set1 where ReportName='WORegParty'")
                    sql = "select * from R_Set1 where ReportName='WORegParty'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        Inst_RSet1("OrderNo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "Y", "OrderNo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WORegParty", "Y", "OrderNo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 7, 1, "N", "R", 1, "0.00", "PartyName", "", "Y", "", "Y", "", "", "WORegParty", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "WORegParty", "N", "")
                        Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "PartyName", "", "Y", "", "Y", "", "", "WORegParty", "N", "")
                        Inst_RSet1("TotalAmount", "TotAmt", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegParty", "Y", "OrderNo")
                        Inst_RSet1("AgreementNo", "AgreementNo", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "N", "")
                    End If

                ElseIf rbworegitem.Checked = True Then
                    ' The item-wise set puts ItemName where the party-wise set puts PartyName. Its
                    ' TotalAmount row ends with N and an empty string, while the party-wise one
                    ' ends with Y and OrderNo.
                    cn1.Execute("Delete From R_Set1 where ReportName='WORegItm'")
                    sql = "select * from R_Set1 where ReportName='WORegItm'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        Inst_RSet1("OrderNo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "Y", "OrderNo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "Y", "OrderNo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 7, 1, "N", "R", 1, "0.00", "ItemName", "", "Y", "", "Y", "", "", "WORegItm", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "WORegItm", "N", "")
                        Inst_RSet1("Amount", "Amount", 10, 1, "N", "R", 1, "0.00", "ItemName", "", "Y", "", "Y", "", "", "WORegItm", "N", "")
                        Inst_RSet1("TotalAmount", "TotAmt", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegItm", "N", "")
                        Inst_RSet1("AgreementNo", "AgreementNo", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                    End If
                ElseIf rbmonthlytarget.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='Monthlytarget'")
                    sql = "select * from R_Set1 where ReportName='monthlytarget'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        ' The fixed columns come first. They are followed by one Target and Achive
                        ' pair per month from the start month on.
                        Inst_RSet1("orderNo", "Orderno", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "Monthlytarget", "Y", "OrderNo")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "Monthlytarget", "Y", "OrderNo")
                        Inst_RSet1("Capacity", "Capacity", 7, 1, "N", "L", 1, "", "", "", "", "", "Y", "", "", "Monthlytarget", "Y", "OrderNo")
                        Inst_RSet1("TotalOrder", "Total Order", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        Inst_RSet1("TotalSale", "Total Sale", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        Inst_RSet1("StartDt", "Start Date", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "Monthlytarget", "N", "")

                        ' st_Date and m are used only to choose which month columns are added.
                        Dim st_Date As String = ""
                        Dim m As Integer = 0
                        ' rsrpt already holds at least one Rpt_Target row at this point, so this
                        ' read finds a row and fills st_Date.
                        sql = "select top 1 tempdb.dbo.Rpt_Target.DT1 from tempdb.dbo.Rpt_Target"
                        cn.Close()
                        cn.Open()
                        cmd = New SqlClient.SqlCommand(sql, cn)
                        dr = cmd.ExecuteReader
                        If dr.Read Then
                            st_Date = dr("Dt1").ToString
                        End If
                        ' This uses the same day-first character slice as updatetarget. The start
                        ' month of the first row read decides which month columns the layout shows
                        ' for every row. Text without a month there gives m = 0, which falls into
                        ' the first branch and lists all twelve months.
                        m = Val(Mid(st_Date, 4, 2))

                        ' Each branch starts at month m and runs to December, matching the columns
                        ' updatetarget filled. Months before m are NULL in Rpt_Target and are left
                        ' out. For example, m = 9 adds only the September to December target and
                        ' achieved pairs. A value above 12 adds no month columns.
                        If m <= 1 Then
                            ' Each month adds a target column aliased by the month's name and an
                            ' achieved column named after the month with _Achive. The same pairs
                            ' repeat in every branch below, each branch starting one month later.
                            ' A change to one month's caption or width has to be made in every
                            ' branch that lists that month.
                            Inst_RSet1("Jan", "Jan-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("Jan_Achive", "Jan-achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("feb", "Feb-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("feb_Achive", "Feb-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("mar", "Mar-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("mar_Achive", "Mar-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("apr", "Apr-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("apr_Achive", "Apr-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may", "May-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may_Achive", "May-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun", "Jun-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun_Achive", "Jun-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul", "Jul-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul_Achive", "Jul-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug", "Agu-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug_Achive", "Agu-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf m <= 2 Then
                            Inst_RSet1("feb", "Feb-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("feb_Achive", "Feb-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("mar", "Mar-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("mar_Achive", "Mar-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("apr", "Apr-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("apr_Achive", "Apr-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may", "May-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may_Achive", "May-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun", "Jun-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun_Achive", "Jun-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul", "Jul-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul_Achive", "Jul-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug", "Agu-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug_Achive", "Agust", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf m <= 3 Then
                            Inst_RSet1("mar", "Mar-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("mar_Achive", "Mar-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("apr", "Apr-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("apr_Achive", "Apr-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may", "May-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may_Achive", "May-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun", "Jun-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun_Achive", "Jun-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul", "Jul-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul_Achive", "Jul-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug", "Agu-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug_Achive", "Agu-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf m <= 4 Then
                            Inst_RSet1("apr", "Apr-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("apr_Achive", "Apr-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may", "May-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may_Achive", "May-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun", "Jun-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun_Achive", "Jun-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul", "Jul-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul_Achive", "Jul-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug", "Agu-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug_Achive", "Agu-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf m <= 5 Then
                            Inst_RSet1("may", "May-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("may_Achive", "May-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun", "Jun-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun_Achive", "Jun-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul", "Jul-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul_Achive", "Jul-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug", "Agu-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug_Achive", "Agu-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf 6 >= m Then
                            Inst_RSet1("jun", "Jun-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jun_Achive", "Jun-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul", "Jul-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul_Achive", "Jul-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug", "Agu-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug_Achive", "Agu-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf 7 >= m Then
                            Inst_RSet1("jul", "Jul-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("jul_Achive", "Jul-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug", "Agu-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug_Achive", "Agu-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf 8 >= m Then
                            Inst_RSet1("aug", "Agu-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("aug_Achive", "Agu-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf 9 >= m Then
                            Inst_RSet1("sep", "sep-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("sep_Achive", "Sep-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf 10 >= m Then
                            Inst_RSet1("oct", "Oct-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("oct_Achive", "Oct-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf 11 >= m Then
                            Inst_RSet1("nov", "Nov-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("nov_Achive", "Nov-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        ElseIf 12 >= m Then
                            ' This last branch serves a December start and adds only the December
                            ' pair.
                            Inst_RSet1("dec", "Dec-Target", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                            Inst_RSet1("dec_Achive", "Dec-Achive", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "Monthlytarget", "N", "")
                        End If
                    End If
                ElseIf rborderpaymt.Checked = True Then
                    ' The WOPAY layout lists eleven columns. OrderNo and Entno from the payment
                    ' query get no layout row.
                    cn1.Execute("Delete From R_Set1 where reportname='WOPAY'")
                    sql = "select * from R_Set1 where ReportName='WOPAY'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else

                        ' The figures come from the query's columns. Take an order of 200000 with
                        ' no sales and an advance of 80000. Then Per40 is 80000, Per60 is 0,
                        ' BalDue is 80000, RecAmt is 80000, BalPayable is 0 and BalWO is 120000.
                        Inst_RSet1("LedNmE", "Name of Plant", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOPAY", "N", "")
                        Inst_RSet1("AgreementNo", "AgreementNo", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOPAY", "N", "")
                        Inst_RSet1("WOAmt", "Purchase Order Amount", 12, 2, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                        Inst_RSet1("SaleAmt", "Sales Amount", 12, 3, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                        Inst_RSet1("Balance", "Balance Despatch", 12, 4, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                        Inst_RSet1("Per40", "40% Advance Amount", 12, 5, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                        Inst_RSet1("Per60", "60% Payment Against Delivery", 12, 6, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                        Inst_RSet1("BalDue", "Total Amount Due", 12, 7, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                        Inst_RSet1("RecAmt", "Payment Receipt", 12, 8, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                        Inst_RSet1("BalPayable", "Balance Amt Payable", 12, 9, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                        Inst_RSet1("BalWO", "Balance Against Purchase Order", 12, 9, "N", "R", 1, "", "", "", "", "", "Y", "", "", "WOPAY", "N", "")
                    End If

                End If
                If rbworeg.Checked = True Then
                    ' Layout rows are read back sorted by AutoNo, and the report's column order
                    ' follows that sort.
                    sql = "select * from R_Set1 where ReportName='WOReg' order By AutoNo"
                ElseIf rbpendworeg.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='PendWOReg' order By AutoNo"
                ElseIf rbworegclr.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='WORegclr' order By AutoNo"
                ElseIf rbworegparty.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='WORegParty' order By AutoNo"
                ElseIf rbworegitem.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='WORegItm' order By AutoNo"
                ElseIf rbmonthlytarget.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='Monthlytarget' order by Autono"
                ElseIf rborderpaymt.Checked = True Then
                    sql = "select * from R_Set1 where reportName='WOPAY' order By AutoNo"
                End If
                ' The layout rows are read through cn1, the same connection that ran the delete.
                rsrpt1.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                ' With no layout rows there is nothing to format against, so the report stops
                ' here.
                If rsrpt1.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    ' Both recordsets are closed before leaving, because rsrpt is already open
                    ' with the report rows.
                    rsrpt1.Close()
                    rsrpt.Close()
                    Exit Sub
                End If


                ' Set_Repot_Format receives the layout recordset before any export call. Both
                ' rsrpt and rsrpt1 stay open through the export and are closed only at the end of
                ' the handler.
                ks002Lib.Set_Repot_Format(rsrpt1)
                ' This is the same path that HTML_Export writes in the WIN branch. It is set
                ' whichever output type is chosen.
                iERepoFileName = "C:\temp1\2.html"
                Call ServerDate()
                ' The output follows the text of ComboBox1. WIN writes C:\temp1\2.html and shows
                ' it in FrmBrowser. DOS writes C:\temp1\2.txt and passes it to dpnt.exe. EXCEL
                ' exports directly. Any other text produces no output.
                If ComboBox1.Text = "WIN" Then
                    ' t3 and t4 are never assigned in this form, so both are passed as Nothing on
                    ' every export.
                    ks002Lib.HTML_Export(rsrpt, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                ElseIf ComboBox1.Text = "DOS" Then
                    ' The text report goes to the same .txt file that is named in the arguments to
                    ' dpnt.exe below, and this call finishes before Process.Start runs.
                    ks002Lib.Text_Rpt(rsrpt, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    ' Process.Start returns at once, so the form goes on and closes its recordsets
                    ' while the text file is being handled.
                    System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\temp1\2.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then
                    ' An empty string is passed in the position where HTML_Export and Text_Rpt
                    ' receive a file path.
                    ks002Lib.Excel_Export(rsrpt, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
            ElseIf TabControl1.SelectedIndex = 1 Then
                ' On this tab the report type still comes from the radio buttons of the first tab.
                If rbpendworeg.Checked = True Then
                    ' These are the same quantity filters as on the first tab. The pending and
                    ' cleared queries below also test PendQty themselves.
                    If hfqry = "" Then
                        hfqry = " where TrnWorkOrderL.PendQty > 0"
                    Else
                        hfqry = hfqry & " and TrnWorkOrderL.PendQty > 0"
                    End If
                End If

                If rbworegclr.Checked = True Then
                    If hfqry = "" Then
                        hfqry = " where TrnWorkOrderL.PendQty = 0"
                    Else
                        hfqry = hfqry & " and TrnWorkOrderL.PendQty = 0"
                    End If
                End If

                ' This appends straight after the date filter's WHERE. Single quotes in the typed
                ' name are doubled so the name stays one string literal. The match is on the exact
                ' name text.
                If chkPartynm.Checked = True Then
                    hfqry = hfqry & " and MstLedger.LedNme = '" + gridtxtPartnm.TextBox1.Text.Replace("'", "''") + "'"
                End If

                If chkitemnm.Checked = True Then
                    ' With both boxes ticked, a row must match both the party and the item. With
                    ' neither ticked, only the date range and the quantity filter apply.
                    hfqry = hfqry & " and MstItm.ItemNme = '" + gridtxtitemnm.TextBox1.Text.Replace("'", "''") + "'"
                End If


                ' Of the five queries on this tab, only this one takes the party from
                ' TrnWorkOrder.CdLed and has no Branchno condition. Its layout shows ItQty and
                ' Rate but no amount column.
                If rbworeg.Checked = True Then
                    t5 = "WO Register Report"
                    ' LTRIM(STR(...)) turns the order number into unpadded text. STR gives '
                    ' 123' for 123, and LTRIM removes the spaces, so the layout can treat CdWONo
                    ' as a text column.
                    sql = " SELECT LTRIM(STR(TrnWorkOrder.OrderNo)) AS CdWONo, TrnWorkOrder.OrderDT, MstLedger.LedNmE AS PartyName, " & _
                                  "MstItm.ItemNo, MstItm.ItemNmE AS ItemName, MstItm.Unit, MstItm.ItemDesc, TrnWorkOrderL.ItQty, TrnWorkOrderL.Rate, TrnWorkOrderL.ItAmt AS Amount, TrnWorkOrder.AgreementNo " & _
                                  "FROM MstItm INNER JOIN TrnWorkOrderL ON MstItm.CdItem = TrnWorkOrderL.CdItem " & _
                                  "INNER JOIN TrnWorkOrder ON TrnWorkOrderL.Entno = TrnWorkOrder.EntNo " & _
                                  "INNER JOIN MstLedger ON TrnWorkOrder.CdLed = MstLedger.CdLed " & hfqry & " AND (MstItm.Data = 'ITM')" & _
                                  " AND (TrnWorkOrder.IsEditDel = 'C') " & _
                                  " ORDER BY TrnWorkOrder.OrderDT, TrnWorkOrderL.Autono"

                ElseIf rbpendworeg.Checked = True Then
                    t5 = "Pending WO Register Report"
                    cn1.Execute(sql)
                    ' Quantities come as stored on each line: WOQty, RSalQty shown as SalQty, and
                    ' PendQty shown as BalQty. The first tab instead derives SalQty from ItQty.
                    ' The party comes from the line's CdPartyNm, and only lines whose Branchno
                    ' equals branchno are kept.
                    sql = "SELECT  LTRIM(STR(TrnWorkOrderL.CdWONo)) AS CdWONo, TrnWorkOrder.OrderDT, MstLedger.LedNmE AS PartyName, MstItm.ItemNo, " & _
                          "MstItm.ItemNmE AS ItemName, MstItm.Unit, TrnWorkOrderL.WOQty, TrnWorkOrderL.RSalQty As SalQty, " & _
                          "TrnWorkOrderL.PendQty AS BalQty, TrnWorkOrderL.EntNo " & _
                          " FROM TrnWorkOrderL INNER JOIN TrnWorkOrder ON TrnWorkOrderL.EntNo = TrnWorkOrder.EntNo" & _
                          " INNER JOIN MstLedger ON TrnWorkOrderL.CdPartyNm = MstLedger.CdLed" & _
                          " INNER JOIN MstItm ON TrnWorkOrderL.CdItem = MstItm.CdItem " & hfqry & " AND MstItm.Data = 'ITM' AND TrnWorkOrderL.IsEditDel = 'C' AND " & _
                          " TrnWorkOrderL.Branchno = '" & branchno.ToString & "'" & _
                          " AND (TrnWorkOrderL.PendQty > 0)" & _
                          " ORDER BY TrnWorkOrder.OrderDT, TrnWorkOrderL.CdWONo, TrnWorkOrderL.AutoNo"

                ElseIf rbworegclr.Checked = True Then
                    t5 = "Clear WO Register Report"
                    cn1.Execute(sql)
                    ' Differs from the pending query only in its PendQty = 0 condition.
                    sql = "SELECT  LTRIM(STR(TrnWorkOrderL.CdWONo)) AS CdWONo, TrnWorkOrder.OrderDT, MstLedger.LedNmE AS PartyName, MstItm.ItemNo, " & _
                          "MstItm.ItemNmE AS ItemName, MstItm.Unit, TrnWorkOrderL.WOQty, TrnWorkOrderL.RSalQty As SalQty, " & _
                          "TrnWorkOrderL.PendQty AS BalQty, TrnWorkOrderL.EntNo " & _
                          " FROM TrnWorkOrderL INNER JOIN TrnWorkOrder ON TrnWorkOrderL.EntNo = TrnWorkOrder.EntNo" & _
                          " INNER JOIN MstLedger ON TrnWorkOrderL.CdPartyNm = MstLedger.CdLed" & _
                          " INNER JOIN MstItm ON TrnWorkOrderL.CdItem = MstItm.CdItem " & hfqry & " AND MstItm.Data = 'ITM' AND TrnWorkOrderL.IsEditDel = 'C' AND " & _
                          " TrnWorkOrderL.Branchno = '" & branchno.ToString & "'" & _
                          " AND (TrnWorkOrderL.PendQty = 0)" & _
                          " ORDER BY TrnWorkOrder.OrderDT, TrnWorkOrderL.CdWONo, TrnWorkOrderL.AutoNo"

                ElseIf rbworegparty.Checked = True Then
                    t5 = "WO Register Party Wise Report"
                    ' Sorted by party name first, so each party's lines arrive together, in date
                    ' order within the party.
                    sql = "SELECT  LTRIM(STR(TrnWorkOrderL.CdWONo)) AS CdWONo, TrnWorkOrder.OrderDT, MstLedger.LedNmE AS PartyName, MstItm.ItemNo, " & _
                         "MstItm.ItemNmE AS ItemName, MstItm.Unit, MstItm.ItemDesc, TrnWorkOrderL.WOQty, TrnWorkOrderL.Rate, " & _
                         "TrnWorkOrderL.Amt As Amount, TrnWorkOrderL.TotAmt As TotalAmount, TrnWorkOrderL.RefNo " & _
                         "FROM MstLedger INNER JOIN " & _
                         "TrnWorkOrderL ON MstLedger.CdLed = TrnWorkOrderL.CdPartyNm INNER JOIN " & _
                         "TrnWorkOrder ON TrnWorkOrderL.EntNo = TrnWorkOrder.EntNo INNER JOIN " & _
                         "MstItm ON TrnWorkOrderL.CdItem = MstItm.CdItem " & hfqry & " And MstItm.Data = 'ITM' AND TrnWorkOrderL.IsEditDel = 'C' AND TrnWorkOrderL.Branchno = '" & branchno.ToString & "'" & _
                         " ORDER BY MstLedger.LedNmE , TrnWorkOrder.OrderDT, TrnWorkOrderL.CdWONo, TrnWorkOrderL.AutoNo"
                ElseIf rbworegitem.Checked = True Then
                    t5 = "WO Register Item Wise Report"
                    ' Sorted by item name first, so each item's lines arrive together, in date
                    ' order within the item.
                    sql = "SELECT  LTRIM(STR(TrnWorkOrderL.CdWONo)) AS CdWONo, TrnWorkOrder.OrderDT, MstLedger.LedNmE AS PartyName, MstItm.ItemNo, " & _
                         "MstItm.ItemNmE AS ItemName, MstItm.Unit, MstItm.ItemDesc, TrnWorkOrderL.WOQty, TrnWorkOrderL.Rate, " & _
                         "TrnWorkOrderL.Amt As Amount, TrnWorkOrderL.TotAmt As TotalAmount, TrnWorkOrderL.RefNo " & _
                         "FROM MstLedger INNER JOIN " & _
                         "TrnWorkOrderL ON MstLedger.CdLed = TrnWorkOrderL.CdPartyNm INNER JOIN " & _
                         "TrnWorkOrder ON TrnWorkOrderL.EntNo = TrnWorkOrder.EntNo INNER JOIN " & _
                         "MstItm ON TrnWorkOrderL.CdItem = MstItm.CdItem " & hfqry & " And MstItm.Data = 'ITM' AND TrnWorkOrderL.IsEditDel = 'C' AND TrnWorkOrderL.Branchno = '" & branchno.ToString & "'" & _
                         " ORDER BY MstItm.ItemNmE , TrnWorkOrder.OrderDT, TrnWorkOrderL.CdWONo, TrnWorkOrderL.AutoNo"
                Else
                    ' Monthly Target and Order Payment have no query on this tab. Choosing either
                    ' one here shows the not-found message and stops, and rsrpt is already closed
                    ' from the company read.
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                rsrpt.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                If rsrpt.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rsrpt.Close()
                    Exit Sub
                End If
                ' The report names are the same as on the first tab. Here the first column and the
                ' trailing group key are CdWONo, to match this tab's query alias.
                If rbworeg.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='WOReg'")
                    sql = "select * from R_Set1 where ReportName='WOReg'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        Inst_RSet1("CdWONo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "Y", "CdWONo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WOReg", "Y", "CdWONo")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "Y", "CdWONo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "N", "")
                        Inst_RSet1("itQty", "WOQty.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WOReg", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "WOReg", "N", "")
                        Inst_RSet1("AgreementNo", "AgreementNo", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WOReg", "N", "")
                    End If

                ElseIf rbpendworeg.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='PendWOReg'")
                    sql = "select * from R_Set1 where ReportName='PendWOReg'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        ' Unlike the first tab's pending layout, this one also shows SalQty.
                        Inst_RSet1("CdWONo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "Y", "CdWONo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "Y", "CdWONo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("SalQty", "SalQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PendWOReg", "N", "")
                        Inst_RSet1("BalQty", "PendQty.", 8, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "PendWOReg", "N", "")
                    End If

                ElseIf rbworegclr.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='WORegclr'")
                    sql = "select * from R_Set1 where ReportName='WORegclr'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        Inst_RSet1("CdWONo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "Y", "CdWONo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WORegclr", "N", "")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "Y", "CdWONo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegclr", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegclr", "N", "")
                        Inst_RSet1("SalQty", "SalQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegclr", "N", "")
                        Inst_RSet1("BalQty", "BalQty.", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegclr", "N", "")
                    End If

                ElseIf rbworegparty.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='WORegParty'")
                    sql = "select * from R_Set1 where ReportName='WORegParty'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        ' Here PartyName is both a column and the ninth argument of WOQty and
                        ' Amount. The amount columns are 7 wide, where the first tab uses 10.
                        Inst_RSet1("CdWONo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "Y", "CdWONo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WORegParty", "Y", "CdWONo")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "Y", "CdWONo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 7, 1, "N", "R", 1, "0.00", "PartyName", "", "Y", "", "Y", "", "", "WORegParty", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "WORegParty", "N", "")
                        Inst_RSet1("Amount", "Amount", 7, 1, "N", "R", 1, "0.00", "PartyName", "", "Y", "", "Y", "", "", "WORegParty", "N", "")
                        Inst_RSet1("TotalAmount", "TotAmt", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegParty", "Y", "CdWONo")
                        Inst_RSet1("AgreementNo", "AgreementNo", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegParty", "N", "")
                    End If

                ElseIf rbworegitem.Checked = True Then
                    cn1.Execute("Delete From R_Set1 where ReportName='WORegItm'")
                    sql = "select * from R_Set1 where ReportName='WORegItm'"
                    cn.Close()
                    cn.Open()
                    cmd = New SqlClient.SqlCommand(sql, cn)
                    dr = cmd.ExecuteReader
                    Dim a As Boolean
                    a = dr.Read
                    If a = True Then
                    Else
                        Inst_RSet1("CdWONo", "WONo", 8, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "Y", "CdWONo")
                        Inst_RSet1("OrderDT", "WO Dt", 8, 2, "D", "L", 1, "DD-mm-yy", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                        Inst_RSet1("PartyName", "Party Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "Y", "CdWONo")
                        Inst_RSet1("ItemNo", "ItemNo", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                        Inst_RSet1("ItemName", "Item Name", 25, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                        Inst_RSet1("Unit", "Unit", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                        Inst_RSet1("WOQty", "WOQty.", 7, 1, "N", "R", 1, "0.00", "ItemName", "", "Y", "", "Y", "", "", "WORegItm", "N", "")
                        Inst_RSet1("Rate", "Rate", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "", "", "", "WORegItm", "N", "")
                        Inst_RSet1("Amount", "Amount", 7, 1, "N", "R", 1, "0.00", "ItemName", "", "Y", "", "Y", "", "", "WORegItm", "N", "")
                        Inst_RSet1("TotalAmount", "TotAmt", 7, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "WORegItm", "N", "")
                        Inst_RSet1("AgreementNo", "AgreementNo", 5, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "WORegItm", "N", "")
                    End If
                End If
                ' Only five report names are possible here, because Monthly Target and Order
                ' Payment have already left the handler at the not-found message.
                If rbworeg.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='WOReg' order By AutoNo"
                ElseIf rbpendworeg.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='PendWOReg' order By AutoNo"
                ElseIf rbworegclr.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='WORegclr' order By AutoNo"
                ElseIf rbworegparty.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='WORegParty' order By AutoNo"
                ElseIf rbworegitem.Checked = True Then
                    sql = "select * from R_Set1 where ReportName='WORegItm' order By AutoNo"
                End If

                rsrpt1.Open(sql, cn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                If rsrpt1.EOF = True Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rsrpt1.Close()
                    rsrpt.Close()
                    Exit Sub
                End If


                ' The format and export steps that follow are the same as on the first tab.
                ks002Lib.Set_Repot_Format(rsrpt1)
                iERepoFileName = "C:\temp1\2.html"
                Call ServerDate()
                If ComboBox1.Text = "WIN" Then
                    ks002Lib.HTML_Export(rsrpt, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, "", "", Nothing, Nothing, Nothing, 8, "L")
                    FrmBrowser.PL = "L"
                    FrmBrowser.Show()
                ElseIf ComboBox1.Text = "DOS" Then
                    ks002Lib.Text_Rpt(rsrpt, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                    System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\temp1\2.txt,,,0")
                ElseIf ComboBox1.Text = "EXCEL" Then
                    ks002Lib.Excel_Export(rsrpt, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
            End If
            ' This is reached only on the normal path. Each early exit above closes its own
            ' recordsets.
            rsrpt.Close()
            rsrpt1.Close()
        End If
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Choosing the pending register ticks All Date, and ChkPndWOAllDt_CheckedChanged then disables
    ''' both pickers. Leaving it hides and clears the box and re-enables the pickers. The pending
    ''' register therefore starts out covering every date from 01/01/2010.
    ''' </summary>
    Private Sub rbpendWOreg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbpendworeg.CheckedChanged
        If rbpendworeg.Checked = True Then
            ChkPndWOAllDt.Visible = True
            ChkPndWOAllDt.Checked = True
        Else
            ChkPndWOAllDt.Visible = False
            ChkPndWOAllDt.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Every change writes the choice back to the INI file, including the one Frm_WOReport_Load
    ''' makes when it sets ComboBox1.Text. An empty box is stored as WIN.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "WO_RPT_Type", "WO RPT Type", "WIN")
        Else
            INIWrite(sPath, "WO_RPT_Type", "WO RPT Type", ComboBox1.Text)

        End If

    End Sub
    ''' <summary>
    ''' Runs on each paint of the form itself. The panel and tab page handlers below do the same for
    ''' their own containers through GropboxRePaint.
    ''' </summary>
    Private Sub Frm_WOReport_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        FormRePaint(Me)
    End Sub
    Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    ''' <summary>
    ''' A click on the first tab page makes the same call as that page's Paint handler.
    ''' </summary>
    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click
        GropboxRePaint(TabPage1)
    End Sub

    Private Sub TabPage2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Click
        GropboxRePaint(TabPage2)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        GropboxRePaint(Panel6)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        GropboxRePaint(TabPage1)
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GropboxRePaint(TabPage2)
    End Sub

    Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        GropboxRePaint(Panel5)
    End Sub

    Private Sub Panel7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        GropboxRePaint(ChkPndWOAllDt)
    End Sub

    ''' <summary>
    ''' Only CheckBox children of Panel2 change, and items in Clb and Clb1 keep their check marks.
    ''' chkselectall is itself in Panel2. Assigning it the value it already has raises no further
    ''' CheckedChanged.
    ''' </summary>
    Private Sub chkselectall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkselectall.CheckedChanged
        Dim ctl As Control
        For Each ctl In Panel2.Controls
            If TypeOf ctl Is CheckBox Then
                ' The skip test compares the checkbox's displayed Text, not its Name. Only a box
                ' whose caption is exactly chkselectall is left alone.
                If CType(ctl, CheckBox).Text = "chkselectall" Then
                ElseIf chkselectall.Checked = True Then
                    CType(ctl, CheckBox).Checked = True
                Else
                    CType(ctl, CheckBox).Checked = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disabled pickers keep their values. btnprint1_Click still reads tdate from dtpickerto.
    ''' </summary>
    Private Sub ChkPndWOAllDt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPndWOAllDt.CheckedChanged
        If ChkPndWOAllDt.Checked = True Then
            dtpickerfrom.Enabled = False
            dtpickerto.Enabled = False
        Else
            dtpickerfrom.Enabled = True
            dtpickerto.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds tempdb.dbo.Rpt_Target for the Monthly Target report. Each order's twelve target
    ''' columns are shifted so that the order's first month lands on the calendar month it started.
    ''' For example, an order starting in April gets Rpt_Target.T4 from TrnWorkOrder.T1, T5 from T2,
    ''' and so on up to T12 from T9. T1 to T3 stay NULL. The A columns are shifted the same way.
    ''' </summary>
    Sub updatetarget()
        Dim tname As String
        Dim aname As String
        Dim i As Integer
        Dim monthno As Integer
        ' k counts which TrnWorkOrder source column comes next, and l takes its value before each
        ' write. Both restart at 1 for every Rpt_Target row.
        Dim k As Integer = 1
        Dim l As Integer = 1
        Dim DT1 As String
        Dim orderno As Integer
        Dim tcol As String
        Dim acol As String

        ' Rpt_Target lives in tempdb and is shared by every connection. This delete also clears
        ' rows that another user's run may be reading.
        cn1.Execute(" delete from tempdb.dbo.Rpt_Target ")

        ' Only orders with at least one sale line appear, because sale lines, sales and work
        ' orders are joined with INNER JOINs. The insert makes one row per order number, capacity,
        ' start date and sale party. TotSal is a sum over those joined sale lines, and TotOrder
        ' takes the order amount once.
        sql = "INSERT INTO tempdb.dbo.Rpt_Target   " & _
              "(orderNo,  Capacity, Partynm, TotOrder, TotSal, dt1) SELECT " & _
              "TrnWorkOrder.OrderNo, TrnWorkOrder.Capacity, TrnSale.PartyNm, MAX(TrnWorkOrder.Ta15) AS TotOrder, " & _
              "SUM(TrnSale.Ta15) AS Totsal, Trnworkorder.startdt  FROM TrnSaleL INNER JOIN TrnSale ON TrnSaleL.Entno = TrnSale.EntNo " & _
              "INNER JOIN  TrnWorkOrder ON TrnSaleL.CdWONo = TrnWorkOrder.EntNo " & _
              " GROUP BY TrnWorkOrder.OrderNo, TrnWorkOrder.Capacity, TrnWorkOrder.StartDt, TrnSale.PartyNm  " & _
              "ORDER BY TrnWorkOrder.StartDT "

        cn1.Close()
        cn1.Open()
        ' The insert runs to completion before the reader below is opened, so the loop sees every
        ' row the insert added.
        cn1.Execute(sql)
        sql = "select TempDB.dbo.Rpt_target.orderno, TempDB.dbo.Rpt_target.dt1 from TempDB.dbo.Rpt_target"

        cn1.Close()
        cn1.Open()
        cn1.Execute(sql)

        ' The reader stays open on cn for the whole loop, which is why every update inside the
        ' loop is sent through cn1 instead.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        dr = cmd.ExecuteReader

        ' Makes one pass per Rpt_Target row. An order with rows for two sale parties is processed
        ' twice, and the second pass writes the same values as the first.
        While dr.Read
            ' orderno is an Integer, so an order number above 2,147,483,647 cannot be converted
            ' here and the loop stops with an error.
            orderno = dr("orderno").ToString
            ' DT1 is the text form of Rpt_Target.dt1, which is the start date the insert copied
            ' from TrnWorkOrder.startdt.
            DT1 = dr("Dt1").ToString
            ' The month is cut from characters 4 and 5 of the date's text, so this relies on a
            ' day-first layout with a two-digit month. "15/04/2020 00:00:00" gives 4. If those
            ' characters are not digits, Val returns 0.
            monthno = Val(Mid(DT1, 4, 2))
            i = monthno
            k = 1
            l = 1

            monthno = i
            ' Walks the calendar months from the start month to December. A start month of 4 makes
            ' nine passes and writes T4..T12 and A4..A12.
            While monthno <= 12

                ' Column names are built from the month number, so only 1 to 12 name columns that
                ' exist. These are the T1..T12 and A1..A12 created in Frm_WOReport_Load.
                tname = "T" & monthno
                aname = "A" & monthno
                If l = 12 Then
                    GoTo nxtrec
                End If
                l = k
                ' Exit While makes this inner loop run once per outer pass. k advances one source
                ' column for each calendar month written.
                While l <= 12
                    ' tcol and acol name the TrnWorkOrder source column, counted from the order's
                    ' own first month. tname and aname name the calendar column in Rpt_Target. For
                    ' a start month of 11, the passes write T11 from T1 and T12 from T2, and T1 to
                    ' T10 stay NULL.
                    tcol = "T" & l
                    acol = "A" & l
                    ' Rows are matched only by order number, so every Rpt_Target row with that
                    ' order number gets the same values. There is one such row per sale party. The
                    ' subquery must return at most one TrnWorkOrder row, or SQL Server rejects the
                    ' update.
                    sql = "update TempDB.dbo.Rpt_Target set TempDB.dbo.Rpt_Target." & tname & "= (select Trnworkorder." & tcol & " from Trnworkorder where Trnworkorder.orderno=" & orderno & "and Trnworkorder.Iseditdel='C' ) where TempDB.dbo.Rpt_Target.orderno=" & orderno & ""
                    ' If the subquery finds no work order with that number and status C, it yields
                    ' NULL and the column is set to NULL rather than the update failing.
                    cn1.Execute(sql)
                    ' Achieved amounts follow the same shift as targets: calendar column
                    ' A(monthno) takes TrnWorkOrder.A(k).
                    sql = "update TempDB.dbo.Rpt_Target set TempDB.dbo.Rpt_Target." & aname & "= (select Trnworkorder." & acol & " from Trnworkorder where Trnworkorder.orderno=" & orderno & "and Trnworkorder.startdt='" & VB6.Format(DT1, "yyyymmdd") & "' and Trnworkorder.Iseditdel='C') where TempDB.dbo.Rpt_Target.orderno=" & orderno & ""
                    ' The achieved lookup also requires TrnWorkOrder.startdt to equal DT1
                    ' formatted as yyyymmdd, that is year, month and day digits with no
                    ' separators. The target lookup above has no such condition.
                    cn1.Execute(sql)
                    ' k moves on by one for each calendar month. Calendar month monthno therefore
                    ' reads source column monthno - start month + 1.
                    k = k + 1
                    Exit While
                End While
                ' Once monthno passes 12 the loop ends, and the reader moves on to the next row.
                monthno = monthno + 1

            End While
' The GoTo above lands here, at the end of the row's processing, which moves on to the next row.
nxtrec:
        End While

    End Sub
End Class
End Namespace
