' Builds T-SQL text in the form-level sql field and sends it to SQL Server through the shared cmd
' field and the cn, cn1 and cnpur connections. One routine creates a lookup table and a procedure
' that traces each indent line through purchase orders, material inward notes and GRNs into that
' table. A second appends cursor code that spreads each item's stock over its newest inward
' entries and then fills in names, groups, ages and rates. A third creates a procedure that
' inserts, updates or deletes purchase rows by entry type. Each routine closes and reopens its
' connection before running, so the batch runs on a freshly opened connection.
Imports System.Data.SqlClient
Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes sure TrnIndPo exists, then creates the IND2GRN procedure, which rebuilds that table on
    ''' each run; running this routine only defines the procedure and fills no rows.
    ''' </summary>
    Private Sub IndToGRN()
        ' The IF NOT EXISTS guard lets this run repeatedly, since the table is only created the
        ' first time; columns are grouped by stage (indent, PO, MIN, GRN) and a later stage stays
        ' NULL when the chain stops before it.
        sql = " IF NOT EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'TrnIndPo')"
        sql &= "CREATE TABLE [dbo].TrnIndPo("
        sql &= "[AutoNo] [int] IDENTITY(1,1) NOT NULL,"
        sql &= "[IndAutoNo] [int] NULL,"
        sql &= "[IndLAutoNo] [int] NULL,"
        sql &= "[IndSeries] [varchar](50)  NULL,"
        sql &= "[IndNo] [int] NULL,"
        sql &= "[IndDate] [smalldatetime] NULL,"
        sql &= "[ItemNo] [varchar](50)   NULL,"
        sql &= "[ItemName] [varchar](50)   NULL,"
        sql &= "[CdItem] [bigint] NULL,"
        sql &= "[IndQty] [int] NULL,"
        sql &= "[PoEntNo] [bigint] NULL,"
        sql &= "[PoSeries] [varchar](50)   NULL,"
        sql &= "[PoNo] [int] NULL,"
        sql &= "[PoPartyNme] [varchar](50)  NULL,"
        sql &= "[PoDate] [datetime] NULL,"
        sql &= "[PoQty] [float] NULL,"
        sql &= "[PoRate] [float] NULL,"
        sql &= "[MINAutoNo] [int] NULL,"
        sql &= "[MINLAutoNo] [int] NULL,"
        sql &= "[MINSeries] [varchar](50)   NULL,"
        sql &= "[MINNo] [varchar](50)   NULL,"
        sql &= "[MINDate] [smalldatetime] NULL,"
        sql &= "[MINQty] [int] NULL,"
        sql &= "[AppQty] [int] NULL,"
        sql &= "[NewRate] [float] NULL,"
        sql &= "[GrnEntNo] [bigint] NULL,"
        sql &= "[GrnSeries] [varchar](50)   NULL,"
        sql &= "[GrnNo] [bigint] NULL,"
        sql &= "[GrnDate] [datetime] NULL,"
        sql &= "[DelData] [int] NULL"
        sql &= ")"
        ' The table DDL runs on cn1, while the procedure text below goes through cn.
        cn1.Execute(sql)
        sql = ""
        ' Lines are joined with vbCrLf so the "--" remarks inside the procedure end at the line
        ' break instead of commenting out the rest of the body.
        sql = "CREATE Procedure [dbo].[IND2GRN]"
        sql &= vbCrLf & " AS"
        sql &= vbCrLf & " declare @INDNO INT"
        sql &= vbCrLf & "declare @PoEntno INT"
        sql &= vbCrLf & " declare @POSER VARCHAR(20)"
        sql &= vbCrLf & " declare @PONO INT"
        sql &= vbCrLf & " declare @POPARTY VARCHAR(50)"
        sql &= vbCrLf & " declare @POQTY FLOAT"
        sql &= vbCrLf & " declare @PORATE FLOAT"
        sql &= vbCrLf & " DECLARE @PODATE DATETIME"
        sql &= vbCrLf & " declare @IANO INT"
        sql &= vbCrLf & " declare @ILANO INT"
        sql &= vbCrLf & " declare @ISER VARCHAR(20)"
        sql &= vbCrLf & " declare @IDATE DATETIME"
        sql &= vbCrLf & " declare @IQTY INT"
        sql &= vbCrLf & " declare @ITEMNO VARCHAR(50)"
        sql &= vbCrLf & " declare @ITEMNME VARCHAR(100)"
        sql &= vbCrLf & " declare @CDITEM INT"
        sql &= vbCrLf & " declare @MANO INT"
        sql &= vbCrLf & " declare @MLANO INT"
        sql &= vbCrLf & "declare @MSER VARCHAR(30)"
        sql &= vbCrLf & " declare @MINO INT"
        sql &= vbCrLf & " declare @MDT DATETIME"
        sql &= vbCrLf & " declare @RECQTY INT"
        sql &= vbCrLf & " declare @APPQTY INT"
        sql &= vbCrLf & " DECLARE @NEWRATE FLOAT"
        sql &= vbCrLf & " DECLARE @GRNENTNO BIGINT"
        sql &= vbCrLf & " DECLARE @GRNSER VARCHAR(30)"
        sql &= vbCrLf & " DECLARE @GRNNO INT"
        sql &= vbCrLf & " DECLARE @GRNDT DATETIME"
        ' Clearing TrnIndPo first makes each execution a full rebuild, so rows never build up
        ' across runs.
        sql &= vbCrLf & " DELETE FROM TRNINDPO"
        sql &= vbCrLf & " --------IND"
        ' Only indent headers with IsEditDel 'c' are walked, one row per indent line, joined to
        ' MstItm for the item number and name.
        sql &= vbCrLf & " declare Ind cursor for"
        sql &= vbCrLf & " SELECT   TrnIndent.AutoNo, TrnIndentL.AutoNo, TrnIndent.Series, TrnIndent.CdIndNo, TrnIndent.IndDate, "
        sql &= vbCrLf & " TrnIndentL.IQty, MstItm.ItemNo, MstItm.ItemNmE, MstItm.CdItem"
        sql &= vbCrLf & " FROM         TrnIndent INNER JOIN"
        sql &= vbCrLf & " TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN"
        sql &= vbCrLf & " MstItm ON TrnIndentL.CdItem = MstItm.CdItem"
        sql &= vbCrLf & " WHERE     (TrnIndent.IsEditDel = 'c') "
        sql &= vbCrLf & " ORDER BY TrnIndent.Series, Trnindent.cdindno"
        sql &= vbCrLf & " open Ind ;"
        ' This fetch and the one before End--IND drive the outer loop; @@fetch_status is 0 while a
        ' row was read.
        sql &= vbCrLf & " Fetch Next From Ind inTO @IANO,@ILANO,@ISer, @INDNo, @IDATE,@IQTY,@ITEMNO, @ITEMNME, @Cditem;"
        sql &= vbCrLf & " while @@fetch_status=0"
        sql &= vbCrLf & " begin"
        sql &= vbCrLf & " -----PO"
        ' Po is declared inside the loop and deallocated before the next indent fetch; without
        ' DEALLOCATE the next DECLARE of the same name would fail on the second pass.
        sql &= vbCrLf & " declare Po cursor for"
        sql &= vbCrLf & " SELECT     TrnPurchaseOrder.EntNo,  TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo, MstLedger.LedNmE,  "
        sql &= vbCrLf & " TrnPurchaseOrder.PODate, TrnPOL.POQty, TrnPOL.Rate"
        sql &= vbCrLf & " FROM         TrnPOL INNER JOIN"
        sql &= vbCrLf & "TrnPurchaseOrder ON TrnPOL.EntNo = TrnPurchaseOrder.EntNo INNER JOIN"
        sql &= vbCrLf & " MstLedger ON TrnPurchaseOrder.CdPartyNm = MstLedger.CdLed "
        ' PO lines are matched to the current indent by indent number, series and item, and lines
        ' with zero or negative quantity are left out.
        sql &= vbCrLf & " WHERE     (TrnPurchaseOrder.IsEditDel = 'C') AND (TrnPOL.indentno = @indno) AND (TrnPOL.CdItem = @cditem) AND (TrnPOL.indseries = @ISER) AND (TrnPOL.POQty >0) "
        sql &= vbCrLf & " ORDER BY TrnPurchaseOrder.Series, TrnPurchaseOrder.Cdpono"
        sql &= vbCrLf & " open Po"
        sql &= vbCrLf & " Fetch Next From PO inTO @PoEntno,@POSER,@PONO,@POPARTY, @PODate, @POQty, @PORate"
        ' A status of -1 right after the first fetch means no PO matched, so an indent-only row is
        ' written and the while loop below never runs.
        sql &= vbCrLf & " if @@fetch_status=-1"
        sql &= vbCrLf & " begin"
        sql &= vbCrLf & " INSERT INTO TRNINDPO (INDAUTONO, INDLAUTONO, INDSERIES,INDNO,INDDATE, INDQTY, ITEMNO, ITEMNAME, CDITEM) "
        sql &= vbCrLf & " VALUES(@IANO,@ILANO,@ISER, @INDNO,@IDATE,@IQTY, @ITEMNO,@ITEMNME, @CDITEM)"
        sql &= vbCrLf & " End"
        sql &= vbCrLf & " while @@fetch_status=0"
        sql &= vbCrLf & " BEGIN"
        sql &= vbCrLf & " --------MINL"
        ' MIN lines are matched to the current PO by its entry number and the same item, so one PO
        ' can yield several MIN rows.
        sql &= vbCrLf & " declare MINL CURSOR FOR"
        ' ISNULL turns a missing approved quantity into 0, so AppQty in the table is never NULL
        ' for rows that reach the MIN stage.
        sql &= vbCrLf & "SELECT     TrnMIN.Entno, TrnMINL.AutoNo AS Expr1, TrnMIN.Series, TrnMIN.CdMINNo, TrnMIN.MINDt, TrnMINL.RecdQty, ISNULL(TrnMINL.Approvedqty,0),TRNMINL.NEWRATE"
        sql &= vbCrLf & "FROM         TrnMIN INNER JOIN"
        sql &= vbCrLf & "TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo"
        sql &= vbCrLf & " WHERE     (TrnMIN.IsEditDel = 'C') AND (TrnMINL.POEntNo = @PoEntno) AND TRNMINL.CDITEM=@CDITEM "
        sql &= vbCrLf & " ORDER BY TRNMIN.Series, trnmin.cdminno "
        sql &= vbCrLf & " OPEN MINL"
        sql &= vbCrLf & " FETCH NEXT FROM MINL INTO @MANO, @MLANO, @MSER, @MINO, @MDT, @RECQTY, @APPQTY, @NEWRATE"
        ' With no MIN line for this PO, the row carries indent and PO columns and leaves the MIN
        ' and GRN columns NULL.
        sql &= vbCrLf & " if @@fetch_status=-1"
        sql &= vbCrLf & " begin"
        sql &= vbCrLf & " INSERT INTO TRNINDPO (INDAUTONO, INDLAUTONO, INDSERIES,INDNO,INDDATE, INDQTY, ITEMNO, ITEMNAME, CDITEM, PoEntNo, POSERIES, PONO, POPARTYNME, PODATE, POQTY, PORATE) "
        sql &= vbCrLf & " VALUES(@IANO,@ILANO,@ISER, @INDNO,@IDATE,@IQTY, @ITEMNO,@ITEMNME, @CDITEM, @PoEntno, @POSER, @PONO, @POPARTY, @PODATE, @POQTY, @PORATE)"
        sql &= vbCrLf & " End"
        sql &= vbCrLf & " while @@fetch_status=0"
        sql &= vbCrLf & " BEGIN"
        ' GRN rows are found through inspection and intimation records, so a GRN counts only when
        ' all four documents have IsEditDel 'c' and the inspection points at the current MIN
        ' entry.
        sql &= vbCrLf & " declare GRN CURSOR FOR "
        sql &= vbCrLf & " SELECT     TrnGRN.EntNo, TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt"
        sql &= vbCrLf & " FROM         TrnMINL INNER JOIN"
        sql &= vbCrLf & " TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN"
        sql &= vbCrLf & " TrnGRN INNER JOIN TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo "
        sql &= vbCrLf & " INNER JOIN TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo "
        ' The trailing ON binds the whole GRN, GRNL, inspection and intimation group back to
        ' TrnMIN by MIN series and number.
        sql &= vbCrLf & " INNER JOIN TrnIntimation ON TrnInspection.IRSeries = TrnIntimation.IRSeries AND TrnInspection.IRNo = TrnIntimation.CdIRNo ON TrnMIN.Series = TrnIntimation.Minseries AND "
        sql &= vbCrLf & " TrnMIN.CdMINNo = TrnIntimation.MinNo"
        sql &= vbCrLf & " WHERE  TrnMINL.cditem=@cditem and (TrnGRN.IsEditDel = 'c') AND (TrnInspection.IsEditDel = 'c') AND (TrnIntimation.IsEditDel = 'c') AND (TrnMIN.IsEditDel = 'c') and TrnInspection.minentno=@mano"
        sql &= vbCrLf & " order by trngrn.series, trngrn.cdgrnno"
        sql &= vbCrLf & " OPEN GRN"
        sql &= vbCrLf & " FETCH NEXT FROM GRN INTO @GRNENTNO,@GRNSER,@GRNNO,@GRNDT"
        ' No GRN for this MIN gives a row filled through the MIN stage.
        sql &= vbCrLf & " if @@fetch_status=-1"
        sql &= vbCrLf & " begin"
        sql &= vbCrLf & " INSERT INTO TRNINDPO (INDAUTONO, INDLAUTONO, INDSERIES,INDNO,INDDATE, INDQTY, ITEMNO, ITEMNAME, CDITEM, PoEntNo, POSERIES, PONO, POPARTYNME, PODATE, POQTY, PORATE, MINAUTONO,MINLAUTONO,MINSERIES, MINNO,MINDATE,MINQTY,APPQTY,NEWRATE) "
        sql &= vbCrLf & " VALUES(@IANO,@ILANO,@ISER, @INDNO,@IDATE,@IQTY, @ITEMNO,@ITEMNME, @CDITEM, @PoEntno, @POSER, @PONO, @POPARTY, @PODATE, @POQTY, @PORATE, @MANO, @MLANO, @MSER, @MINO, @MDT, @RECQTY, @APPQTY,@NEWRATE)"
        sql &= vbCrLf & " End"
        sql &= vbCrLf & " while @@fetch_status=0"
        sql &= vbCrLf & " BEGIN"
        ' One full row is written per GRN; for example one indent line, one PO, two MINs where the
        ' first has no GRN and the second has two GRNs yields three rows: one ending at the MIN
        ' stage and two complete rows.
        sql &= vbCrLf & " INSERT INTO TRNINDPO (INDAUTONO, INDLAUTONO, INDSERIES,INDNO,INDDATE, INDQTY, ITEMNO, ITEMNAME, CDITEM, PoEntNo, POSERIES, PONO, POPARTYNME, PODATE, POQTY, PORATE, MINAUTONO,MINLAUTONO,MINSERIES, MINNO,MINDATE,MINQTY,APPQTY,NEWRATE,GRNENTNO,GRNSERIES,GRNNO,GRNDATE) "
        sql &= vbCrLf & " VALUES(@IANO,@ILANO,@ISER, @INDNO,@IDATE,@IQTY, @ITEMNO,@ITEMNME, @CDITEM, @PoEntno, @POSER, @PONO, @POPARTY, @PODATE, @POQTY, @PORATE, @MANO, @MLANO, @MSER, @MINO, @MDT, @RECQTY, @APPQTY,@NEWRATE,@GRNENTNO,@GRNSER,@GRNNO,@GRNDT)"
        sql &= vbCrLf & " FETCH NEXT FROM GRN INTO @GRNENTNO,@GRNSER,@GRNNO,@GRNDT"
        sql &= vbCrLf & " END --GRN"
        sql &= vbCrLf & " Close GRN"
        sql &= vbCrLf & " DEALLOCATE GRN"
        ' @@fetch_status is shared by all cursors, so each outer fetch must come after the inner
        ' cursor's loop ends; it resets the status that the enclosing while tests.
        sql &= vbCrLf & " FETCH NEXT FROM MINL INTO @MANO, @MLANO, @MSER, @MINO, @MDT, @RECQTY, @APPQTY,@NEWRATE"
        sql &= vbCrLf & " END--MINL"
        sql &= vbCrLf & " Close MINL"
        sql &= vbCrLf & " DEALLOCATE MINL"
        sql &= vbCrLf & " Fetch Next From PO inTO @PoEntno,@POSER,@PONO,@POPARTY, @PODate, @POQty, @PORate"
        sql &= vbCrLf & " END--PO"
        sql &= vbCrLf & " Close PO"
        sql &= vbCrLf & " DEALLOCATE PO"
        sql &= vbCrLf & " Fetch Next From Ind inTO @IANO,@ILANO,@ISer, @INDNo, @IDATE,@IQTY,@ITEMNO, @ITEMNME, @Cditem;"
        sql &= vbCrLf & " End--IND"
        sql &= vbCrLf & " Close IND"
        sql &= vbCrLf & " DEALLOCATE IND"
        ' The procedure returns the rebuilt table ordered by indent series and number.
        sql &= vbCrLf & " SELECT * FROM TRNINDPO order by indseries, indno"
        ' Closing before opening leaves cn open whatever its earlier state; ExecuteNonQuery here
        ' only creates the procedure.
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Builds the age analysis: stock per item is assigned to inward entries newest first, then
    ''' each resulting row is given name, group, category, date, age and rate.
    ''' </summary>
    Private Sub Age_report01()
        ' These lines are only appended, so whatever sql already holds becomes the start of the
        ' batch that runs below.
        sql &= vbCrLf & " DECLARE @item int"
        sql &= vbCrLf & " DECLARE @stock float"
        sql &= vbCrLf & " DECLARE @item01 int"
        sql &= vbCrLf & " DECLARE @AppQty float"
        sql &= vbCrLf & " DECLARE @Min float"
        sql &= vbCrLf & " DECLARE Entno_C CURSOR FOR"
        ' Only items with positive stock in Rpt_Stock for the current workstation (host_name())
        ' are processed.
        sql &= vbCrLf & " select  Cditem,Stock    from tempdb.dbo.Rpt_Stock where stock > 0 and  host =host_name()"
        sql &= vbCrLf & " --and  cditem in (1000005,1000006)"
        sql &= vbCrLf & " OPEN Entno_C;"
        sql &= vbCrLf & " FETCH NEXT FROM Entno_C into @item,@stock"
        sql &= vbCrLf & " WHILE @@FETCH_STATUS = 0"
        sql &= vbCrLf & " BEGIN--c1"
        sql &= vbCrLf & " DECLARE Entno_Min CURSOR FOR"
        sql &= vbCrLf & "SELECT     L.EntNo, L.CdItem, L.Approvedqty"
        sql &= vbCrLf & "FROM         TrnMINL L LEFT OUTER JOIN"
        sql &= vbCrLf & "                      TrnMIN M ON L.EntNo = M.EntNo"
        ' Inward lines are read newest entry first; a MIN with no header date is treated as a
        ' fixed default date for the @dt cutoff.
        sql &= vbCrLf & "WHERE     (ISNULL(M.MINDt, '2011-04-01') <= @dt) and l.iseditdel='C' and l.CdItem = @item ORDER BY l.EntNo DESC"
        sql &= vbCrLf & " OPEN Entno_Min;"
        sql &= vbCrLf & " FETCH NEXT FROM Entno_Min into @Min,@item01,@AppQty"
        sql &= vbCrLf & " WHILE @@FETCH_STATUS = 0"
        sql &= vbCrLf & " BEGIN ---c2"
        ' Stock is used up from the newest entry back; for example stock 50 against approved
        ' quantities 30 then 40 gives a row of 30, stock drops to 20, then a row of 20 and the
        ' walk stops.
        sql &= vbCrLf & " if  @stock <= @AppQty"
        sql &= vbCrLf & " begin"
        sql &= vbCrLf & " insert into tempdb.dbo.Rpt_Age (MinEntno,cditem,Qty) values (@Min,@item01,@stock)"
        ' Jumping to c1 ends the walk for this item once stock is covered, while still closing and
        ' deallocating the inner cursor before the next item declares it again.
        sql &= vbCrLf & " goto C1"
        sql &= vbCrLf & " end"
        ' A NULL approved quantity makes both comparisons unknown, so that line gets no row and
        ' stock is not reduced; stock left after the last line also gets no row.
        sql &= vbCrLf & " if @stock > @AppQty"
        sql &= vbCrLf & " begin"
        sql &= vbCrLf & " insert into tempdb.dbo.Rpt_Age (MinEntno,cditem,Qty) values (@Min,@item01,@AppQty)"
        sql &= vbCrLf & " set @stock = @stock - @AppQty"
        sql &= vbCrLf & " end"
        sql &= vbCrLf & " FETCH NEXT FROM Entno_Min into @Min,@item01,@AppQty"
        sql &= vbCrLf & " End ---c2"
        sql &= vbCrLf & " c1:"
        sql &= vbCrLf & " CLOSE Entno_Min;"
        sql &= vbCrLf & " DEALLOCATE Entno_Min;"
        sql &= vbCrLf & " FETCH NEXT FROM Entno_C into @item,@stock"
        sql &= vbCrLf & " END--c1"
        sql &= vbCrLf & " CLOSE Entno_C;"
        sql &= vbCrLf & " DEALLOCATE Entno_C;"
        sql &= vbCrLf & " ---Update itemname"
        ' The follow-up updates have no host filter, so they apply to every row in Rpt_Age.
        sql &= vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.itemname  = (select ItemNmE from MstItm where MstItm.cditem =tempdb.dbo.Rpt_Age.cditem)"
        sql &= vbCrLf & " ---Update Group"
        sql &= vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.grp  ="
        sql &= vbCrLf & " (SELECT     MstGen.Name"
        ' The group name comes from MstGen rows whose MstName is 'ITEM GROUP', matched on the
        ' item's group code.
        sql &= vbCrLf & " FROM         MstItm,MstGen  where  MstItm.ItGrCd = MstGen.MstID"
        sql &= vbCrLf & " and    MstGen.MstName = 'ITEM GROUP' and tempdb.dbo.Rpt_Age.cditem =MstItm.cditem )"
        sql &= vbCrLf & " ---Update catatory"
        sql &= vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.cat  ="
        sql &= vbCrLf & " (SELECT    itcate from MstItm where tempdb.dbo.Rpt_Age.cditem =MstItm.cditem )"
        sql &= vbCrLf & " ---Update age"
        ' All joined lines share their header's MINDt, so top 1 needs no ordering to get the entry
        ' date.
        sql &= vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date  = (SELECT top 1 M.MINDt"
        sql &= vbCrLf & " FROM TrnMIN M,TrnMINL L where M.EntNo = L.EntNo and tempdb.dbo.Rpt_Age.minentno=L.EntNo )"
        sql &= vbCrLf & " "
        ' Rows whose entry has no date fall back to the same fixed default used in the cursor
        ' filter.
        sql &= vbCrLf & " update  tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.date  = '2011-04-01' where  tempdb.dbo.Rpt_Age.date  is null"
        sql &= vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  ="
        ' Age is whole days from the MIN date to now; an entry dated ten days ago gets 10.
        sql &= vbCrLf & " (SELECT top 1    DATEDIFF(d, M.MINDt, GETDATE()) AS Age"
        sql &= vbCrLf & " FROM         TrnMIN   M ,TrnMINL  L where M.EntNo = L.EntNo and tempdb.dbo.Rpt_Age.minentno=L.EntNo )"
        sql &= vbCrLf & " update  tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.age  = DATEDIFF(d, '2011-04-01', GETDATE()) where  tempdb.dbo.Rpt_Age.age  is null"
        sql &= vbCrLf & " ---Update Rate"
        ' Rate is taken from a MIN line of the same entry and item, so each row is valued at that
        ' entry's new rate.
        sql &= vbCrLf & " update tempdb.dbo.Rpt_Age set tempdb.dbo.Rpt_Age.rate  ="
        sql &= vbCrLf & " (SELECT top 1  newrate"
        sql &= vbCrLf & " FROM        TrnMINL  L where  tempdb.dbo.Rpt_Age.minentno=L.EntNo  and tempdb.dbo.Rpt_Age.cditem = l.cditem)"
        ' Rows dated after @dt are removed for this host only, trimming the result to the report
        ' date.
        sql &= vbCrLf & " delete from tempdb.dbo.Rpt_Age where date > @dt and host =host_name()"
        cn.Close()
        cn.Open()
        cmd = New SqlCommand(sql, cn)
        cmd.ExecuteNonQuery()
    End Sub

    Private Sub Create_sp_Trnpur()
        sql = ""
        ' Only the CREATE text is built here; the insert, update and delete run later, each time
        ' the procedure is called.
        sql &= "CREATE PROCEDURE sp_trnpur" & vbCrLf
        sql &= "@etyp varchar(3)," & vbCrLf
        sql &= "@Entno int," & vbCrLf
        sql &= "@InvNo varchar(15)," & vbCrLf
        sql &= "@InvDT smalldatetime," & vbCrLf
        sql &= "@ItoI nvarchar(1)," & vbCrLf
        sql &= "@BtoB nvarchar(1)," & vbCrLf
        sql &= "@AllBox nvarchar(1)," & vbCrLf
        sql &= "@CdComi int," & vbCrLf
        sql &= "@PTyp nvarchar(1)," & vbCrLf
        sql &= "@CCtyp nvarchar(1)," & vbCrLf
        sql &= "@PurHead varchar(40)," & vbCrLf
        sql &= "@CdLed int," & vbCrLf
        sql &= "@PartyNm varchar(40)," & vbCrLf
        sql &= "@Add1 varchar(40)," & vbCrLf
        sql &= "@Add2 varchar(40)," & vbCrLf
        sql &= "@Area varchar(40)," & vbCrLf
        sql &= "@Oth1 varchar(20)," & vbCrLf
        sql &= " @Oth2 varchar(30)," & vbCrLf
        sql &= "@Oth3 varchar(30)," & vbCrLf
        sql &= "@RegCol varchar(10)," & vbCrLf
        sql &= "@NtWt smallmoney," & vbCrLf
        sql &= "@Rate smallmoney," & vbCrLf
        sql &= "@AssVal money," & vbCrLf
        sql &= " @Tp1 smallmoney," & vbCrLf
        sql &= " @Ta1 smallmoney," & vbCrLf
        sql &= "@Tp2 smallmoney," & vbCrLf
        sql &= "@Ta2 smallmoney," & vbCrLf
        sql &= "@Tp3 smallmoney," & vbCrLf
        sql &= "@Ta3 smallmoney," & vbCrLf
        sql &= "@Tp4 smallmoney," & vbCrLf
        sql &= "@Ta4 smallmoney," & vbCrLf
        sql &= "@Tp5 smallmoney," & vbCrLf
        sql &= " @Ta5 smallmoney," & vbCrLf
        sql &= " @Tp6 smallmoney," & vbCrLf
        sql &= " @Ta6 smallmoney," & vbCrLf
        sql &= " @Tp7 smallmoney," & vbCrLf
        sql &= " @Ta7 smallmoney," & vbCrLf
        sql &= " @Tp8 smallmoney," & vbCrLf
        sql &= " @Ta8 smallmoney," & vbCrLf
        sql &= " @Tp9 smallmoney, " & vbCrLf
        sql &= " @Ta9 smallmoney," & vbCrLf
        sql &= " @Tp10 smallmoney, " & vbCrLf
        sql &= " @Ta10 smallmoney, " & vbCrLf
        sql &= " @Tp11 smallmoney, " & vbCrLf
        sql &= " @Ta11 smallmoney, " & vbCrLf
        sql &= " @Tp12 smallmoney," & vbCrLf
        sql &= " @Ta12 smallmoney," & vbCrLf
        sql &= " @Tp13 smallmoney," & vbCrLf
        sql &= " @Ta13 smallmoney," & vbCrLf
        sql &= " @Tp14 smallmoney," & vbCrLf
        sql &= " @Ta14 smallmoney, " & vbCrLf
        sql &= " @Tp15 smallmoney," & vbCrLf
        sql &= " @Ta15 money," & vbCrLf
        sql &= " @PayTerm char(10)," & vbCrLf
        sql &= " @RecPayemt money ," & vbCrLf
        sql &= " @PenPayment money, " & vbCrLf
        sql &= " @Status nvarchar(1)," & vbCrLf
        sql &= " @CdUser int," & vbCrLf
        sql &= " @UserDT smalldatetime, " & vbCrLf
        sql &= " @Remk varchar(50), " & vbCrLf
        sql &= " @PurTyp varchar(15), " & vbCrLf
        sql &= "@Manual int," & vbCrLf
        sql &= "@CdLedC int," & vbCrLf
        sql &= "@Hostid int, " & vbCrLf
        sql &= "@IntSta varchar(5)," & vbCrLf
        sql &= " @IntAmt float, " & vbCrLf
        sql &= "@DisAmt float," & vbCrLf
        sql &= " @CusAmt float," & vbCrLf
        sql &= "@Tm_RecPayemt float," & vbCrLf
        sql &= " @Tm_DisAmt float, " & vbCrLf
        sql &= "@Tm_CusAmt float" & vbCrLf
        sql &= "as" & vbCrLf
        sql &= "IF @etyp = 'I' " & vbCrLf
        sql &= " begin" & vbCrLf
        ' On insert the caller's @Entno is replaced by the highest existing EntNo plus one; an
        ' empty table gives 0 + 1 = 1, and a highest value of 41 gives 42.
        sql &= "SELECT @Entno = isnull(max(Entno),0) +1 FROM TrnPur " & vbCrLf
        sql &= "INSERT INTO TrnPur ( EntNo, InvNo, InvDT, ItoI, BtoB, AllBox, CdComi, PTyp,CCtyp, PurHead, CdLed, PartyNm, Add1, Add2, Area, Oth1, Oth2, Oth3, RegCol, NtWt, Rate, AssVal, Tp1, Ta1, Tp2, Ta2, Tp3, Ta3, Tp4, Ta4, Tp5, Ta5, Tp6, Ta6, Tp7, Ta7, Tp8, Ta8, Tp9, Ta9, Tp10, Ta10, Tp11, Ta11, Tp12, Ta12, Tp13, Ta13, Tp14, Ta14, Tp15, Ta15, PayTerm, RecPayemt, PenPayment, Status, CdUser, UserDT, Remk, PurTyp, Manual, CdLedC, Hostid, IntSta, IntAmt, DisAmt, CusAmt, Tm_RecPayemt, Tm_DisAmt, Tm_CusAmt )" & vbCrLf
        sql &= "VALUES( @EntNo, @InvNo, @InvDT, @ItoI, @BtoB, @AllBox, @CdComi, @PTyp,@CCtyp, @PurHead, @CdLed, @PartyNm, @Add1, @Add2, @Area, @Oth1, @Oth2, @Oth3, @RegCol, @NtWt, @Rate, @AssVal, @Tp1, @Ta1, @Tp2, @Ta2, @Tp3, @Ta3, @Tp4, @Ta4, @Tp5, @Ta5, @Tp6, @Ta6, @Tp7, @Ta7, @Tp8, @Ta8, @Tp9, @Ta9, @Tp10, @Ta10, @Tp11, @Ta11, @Tp12, @Ta12, @Tp13, @Ta13, @Tp14, @Ta14, @Tp15, @Ta15, @PayTerm, @RecPayemt, @PenPayment, @Status, @CdUser, @UserDT, @Remk, @PurTyp, @Manual, @CdLedC, @Hostid, @IntSta, @IntAmt, @DisAmt, @CusAmt, @Tm_RecPayemt, @Tm_DisAmt, @Tm_CusAmt )" & vbCrLf
        sql &= "End" & vbCrLf
        sql &= "IF @etyp = 'U' " & vbCrLf
        sql &= " begin" & vbCrLf
        ' Update overwrites every column of the row matching @Entno, so callers must pass all
        ' values, not only the changed ones.
        sql &= "UPDATE TrnPur SET InvNo = @InvNo, InvDT = @InvDT, ItoI = @ItoI, BtoB = @BtoB, AllBox = @AllBox, CdComi = @CdComi, PTyp = @PTyp, CCtyp = @CCtyp, PurHead = @PurHead, CdLed = @CdLed, PartyNm = @PartyNm, Add1 = @Add1, Add2 = @Add2, Area = @Area, Oth1 = @Oth1, Oth2 = @Oth2, Oth3 = @Oth3, RegCol = @RegCol, NtWt = @NtWt, Rate = @Rate, AssVal = @AssVal, Tp1 = @Tp1, Ta1 = @Ta1, Tp2 = @Tp2, Ta2 = @Ta2, Tp3 = @Tp3, Ta3 = @Ta3, Tp4 = @Tp4, Ta4 = @Ta4, Tp5 = @Tp5, Ta5 = @Ta5, Tp6 = @Tp6, Ta6 = @Ta6, Tp7 = @Tp7, Ta7 = @Ta7, Tp8 = @Tp8, Ta8 = @Ta8, Tp9 = @Tp9, Ta9 = @Ta9, Tp10 = @Tp10, Ta10 = @Ta10, Tp11 = @Tp11, Ta11 = @Ta11, Tp12 = @Tp12, Ta12 = @Ta12, Tp13 = @Tp13, Ta13 = @Ta13, Tp14 = @Tp14, Ta14 = @Ta14, Tp15 = @Tp15, Ta15 = @Ta15, PayTerm = @PayTerm, RecPayemt = @RecPayemt, PenPayment = @PenPayment, Status = @Status, CdUser = @CdUser, UserDT = @UserDT, Remk = @Remk, PurTyp = @PurTyp, Manual = @Manual, CdLedC = @CdLedC, Hostid = @Hostid, IntSta = @IntSta, IntAmt = @IntAmt, DisAmt = @DisAmt, CusAmt = @CusAmt, Tm_RecPayemt = @Tm_RecPayemt, Tm_DisAmt = @Tm_DisAmt, Tm_CusAmt = @Tm_CusAmt WHERE Entno = @Entno" & vbCrLf
        sql &= "End" & vbCrLf
        sql &= "IF @etyp = 'D' " & vbCrLf
        sql &= " begin" & vbCrLf
        ' Delete removes the TrnPur row with that entry number and nothing else.
        sql &= "DELETE FROM TrnPur WHERE Entno = @Entno" & vbCrLf
        sql &= "End" & vbCrLf
        pur_Save()
        ' The CREATE runs on cnpur, closed and reopened just before, after pur_Save has been
        ' called.
        cnpur.Close()
        cnpur.Open()
        cmd = New SqlCommand(sql, cnpur)
        cmd.ExecuteNonQuery()
    End Sub
End Class
End Namespace
