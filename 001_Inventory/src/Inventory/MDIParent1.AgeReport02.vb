' Builds and installs a SQL Server stored procedure, AgeRerpot02, that produces a stock ageing
' report as of a cut-off date @dt. Neither method runs the report; executing the batch only stores
' the procedure, and its table work happens later when the procedure is called. When called, the
' procedure fills tempdb.dbo.Rpt_Stock with each item's stock as of @dt. It then spreads every
' positive stock over that item's receipt lines, newest first, and writes one tempdb.dbo.Rpt_Age
' row per line used, which it then fills with name, group, category, receipt date, age and rate.
' Both methods share the class's sql text, cn connection and cmd command, and Alt_AgeRpt02 also
' drops Rpt_Age, records the exact receipt line in MinAuto and measures age against @dt.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Object
Imports System.Data.OleDb
Imports COADB.MaintainDB
Imports System.EventArgs
Imports System.Double
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO

Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assembles the procedure text piece by piece in sql. Because the text opens with CREATE PROC
    ''' ... as, everything appended after it is procedure body. In this variant age is measured
    ''' against the server's current date, and the rate lookup matches receipt lines only by entry
    ''' number and item.
    ''' </summary>
    Private Sub Age_Report02()
        sql = ""
        ' CREATE PROC must be the first statement of its batch, so the whole string goes out as a
        ' single command. The one parameter, @dt, is the cut-off used by the date filters below.
        sql = sql & vbCrLf & " CREATE PRoc  [dbo].[AgeRerpot02]  @dt datetime as "
        ' The work tables live in tempdb and are created only when absent, so the procedure can
        ' run repeatedly. Old results are cleared row by row rather than by recreating the tables.
        sql = sql & vbCrLf & " IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Rpt_Stock')"
        sql = sql & vbCrLf & " CREATE TABLE tempdb.dbo.Rpt_Stock ("
        sql = sql & vbCrLf & " [cditem] [varchar] (10)  ,"
        sql = sql & vbCrLf & " [ItemName] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [CloQtyInMstItm] [float] NULL CONSTRAINT [DF_Rpt_Stock_CloQtyInMstItm] DEFAULT (0),"
        sql = sql & vbCrLf & " [Inword] [float] NULL CONSTRAINT [DF_Rpt_Stock_Inword] DEFAULT (0),"
        sql = sql & vbCrLf & " [issue] [float] NULL CONSTRAINT [DF_Rpt_Stock_issue] DEFAULT (0),"
        sql = sql & vbCrLf & " [issRet] [float] NULL CONSTRAINT [DF_Rpt_Stock_issRet] DEFAULT (0),"
        sql = sql & vbCrLf & " [Stock] [float] NULL CONSTRAINT [DF_Rpt_Stock_Stock] DEFAULT (0),"
        sql = sql & vbCrLf & " [miniss] [float] NULL CONSTRAINT [DF_Rpt_Stock_miniss] DEFAULT (0),"
        ' Host defaults to host_name(), so any row inserted without a Host value is stamped with
        ' the calling workstation. Several clients can then share the table and each clear only
        ' its own rows.
        sql = sql & vbCrLf & " [Host]     varchar(50) NULL CONSTRAINT [DF_Rpt_Stock_Host] DEFAULT host_name())"
        sql = sql & vbCrLf & " IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Rpt_Age')"
        sql = sql & vbCrLf & " CREATE TABLE tempdb.dbo.Rpt_Age ("
        sql = sql & vbCrLf & " [Dep] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [Grp] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [Cat] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [cditem] [varchar] (10)  ,"
        sql = sql & vbCrLf & " [ItemName] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [Qty] [float] NULL,"
        sql = sql & vbCrLf & " [MinAuto][int] null,"
        sql = sql & vbCrLf & " [MinEntno] [int] NULL ,"
        sql = sql & vbCrLf & " [Age] int null,"
        sql = sql & vbCrLf & " [Rate][float] NULL,"
        sql = sql & vbCrLf & " [date][datetime] NULL,"
        sql = sql & vbCrLf & " [Host]  varchar(50) NULL CONSTRAINT [DF_Rpt_Age_Host] DEFAULT host_name())"
        sql = sql & vbCrLf & " --drop Table tempdb.dbo.Rpt_Age"
        ' Removes only this workstation's rows from an earlier run before rebuilding them.
        sql = sql & vbCrLf & " delete from tempdb.dbo.Rpt_Age where host =host_name()"
        sql = sql & vbCrLf & " delete from tempdb.dbo.Rpt_Stock  where host =host_name()"
        sql = sql & vbCrLf & " ----------------------------------------------------------INTO tempdb.dbo.Mis_Match"
        ' Seeds one Rpt_Stock row per item master record; the numeric columns start at their
        ' default of zero.
        sql = sql & vbCrLf & " insert into tempdb.dbo.Rpt_Stock (cditem,ItemName)"
        sql = sql & vbCrLf & " SELECT  CdItem, ItemNmE  FROM     MstItm"
        sql = sql & vbCrLf & " ----------------------------------------------------------"
        ' Receipts up to @dt come from non-opening lines flagged 'c' whose receipt header is dated
        ' on or before @dt. isnull around SUM turns an item with no matching lines into 0 rather
        ' than null.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set Inword = (SELECT     isnull(SUM(TrnMINL.Approvedqty),0) AS appqty"
        sql = sql & vbCrLf & " FROM MstItm, TrnMINL, TrnMIN"
        sql = sql & vbCrLf & " where  MstItm.CdItem = TrnMINL.CdItem and TrnMINL.data<>'OPN' and TrnMINL.entno=TrnMIN.entno and mindt <= @dt"
        sql = sql & vbCrLf & " and   (TrnMINL.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem = MstItm.CdItem  and "
        sql = sql & vbCrLf & " tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        sql = sql & vbCrLf & " "
        ' Adds opening-balance lines (data = 'OPN'), which are counted whatever @dt is. Each
        ' contributes approved quantity less prior-year issues plus prior-year returns, e.g. 50 -
        ' 10 + 2 adds 42.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set Inword = Inword+(SELECT     isnull(SUM(TrnMINL.Approvedqty-TrnMINL.PreyearIssue+TrnMINL.Preyearreturn),0) AS appqty"
        sql = sql & vbCrLf & " FROM MstItm, TrnMINL"
        sql = sql & vbCrLf & " where  MstItm.CdItem = TrnMINL.CdItem and TrnMINL.data='OPN'"
        sql = sql & vbCrLf & " and   (TrnMINL.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  MstItm.CdItem and tempdb.dbo.Rpt_Stock.host =host_name() )"
        sql = sql & vbCrLf & " "
        ' Issues up to @dt, summed from issue lines whose header is flagged 'c' and dated on or
        ' before @dt.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set issue =( SELECT   isnull(SUM(TrnSubIssueL.Issue),0) AS iss"
        sql = sql & vbCrLf & " FROM         TrnSubIssueL INNER JOIN"
        sql = sql & vbCrLf & " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo"
        sql = sql & vbCrLf & " WHERE     (TrnIssue.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  TrnSubIssueL.CdItem"
        sql = sql & vbCrLf & " and issuedt <=@dt and tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        ' Returns up to @dt, summed the same way from return headers and lines.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set issret =(SELECT     isnull(SUM(TrnReturnL.RetQty),0)"
        sql = sql & vbCrLf & " FROM  TrnReturn INNER JOIN"
        sql = sql & vbCrLf & " TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo"
        sql = sql & vbCrLf & " WHERE (TrnReturn.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  TrnReturnL.CdItem"
        sql = sql & vbCrLf & " and retdt <= @dt and tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        ' A null in any of the three totals would make the stock formula below null, so each is
        ' forced to zero first.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set Inword = 0 where  Inword is null"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set issue  = 0 where  issue  is null"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set issret = 0 where  issret is null"
        ' Closing stock as of @dt; for example 100 received, 30 issued and 5 returned gives 75.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set stock  = inword - issue + issret"
        sql = sql & vbCrLf & " "
        ' @item and @stock hold the current item and its still unallocated stock. @Min, @item01
        ' and @AppQty receive the current receipt line's entry number, item and usable quantity.
        sql = sql & vbCrLf & " DECLARE @item int"
        sql = sql & vbCrLf & " DECLARE @stock float"
        sql = sql & vbCrLf & " DECLARE @item01 int"
        sql = sql & vbCrLf & " DECLARE @AppQty float"
        sql = sql & vbCrLf & " DECLARE @Min float"
        ' Outer cursor: only items with stock above zero are aged, so items at zero or below get
        ' no Rpt_Age rows.
        sql = sql & vbCrLf & " DECLARE Entno_C CURSOR FOR"
        sql = sql & vbCrLf & " select  Cditem,Stock    from tempdb.dbo.Rpt_Stock where stock > 0 and  host =host_name()"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " OPEN Entno_C;"
        sql = sql & vbCrLf & " FETCH NEXT FROM Entno_C into @item,@stock"
        sql = sql & vbCrLf & " WHILE @@FETCH_STATUS = 0"
        sql = sql & vbCrLf & " BEGIN--c1"
        sql = sql & vbCrLf & " "
        ' The inner cursor is declared inside the loop, once per item. It must therefore be closed
        ' and deallocated at c1 before the next item, or the next DECLARE of the same cursor name
        ' would fail.
        sql = sql & vbCrLf & " DECLARE Entno_Min CURSOR FOR"
        sql = sql & vbCrLf & " "
        ' Selects the item's receipt lines dated on or before @dt, using the header date or, when
        ' no header exists, the fixed fallback date. ORDER BY autono DESC visits the newest lines
        ' first, so remaining stock is attributed to the most recent receipts.
        sql = sql & vbCrLf & " SELECT     EntNo, CdItem, Approvedqty-preyearissue+preyearreturn as Approvedqty FROM TrnMINL WHERE  iseditdel='C' and isnull((select top 1 M.MINDt from TrnMIN M where M.EntNo = TrnMINL.EntNo),'2011-04-01')<=@dt and  (CdItem = @item) ORDER BY autono DESC"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " OPEN Entno_Min;"
        sql = sql & vbCrLf & " FETCH NEXT FROM Entno_Min into @Min,@item01,@AppQty"
        sql = sql & vbCrLf & " WHILE @@FETCH_STATUS = 0"
        sql = sql & vbCrLf & " BEGIN---c2"
        ' When the current line covers what is left, the remainder is recorded and GoTo c1 leaves
        ' the inner loop. Example: stock 75 against newest lines of 40 then 50 first records 40
        ' and leaves 35, then records 35 against the 50 line and stops.
        sql = sql & vbCrLf & " if  @stock <= @AppQty"
        sql = sql & vbCrLf & " begin"
        sql = sql & vbCrLf & " insert into tempdb.dbo.Rpt_Age (MinEntno,cditem,Qty) values (@Min,@item01,@stock)"
        sql = sql & vbCrLf & " GoTo c1"
        sql = sql & vbCrLf & " End"
        ' When the line is smaller than the remaining stock, the whole line is recorded and the
        ' rest carries to the next older line. If the lines run out first, the leftover stock gets
        ' no row.
        sql = sql & vbCrLf & " if @stock > @AppQty"
        sql = sql & vbCrLf & " begin"
        sql = sql & vbCrLf & " insert into tempdb.dbo.Rpt_Age (MinEntno,cditem,Qty) values (@Min,@item01,@AppQty)"
        sql = sql & vbCrLf & " set @stock = @stock - @AppQty"
        sql = sql & vbCrLf & " End"
        sql = sql & vbCrLf & " FETCH NEXT FROM Entno_Min into @Min,@item01,@AppQty"
        sql = sql & vbCrLf & " End ---c2"
        ' Reached both by the GoTo and by the inner loop ending normally, so cleanup happens
        ' either way.
        sql = sql & vbCrLf & " c1:"
        sql = sql & vbCrLf & " CLOSE Entno_Min;"
        sql = sql & vbCrLf & " DEALLOCATE Entno_Min;"
        ' Advances the outer cursor only after the inner one is gone, so each item declares a
        ' fresh inner cursor.
        sql = sql & vbCrLf & " FETCH NEXT FROM Entno_C into @item,@stock"
        sql = sql & vbCrLf & " END--c1"
        sql = sql & vbCrLf & " CLOSE Entno_C;"
        sql = sql & vbCrLf & " DEALLOCATE Entno_C;"
        sql = sql & vbCrLf & " ---Update itemname"
        ' The descriptive updates from here on carry no host condition, so they rewrite these
        ' columns for every row present in Rpt_Age.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.itemname  = (select ItemNmE from MstItm where MstItm.cditem =tempdb.dbo.Rpt_Age.cditem)"
        sql = sql & vbCrLf & " ---Update Group"
        ' Group name comes from MstGen rows whose MstName is 'ITEM GROUP', matched on the item's
        ' group code.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.grp  ="
        sql = sql & vbCrLf & " (SELECT     MstGen.Name"
        sql = sql & vbCrLf & " FROM         MstItm,MstGen  where  MstItm.ItGrCd = MstGen.MstID"
        sql = sql & vbCrLf & " and    MstGen.MstName = 'ITEM GROUP' and tempdb.dbo.Rpt_Age.cditem =MstItm.cditem )"
        sql = sql & vbCrLf & " ---Update catatory"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.cat  ="
        sql = sql & vbCrLf & " (SELECT    itcate from MstItm where tempdb.dbo.Rpt_Age.cditem =MstItm.cditem )"
        sql = sql & vbCrLf & " ---Update age"
        sql = sql & vbCrLf & " "
        ' The receipt date is the header date of the entry the row was allocated from. Rows whose
        ' entry has no header stay null here and take the fixed fallback date on the next line.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date  = (SELECT top 1 M.MINDt"
        sql = sql & vbCrLf & " FROM TrnMIN M,TrnMINL L where M.EntNo = L.EntNo and tempdb.dbo.Rpt_Age.minentno=L.EntNo )"
        sql = sql & vbCrLf & " update  tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date  = '2011-04-01' where  tempdb.dbo.Rpt_Age.date  is null"
        ' Age is counted in days from the header date to GETDATE(), not to @dt. A receipt 30 days
        ' before today gets 30 whatever @dt is.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  ="
        sql = sql & vbCrLf & " (SELECT top 1    DATEDIFF(d, M.MINDt, GETDATE()) AS Age"
        sql = sql & vbCrLf & " FROM         TrnMIN   M ,TrnMINL  L where M.EntNo = L.EntNo and tempdb.dbo.Rpt_Age.minentno=L.EntNo )"
        sql = sql & vbCrLf & " "
        ' Second fallback for rows still without an age: the receipt line's own min_dt.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  ="
        sql = sql & vbCrLf & " (select top 1 datediff(d,l.min_dt,getdate()) as age"
        sql = sql & vbCrLf & " from trnminl as l where tempdb.dbo.Rpt_Age.minentno=l.EntNo and tempdb.dbo.Rpt_Age.age  is null)where tempdb.dbo.Rpt_Age.age  is null"
        sql = sql & vbCrLf & " "
        ' Last fallback: age counted from the fixed fallback date.
        sql = sql & vbCrLf & " update  tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  = DATEDIFF(d, '2011-04-01', GETDATE()) where  tempdb.dbo.Rpt_Age.age  is null"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " ---Update Rate"
        ' Rate is the newrate of a receipt line with the same entry number and item. When several
        ' lines match, top 1 without ORDER BY returns any one of them.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.rate  ="
        sql = sql & vbCrLf & " (SELECT top 1  newrate"
        sql = sql & vbCrLf & " FROM        TrnMINL  L where  tempdb.dbo.Rpt_Age.minentno=L.EntNo  and tempdb.dbo.Rpt_Age.cditem = l.cditem)"
        ' Drops this workstation's rows whose receipt date lies after @dt. In this variant that
        ' happens only after age and rate have been filled.
        sql = sql & vbCrLf & " delete from tempdb.dbo.Rpt_Age where date > @dt and host =host_name()"
        sql = sql & vbCrLf & " "
        ' miniss totals issueunitqty over all receipt lines of the item flagged 'c', with no date
        ' or host condition. SUM yields null for an item with no such lines.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set miniss=(select sum(trnminl.issueunitqty) from trnminl where trnminl.iseditdel='c' and trnminl.cditem=tempdb.dbo.Rpt_Stock.cditem)"
        sql = sql & vbCrLf & " "

        ' Closing before opening leaves cn open whatever its prior state; Close on an already
        ' closed SqlConnection does nothing.
        cn.Close()
        cn.Open()

        cmd = New SqlCommand(sql, cn)
        ' Creates the procedure in the connected database. CREATE PROC needs the name AgeRerpot02
        ' to be unused, otherwise ExecuteNonQuery throws a SqlException.
        cmd.ExecuteNonQuery()

    End Sub
    Private Sub Alt_AgeRpt02()
        ' Drops the existing Rpt_Age table, so that the procedure's IF NOT EXISTS check recreates
        ' it from the definition below on its next run.
        sql = "IF EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Rpt_Age')"
        sql = sql & vbCrLf & "Drop Table Tempdb.dbo.Rpt_age"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        ' The drop runs as its own batch because the procedure text that follows must start a
        ' batch with CREATE PROC.
        cmd.ExecuteNonQuery()

        ' Assigns rather than appends, since sql still holds the drop statement.
        sql = " Create PRoc  [dbo].[AgeRerpot02]  @dt datetime as "
        sql = sql & vbCrLf & " IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Rpt_Stock')"
        sql = sql & vbCrLf & " CREATE TABLE tempdb.dbo.Rpt_Stock ("
        sql = sql & vbCrLf & " [cditem] [varchar] (10)  ,"
        sql = sql & vbCrLf & " [ItemName] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [CloQtyInMstItm] [float] NULL CONSTRAINT [DF_Rpt_Stock_CloQtyInMstItm] DEFAULT (0),"
        sql = sql & vbCrLf & " [Inword] [float] NULL CONSTRAINT [DF_Rpt_Stock_Inword] DEFAULT (0),"
        sql = sql & vbCrLf & " [issue] [float] NULL CONSTRAINT [DF_Rpt_Stock_issue] DEFAULT (0),"
        sql = sql & vbCrLf & " [issRet] [float] NULL CONSTRAINT [DF_Rpt_Stock_issRet] DEFAULT (0),"
        sql = sql & vbCrLf & " [Stock] [float] NULL CONSTRAINT [DF_Rpt_Stock_Stock] DEFAULT (0),"
        sql = sql & vbCrLf & " [miniss] [float] NULL CONSTRAINT [DF_Rpt_Stock_miniss] DEFAULT (0),"
        sql = sql & vbCrLf & " [Host]     varchar(50) NULL CONSTRAINT [DF_Rpt_Stock_Host] DEFAULT host_name())"
        sql = sql & vbCrLf & " IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Rpt_Age')"
        sql = sql & vbCrLf & " CREATE TABLE tempdb.dbo.Rpt_Age ("
        sql = sql & vbCrLf & " [Dep] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [Grp] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [Cat] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [cditem] [varchar] (10)  ,"
        sql = sql & vbCrLf & " [ItemName] [varchar] (50)  ,"
        sql = sql & vbCrLf & " [Qty] [float] NULL, "
        sql = sql & vbCrLf & " [MinAuto][int] null,"
        sql = sql & vbCrLf & " [MinEntno] [int] NULL ,"
        sql = sql & vbCrLf & " [Age] int null,"
        sql = sql & vbCrLf & " [Rate][float] NULL,"
        sql = sql & vbCrLf & " [date][datetime] NULL,"
        sql = sql & vbCrLf & " [Host]  varchar(50) NULL CONSTRAINT [DF_Rpt_Age_Host] DEFAULT host_name())"
        sql = sql & vbCrLf & " --drop Table tempdb.dbo.Rpt_Age"
        sql = sql & vbCrLf & " delete from tempdb.dbo.Rpt_Age where host =host_name()"
        sql = sql & vbCrLf & " delete from tempdb.dbo.Rpt_Stock  where host =host_name()"
        sql = sql & vbCrLf & " ----------------------------------------------------------INTO tempdb.dbo.Mis_Match"
        ' The Rpt_Stock seeding and stock totals that follow are built exactly as in Age_Report02.
        sql = sql & vbCrLf & " insert into tempdb.dbo.Rpt_Stock (cditem,ItemName)"
        sql = sql & vbCrLf & " SELECT  CdItem, ItemNmE  FROM     MstItm"
        sql = sql & vbCrLf & " ----------------------------------------------------------"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set Inword = (SELECT     isnull(SUM(TrnMINL.Approvedqty),0) AS appqty"
        sql = sql & vbCrLf & " FROM MstItm, TrnMINL, TrnMIN "
        sql = sql & vbCrLf & " where  MstItm.CdItem = TrnMINL.CdItem and TrnMINL.data<>'OPN' and TrnMINL.entno=TrnMIN.entno and mindt <= @dt"
        sql = sql & vbCrLf & " and   (TrnMINL.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem = MstItm.CdItem  and "
        sql = sql & vbCrLf & " tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set Inword = Inword+(SELECT     isnull(SUM(TrnMINL.Approvedqty-TrnMINL.PreyearIssue+TrnMINL.Preyearreturn),0) AS appqty"
        sql = sql & vbCrLf & " FROM MstItm, TrnMINL "
        sql = sql & vbCrLf & " where  MstItm.CdItem = TrnMINL.CdItem and TrnMINL.data='OPN'"
        sql = sql & vbCrLf & " and   (TrnMINL.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  MstItm.CdItem and tempdb.dbo.Rpt_Stock.host =host_name() )"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set issue =( SELECT   isnull(SUM(TrnSubIssueL.Issue),0) AS iss"
        sql = sql & vbCrLf & " FROM         TrnSubIssueL INNER JOIN"
        sql = sql & vbCrLf & " TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo"
        sql = sql & vbCrLf & " WHERE     (TrnIssue.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  TrnSubIssueL.CdItem"
        sql = sql & vbCrLf & " and issuedt <=@dt and tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set issret =(SELECT     isnull(SUM(TrnReturnL.RetQty),0)"
        sql = sql & vbCrLf & " FROM  TrnReturn INNER JOIN"
        sql = sql & vbCrLf & " TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo"
        sql = sql & vbCrLf & " WHERE (TrnReturn.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  TrnReturnL.CdItem"
        sql = sql & vbCrLf & " and retdt <= @dt and tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set Inword = 0 where  Inword is null"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set issue  = 0 where  issue  is null"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set issret = 0 where  issret is null"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set stock  = inword - issue + issret"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " DECLARE @item int"
        sql = sql & vbCrLf & " DECLARE @stock float"
        sql = sql & vbCrLf & " DECLARE @item01 int"
        sql = sql & vbCrLf & " DECLARE @AppQty float"
        sql = sql & vbCrLf & " DECLARE @Min float"
        ' @MinAuto receives the receipt line's Autono, so each allocation and its rate can be tied
        ' to one line rather than to a whole entry.
        sql = sql & vbCrLf & " declare @MinAuto int"
        sql = sql & vbCrLf & " DECLARE Entno_C CURSOR FOR"
        sql = sql & vbCrLf & " select  Cditem,Stock    from tempdb.dbo.Rpt_Stock where stock > 0 and  host =host_name()"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " OPEN Entno_C;"
        sql = sql & vbCrLf & " FETCH NEXT FROM Entno_C into @item,@stock"
        sql = sql & vbCrLf & " WHILE @@FETCH_STATUS = 0"
        sql = sql & vbCrLf & " BEGIN--c1"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " DECLARE Entno_Min CURSOR FOR"
        sql = sql & vbCrLf & " "
        ' Only receipt lines dated on or before @dt are allocated, and a null min_dt counts as
        ' the fixed fallback date. Lines dated on @dt itself are included, as in the
        ' stock totals above.
        sql = sql & vbCrLf & " SELECT     Autono,EntNo, CdItem, Approvedqty-preyearissue+preyearreturn as Approvedqty FROM TrnMINL WHERE  iseditdel='C' and isnull(min_dt,'2011-04-01')<=@dt and  (CdItem = @item) ORDER BY autono DESC"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " OPEN Entno_Min;"
        sql = sql & vbCrLf & " FETCH NEXT FROM Entno_Min into @MinAuto, @Min,@item01,@AppQty"
        sql = sql & vbCrLf & " WHILE @@FETCH_STATUS = 0"
        sql = sql & vbCrLf & " BEGIN---c2"
        sql = sql & vbCrLf & " if  @stock <= @AppQty"
        sql = sql & vbCrLf & " begin"
        ' Both inserts now also store @MinAuto. The allocation rule is unchanged: stock 75 over
        ' lines of 40 and 50 still yields rows of 40 and 35.
        sql = sql & vbCrLf & " insert into tempdb.dbo.Rpt_Age (MinAuto, MinEntno,cditem,Qty) values (@MinAuto,@Min,@item01,@stock)"
        sql = sql & vbCrLf & " GoTo c1"
        sql = sql & vbCrLf & " End"
        sql = sql & vbCrLf & " if @stock > @AppQty"
        sql = sql & vbCrLf & " begin"
        sql = sql & vbCrLf & " insert into tempdb.dbo.Rpt_Age (MinAuto,MinEntno,cditem,Qty) values (@MinAuto,@Min,@item01,@AppQty)"
        sql = sql & vbCrLf & " set @stock = @stock - @AppQty"
        sql = sql & vbCrLf & " End"
        sql = sql & vbCrLf & " FETCH NEXT FROM Entno_Min into @MinAuto,@Min,@item01,@AppQty"
        sql = sql & vbCrLf & " End ---c2"
        sql = sql & vbCrLf & " c1:"
        sql = sql & vbCrLf & " CLOSE Entno_Min;"
        sql = sql & vbCrLf & " DEALLOCATE Entno_Min;"
        sql = sql & vbCrLf & " FETCH NEXT FROM Entno_C into @item,@stock"
        sql = sql & vbCrLf & " END--c1"
        sql = sql & vbCrLf & " CLOSE Entno_C;"
        sql = sql & vbCrLf & " DEALLOCATE Entno_C;"
        sql = sql & vbCrLf & " ---Update itemname"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.itemname  = (select ItemNmE from MstItm where MstItm.cditem =tempdb.dbo.Rpt_Age.cditem)"
        sql = sql & vbCrLf & " ---Update Group"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.grp  ="
        sql = sql & vbCrLf & " (SELECT     MstGen.Name"
        sql = sql & vbCrLf & " FROM         MstItm,MstGen  where  MstItm.ItGrCd = MstGen.MstID"
        sql = sql & vbCrLf & " and    MstGen.MstName = 'ITEM GROUP' and tempdb.dbo.Rpt_Age.cditem =MstItm.cditem )"
        sql = sql & vbCrLf & " ---Update catatory"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.cat  ="
        sql = sql & vbCrLf & " (SELECT    itcate from MstItm where tempdb.dbo.Rpt_Age.cditem =MstItm.cditem )"
        sql = sql & vbCrLf & " ---Update age"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date  = (SELECT top 1 M.MINDt"
        sql = sql & vbCrLf & " FROM TrnMIN M,TrnMINL L where M.EntNo = L.EntNo and tempdb.dbo.Rpt_Age.minentno=L.EntNo )"
        ' Second date source: for rows whose entry has no header date, the min_dt of a 'c' line of
        ' that entry, applied before the fixed fallback.
        sql = sql & vbCrLf & " Update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date =(select top 1 min_dt from trnminl where trnminl.entno=tempdb.dbo.Rpt_Age.minentno and iseditdel='c') where tempdb.dbo.Rpt_Age.date  is null"
        sql = sql & vbCrLf & " update  tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date  = '2011-04-01' where  tempdb.dbo.Rpt_Age.date  is null"
        sql = sql & vbCrLf & " "
        ' Here rows dated after @dt are removed before ages are computed, so later updates work
        ' only on rows that stay.
        sql = sql & vbCrLf & " delete from tempdb.dbo.Rpt_Age where date > @dt and host =host_name()"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  ="
        ' Age is counted to @dt rather than the current date, so rerunning for the same @dt gives
        ' the same ages; a receipt 20 days before @dt gets 20.
        sql = sql & vbCrLf & " (SELECT top 1    DATEDIFF(d, M.MINDt, @dt) AS Age"
        sql = sql & vbCrLf & " FROM         TrnMIN   M ,TrnMINL  L where M.EntNo = L.EntNo and tempdb.dbo.Rpt_Age.minentno=L.EntNo ) where host =host_name()"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  ="
        sql = sql & vbCrLf & " (select top 1 datediff(d,l.min_dt,@dt) as age"
        ' Fallback to the line's min_dt, limited to this workstation's rows that still have no
        ' age.
        sql = sql & vbCrLf & " from trnminl as l where tempdb.dbo.Rpt_Age.minentno=l.EntNo and tempdb.dbo.Rpt_Age.age  is null)where tempdb.dbo.Rpt_Age.age  is null and host =host_name()"
        sql = sql & vbCrLf & " "
        ' Last fallback: days from the fixed fallback date to @dt.
        sql = sql & vbCrLf & " update  tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  = DATEDIFF(d, '2011-04-01', @dt) where  tempdb.dbo.Rpt_Age.age  is null and host =host_name()"
        sql = sql & vbCrLf & " "
        sql = sql & vbCrLf & " ---Update Rate"
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.rate  ="
        sql = sql & vbCrLf & " (SELECT top 1  newrate"
        ' Matching MinAuto to Autono takes the rate from the very line the quantity was allocated
        ' from, instead of any line of the entry.
        sql = sql & vbCrLf & " FROM TrnMINL  L where  tempdb.dbo.Rpt_Age.MinAuto=L.Autono and tempdb.dbo.Rpt_Age.cditem = l.cditem )"
        sql = sql & vbCrLf & " "
        ' Same miniss total as in Age_Report02: all 'c' receipt lines of the item, with no date or
        ' host condition.
        sql = sql & vbCrLf & " update tempdb.dbo.Rpt_Stock set miniss=(select sum(trnminl.issueunitqty) from trnminl where trnminl.iseditdel='c' and trnminl.cditem=tempdb.dbo.Rpt_Stock.cditem)"



        ' The connection is cycled again before sending the procedure batch, as for the drop
        ' above.
        cn.Close()
        cn.Open()

        cmd = New SqlCommand(sql, cn)
        ' Stores the procedure; as in Age_Report02, this fails if a procedure of the same name
        ' already exists.
        cmd.ExecuteNonQuery()


    End Sub
End Class
End Namespace
