' Builds ABC and FSN inventory analysis reports for the current branch and exports them as HTML,
' text or Excel. The export type chosen in ComboBox1 is saved to an INI file between sessions.
' Load sets the date range, the user's rights letters and the saved export type, and
' btnprint_Click does all the report work. For ABC reports it fills a per-host tempdb table from
' goods receipts, aged stock or issues, keeps a running total of amounts largest first, and marks
' each item A, B or C from that total. For FSN it first calls FSN_Report, which rebuilds the stock
' columns and issue count on MstItm, then sorts items by that count against the Txtval threshold;
' both paths write column rows to r_set1 and pass the result recordset to ks002Lib.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Inventory
Public Class Frm_StockItemClass
    ''' <summary>
    ''' Filled by Get_Right in Load; its Printing flag decides whether btnprint_Click runs, and its
    ''' flags make up the letters shown in LblRight.
    ''' </summary>
    Dim URights As URR
    ''' <summary>
    ''' INI file that keeps the export type under section ABC_RPT_Type; Load reads it and every
    ''' ComboBox1 text change writes it.
    ''' </summary>
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    ''' <summary>
    ''' t1, t2, t3 and t5 are the header lines passed to each ks002Lib export: company name, date
    ''' range, print time and report title.
    ''' </summary>
    Dim sValue, hfqry, t1, t2, t3, t4, t5 As String
    ''' <summary>
    ''' tblnm names the tempdb work table; adding iUser_Host keeps each host's table apart, and the
    ''' queries also filter on the UserHost column.
    ''' </summary>
    Dim tblnm, FSNtbl As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Value from HostNm; the stock branch uses it to pick this machine's rows in
    ''' tempdb.dbo.Rpt_Age.
    ''' </summary>
    Dim host As String

    Sub New()

        ' Table names are set before InitializeComponent, so they exist before any control event
        ' can fire.
        tblnm = "Test03" & iUser_Host.ToString
        FSNtbl = "FSN" & iUser_Host.ToString
        host = HostNm

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call frmset(Me)
    End Sub

    ''' <summary>
    ''' Saves the export type on every edit, and a cleared box is stored as WIN, the same fallback
    ''' Load uses. Setting ComboBox1.Text in Load also raises this event, so the loaded value is
    ''' written straight back.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text = "" Then
            INIWrite(sPath, "ABC_RPT_Type", "ABC RPT Type", "WIN")
        Else
            INIWrite(sPath, "ABC_RPT_Type", "ABC RPT Type", ComboBox1.Text)
        End If
    End Sub

    Private Sub Frm_StockItemClass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call ServerDate()
        ' If the server date falls inside fromdate..todate, the to-date defaults to today so the
        ' report covers the period so far; otherwise the full fromdate..todate range is shown.
        If (ServerDateTime >= fromdate And ServerDateTime <= todate) Then
            dtpickerfrom.Text = fromdate
            dtpickerto.Value = CDate(ServerDateTime)
        Else
            dtpickerfrom.Text = fromdate
            dtpickerto.Text = todate
        End If
        ' Fetches rights for the ABC menu item's tag in this branch; each flag equal to 1 adds a
        ' letter below, so Add=1, VEIW=1 and Printing=1 give "AVP".
        Call Get_Right(UserCode, MDIParent1.ABCAnalysisReportToolStripMenuItem.Tag, branch, 1, URights)
        Dim Str As String = ""
        If (URights.Add = 1) Then
            Str = Str + "A"
        End If
        If (URights.Edit = 1) Then
            Str = Str + "E"
        End If
        If (URights.Del = 1) Then
            Str = Str + "D"
        End If
        If (URights.Fshow = 1) Then
            Str = Str + "F"
        End If
        If (URights.VEIW = 1) Then
            Str = Str + "V"
        End If
        If (URights.Printing = 1) Then
            Str = Str + "P"
        End If
        LblRight.Text = Str
        ' A missing or empty value and "WIN" both select WIN; any other stored text is shown as it
        ' is.
        sValue = INIRead(sPath, "ABC_RPT_Type", "ABC RPT Type", "")
        If sValue = "WIN" Then
            ComboBox1.Text = "WIN"
        ElseIf sValue = "" Then
            ComboBox1.Text = "WIN"
        Else
            ComboBox1.Text = sValue
        End If
        ' The threshold box and its hint show only while RbFSN is checked, and
        ' RbFSN_CheckedChanged toggles them.
        Txtval.Visible = False
        LBMessage.Visible = False

        ' GRN analysis is the report type selected when the form opens.
        rbgrn.Checked = True
    End Sub


    Private Sub btnprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint.Click
        Dim rs, Rspat As ADODB.Recordset 'New Recordset
        Dim StrToDt, StrFromDt, ssSQL As String
        Dim i As Integer
        ' With no printing right the button is disabled and the click ends at once; nothing
        ' re-enables it while the form is open.
        btnprint.Enabled = IIf(URights.Printing = 0, False, True)
        If btnprint.Enabled = False Then Exit Sub

        rs = New ADODB.Recordset
        Rspat = New ADODB.Recordset
        hfqry = ""

        StrToDt = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        StrFromDt = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")

        ' The first MstCmp row supplies the company name for t1; with no company row the report
        ' stops before any table is touched.
        sql = "select CmpNme,Add1,Add2,city,Phone,Mobile,Per1,Per2 from MstCmp"
        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        t2 = "DATE : " & StrFromDt & " TO " & StrToDt & ""

        If rs.EOF = True Then
            MsgBox("Recored Not Found", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If
        t1 = rs.Fields("CmpNmE").Value

        If RbFSN.Checked Then

            ' A blank threshold becomes 15; a value that Val reads as 0 is refused, because the
            ' FSN classes need a positive cut-off.
            If Txtval.Text.Trim = "" Then Txtval.Text = "15"
            If Val(Txtval.Text) = 0 Then MsgBox("Please Enter valid value") : rs.Close() : Exit Sub

            ' FSN_Report rewrites the MstItm stock and count columns that the FSN select below
            ' reads, so it must run before that select.
            Call FSN_Report()
        Else

            ' SELECT INTO cannot create a table that already exists, so the last run's work table
            ' is dropped before any branch rebuilds it.
            ssSQL = "IF EXISTS(SELECT TABLE_NAME FROM  tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '" & tblnm & "')DROP TABLE tempdb.dbo." & tblnm & ""
            cn1.Execute(ssSQL)
            ' Clears the old ABC layout rows; they are written again after the report query
            ' returns rows.
            cn1.Execute("Delete from r_set1 where Reportname='ABC_Analysis_Report'")
            If rbgrn.Checked Then '                                                                          GRN ABC ANALYSIS 

                t5 = "ABC Analysis Report"

                ' The inner query sums received quantity and value per item. The outer select gets
                ' the average rate as AMt / RecdQty, copies AMt into TempAMt for the running
                ' total, and starts every item as class C. Example: 10 units at 5 plus 10 at 7
                ' give RecdQty 20, AMt 120 and NewUrate 6.
                sql = "SELECT CdItem, ItemNmE, RecdQty, AMt / RecdQty AS NewUrate, AMt, AMt AS TempAMt, " & _
              "'UnitUnit' AS Unit, 'C' AS class, '" & iUser_Host & "' AS UserHost "
                sql = sql & " INTO tempdb.dbo." & tblnm & ""
                sql = sql & " FROM" & _
                            "(SELECT MstItm.CdItem, MstItm.ItemNmE, MstItm.Unit," & _
                             " SUM(TrnMINL.RecdQty) AS RecdQty, SUM(TrnMINL.NewUrate) AS NewUrate, " & _
                             " SUM(TrnMINL.RecdQty * TrnMINL.NewUrate) AS AMt," & _
                             " SUM(TrnMINL.RecdQty * TrnMINL.NewUrate) AS TempAMt, 'C' AS class"


                sql = sql & " FROM TrnGRN INNER JOIN" & _
                            " TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN" & _
                            " TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN" & _
                            " TrnMIN ON TrnInspection.MinEntNo = TrnMIN.EntNo INNER JOIN" & _
                            " TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo INNER JOIN" & _
                            " MstItm ON TrnMINL.CdItem = MstItm.CdItem LEFT OUTER JOIN" & _
                            " MstLedger MstLedger_1 ON TrnGRN.PurHead = MstLedger_1.CdLed"
                ' Counts only confirmed GRN and inspection rows (IsEditDel 'C') within the dates
                ' and branch, and only lines with positive quantity and rate, which keeps RecdQty
                ' above zero for the division.
                sql = sql & " WHERE(TrnGRN.IsEditDel = 'C') and TrnInspection.IsEditDel='C' AND (TrnGRN.GRNDt>= '" & StrFromDt & "') AND (TrnGRN.GRNDt<= '" & StrToDt & "')AND (TrnGRN.Branchno = '" & branchno & "') and trnminl.recdqty>0 and trnminl.newurate >0 "

                sql = sql & " GROUP BY MstItm.CdItem, MstItm.ItemNmE, MstItm.Unit) DERIVEDTBL"
                sql = sql & " ORDER BY AMt DESC"

                cn1.Execute(sql)


                ' Replaces each row's Unit with the item's unit from MstItm, matched on cditem.
                sql = " update tempdb.dbo." & tblnm & " set tempdb.dbo." + tblnm + ".Unit " & _
                " = " & " (SELECT " & _
                "   Unit from MstItm where tempdb.dbo." & tblnm & ".cditem" & _
                " =MstItm.cditem" & _
                " )"
                cn1.Execute(sql)
            End If

            If rbstock.Checked Then
                cmd = New SqlCommand
                ' The stored procedure gets only the to-date; the select below then reads the
                ' tempdb.dbo.Rpt_Age rows tagged with this host.
                cmd = New SqlCommand("AgeRerpot02 ", cn)
                cmd.Parameters.AddWithValue("@dt", StrToDt)
                cmd.CommandType = CommandType.StoredProcedure
                ' Closing and reopening gives an open connection whatever state it was left in.
                cn.Close()
                cn.Open()
                i = 0
                i = cmd.ExecuteNonQuery()

                sql = " SELECT CdItem, ItemNmE, Recdqty, Amt / Recdqty AS NewUrate, Amt, Amt AS tempamt, "

                sql = sql & " 'UnitUnit' AS Unit, 'C' AS class, '" & iUser_Host & "' AS UserHost "
                sql = sql & " INTO tempdb.dbo." & tblnm & ""
                sql = sql & " FROM(SELECT  cditem, ItemName as ItemNmE, sum(Qty) as Recdqty, sum(qty*rate) as Amt           "
                sql = sql & " FROM tempdb.dbo.Rpt_Age"
                sql = sql & " WHERE host='" & host & "' AND (date<= '" & StrToDt & "')"
                sql = sql & " GROUP BY CdItem, ItemNamE"
                ' HAVING keeps only items with a positive total quantity, so the Amt / Recdqty
                ' division never meets zero.
                sql = sql & "  HAVING      (SUM(Qty) > 0)) DERIVEDTBL"
                sql = sql & " ORDER BY Amt DESC"

                cn1.Execute(sql)
                sql = " update tempdb.dbo." & tblnm & " set tempdb.dbo." + tblnm + ".Unit " & _
                " = " & " (SELECT " & _
                "   Unit from MstItm where tempdb.dbo." & tblnm & ".cditem" & _
                " =MstItm.cditem" & _
                " )"
                cn1.Execute(sql)


            End If

            If rbissue.Checked Then
                t5 = "ABC Issue Analysis Report"

                ' Same columns as the GRN table, but built from issue lines: issued quantity and
                ' value per item within the dates.
                sql = " SELECT CdItem, ItemNmE, Recdqty, Amt / Recdqty AS NewUrate, Amt, Amt AS tempamt, " & _
                     "'UnitUnit' AS Unit, 'C' AS class, '" & iUser_Host & _
                     "' AS UserHost INTO tempdb.dbo." & tblnm & "  "

                sql = sql & " FROM (SELECT     L.CdItem, MstItm.ItemNmE AS ItemNmE, SUM(L.Issue) AS Recdqty, SUM(L.Issue * L.Rate) AS Amt "
                sql = sql & " FROM   TrnSubIssueL L INNER JOIN"
                sql = sql & " MstItm ON L.CdItem = MstItm.CdItem INNER JOIN"
                sql = sql & " TrnIssue ON L.EntNo = TrnIssue.EntNo"

                sql = sql & " WHERE  (TrnIssue.IssueDt >=  '" & StrFromDt & "') AND (TrnIssue.IssueDt <=  '" & StrToDt & "')"
                sql = sql & " GROUP BY L.CdItem, MstItm.ItemNmE"
                ' As in the other branches, HAVING keeps the divisor above zero.
                sql = sql & " HAVING  SUM(L.Issue)>0) DERIVEDTBL"
                sql = sql & " ORDER BY Amt DESC"

                cn1.Execute(sql)
                sql = " update tempdb.dbo." & tblnm & " set tempdb.dbo." + tblnm + ".Unit " & _
                " = " & " (SELECT " & _
                "   Unit from MstItm where tempdb.dbo." & tblnm & ".cditem" & _
                " =MstItm.cditem" & _
                " )"
                cn1.Execute(sql)

            End If

            ' The identity column gives each row a unique autono, which is the key used when the
            ' running total is written back row by row.
            ssSQL = "alter table tempdb.dbo." & tblnm & " add [autono] [int] IDENTITY (1, 1) NOT NULL"
            cn1.Execute(ssSQL)

        End If

        ' The title is set again here because the stock branch sets none above, and the FSN title
        ' has to include the threshold.
        If rbgrn.Checked Then
            t5 = "ABC Analysis Report"
        ElseIf rbstock.Checked Then
            t5 = "ABC Stock Analysis Report"
        ElseIf rbissue.Checked Then
            t5 = "ABC Issue Analysis Report"
        ElseIf RbFSN.Checked Then
            ' With threshold 15 the title reads "Count >= 15 Fast Moving, Count < 15 Slow Moving,
            ' Count = 0 Non Moving".
            t5 = "FSN Report(Count >= " & Txtval.Text & " Fast Moving, Count < " & Txtval.Text & " Slow Moving, Count = 0 Non Moving)"
        End If

        If RbFSN.Checked Then
            ' Stock and AMT are opening plus inward minus issues, as rebuilt by FSN_Report. With
            ' threshold 15, a count of 0 gives '1. Non Moving', 7 gives '2. Slow Moving' and 20
            ' gives '3. Fast Moving'; the number prefixes make ORDER BY Status list non-moving
            ' items first.
            sql = "select ItemNme, PurUnitStock,(OpQty+InwQty-IssQty) as stock,(OpAmt+InwAmt-IssAmt) as AMT, Isnull(IssueCount,0) [IssueCount] ,Status = case " & _
                  " When Isnull(IssueCount,0)<=0 " & _
                  " Then '1. Non Moving' When Isnull(IssueCount,0)> 0 and Isnull(IssueCount,0)< " & Val(Txtval.Text) & " Then '2. Slow Moving' When  Isnull(IssueCount,0)>= " & Val(Txtval.Text) & " Then " & _
                  "'3. Fast Moving' End from MstItm Order by Status,issuecount, ItemNme"
        Else
            ' Rows come largest amount first, so the running total below starts with the biggest
            ' items.
            sql = "SELECT  autono, ItemNmE, Unit, SUM(RecdQty) AS RecdQty, NewUrate," & _
                  "SUM(AMt) AS Amt, SUM(TempAMt) AS TempAmt, Class, '" & iUser_Host & "' AS UserHost " & _
                  " FROM tempdb.dbo." & tblnm & " Where userhost='" & iUser_Host & "'" & _
                  " GROUP BY autono, ItemNmE, Unit,NewUrate, Class" & _
                  " ORDER BY SUM(AMt) DESC"

            ' The reader holds cn while the write-backs go through cn1, so the updates do not run
            ' on the reader's busy connection.
            cmd = New SqlCommand(sql, cn)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            Dim totalamt As Double = 0
            ' Each row's tempamt becomes the running total up to and including that row, and
            ' totalamt ends as the grand total. Amounts 500, 300, 150 and 50 give 500, 800, 950
            ' and 1000.
            Do While dr.Read
                totalamt = totalamt + dr.Item("amt")
                ssSQL = "update  tempdb.dbo." & tblnm & " set tempamt= " & totalamt.ToString & " where autono=" & dr.Item("autono").ToString & "AND UserHost='" & iUser_Host & "'"
                cn1.Execute(ssSQL)

            Loop
            cn.Close()

            ' B is set first on rows up to 90% of the total, then A overwrites rows up to 70%, and
            ' the rest stay C. With total 1000, the 500 row is A, 800 is B, and 950 and 1000 stay
            ' C; doing A before B would turn every A row into B.
            ssSQL = "update  tempdb.dbo." & tblnm & " set class= 'B' where tempamt <= " & totalamt * 90 / 100 & "AND UserHost='" & iUser_Host & "'"
            cn1.Execute(ssSQL)

            ssSQL = "update  tempdb.dbo." & tblnm & " set class= 'A' where tempamt <= " & totalamt * 70 / 100 & "AND UserHost='" & iUser_Host & "'"
            cn1.Execute(ssSQL)

            ' rs still holds the company recordset here.
            If rs.EOF = True Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
                Exit Sub
            End If

            hfqry = ""
            ' The final ABC select that the export prints: each item with its cumulative amount
            ' and class.
            sql = "SELECT autono, ItemNmE, Unit, RecdQty, NewUrate, " & _
                      "AMt, TempAMt, Class FROM tempdb.dbo." & tblnm & " Where userhost='" & iUser_Host & "'" & _
                      " ORDER BY AMt DESC"

        End If

        ' Closes the company recordset so rs can be reopened on the report query.
        rs.Close()


        rs.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        ' An empty result, such as no receipts in the range, stops with a message before any
        ' layout rows are written.
        If rs.EOF = True Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs.Close()
            Exit Sub
        End If

        If RbFSN.Checked Then
            cn1.Execute("Delete from r_set1 where Reportname='FSN_Report' ")
            ' Each call adds one column row for FSN_Report, with field name first and heading
            ' second; the rows are read back in autono order below, so call order sets column
            ' order.
            Inst_RSet1("ItemNmE", "Item Name", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "FSN_Report")
            Inst_RSet1("IssueCount", "Count", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "FSN_Report")
            Inst_RSet1("Stock", "Stock.", 10, 1, "N", "R", 1, "0.00", "status", "", "status", "", "Y", "", "", "FSN_Report")
            Inst_RSet1("Amt", "Amount", 10, 1, "N", "R", 1, "0.00", "status", "", "status", "", "Y", "", "", "FSN_Report")
        Else
            cn1.Execute("Delete from r_set1 where Reportname='ABC_Analysis_Report' ")
            ' The seven ABC columns are added in display order, ending with the cumulative amount
            ' and the class.
            Inst_RSet1("ItemNmE", "Item Name", 40, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ABC_Analysis_Report")
            Inst_RSet1("Unit", "Unit", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ABC_Analysis_Report")
            Inst_RSet1("Recdqty", "Quintity.", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "ABC_Analysis_Report")
            Inst_RSet1("NewURate", "Rate", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "ABC_Analysis_Report")
            Inst_RSet1("Amt", "Amount", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "ABC_Analysis_Report")
            Inst_RSet1("tempamt", "Class Amount", 10, 1, "N", "R", 1, "0.00", "", "", "", "", "N", "", "", "ABC_Analysis_Report")
            Inst_RSet1("Class", "Class", 10, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "ABC_Analysis_Report")
        End If

        If RbFSN.Checked Then
            sql = "select * from R_Set1 where ReportName='fsn_Report'  order by autono "
        Else
            sql = " select * from R_Set1 where ReportName='ABC_Analysis_Report'  order by autono "
        End If
        Rspat.Open(sql, cn1, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)


        ' With no layout rows there is nothing to format, so the export is skipped.
        If Rspat.EOF Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            Rspat.Close()
            Exit Sub
        End If
        ' The layout must be set before the export calls below use it.
        ks002Lib.Set_Repot_Format(Rspat) '                                                                              Define Report Pattern
        iERepoFileName = "C:\temp1\5.html"

        Call ServerDate()
        ' Only WIN, DOS and EXCEL produce output; any other text goes straight to the closes below
        ' with no export.
        If ComboBox1.Text = "WIN" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ' Writes the HTML to a fixed file, then shows FrmBrowser with PL set to "L".
            ks002Lib.HTML_Export(rs, "C:\temp1\5.html", t1, t2, t3, t4, t5, 1, 0, 0, , , , , , 8, "L")
            FrmBrowser.PL = "L"
            FrmBrowser.Show()
        ElseIf ComboBox1.Text = "DOS" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Text_Rpt(rs, "C:\temp1\5.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
            ' The text report file is passed to dpnt.exe as its argument.
            Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\5.txt,,,0")
        ElseIf ComboBox1.Text = "EXCEL" Then
            t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
            ks002Lib.Excel_Export(rs, "C:\temp1\5.xls", t1, t2, t3, t4, t5, "L")
        End If

        rs.Close()
        Rspat.Close()
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        Me.Close()
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        GropboxRePaint(Panel2)
    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        GropboxRePaint(Panel4)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    ''' <summary>
    ''' The stock report filters only on the to-date (Rpt_Age date &lt;= to-date), so the from-date
    ''' picker and labels are hidden while it is selected.
    ''' </summary>
    Private Sub rbstock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbstock.CheckedChanged
        If rbstock.Checked = True Then
            dtpickerfrom.Visible = False
            lblfrom.Visible = False
            lblto.Visible = False

        Else
            dtpickerfrom.Visible = True
            lblfrom.Visible = True
            lblto.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds OpQty/OpAmt, InwQty/InwAmt and IssQty/IssAmt on MstItm for this branch, plus
    ''' IssueCount. Opening is approved receipts and previous-year returns, less previous-year
    ''' issues, issues before the from-date and returns added back. Inward is receipts within the
    ''' dates. Issue is issues within the dates less returns within them. Each step adds to or
    ''' subtracts from the current value, so they depend on the reset that zeroes them first.
    ''' </summary>
    Private Sub FSN_Report()
        Dim StrToDt, StrFromDt As String, amount As String

        StrToDt = VB6.Format(dtpickerto.Text, "dd/mmm/yyyy")
        StrFromDt = VB6.Format(dtpickerfrom.Text, "dd/mmm/yyyy")
        t2 = "DATE : " & StrFromDt & " TO " & StrToDt & ""

        '            SIV AND Service Amount Populate to Opening ON STOCK

        sql = " Update TrnMinl Set IssRQty =0 where IssRQty is Null"
        cn1.Execute(sql)
        ' Each MIN line's IssRQty becomes the total confirmed returned quantity matching its MIN,
        ' PO series and item; Isnull turns no match into 0.
        sql = " Update TrnMinl Set IssRQty = (select abc = Isnull( sum(RetQty),0) from TrnReturnL,TrnReturn  Where TrnReturn.entno=TrnReturnl.Entno and TrnReturnl.Minno=TrnMinl.Entno  And TrnReturnl.Poseries=TrnMinl.PoEntNo  And TrnReturnl.Cditem =TrnMinL.CdItem and TrnReturn.IsEditDel='C')"
        cn1.Execute(sql)

        ' Nulls become 0 so that later arithmetic on these columns does not give NULL.
        cn1.Execute("Update TrnSubIssueL set IssReturn=0 where issreturn is null")
        cn1.Execute("Update TrnMinl set PreYearIssue=0 where PreYearIssue is null")
        cn1.Execute("Update TrnMinl set PreYearReturn=0 where PreYearReturn is null")

        '          End
        cn1.Execute("update TrnReturnl Set TrnReturnl.Rate=TrnSubIssuel.Rate,TrnReturnl.Amount=TrnReturnl.RetQty*TrnSubIssuel.Rate From TrnSubIssuel Where TrnSubIssuel.Minno=TrnReturnl.Minno And TrnSubIssuel.CdItem=TrnReturnl.CdItem")
        ' Every counter is zeroed because each update below adds to or subtracts from the current
        ' value; without this, a second run would double the totals.
        cn1.Execute(" Update MstItm set OpQty=0.00,OpAmt = 0.00,InwQty=0.00,InwAmt=0.00,IssQty=0.00,IssAmt=0.00 ")

        ' The valuation expression is spliced into several value sums below, so changing it here
        ' changes all of them.
        amount = " TrnMINL.NewRate "
        ' The CASE makes an item with no matching lines add 0 instead of turning OpQty into NULL.
        sql = " UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(Isnull(TrnMINL.Approvedqty,0)+Isnull(PreYearReturn,0)) IS NOT NULL THEN SUM(Isnull(TrnMINL.Approvedqty,0)+Isnull(PreYearReturn,0))  ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'   )"

        cn1.Execute(sql)

        sql = " UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM((TrnMINL.Approvedqty+TrnMINL.PreYearReturn) * TrnMINL.NewRate) IS NOT NULL THEN SUM((TrnMINL.Approvedqty+TrnMINL.PreYearReturn) * TrnMINL.NewRate) ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'  )"

        cn1.Execute(sql)

        ' Approved receipts dated before the from-date add to opening quantity.
        sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty) IS NOT NULL THEN SUM(TrnMINL.Approvedqty) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & StrFromDt & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty * " & amount & ") IS NOT NULL THEN SUM(TrnMINL.Approvedqty * " & amount & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & StrFromDt & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        ' Previous-year issues on this branch's MIN lines reduce opening quantity.
        sql = " UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue) IS NOT NULL THEN SUM(TrnMINL.PreYearIssue)  ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'   )"
        cn1.Execute(sql)

        sql = " UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue * TrnMINL.NewRate) IS NOT NULL THEN SUM(TrnMINL.PreYearIssue * TrnMINL.NewRate) ELSE 0 END  FROM TrnMINL WHERE TrnMinL.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMINL.CdItem = MstItm.CdItem  And TrnMINL.Entno/1000000 * - 1  = '" & branch.ToString & "'  )"
        cn1.Execute(sql)

        ' Previous-year issues on receipts dated before the from-date also reduce opening
        ' quantity.
        sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue) IS NOT NULL THEN SUM(TrnMINL.PreYearIssue) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & StrFromDt & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (SELECT abc = CASE WHEN SUM(TrnMINL.PreYearIssue * " & amount & ") IS NOT NULL THEN SUM(TrnMINL.PreYearIssue * " & amount & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & StrFromDt & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)


        ' Adds each matching line's previous-year return to opening quantity through an
        ' UPDATE...FROM join.
        sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + Isnull(TrnMINL.PreYearReturn,0) FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & StrFromDt & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "'"
        cn1.Execute(sql)

        sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + Isnull(TrnMINL.PreYearReturn,0) * " & amount & "  FROM TrnMINL, TrnMIN WHERE TrnMINl.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt < '" & StrFromDt & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "'"
        cn1.Execute(sql)

        ' Confirmed issues before the from-date reduce opening stock, valued at PQty × PRate.
        sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty - (select abc = CASE WHEN  sum(TrnSubIssueL.PQty)IS NOT NULL THEN sum(TrnSubIssueL.PQty) Else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt < '" & StrFromDt & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt - (select abc = CASE WHEN  sum(TrnSubIssueL.PQty * TrnSubIssueL.Prate)IS NOT NULL THEN sum(TrnSubIssueL.PQty * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt < '" & StrFromDt & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        ' Confirmed returns before the from-date add back to opening, valued at the return rate
        ' set above.
        sql = "UPDATE MstItm SET MstItm.OpQty = MstItm.OpQty + (select abc = CASE WHEN  sum(TrnReturnL.RetQty)IS NOT NULL THEN sum(TrnReturnL.RetQty) Else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt < '" & StrFromDt & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
        cn1.Execute(sql)
        sql = "UPDATE MstItm SET MstItm.OpAmt = MstItm.OpAmt + (select abc = CASE WHEN  sum(TrnReturnL.RetQty * TrnReturnL.Rate)IS NOT NULL THEN sum(TrnReturnL.RetQty * TrnReturnL.Rate) else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt < '" & StrFromDt & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
        cn1.Execute(sql)


        ' Approved receipts within the dates form inward quantity and value.
        sql = "UPDATE MstItm SET MstItm.InwQty = MstItm.InwQty + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty) IS NOT NULL THEN SUM(TrnMINL.Approvedqty) ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt >= '" & StrFromDt & "' AND TrnMIN.MINDt <= '" & StrToDt & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        sql = "UPDATE MstItm SET MstItm.InwAmt = MstItm.InwAmt + (SELECT abc = CASE WHEN SUM(TrnMINL.Approvedqty * " & amount & ") IS NOT NULL THEN SUM(TrnMINL.Approvedqty * " & amount & ") ELSE 0 END FROM TrnMINL, TrnMIN WHERE TrnMIN.IsEditDel = 'C' AND MstItm.Data = 'ITM' AND TrnMIN.MINDt >= '" & StrFromDt & "' AND TrnMIN.MINDt <= '" & StrToDt & "' AND TrnMIN.EntNo = TrnMINL.EntNo AND TrnMINL.CdItem = MstItm.CdItem And TrnMIN.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        ' Confirmed issues within the dates form issue quantity and value.
        sql = "UPDATE MstItm SET MstItm.IssQty = MstItm.IssQty + (select abc = CASE WHEN  sum(TrnSubIssueL.PQty) IS NOT NULL THEN sum(TrnSubIssueL.PQty) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt >= '" & StrFromDt & "' AND TrnIssue.IssueDt <= '" & StrToDt & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        sql = "UPDATE MstItm SET MstItm.IssAmt = MstItm.IssAmt + (select abc = CASE WHEN  sum((TrnSubIssueL.PQty) * TrnSubIssueL.PRate)IS NOT NULL THEN sum((TrnSubIssueL.PQty) * TrnSubIssueL.Prate) else 0 End from TrnSubIssueL, TrnIssue where TrnIssue.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnIssue.IssueDt >= '" & StrFromDt & "' AND TrnIssue.IssueDt <= '" & StrToDt & "' And TrnIssue.EntNo = TrnSubIssueL.EntNo AND TrnSubIssueL.CdItem = MstItm.CdItem And TrnIssue.BranchNo='" & branchno.ToString & "')"
        cn1.Execute(sql)

        ' Returns within the dates are subtracted, so IssQty and IssAmt hold net issues.
        sql = "UPDATE MstItm SET MstItm.ISSQTY = MstItm.ISSQty - (select abc = CASE WHEN  sum(TrnReturnL.RetQty)IS NOT NULL THEN sum(TrnReturnL.RetQty) Else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt >= '" & StrFromDt & "' And TrnReturn.RetDt <= '" & StrToDt & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
        cn1.Execute(sql)
        sql = "UPDATE MstItm SET MstItm.ISSAmt = MstItm.ISSAmt - (select abc = CASE WHEN  sum(TrnReturnL.RetQty * TrnReturnL.Rate)IS NOT NULL THEN sum(TrnReturnL.RetQty * TrnReturnL.Rate) else 0 End from TrnReturnL, TrnReturn where TrnReturn.IsEditDel = 'C' And MstItm.Data = 'ITM' and  TrnReturn.RetDt >= '" & StrFromDt & "' And TrnReturn.RetDt <= '" & StrToDt & "' And TrnReturn.EntNo = TrnReturnL.EntNo AND TrnReturnL.CdItem = MstItm.CdItem And TrnReturn.Branch='" & branchno.ToString & "')"
        cn1.Execute(sql)


        ' Counts confirmed issue lines per item across all dates; items with no lines get NULL,
        ' which the FSN select reads as 0 through Isnull.
        sql = "Update MstItm Set IssueCount = ( SELECT COUNT(CDITEM)  FROM TRNSUBISSUEL WHERE TrnSubIssuel.Cditem=MstItm.Cditem And ENTNO IN (SELECT ENTNO FROM TRNISSUE WHERE ISEDITDEL='C') GROUP BY CDITEM)"
        cn1.Execute(sql)

    End Sub


    Private Sub RbFSN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbFSN.CheckedChanged
        If RbFSN.Checked = True Then
            Txtval.Visible = True
            LBMessage.Visible = True
            ' The hint shows the current threshold: 15 gives ">= 15 Fast, <15 Slow, =0
            ' Non-Moving". Txtval_TextChanged keeps it up to date after that.
            LBMessage.Text = ">= " & Txtval.Text & " Fast, <" & Txtval.Text & " Slow, =0 Non-Moving "
        Else
            Txtval.Visible = False
            LBMessage.Visible = False
        End If

    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        GropboxRePaint(Panel3)
    End Sub

    Private Sub Txtval_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txtval.KeyPress
        ' Each keystroke's character code goes through onlynum, and the returned code replaces the
        ' typed character.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Rebuilds the hint on every edit so it always shows the threshold that printing will use.
    ''' </summary>
    Private Sub Txtval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txtval.TextChanged
        LBMessage.Text = ">= " & Txtval.Text & " Fast, <" & Txtval.Text & " Slow, =0 Non-Moving "
    End Sub
End Class
End Namespace
