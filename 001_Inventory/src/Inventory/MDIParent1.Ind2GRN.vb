' Builds a reporting table, TrnIndPo, and a stored procedure, IND2GRN, that fills it by following
' each completed indent line through its purchase orders, material receipts (MIN) and GRNs. The
' method first creates the table through cn1 if it is missing. It then assembles the procedure's
' T-SQL in the class-level sql field and installs it through cn, dropping any earlier copy first.
' The procedure is only created here, not run; each later run of it clears TrnIndPo and rebuilds
' it from four nested cursors. The class-level fields sql, cmd, cn and cn1 are all used.
Imports System.Data.SqlClient

Namespace Inventory
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recreates IND2GRN on every call, but creates TrnIndPo only when no table of that name
    ''' exists. An existing TrnIndPo is left as it is, even if its columns differ from the list
    ''' below.
    ''' </summary>
    Private Sub Ind2GRN()


        ' The closing parenthesis of the EXISTS test lets CREATE TABLE follow without a space.
        sql = " IF NOT EXISTS(SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'TrnIndPo')"
        sql = sql & "CREATE TABLE [dbo].TrnIndPo("
        ' AutoNo is an identity, so the procedure's INSERTs never supply it.
        sql = sql & "[AutoNo] [int] IDENTITY(1,1) NOT NULL,"
        ' Indent columns come first. The procedure fills them in every row it writes.
        sql = sql & "[IndAutoNo] [int] NULL,"
        sql = sql & "[IndLAutoNo] [int] NULL,"
        sql = sql & "[IndSeries] [varchar](50)  NULL,"
        sql = sql & "[IndNo] [int] NULL,"
        sql = sql & "[IndDate] [smalldatetime] NULL,"
        sql = sql & "[dept] [varchar](50) NULL,"
        sql = sql & "[ItemName] [varchar](50)   NULL,"
        sql = sql & "[Unit] [varchar](20) NULL,"
        sql = sql & "[ItemNo] [varchar](50)   NULL,"
        sql = sql & "[CdItem] [bigint] NULL,"
        sql = sql & "[IndQty] [int] NULL,"
        ' PO columns stay NULL when an indent line has no matching purchase order.
        sql = sql & "[PoEntNo] [bigint] NULL,"
        sql = sql & "[PoSeries] [varchar](50)   NULL,"
        sql = sql & "[PoNo] [int] NULL,"
        sql = sql & "[PoDate] [datetime] NULL,"
        sql = sql & "[PoPartyNme] [varchar](50) NULL,"
        sql = sql & "[PoQty] [float] NULL,"
        sql = sql & "[PoRate] [float] NULL,"
        sql = sql & "[POAmount] [int] NULL,"
        sql = sql & "[POTotAmt] [int] NULL,"
        sql = sql & "[GatEntno] [varchar](50) NULL,"
        sql = sql & "[GateEntDt] [smalldatetime] NULL,"
        ' MIN columns stay NULL when a PO has no receipt for the item.
        sql = sql & "[MINAutoNo] [int] NULL,"
        sql = sql & "[MINLAutoNo] [int] NULL,"
        sql = sql & "[MINSeries] [varchar](50)   NULL,"
        sql = sql & "[MINNo] [int]  NULL,"
        sql = sql & "[MINDate] [smalldatetime] NULL,"
        sql = sql & "[MINQty] [int] NULL,"
        sql = sql & "[AppQty] [int] NULL,"
        sql = sql & "[MinRate] [float] NULL,"
        ' GRN columns are filled only when the full chain from indent to GRN exists.
        sql = sql & "[GrnEntNo] [bigint] NULL,"
        sql = sql & "[GrnSeries] [varchar](50)   NULL,"
        sql = sql & "[GrnNo] [bigint] NULL,"
        sql = sql & "[GrnDate] [datetime] NULL,"
        sql = sql & "[GrnQty] [int] NULL,"
        sql = sql & "[GrnRate] [float] NULL,"
        sql = sql & "[GrnAmt] [int] NULL,"
        sql = sql & "[BillNo] [varchar](50) NULL,"
        sql = sql & "[BillDt] [smalldatetime] NULL,"
        sql = sql & "[GPNo] [varchar](50)   NULL,"
        sql = sql & "[Dt] [smalldatetime] NULL,"
        sql = sql & "[Qty] [int] NULL,"
        sql = sql & "[RefNo] [varchar](50) NULL,"
        sql = sql & "[DelData] [int] NULL"
        sql = sql & ")"
        ' Runs on cn1, while the procedure below is installed through cn.
        cn1.Execute(sql)

        ' Every line is prefixed with vbCrLf so that inline T-SQL comments such as --------IND end
        ' at the line break. Without the breaks, they would comment out the rest of the procedure.
        sql = ""
        sql = sql + vbCrLf + "CREATE Procedure [dbo].[IND2GRN]"
        sql = sql + vbCrLf + "AS"
        sql = sql + vbCrLf + "declare @INDNO INT"
        sql = sql + vbCrLf + "declare @PoEntno INT"
        sql = sql + vbCrLf + "declare @POSER VARCHAR(20)"
        sql = sql + vbCrLf + "declare @PONO INT"
        sql = sql + vbCrLf + "declare @POPARTY VARCHAR(50)"
        sql = sql + vbCrLf + "declare @POQTY FLOAT"
        sql = sql + vbCrLf + "declare @PORATE FLOAT"
        sql = sql + vbCrLf + "DECLARE @PODATE DATETIME"
        sql = sql + vbCrLf + "declare @IANO INT"
        sql = sql + vbCrLf + "declare @ILANO INT"
        sql = sql + vbCrLf + "declare @ISER VARCHAR(20)"
        sql = sql + vbCrLf + "declare @IDATE DATETIME"
        sql = sql + vbCrLf + " declare @IQTY INT"
        sql = sql + vbCrLf + " declare @ITEMNO VARCHAR(50)"
        sql = sql + vbCrLf + " declare @ITEMNME VARCHAR(100)"
        sql = sql + vbCrLf + " declare @CDITEM INT"
        sql = sql + vbCrLf + " declare @MANO INT"
        sql = sql + vbCrLf + " declare @MLANO INT"
        sql = sql + vbCrLf + " declare @MSER VARCHAR(30)"
        sql = sql + vbCrLf + " declare @MINO INT"
        sql = sql + vbCrLf + " declare @MDT DATETIME"
        sql = sql + vbCrLf + " declare @RECQTY INT"
        sql = sql + vbCrLf + " declare @APPQTY INT"
        sql = sql + vbCrLf + " DECLARE @NEWRATE FLOAT"
        sql = sql + vbCrLf + " DECLARE @GRNENTNO BIGINT"
        sql = sql + vbCrLf + " DECLARE @GRNSER VARCHAR(30)"
        sql = sql + vbCrLf + " DECLARE @GRNNO INT"
        sql = sql + vbCrLf + " DECLARE @GRNDT DATETIME"
        sql = sql + vbCrLf + " DECLARE @UNIT VARCHAR(20)"
        sql = sql + vbCrLf + " DECLARE @DEPT VARCHAR(20)"
        sql = sql + vbCrLf + " DECLARE @POAmount INT"
        sql = sql + vbCrLf + " DECLARE @POTotAmt INT"
        sql = sql + vbCrLf + " DECLARE @GETENTNO VARCHAR(50)"
        sql = sql + vbCrLf + " DECLARE @GETDATE DATETIME"
        sql = sql + vbCrLf + " DECLARE @GRNQTY INT"
        sql = sql + vbCrLf + " DECLARE @GRNRATE FLOAT"
        sql = sql + vbCrLf + " DECLARE @GRNAMT INT"
        sql = sql + vbCrLf + " DECLARE @BILLNO VARCHAR(30)"
        sql = sql + vbCrLf + " DECLARE @BILLDATE DATETIME"
        sql = sql + vbCrLf + ""
        ' Each run wipes the table and rebuilds it, so rows never pile up across runs.
        sql = sql + vbCrLf + " DELETE FROM TRNINDPO"
        sql = sql + vbCrLf + " --------IND"
        ' The outer cursor reads one row per completed ('c') indent line, with item details and
        ' the department name. The MstGen join is limited to department entries.
        sql = sql + vbCrLf + " declare Ind cursor for"
        sql = sql + vbCrLf + "SELECT     TrnIndent.AutoNo, TrnIndentL.AutoNo AS Expr1, TrnIndent.Series, TrnIndent.CdIndNo, TrnIndent.IndDate, TrnIndentL.IQty, MstItm.ItemNo, MstItm.ItemNmE, "
        sql = sql + vbCrLf + " MstItm.CdItem, MstItm.Unit, MstGen.Name"
        sql = sql + vbCrLf + " FROM         TrnIndent INNER JOIN TrnIndentL ON TrnIndent.EntNo = TrnIndentL.EntNo INNER JOIN"
        sql = sql + vbCrLf + " MstItm ON TrnIndentL.CdItem = MstItm.CdItem INNER JOIN"
        sql = sql + vbCrLf + " MstGen ON TrnIndent.CdDept = MstGen.MstID"
        sql = sql + vbCrLf + " WHERE     (TrnIndent.IsEditDel = 'c') AND (MstGen.MstName = 'department')"
        sql = sql + vbCrLf + " ORDER BY TrnIndent.Series, TrnIndent.CdIndNo"
        sql = sql + vbCrLf + "open Ind ;"
        sql = sql + vbCrLf + " Fetch Next From Ind inTO @IANO,@ILANO,@ISer, @INDNo, @IDATE,@IQTY,@ITEMNO, @ITEMNME, @Cditem, @UNIT, @DEPT;"
        ' @@fetch_status of 0 means the last fetch returned a row.
        sql = sql + vbCrLf + " while @@fetch_status=0"
        sql = sql + vbCrLf + "begin"
        sql = sql + vbCrLf + "-----PO"
        ' This cursor is declared anew for every indent row. It must be closed and deallocated
        ' before the next indent row, or the next DECLARE of the same name would fail.
        sql = sql + vbCrLf + " declare Po cursor for"
        sql = sql + vbCrLf + "SELECT     TrnPurchaseOrder.EntNo,  TrnPurchaseOrder.Series, TrnPurchaseOrder.CdPoNo, MstLedger.LedNmE,  "
        sql = sql + vbCrLf + " TrnPurchaseOrder.PODate, TrnPOL.POQty, TrnPOL.Rate, TrnPurchaseOrder.TotAmt, TrnPOL.Amt"
        sql = sql + vbCrLf + " FROM         TrnPOL INNER JOIN"
        sql = sql + vbCrLf + " TrnPurchaseOrder ON TrnPOL.EntNo = TrnPurchaseOrder.EntNo INNER JOIN"
        sql = sql + vbCrLf + " MstLedger ON TrnPurchaseOrder.CdPartyNm = MstLedger.CdLed "
        ' Purchase-order lines are matched to the indent by indent number, indent series and item.
        ' Lines with a zero or negative quantity are skipped.
        sql = sql + vbCrLf + " WHERE     (TrnPurchaseOrder.IsEditDel = 'C') AND (TrnPOL.indentno = @indno) AND (TrnPOL.CdItem = @cditem) AND (TrnPOL.indseries = @ISER) AND (TrnPOL.POQty >0) "
        sql = sql + vbCrLf + "ORDER BY TrnPurchaseOrder.Series, TrnPurchaseOrder.Cdpono"
        sql = sql + vbCrLf + " Open Po"
        sql = sql + vbCrLf + " Fetch Next From PO inTO @PoEntno,@POSER,@PONO,@POPARTY, @PODate, @POQty, @PORate,@POAmount,@POTotAmt"
        ' A status of -1 right after the first fetch means the indent line has no PO. It then gets
        ' one row holding only indent columns, and the loop below does not run.
        sql = sql + vbCrLf + " if @@fetch_status=-1"
        sql = sql + vbCrLf + "begin"
        sql = sql + vbCrLf + " INSERT INTO TRNINDPO (INDAUTONO, INDLAUTONO, INDSERIES,INDNO,INDDATE, INDQTY, ITEMNO, ITEMNAME, CDITEM, UNIT, DEPT) "
        sql = sql + vbCrLf + " VALUES(@IANO,@ILANO,@ISER, @INDNO,@IDATE,@IQTY, @ITEMNO,@ITEMNME, @CDITEM, @UNIT, @DEPT)"
        sql = sql + vbCrLf + " End"
        ' @@fetch_status reports the most recent fetch on any cursor. The inner loops end with it
        ' at -1, so the PO FETCH at the bottom of this body must stay the last statement before
        ' END.
        sql = sql + vbCrLf + " while @@fetch_status=0"
        sql = sql + vbCrLf + " BEGIN"
        sql = sql + vbCrLf + " --------MINL"
        ' Receipt lines are taken for this PO entry and item, counting only quantities received
        ' above zero. A missing approved quantity is read as 0.
        sql = sql + vbCrLf + " declare MINL CURSOR FOR"
        sql = sql + vbCrLf + " SELECT     TrnMIN.Entno, TrnMINL.AutoNo AS Expr1, TrnMIN.Series, TrnMIN.CdMINNo, TrnMIN.MINDt, TrnMINL.RecdQty, ISNULL(TrnMINL.Approvedqty,0),TRNMINL.NEWRATE, TrnMIN.GetEntNo, TrnMIN.GetEntDt"
        sql = sql + vbCrLf + " FROM       TrnMIN INNER JOIN TrnMINL ON TrnMIN.EntNo = TrnMINL.EntNo"
        sql = sql + vbCrLf + " WHERE     (TrnMIN.IsEditDel = 'C') AND (TrnMINL.POEntNo = @PoEntno) AND TRNMINL.CDITEM=@CDITEM AND TRNMINL.RecdQty > 0"
        sql = sql + vbCrLf + " ORDER BY TRNMIN.Series, trnmin.cdminno "
        sql = sql + vbCrLf + "OPEN MINL"
        sql = sql + vbCrLf + " FETCH NEXT FROM MINL INTO @MANO, @MLANO, @MSER, @MINO, @MDT, @RECQTY, @APPQTY, @NEWRATE, @GETENTNO, @GETDATE"
        ' A PO with no receipt line yields one row holding indent and PO columns only.
        sql = sql + vbCrLf + " if @@fetch_status=-1"
        sql = sql + vbCrLf + " begin"
        sql = sql + vbCrLf + " INSERT INTO TRNINDPO (INDAUTONO, INDLAUTONO, INDSERIES,INDNO,INDDATE, INDQTY, ITEMNO, ITEMNAME, CDITEM, UNIT, DEPT, PoEntNo, POSERIES, PONO, POPARTYNME, PODATE, POQTY, PORATE, POAmount, POTotAmt) "
        sql = sql + vbCrLf + " VALUES(@IANO,@ILANO,@ISER, @INDNO,@IDATE,@IQTY, @ITEMNO,@ITEMNME, @CDITEM, @UNIT, @DEPT, @PoEntno, @POSER, @PONO, @POPARTY, @PODATE, @POQTY, @PORATE, @POAmount, @POTotAmt)"
        sql = sql + vbCrLf + " End"
        sql = sql + vbCrLf + " while @@fetch_status=0"
        sql = sql + vbCrLf + " BEGIN"
        ' The chain runs MIN line to MIN header, to intimation (matched on MIN series and number),
        ' to inspection, to GRN line, to GRN header. Every document in it must be completed ('c'),
        ' and the inspection must belong to this MIN entry and MIN line.
        sql = sql + vbCrLf + " declare GRN CURSOR FOR "
        ' The GRN quantity and rate come from the MIN line's approved quantity and new rate, and
        ' the amount comes from the GRN header's TotAmt, not from TrnGRNL.
        sql = sql + vbCrLf + " SELECT     TrnGRN.EntNo, TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt, TrnMINL.Approvedqty, TrnMINL.NewRate, TrnGRN.TotAmt, TrnGRN.BillNo, TrnGRN.BillDt"
        sql = sql + vbCrLf + " FROM         TrnMINL INNER JOIN"
        sql = sql + vbCrLf + " TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN"
        sql = sql + vbCrLf + " TrnGRN INNER JOIN"
        sql = sql + vbCrLf + " TrnGRNL ON TrnGRN.EntNo = TrnGRNL.EntNo INNER JOIN"
        sql = sql + vbCrLf + " TrnInspection ON TrnGRNL.ICENTNo = TrnInspection.EntNo INNER JOIN"
        sql = sql + vbCrLf + " TrnIntimation ON TrnInspection.IRSeries = TrnIntimation.IRSeries AND TrnInspection.IRNo = TrnIntimation.CdIRNo ON TrnMIN.Series = TrnIntimation.Minseries AND "
        sql = sql + vbCrLf + " TrnMIN.CdMINNo = TrnIntimation.MinNo"
        sql = sql + vbCrLf + " WHERE     (TrnMINL.CdItem = @cditem) AND (TrnGRN.IsEditDel = 'c') AND (TrnInspection.IsEditDel = 'c') AND (TrnIntimation.IsEditDel = 'c') AND (TrnMIN.IsEditDel = 'c') AND "
        sql = sql + vbCrLf + " (TrnInspection.MinEntNo = @mano) AND (TrnMINL.AutoNo = @MLANO)"
        sql = sql + vbCrLf + " ORDER BY TrnGRN.Series, TrnGRN.CdGRNNo"
        sql = sql + vbCrLf + " OPEN GRN"
        sql = sql + vbCrLf + " FETCH NEXT FROM GRN INTO @GRNENTNO,@GRNSER,@GRNNO,@GRNDT, @GRNQTY, @GRNRATE, @GRNAMT,@BILLNO,@BILLDATE"
        ' A receipt line with no GRN yields a row that stops at the MIN and gate-entry columns.
        sql = sql + vbCrLf + " if @@fetch_status=-1"
        sql = sql + vbCrLf + " begin"
        sql = sql + vbCrLf + " INSERT INTO TRNINDPO (INDAUTONO, INDLAUTONO, INDSERIES,INDNO,INDDATE, INDQTY, ITEMNO, ITEMNAME, CDITEM, UNIT, DEPT, PoEntNo, POSERIES, PONO, POPARTYNME, PODATE, POQTY, PORATE, POAmount, POTotAmt, MINAUTONO,MINLAUTONO,MINSERIES, MINNO,MINDATE,MINQTY,APPQTY,MINRATE,GatEntno,GateEntDt) "
        sql = sql + vbCrLf + " VALUES(@IANO,@ILANO,@ISER, @INDNO,@IDATE,@IQTY, @ITEMNO,@ITEMNME, @CDITEM, @UNIT, @DEPT, @PoEntno, @POSER, @PONO, @POPARTY, @PODATE, @POQTY, @PORATE, @POAmount,@POTotAmt, @MANO, @MLANO, @MSER, @MINO, @MDT, @RECQTY, @APPQTY,@NEWRATE,@GETENTNO,@GETDATE)"
        sql = sql + vbCrLf + " End"
        ' Each GRN found adds one fully filled row. Take one indent line with one PO and two MIN
        ' lines, where the first has two GRNs and the second none: this writes three rows, two
        ' full and one ending at the MIN.
        sql = sql + vbCrLf + " while @@fetch_status=0"
        sql = sql + vbCrLf + " BEGIN"
        sql = sql + vbCrLf + " INSERT INTO TRNINDPO (INDAUTONO, INDLAUTONO, INDSERIES,INDNO,INDDATE, INDQTY, ITEMNO, ITEMNAME, CDITEM, UNIT, DEPT, PoEntNo, POSERIES, PONO, POPARTYNME, PODATE, POQTY, PORATE, POAmount, POTotAmt, MINAUTONO,MINLAUTONO,MINSERIES, MINNO,MINDATE,MINQTY,APPQTY,MINRATE, GatEntno,GateEntDt, GRNENTNO,GRNSERIES,GRNNO,GRNDATE,GRNQTY, GRNRATE, GRNAMT,BILLNO,BILLDT) "
        sql = sql + vbCrLf + " VALUES(@IANO,@ILANO,@ISER, @INDNO,@IDATE,@IQTY, @ITEMNO,@ITEMNME, @CDITEM, @UNIT, @DEPT, @PoEntno, @POSER, @PONO, @POPARTY, @PODATE, @POQTY, @PORATE, @POAmount, @POTotAmt, @MANO, @MLANO, @MSER, @MINO, @MDT, @RECQTY, @APPQTY,@NEWRATE, @GETENTNO,@GETDATE, @GRNENTNO,@GRNSER,@GRNNO,@GRNDT, @GRNQTY, @GRNRATE, @GRNAMT, @BILLNO, @BILLDATE)"
        sql = sql + vbCrLf + " FETCH NEXT FROM GRN INTO @GRNENTNO,@GRNSER,@GRNNO,@GRNDT,@GRNQTY, @GRNRATE, @GRNAMT, @BILLNO, @BILLDATE"
        sql = sql + vbCrLf + " END --GRN"
        ' Each inner cursor is closed and deallocated inside its parent's loop, so its name is
        ' free for the next parent row.
        sql = sql + vbCrLf + " Close GRN"
        sql = sql + vbCrLf + " DEALLOCATE GRN"
        sql = sql + vbCrLf + " FETCH NEXT FROM MINL INTO @MANO, @MLANO, @MSER, @MINO, @MDT, @RECQTY, @APPQTY,@NEWRATE, @GETENTNO, @GETDATE"
        sql = sql + vbCrLf + " END--MINL"
        sql = sql + vbCrLf + " Close MINL"
        sql = sql + vbCrLf + " DEALLOCATE MINL"
        sql = sql + vbCrLf + " Fetch Next From PO inTO @PoEntno,@POSER,@PONO,@POPARTY, @PODate, @POQty, @PORate,@POAmount,@POTotAmt"
        sql = sql + vbCrLf + " END--PO"
        sql = sql + vbCrLf + " Close PO"
        sql = sql + vbCrLf + "DEALLOCATE PO"
        ' This fetch lists the same eleven variables, in the same order, as the first fetch on
        ' Ind.
        sql = sql + vbCrLf + " Fetch Next From Ind inTO @IANO,@ILANO,@ISer, @INDNo, @IDATE,@IQTY,@ITEMNO, @ITEMNME, @Cditem ,@UNIT, @DEPT;"
        sql = sql + vbCrLf + " End--IND"
        sql = sql + vbCrLf + " Close IND"
        sql = sql + vbCrLf + " DEALLOCATE IND"
        ' Closing before opening means Open is never called on a connection that is already open,
        ' which SqlConnection would reject.
        cn.Close()
        cn.Open()
        ' An existing IND2GRN is dropped first, so CREATE PROCEDURE installs the current text on
        ' every run.
        Dim dropCmd As New SqlClient.SqlCommand("IF OBJECT_ID('dbo.IND2GRN', 'P') IS NOT NULL DROP PROCEDURE [dbo].[IND2GRN]", cn)
        dropCmd.ExecuteNonQuery()
        ' CREATE PROCEDURE must be the only statement in its batch, so it runs as a command of its
        ' own after the drop. This only defines IND2GRN; it does not execute it.
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.ExecuteNonQuery()

    End Sub


End Class
End Namespace
