' Builds stock reconciliation reports by staging computed figures in tempdb work tables and
' printing only the items whose figures disagree. The print button first recomputes each item's
' stock from inward, issue and return lines (creatTable). It then compares that stock with the
' master closing quantity (FilterData) and lists the differences from Mis_Match. A second button
' fills Stock_DIF from the stock_amt procedure for each item and reports quantity or amount
' differences, chosen by the radio buttons; a third button only stages detailed totals in
' Stock_MISmatch. Reports take their column layout from R_Set1 rows and go to HTML, text or Excel
' according to ComboBox1, and the handlers share the sql string and the cn and cn1 connections, so
' each one overwrites what an earlier one left.
Imports System.Data.SqlClient
Namespace Inventory
Public Class Frm_MisMatchReport
    ''' <summary>
    ''' t1 to t5 carry the header text for every export call: t1 is the company name from MstCmp, t2
    ''' the date, t3 a timestamp that is replaced by the server print-out time just before export,
    ''' and t5 the report title.
    ''' </summary>
    Dim t1, t2, t3 As String
    Dim t4 As String
    Dim t5 As String
    ''' <summary>
    ''' cmd and dr are reused by FilterData and Button2_Click; a reader left open on cn is closed
    ''' when cn is closed and reopened before the next command.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim hfqry As String
    Dim sPath As String = "C:\Windows\Dalmetix.ini"
    Dim sValue As String
    ''' <summary>
    ''' ds is cleared and refilled on each FilterData run, so its first table holds the MstItm rows
    ''' of the latest fill.
    ''' </summary>
    Dim ds As New DataSet
    Dim da As New SqlDataAdapter
    Dim dt As DataTable
    Dim i As Integer
    Dim cditem As String
    Dim ItemName As String
    Dim CloQtyInMstItm As Double
    Dim Stock As Double
    Dim sql01 As String
    Dim xcmd As New SqlCommand
    Dim cn2 As New SqlConnection

    ''' <summary>
    ''' Order matters here: creatTable recomputes MisMatchRpt, the company row supplies the header,
    ''' FilterData fills Mis_Match, and only then are report columns registered and output produced.
    ''' Each early exit shows "Record Not Found" and closes what it opened.
    ''' </summary>
    Private Sub btnprint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint1.Click
        Dim rs, rsT1, rsT2 As New ADODB.Recordset
        Dim hcode As String = ""


        ' Runs before the company check, so the work tables are created and refreshed even when
        ' MstCmp turns out to be empty.
        creatTable()


        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        ' ADO cursor type 1 with lock type 1 opens a keyset, read-only recordset; only the first
        ' MstCmp row is used.
        rsT1.Open(sql, cn1, 1, 1)
        t2 = "Date: " & Now.Date.ToString() & ""
        t3 = "System Date Time : " & DateTime.Now

        t5 = "Stock MisMatch Report"


        If rsT1.EOF() Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rsT1.Close()
        Else
            t1 = rsT1.Fields("CmpNme").Value
            rsT1.Close()

            ' FilterData relies on creatTable having replaced null totals with 0 in MisMatchRpt,
            ' because it reads Stock straight into a Double.
            FilterData()
            sql = "Select Tempdb.dbo.Mis_Match.cditem,Tempdb.dbo.Mis_Match.ItemName, Tempdb.dbo.Mis_Match.CloQtyInMstItm, Tempdb.dbo.Mis_Match.Stock from Tempdb.dbo.Mis_Match order by Tempdb.dbo.Mis_Match.cditem"

            rs.Open(sql, cn1, 1, 1)

            If rs.EOF() Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs.Close()
            Else
                ' Clearing earlier definitions for this report name keeps repeated prints from
                ' piling up duplicate column rows in R_Set1.
                cn1.Execute("Delete From R_Set1 where reportname='mis'")
                ' One call per output column, in the order of the select list above; the rows are
                ' read back by the reportName filter below and passed to Set_Repot_Format.
                Inst_RSet1("cditem", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "MIs", "Y", "ItemNo")
                Inst_RSet1("ItemName", "Item Name", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "mis", "N", "")
                Inst_RSet1("CloQtyInMstItm", "MstItem", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "mis", "N", "")
                Inst_RSet1("Stock", "Mismatch", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "mis", "N", "")

                sql = "select * from R_Set1 where reportName='mis'"
                rsT2.Open(sql, cn1, 1, 1)

                If rsT2.EOF() Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rsT2.Close()
                    rs.Close()
                Else
                    ' The layout must be loaded before any export call, since the exports render
                    ' rs with it.
                    ks002Lib.Set_Repot_Format(rsT2)
                    iERepoFileName = "C:\temp1\2.html"
                    ' ServerDate refreshes ServerDateTime, so the printed t3 shows the server's
                    ' time rather than the local clock set earlier.
                    Call ServerDate()
                    ' ComboBox1 picks the output: WIN writes HTML and shows it in FrmBrowser, DOS
                    ' writes a text file and passes it to an external program, and EXCEL exports
                    ' directly; any other text produces no output but still closes both
                    ' recordsets.
                    If ComboBox1.Text = "WIN" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.HTML_Export(rs, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, hcode, "", , , , 8, "L")
                        FrmBrowser.PL = "L"
                        FrmBrowser.Show()
                    ElseIf ComboBox1.Text = "DOS" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Text_Rpt(rs, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                        System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                    ElseIf ComboBox1.Text = "EXCEL" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Excel_Export(rs, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, , , , , )
                    End If
                    rs.Close()
                    rsT2.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Preselects WIN so the print buttons have a valid output choice on first use.
    ''' </summary>
    Private Sub Frm_MisMatchReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.SelectedItem = "WIN"
    End Sub

    Public Sub New()

        InitializeComponent()
        ' frmset runs after InitializeComponent so that the designer-created controls already
        ' exist.
        Call frmset(Me)

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        GropboxRePaint(Panel1)
    End Sub

    ''' <summary>
    ''' For each MstItm row it computes closing = OpQty + InwQty - IssQty, finds the matching
    ''' MisMatchRpt rows and inserts one Mis_Match row per match that differs. Example: OpQty 10,
    ''' InwQty 80 and IssQty 20 give 70; a MisMatchRpt stock of 75 is inserted, while 70.00 is not.
    ''' </summary>
    Private Sub FilterData()
        Dim UpdRecord As Integer

        ' Rounding Stock to two decimals first means the three-decimal comparison below actually
        ' compares a two-decimal stock with the master figure.
        sql = "Update tempdb.dbo.MisMatchRpt Set Stock = convert(decimal(14,2),Stock)"
        cn1.Execute(sql)
        sql = "SELECT CdItem, ItemNmE, (OpQty + InwQty - IssQty) AS closingQty FROM MstItm"
        da = New SqlDataAdapter(sql, cn)
        cn.Close()
        cn.Open()
        ds.Clear()
        da.Fill(ds, "MstItm")

        ' Emptied again, after creatTable's own delete, so the loop below only adds rows to an
        ' empty table.
        cn1.Execute("Delete from tempdb.dbo.Mis_Match")

        For i = 0 To ds.Tables(0).Rows.Count - 1
            cditem = NullStr(ds.Tables(0).Rows(i).Item("cditem"))
            ItemName = NullStr(ds.Tables(0).Rows(i).Item("ItemNmE"))
            ' A null closing quantity, which any null operand of the sum produces, counts as 0.
            ' The column is read as ClosingQty but aliased closingQty; DataRow name lookup falls
            ' back to case-insensitive matching.
            CloQtyInMstItm = IIf(IsDBNull(ds.Tables(0).Rows(i).Item("ClosingQty")), 0, ds.Tables(0).Rows(i).Item("ClosingQty"))

            sql = "select tempdb.dbo.MisMatchRpt.Cditem,tempdb.dbo.MisMatchRpt.ItemName,tempdb.dbo.MisMatchRpt.Stock From tempdb.dbo.MisMatchRpt where  tempdb.dbo.MisMatchRpt.Cditem=@cditem"
            ' Closing cn also closes the previous item's reader, which must not stay open when a
            ' new command runs on the same connection.
            cn.Close()
            cn.Open()
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@cditem", cditem)
            dr = cmd.ExecuteReader()

            ' If MisMatchRpt holds several rows for one code (duplicate CdItem in MstItm), each
            ' differing row yields its own Mis_Match row; an item with no row is never reported.
            While dr.Read
                Stock = dr(2)

                ' Rounding both sides to three decimals ignores floating-point noise: 75.0004 and
                ' 75.0001 both become 75.000 and count as equal.
                If Math.Round(Stock, 3) - Math.Round(CloQtyInMstItm, 3) <> 0 Then

                    CmdCommit.CommandText = "Insert into tempdb.dbo.Mis_Match(cditem,ItemName, CloQtyInMstItm, stock) Values(@cditem,@ItemName,@CloQty,@Stock)"
                    CmdCommit.Parameters.Clear()
                    CmdCommit.Parameters.AddWithValue("@cditem", cditem.ToString)
                    CmdCommit.Parameters.AddWithValue("@ItemName", ItemName.ToString)
                    CmdCommit.Parameters.AddWithValue("@CloQty", CloQtyInMstItm)
                    CmdCommit.Parameters.AddWithValue("@Stock", Stock)
                    ' The insert uses ConCommit because cn still holds the open reader dr.
                    CmdCommit.Connection = ConCommit
                    ConCommit.Close()
                    ConCommit.Open()
                    UpdRecord = CmdCommit.ExecuteNonQuery
                    CmdCommit.Parameters.Clear()

                End If

            End While
        Next

        ' Stores both quantities rounded to two decimals so the report shows them that way.
        sql = "Update tempdb.dbo.Mis_Match Set CloQtyInMstItm = convert(decimal(14,2),CloQtyInMstItm),stock=Convert(Decimal(14,2),stock) "
        cn1.Execute(sql)

    End Sub


    ''' <summary>
    ''' Creates the tempdb work tables if they are missing and empties them. It seeds MisMatchRpt
    ''' with every MstItm code and name, then fills inward, issue and return totals with correlated
    ''' subqueries limited to IsEditDel = 'c' rows. Items with no matching lines get null from a
    ''' subquery and are set to 0 before stock = inward - issue + return is computed; example:
    ''' inward 100, issue 30 and returns 5 give stock 75.
    ''' </summary>
    Private Sub creatTable()

        ' The IF NOT EXISTS guard lets the table persist between runs; its rows are cleared right
        ' after instead.
        sql = "IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Mis_Match') " _
                & "CREATE TABLE tempdb.dbo.Mis_Match ( [cditem] [varchar] (10), [ItemName] [varchar] (50)  NULL , [CloQtyInMstItm] [Float], [Stock] [Float] )"
        cn1.Execute(sql)

        cn1.Execute("delete from tempdb.dbo.Mis_Match")

        sql = "IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'MisMatchRpt')  " _
                & "CREATE TABLE tempdb.dbo.MisMatchRpt ( " _
                & " [cditem] [varchar] (10)  , " _
                & " [ItemName][varchar](50), " _
                & " [CloQtyInMstItm] [float] NULL CONSTRAINT [DF_MisMatchRpt_CloQtyInMstItm] DEFAULT (0), " _
                & " [Inword] [float] NULL CONSTRAINT [DF_MisMatchRpt_Inword] DEFAULT (0), " _
                & " [issue] [float] NULL CONSTRAINT [DF_MisMatchRpt_issue] DEFAULT (0), " _
                & " [issRet] [float] NULL CONSTRAINT [DF_MisMatchRpt_issRet] DEFAULT (0), " _
                & " [Stock] [float] NULL CONSTRAINT [DF_MisMatchRpt_Stock] DEFAULT (0)" _
                & " ) " _
                & " "
        cn1.Execute(sql)

        cn1.Execute("delete from tempdb.dbo.MisMatchRpt ")

        sql = "insert into tempdb.dbo.MisMatchRpt (cditem,ItemName)   " _
              & "SELECT  CdItem, ItemNmE  FROM     MstItm "
        cn1.Execute(sql)

        ' Inward per item is the approved quantity minus previous-year issue plus previous-year
        ' return, summed over the item's MIN lines.
        sql = " update tempdb.dbo.MisMatchRpt set Inword = " _
              & "(SELECT     SUM(TrnMINL.Approvedqty - TrnMINL.preyearissue + TrnMINL.PreyearReturn) AS appqty " _
              & "FROM         MstItm INNER JOIN  TrnMINL ON MstItm.CdItem = TrnMINL.CdItem WHERE     (TrnMINL.IsEditDel = 'c') and tempdb.dbo.MisMatchRpt.CdItem =  MstItm.CdItem  " _
              & "GROUP BY MstItm.CdItem, MstItm.ItemNmE) "
        cn1.Execute(sql)

        ' Issue sums sub-issue lines whose issue header has IsEditDel = 'c'.
        sql = "update tempdb.dbo.MisMatchRpt set issue =" _
              & "( SELECT  SUM(TrnSubIssueL.Issue) AS iss" _
              & "  FROM         TrnSubIssueL INNER JOIN " _
              & " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo " _
              & " WHERE     (TrnIssue.IsEditDel = 'c') and tempdb.dbo.MisMatchRpt.CdItem =  TrnSubIssueL.CdItem GROUP BY TrnSubIssueL.CdItem )"
        cn1.Execute(sql)


        sql = "update tempdb.dbo.MisMatchRpt set issret =" _
            & "(SELECT     SUM(TrnReturnL.RetQty) " _
            & " FROM         TrnReturn INNER JOIN  TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo " _
            & " WHERE     (TrnReturn.IsEditDel = 'c') and tempdb.dbo.MisMatchRpt.CdItem =  TrnReturnL.CdItem " _
            & " GROUP BY TrnReturnL.CdItem )"
        cn1.Execute(sql)

        ' These must run before the stock update below, because arithmetic with a null would leave
        ' stock null and FilterData reads stock into a Double.
        cn1.Execute("update tempdb.dbo.MisMatchRpt set Inword = 0 where  Inword is null")
        cn1.Execute("update tempdb.dbo.MisMatchRpt set issue = 0 where  issue is null")
        cn1.Execute("update tempdb.dbo.MisMatchRpt set issret = 0 where  issret is null")

        cn1.Execute("update tempdb.dbo.MisMatchRpt set stock= inword - issue +issret ")

    End Sub

    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Stages per-item figures in Stock_MISmatch: master PurUnitStock, inward quantity and value,
    ''' issue, sub-issue, sub-return and return quantities, issue value and a MIN-based stock.
    ''' Nothing is reported from this table here, and unlike creatTable, items without matching
    ''' lines keep null in those columns.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        sql = "IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Stock_MISmatch') " _
                  & "CREATE TABLE tempdb.dbo.Stock_MISmatch ( [cditem] [varchar] (10), [ItemName] [varchar] (50)  NULL , [MstStock] [Float], [inw] [Float], [InwRs] [Float], [iss] [Float], [IssRs] [Float], [Subiss] [Float], [Ret] [Float], [Subret] [Float], [MINStock] [Float] )"
        cn1.Execute(sql)
        cn1.Execute("delete from tempdb.dbo.Stock_MISmatch ")
        sql = "insert into tempdb.dbo.Stock_MISmatch (cditem,ItemName,MstStock)   " _
                  & "SELECT  CdItem, ItemNmE, PurUnitStock  FROM     MstItm ORDER BY CDITEM "
        cn1.Execute(sql)

        sql = " update tempdb.dbo.Stock_MISmatch set Inw = " _
                  & "(SELECT SUM(TrnMINL.Approvedqty- TrnMINL.preyearissue + TrnMINL.PreyearReturn) AS appqty" _
                  & " FROM         MstItm INNER JOIN " _
                  & " TrnMINL ON MstItm.CdItem = TrnMINL.CdItem WHERE     (TrnMINL.IsEditDel = 'c') and tempdb.dbo.Stock_MISmatch.CdItem =  MstItm.CdItem  " _
                  & "GROUP BY MstItm.CdItem, MstItm.ItemNmE) "
        cn1.Execute(sql)

        sql = "update tempdb.dbo.Stock_MISmatch set iss =" _
            & "( SELECT SUM(TrnIssueL.IssueQty) AS iss " _
            & " FROM         TrnIssueL INNER JOIN " _
            & " TrnIssue ON TrnIssueL.EntNo = TrnIssue.EntNo  WHERE     (TrnIssue.IsEditDel = 'c') and tempdb.dbo.Stock_MISmatch.CdItem =  TrnIssueL.CdItem GROUP BY TrnIssueL.CdItem )"
        cn1.Execute(sql)

        sql = "update tempdb.dbo.Stock_MISmatch set Subiss =" _
            & "( SELECT SUM(TrnSubIssueL.Issue) AS iss " _
            & " FROM         TrnSubIssueL INNER JOIN  TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo  WHERE     (TrnIssue.IsEditDel = 'c') and tempdb.dbo.Stock_MISmatch.CdItem =  TrnSubIssueL.CdItem GROUP BY TrnSubIssueL.CdItem )"
        cn1.Execute(sql)

        sql = "update tempdb.dbo.Stock_MISmatch set Subret =" _
             & "( SELECT SUM(TrnSubIssueL.IssReturn) AS issret " _
             & " FROM         TrnSubIssueL INNER JOIN  TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo  WHERE     (TrnIssue.IsEditDel = 'c') and tempdb.dbo.Stock_MISmatch.CdItem =  TrnSubIssueL.CdItem GROUP BY TrnSubIssueL.CdItem )"
        cn1.Execute(sql)

        sql = "update tempdb.dbo.Stock_MISmatch set ret =" _
            & "(SELECT SUM(TrnReturnL.RetQty) " _
            & " FROM         TrnReturn INNER JOIN  TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo  WHERE     (TrnReturn.IsEditDel = 'c') and tempdb.dbo.Stock_MISmatch.CdItem =  TrnReturnL.CdItem  GROUP BY TrnReturnL.CdItem )"
        cn1.Execute(sql)


        ' MINStock also nets issued units and issue returns recorded on the MIN line itself,
        ' besides the previous-year adjustments used for Inw.
        sql = " update tempdb.dbo.Stock_MISmatch set MINStock = " _
              & "(SELECT SUM(TrnMINL.Approvedqty -TrnMINL.IssueunitQty + TrnMINL.issRqty - TrnMINL.preyearissue + TrnMINL.PreyearReturn) AS appqty" _
              & " FROM         MstItm INNER JOIN " _
              & " TrnMINL ON MstItm.CdItem = TrnMINL.CdItem WHERE     (TrnMINL.IsEditDel = 'c') and tempdb.dbo.Stock_MISmatch.CdItem =  MstItm.CdItem  " _
              & "GROUP BY MstItm.CdItem, MstItm.ItemNmE) "
        cn1.Execute(sql)

        ' InwRs values each line at its newrate; this subquery reads TrnMINL alone, so the
        ' item-code match is its only link to the staged row.
        sql = " update tempdb.dbo.Stock_MISmatch set tempdb.dbo.Stock_MISmatch.InwRs  ="
        sql &= " (SELECT   sum((ApprovedQty-Preyearissue + PreyearReturn)*newrate) as InwAmt FROM TrnMINL  L where  (L.IsEditDel = 'c') and tempdb.dbo.Stock_MISmatch.cditem = l.cditem)"
        cn1.Execute(sql)


        sql = "update tempdb.dbo.Stock_MISmatch set issrs =" _
            & "( SELECT SUM(TrnSubIssueL.Issue*Trnsubissuel.prate) AS IssAmt " _
            & " FROM         TrnSubIssueL INNER JOIN  TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo  WHERE     (TrnIssue.IsEditDel = 'c') and tempdb.dbo.Stock_MISmatch.CdItem =  TrnSubIssueL.CdItem GROUP BY TrnSubIssueL.CdItem )"
        cn1.Execute(sql)

    End Sub


    ''' <summary>
    ''' Rebuilds Stock_DIF by running the stock_amt procedure once per item code and copying its
    ''' first result row. It then reports either nonzero issue-quantity differences or amount
    ''' differences beyond one unit, through the same R_Set1 and export path as btnprint1_Click. The
    ''' wait cursor stays on until the report query is about to open.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Cursor = Cursors.WaitCursor
        sql = "IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Stock_DIF') " _
                & "CREATE TABLE tempdb.dbo.Stock_DIF ( [cditem] [varchar] (10), [ItemName] [varchar] (50)  NULL , [MINQTY] [Float], [MINISSQTY] [Float], [SUBISSQTY] [Float], [DIFISSQTY] [Float], [STOCK] [Float], [STOCKAMT] [Float], [FIFOAMT] [Float], [DIFAMT] [Float], )"
        cn1.Execute(sql)
        cn1.Execute("delete from tempdb.dbo.Stock_DIF")

        Dim rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        If rs.State = 1 Then rs.Close()
        sql = "SELECT CDITEM FROM MSTITM ORDER BY cditem "
        ' Cursor type 0 opens a forward-only recordset, which is enough for a single pass over the
        ' item codes.
        rs.Open(sql, cn1, 0, 1)

        Dim delFlg As Integer
        While Not rs.EOF()
            If rs2.State = 1 Then rs2.Close()
            ' Only the first row of the procedure's result is used; an item for which it returns
            ' no row gets no Stock_DIF row.
            sql = "exec stock_amt @cditem"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@cditem", rs.Fields(0).Value.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If dr.Read Then

                hfqry = "INSERT INTO tempdb.dbo.Stock_DIF( cditem,ItemName,MINQTY,MINISSQTY,SUBISSQTY,DIFISSQTY,STOCK,STOCKAMT,FIFOAMT,DIFAMT)"
                hfqry = hfqry & " VALUES(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)"

                ' The ten result columns are copied by position into p0 to p9 as strings, so the
                ' procedure's column order must match the Stock_DIF column list.
                cmd = New SqlCommand(hfqry, cn)
                cmd.Parameters.AddWithValue("@p0", dr(0).ToString)
                cmd.Parameters.AddWithValue("@p1", dr(1).ToString)
                cmd.Parameters.AddWithValue("@p2", dr(2).ToString)
                cmd.Parameters.AddWithValue("@p3", dr(3).ToString)
                cmd.Parameters.AddWithValue("@p4", dr(4).ToString)
                cmd.Parameters.AddWithValue("@p5", dr(5).ToString)
                cmd.Parameters.AddWithValue("@p6", dr(6).ToString)
                cmd.Parameters.AddWithValue("@p7", dr(7).ToString)
                cmd.Parameters.AddWithValue("@p8", dr(8).ToString)
                cmd.Parameters.AddWithValue("@p9", dr(9).ToString)

                ' Reopening cn closes dr, which would otherwise block this insert on the same
                ' connection.
                cn.Close()
                cn.Open()
                delFlg = 0
                delFlg = Convert.ToInt32(cmd.ExecuteNonQuery())
            End If
            rs.MoveNext()

        End While
        rs.Close()
        Dim rs1, rs3, rs4 As New ADODB.Recordset
        Dim hcode As String = ""


        sql = "SELECT CmpNme,Add1,add2,city,Phone,Mobile,Email,Per1,Per2 FROM MstCmp "
        rs3.Open(sql, cn1, 1, 1)
        t2 = "Date: " & Now.Date.ToString() & ""
        t3 = "System Date Time : " & DateTime.Now

        If rs3.EOF() Then
            MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
            rs3.Close()
            Me.Cursor = Cursors.Default
        Else
            t1 = rs3.Fields("CmpNme").Value
            rs3.Close()
            If RbDifQty.Checked = True Then
                t5 = "Quantity MisMatch Report"


                ' Lists any nonzero issue-quantity difference, ordered by item code.
                sql = "select tempdb.dbo.Stock_DIF.CDITEM,tempdb.dbo.Stock_DIF.ITEMNAME,tempdb.dbo.Stock_DIF.MINQTY,tempdb.dbo.Stock_DIF.MINISSQTY,tempdb.dbo.Stock_DIF.SUBISSQTY,tempdb.dbo.Stock_DIF.DIFISSQTY,tempdb.dbo.Stock_DIF.STOCK,tempdb.dbo.Stock_DIF.STOCKAMT,tempdb.dbo.Stock_DIF.FIFOAMT,tempdb.dbo.Stock_DIF.DIFAMT " _
                       & "from tempdb.dbo.stock_dif where tempdb.dbo.Stock_DIF.difissqty<>0 order by tempdb.dbo.Stock_DIF.cditem"

            ElseIf RbDifAmt.Checked = True Then
                t5 = "Amount MisMatch Report"

                ' Keeps amounts outside the range -1 to 1: 0.75 and exactly 1 are left out while
                ' -1.5 is listed, and rows are ordered by the difference rather than by item code.
                sql = "select tempdb.dbo.Stock_DIF.CDITEM,tempdb.dbo.Stock_DIF.ITEMNAME,tempdb.dbo.Stock_DIF.MINQTY,tempdb.dbo.Stock_DIF.MINISSQTY,tempdb.dbo.Stock_DIF.SUBISSQTY,tempdb.dbo.Stock_DIF.DIFISSQTY,tempdb.dbo.Stock_DIF.STOCK,tempdb.dbo.Stock_DIF.STOCKAMT,tempdb.dbo.Stock_DIF.FIFOAMT,tempdb.dbo.Stock_DIF.DIFAMT " _
                        & "from tempdb.dbo.stock_dif where tempdb.dbo.Stock_DIF.difamt>1 OR tempdb.dbo.Stock_DIF.difamt<-1   order by tempdb.dbo.Stock_DIF.difamt"
            End If
            Me.Cursor = Cursors.Default
            rs1.Open(sql, cn1, 1, 1)

            If rs1.EOF() Then
                MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                rs1.Close()
            Else
                ' Clears this report's earlier column rows so repeated runs register each column
                ' once.
                cn1.Execute("Delete From R_Set1 where reportname='DIF_STOCK'")
                Inst_RSet1("CDITEM", "Item No", 12, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("ItemName", "Item Name", 30, 1, "T", "L", 1, "", "", "", "", "", "N", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("MINQty", "MIN Qty.", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("MINIssQty", "MINIss Qty.", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("SUBIssQty", "SUBIss Qty.", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("DIFIssQty", "DIF MINIss Qty.", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("Stock", "STOCK", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("StockAMT", "STOCK AMT", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("FIFOAMT", "FIFO AMT", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DIF_STOCK", "N", "")
                Inst_RSet1("DIFAMT", "DIF AMT", 10, 6, "N", "R", 1, "0.00", "", "", "", "", "Y", "", "", "DIF_STOCK", "N", "")

                ' Ordering by AUTONO keeps the columns in the order they were registered above.
                sql = "select * from R_Set1 where reportName='DIF_STOCK' ORDER BY AUTONO"
                rs4.Open(sql, cn1, 1, 1)

                If rs4.EOF() Then
                    MsgBox(" Record Not Found ", MsgBoxStyle.Critical)
                    rs4.Close()
                    rs1.Close()
                Else
                    ks002Lib.Set_Repot_Format(rs4)
                    iERepoFileName = "C:\temp1\2.html"
                    Call ServerDate()
                    ' Same output choice as in btnprint1_Click, applied to the Stock_DIF rows in
                    ' rs1.
                    If ComboBox1.Text = "WIN" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.HTML_Export(rs1, "C:\temp1\2.html", t1, t2, t3, t4, t5, 1, 0, 0, hcode, "", , , , 8, "L")
                        FrmBrowser.PL = "L"
                        FrmBrowser.Show()
                    ElseIf ComboBox1.Text = "DOS" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Text_Rpt(rs1, "C:\temp1\2.txt", t1, t2, t3, t4, t5, 60, 1, 0, 0)
                        System.Diagnostics.Process.Start("C:\Temp1\dpnt.exe", "C:\Temp1\2.txt,,,0")
                    ElseIf ComboBox1.Text = "EXCEL" Then
                        t3 = "Print-Out Date Time : " & ServerDateTime.ToString & ""
                        ks002Lib.Excel_Export(rs1, "", t1, t2, t3, t4, t5, "L", "", "", 0, 0, 0, 0, 0, 1, , , , , )
                    End If
                    rs1.Close()
                    rs4.Close()
                End If
            End If

        End If

    End Sub
End Class
End Namespace
