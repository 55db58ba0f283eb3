' Builds and runs a T-SQL batch that defines the stored procedure AgeRerpot02, which works out
' each item's stock as of a date @dt and then spreads each positive balance over that item's
' receipt entries, newest first, so each portion gets a receipt date, an age in days and a rate.
' Results go to two tables in tempdb, Rpt_Stock and Rpt_Age, and each row is tagged with
' host_name() so several workstations can use the same tables. Executing the batch only defines
' the procedure; the body runs when the procedure is later executed with a date.
Imports System.Data.SqlClient
Imports System.Data

Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole procedure text in sql by appending one line at a time with vbCrLf, then
    ''' sends it as a single command on cn.
    ''' </summary>
    Private Sub Age_Rpt()

  
        ' Resets sql so no text from an earlier use is carried into the batch.
        sql = ""

        ' Because the batch starts with CREATE PROC, every statement appended after this becomes
        ' part of the procedure body. If a procedure with this name already exists, the CREATE
        ' fails and ExecuteNonQuery throws.
        sql = sql & vbCrLf & "Create PRoc  [dbo].[AgeRerpot02]  @dt datetime as "
        ' The IF NOT EXISTS guards only the single CREATE TABLE statement that follows it.
        sql = sql & vbCrLf & "IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = " & "'Rpt_Stock'" & ")"
        sql = sql & vbCrLf & "CREATE TABLE tempdb.dbo.Rpt_Stock ("
        sql = sql & vbCrLf & "[cditem] [varchar] (10)  ,"
        sql = sql & vbCrLf & "[ItemName] [varchar] (50)  ,"
        sql = sql & vbCrLf & "[CloQtyInMstItm] [float] NULL CONSTRAINT [DF_Rpt_Stock_CloQtyInMstItm] DEFAULT (0),"
        sql = sql & vbCrLf & "[Inword] [float] NULL CONSTRAINT [DF_Rpt_Stock_Inword] DEFAULT (0),"
        sql = sql & vbCrLf & "[issue] [float] NULL CONSTRAINT [DF_Rpt_Stock_issue] DEFAULT (0),"
        sql = sql & vbCrLf & "[issRet] [float] NULL CONSTRAINT [DF_Rpt_Stock_issRet] DEFAULT (0),"
        sql = sql & vbCrLf & "[Stock] [float] NULL CONSTRAINT [DF_Rpt_Stock_Stock] DEFAULT (0),"
        sql = sql & vbCrLf & "[miniss] [float] NULL CONSTRAINT [DF_Rpt_Stock_miniss] DEFAULT (0),"
        ' Host defaults to host_name(), so rows inserted without a Host value are tagged with the
        ' calling workstation.
        sql = sql & vbCrLf & "[Host]     varchar(50) NULL CONSTRAINT [DF_Rpt_Stock_Host] DEFAULT host_name())"

        sql = sql & vbCrLf & "IF NOT EXISTS(SELECT TABLE_NAME FROM tempdb.INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = " & "'Rpt_Age'" & ")"
        sql = sql & vbCrLf & "CREATE TABLE tempdb.dbo.Rpt_Age ("
        sql = sql & vbCrLf & "[Dep] [varchar] (50)  ,"
        sql = sql & vbCrLf & "[Grp] [varchar] (50)  ,"
        sql = sql & vbCrLf & "[Cat] [varchar] (50)  ,"
        sql = sql & vbCrLf & "[cditem] [varchar] (10)  ,"
        sql = sql & vbCrLf & "[ItemName] [varchar] (50)  ,"
        sql = sql & vbCrLf & "[Qty] [float] NULL, "
        sql = sql & vbCrLf & "[MinAuto][int] null,"
        sql = sql & vbCrLf & "[MinEntno] [int] NULL ,"
        sql = sql & vbCrLf & "[Age] int null,"
        sql = sql & vbCrLf & "[Rate][float] NULL,"
        sql = sql & vbCrLf & "[date][datetime] NULL,"
        sql = sql & vbCrLf & "[Host]  varchar(50) NULL CONSTRAINT [DF_Rpt_Age_Host] DEFAULT host_name())"

        sql = sql & vbCrLf & "--drop Table tempdb.dbo.Rpt_Age"

        ' Clears only this workstation's earlier results before rebuilding them.
        sql = sql & vbCrLf & "delete from tempdb.dbo.Rpt_Age where host =host_name()"
        sql = sql & vbCrLf & "delete from tempdb.dbo.Rpt_Stock  where host =host_name()"
        sql = sql & vbCrLf & "----------------------------------------------------------INTO tempdb.dbo.Mis_Match"
        ' Seeds one Rpt_Stock row for every item in MstItm, whether or not it has any movements.
        sql = sql & vbCrLf & "insert into tempdb.dbo.Rpt_Stock (cditem,ItemName)"
        sql = sql & vbCrLf & "SELECT  CdItem, ItemNmE  FROM     MstItm"
        sql = sql & vbCrLf & "----------------------------------------------------------"
        ' Inword becomes the sum of approved quantities on confirmed ('c') receipt lines that are
        ' not opening entries and whose header date is on or before @dt.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set Inword = (SELECT     isnull(SUM(TrnMINL.Approvedqty),0) AS appqty"
        sql = sql & vbCrLf & "FROM MstItm, TrnMINL, TrnMIN"
        sql = sql & vbCrLf & "where  MstItm.CdItem = TrnMINL.CdItem and TrnMINL.data<>'OPN' and TrnMINL.entno=TrnMIN.entno and mindt <= @dt"
        sql = sql & vbCrLf & "and   (TrnMINL.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem = MstItm.CdItem  and "
        sql = sql & vbCrLf & "tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        sql = sql & vbCrLf & ""
        ' Adds the opening ('OPN') lines, net of prior-year issues and returns. These have no date
        ' filter.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set Inword = Inword+(SELECT     isnull(SUM(TrnMINL.Approvedqty-TrnMINL.PreyearIssue+TrnMINL.Preyearreturn),0) AS appqty"
        sql = sql & vbCrLf & "FROM MstItm, TrnMINL"
        sql = sql & vbCrLf & "where  MstItm.CdItem = TrnMINL.CdItem and TrnMINL.data='OPN'"
        sql = sql & vbCrLf & "and   (TrnMINL.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  MstItm.CdItem and tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        sql = sql & vbCrLf & ""
        ' Issues count only when the issue header is confirmed and dated on or before @dt; returns
        ' in the next update follow the same rule.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set issue =( SELECT   isnull(SUM(TrnSubIssueL.Issue),0) AS iss"
        sql = sql & vbCrLf & "FROM         TrnSubIssueL INNER JOIN"
        sql = sql & vbCrLf & "TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo"
        sql = sql & vbCrLf & "WHERE     (TrnIssue.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  TrnSubIssueL.CdItem"
        sql = sql & vbCrLf & "and issuedt <=@dt and tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set issret =(SELECT     isnull(SUM(TrnReturnL.RetQty),0)"
        sql = sql & vbCrLf & "FROM  TrnReturn INNER JOIN"
        sql = sql & vbCrLf & "TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo"
        sql = sql & vbCrLf & "WHERE (TrnReturn.IsEditDel = 'c') and tempdb.dbo.Rpt_Stock.CdItem =  TrnReturnL.CdItem"
        sql = sql & vbCrLf & "and retdt <= @dt and tempdb.dbo.Rpt_Stock.host =host_name() ) where host =host_name()"
        ' Turns any remaining NULLs into 0 so the stock formula below does not give NULL.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set Inword = 0 where  Inword is null"
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set issue  = 0 where  issue  is null"
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set issret = 0 where  issret is null"
        ' Worked example: Inword 100, issue 40, issret 5 gives stock 65.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set stock  = inword - issue + issret"
        sql = sql & vbCrLf & ""
        sql = sql & vbCrLf & "DECLARE @item int"
        sql = sql & vbCrLf & "DECLARE @stock float"
        sql = sql & vbCrLf & "DECLARE @item01 int"
        sql = sql & vbCrLf & "DECLARE @AppQty float"
        sql = sql & vbCrLf & "DECLARE @Min float"
        sql = sql & vbCrLf & "DECLARE Entno_C CURSOR FOR"
        ' Only items with a positive balance are spread over receipts.
        sql = sql & vbCrLf & "select  Cditem,Stock    from tempdb.dbo.Rpt_Stock where stock > 0 and  host =host_name()"
        sql = sql & vbCrLf & ""
        sql = sql & vbCrLf & "OPEN Entno_C;"
        sql = sql & vbCrLf & "FETCH NEXT FROM Entno_C into @item,@stock"
        sql = sql & vbCrLf & "WHILE @@FETCH_STATUS = 0"
        sql = sql & vbCrLf & "BEGIN--c1"
        sql = sql & vbCrLf & ""
        sql = sql & vbCrLf & "DECLARE Entno_Min CURSOR FOR"
        sql = sql & vbCrLf & ""
        ' Lists the item's confirmed receipt lines, newest first by autono. Each line's date comes
        ' from its header, then from the line's min_dt, then from the fixed fallback date, and
        ' must be on or before @dt.
        sql = sql & vbCrLf & "SELECT     EntNo, CdItem, Approvedqty-preyearissue+preyearreturn as Approvedqty FROM TrnMINL WHERE  iseditdel='C' and coalesce((select top 1 MINDt from TrnMIN where TrnMIN.EntNo = TrnMINL.EntNo),min_dt,'2011-04-01')<=@dt and  (CdItem = @item) ORDER BY autono DESC"
        sql = sql & vbCrLf & ""
        sql = sql & vbCrLf & "OPEN Entno_Min;"
        sql = sql & vbCrLf & "FETCH NEXT FROM Entno_Min into @Min,@item01,@AppQty"
        sql = sql & vbCrLf & "WHILE @@FETCH_STATUS = 0"
        sql = sql & vbCrLf & "BEGIN---c2"
        ' Allocates the remaining stock to receipts, newest first. Example: stock 30 against
        ' receipts of 20 then 15 inserts 20 (leaving 10), then inserts 10 and stops. If the
        ' receipts run out first, the rest of the stock is not inserted.
        sql = sql & vbCrLf & "if  @stock <= @AppQty"
        sql = sql & vbCrLf & "begin"
        sql = sql & vbCrLf & "insert into tempdb.dbo.Rpt_Age (MinEntno,cditem,Qty) values (@Min,@item01,@stock)"
        ' Leaves the inner loop at once and jumps to the cleanup code. That cleanup must run
        ' before the next item, because the same cursor name is declared again on every pass.
        sql = sql & vbCrLf & "GoTo c1"
        sql = sql & vbCrLf & "End"
        sql = sql & vbCrLf & "if @stock > @AppQty"
        sql = sql & vbCrLf & "begin"
        sql = sql & vbCrLf & "insert into tempdb.dbo.Rpt_Age (MinEntno,cditem,Qty) values (@Min,@item01,@AppQty)"
        sql = sql & vbCrLf & "set @stock = @stock - @AppQty"
        sql = sql & vbCrLf & "End"
        sql = sql & vbCrLf & "FETCH NEXT FROM Entno_Min into @Min,@item01,@AppQty"
        sql = sql & vbCrLf & "End ---c2"
        ' Reached both by the GoTo and when the inner loop ends normally, so Entno_Min is always
        ' deallocated before it is declared again.
        sql = sql & vbCrLf & "c1:"
        sql = sql & vbCrLf & "CLOSE Entno_Min;"
        sql = sql & vbCrLf & "DEALLOCATE Entno_Min;"
        sql = sql & vbCrLf & "FETCH NEXT FROM Entno_C into @item,@stock"
        sql = sql & vbCrLf & "END--c1"
        sql = sql & vbCrLf & "CLOSE Entno_C;"
        sql = sql & vbCrLf & "DEALLOCATE Entno_C;"
        sql = sql & vbCrLf & "---Update itemname"
        ' Fills in item name, group and category from the master tables. A group is the MstGen row
        ' with MstName 'ITEM GROUP' that matches the item's ItGrCd.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.itemname  = (select ItemNmE from MstItm where MstItm.cditem =tempdb.dbo.Rpt_Age.cditem)"

        sql = sql & vbCrLf & "---Update Group"
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.grp  ="
        sql = sql & vbCrLf & "(SELECT     MstGen.Name"
        sql = sql & vbCrLf & "FROM         MstItm,MstGen  where  MstItm.ItGrCd = MstGen.MstID"
        sql = sql & vbCrLf & "and    MstGen.MstName = 'ITEM GROUP' and tempdb.dbo.Rpt_Age.cditem =MstItm.cditem )"
        sql = sql & vbCrLf & "---Update catatory"
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.cat  ="
        sql = sql & vbCrLf & "(SELECT    itcate from MstItm where tempdb.dbo.Rpt_Age.cditem =MstItm.cditem )"
        sql = sql & vbCrLf & "---Update age"
        sql = sql & vbCrLf & ""
        ' Receipt date comes from the entry's header first. If that is NULL, the next updates fall
        ' back to the line's min_dt and then to the fixed date.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date  = (SELECT top 1 M.MINDt"
        sql = sql & vbCrLf & "FROM TrnMIN M,TrnMINL L where M.EntNo = L.EntNo and tempdb.dbo.Rpt_Age.minentno=L.EntNo )"
        sql = sql & vbCrLf & "Update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date =(select top 1 min_dt from trnminl where trnminl.entno=tempdb.dbo.Rpt_Age.minentno and iseditdel='c') where tempdb.dbo.Rpt_Age.date  is null"
        sql = sql & vbCrLf & "update  tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date  = '2011-04-01' where  tempdb.dbo.Rpt_Age.date  is null"
        sql = sql & vbCrLf & ""
        ' Removes portions whose resolved receipt date is after the report date.
        sql = sql & vbCrLf & "delete from tempdb.dbo.Rpt_Age where date > @dt and host =host_name()"
        sql = sql & vbCrLf & ""
        ' Age is the number of day boundaries between the receipt date and @dt. For example, a
        ' receipt on the 1st with @dt on the 11th gives 10.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  ="
        sql = sql & vbCrLf & "(SELECT top 1    DATEDIFF(d, M.MINDt, @dt) AS Age"
        sql = sql & vbCrLf & "FROM         TrnMIN   M ,TrnMINL  L where M.EntNo = L.EntNo and tempdb.dbo.Rpt_Age.minentno=L.EntNo ) where host =host_name()"
        sql = sql & vbCrLf & ""
        ' Only rows with no header-based age are filled here, using the line's min_dt.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  ="
        sql = sql & vbCrLf & "(select top 1 datediff(d,l.min_dt,@dt) as age"
        sql = sql & vbCrLf & "from trnminl as l where tempdb.dbo.Rpt_Age.minentno=l.EntNo and tempdb.dbo.Rpt_Age.age  is null)where tempdb.dbo.Rpt_Age.age  is null and host =host_name()"
        sql = sql & vbCrLf & ""
        ' Rows still without an age are aged from the fixed fallback date.
        sql = sql & vbCrLf & "update  tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  = DATEDIFF(d, '2011-04-01', @dt) where  tempdb.dbo.Rpt_Age.age  is null and host =host_name()"
        sql = sql & vbCrLf & ""
        sql = sql & vbCrLf & "---Update Rate"
        ' Rate is the newrate of the receipt line that supplied the portion.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.rate  ="
        sql = sql & vbCrLf & "(SELECT top 1  newrate"
        sql = sql & vbCrLf & "FROM        TrnMINL  L where  tempdb.dbo.Rpt_Age.minentno=L.EntNo  and tempdb.dbo.Rpt_Age.cditem = l.cditem)"
        sql = sql & vbCrLf & ""
        ' miniss sums issueunitqty over all confirmed receipt lines for the item, with no date
        ' filter.
        sql = sql & vbCrLf & "update tempdb.dbo.Rpt_Stock set miniss=(select sum(trnminl.issueunitqty) from trnminl where trnminl.iseditdel='c' and trnminl.cditem=tempdb.dbo.Rpt_Stock.cditem)"
        ' Closing and then reopening ensures the command runs on a freshly opened connection,
        ' whatever state cn was in before.
        cn.Close()
        cn.Open()
        cmd = New SqlClient.SqlCommand(sql, cn)
        ' Sends the whole text as one batch, which defines the procedure without running its body.
        cmd.ExecuteNonQuery()

    End Sub

End Class
End Namespace
