-- tempdb work tables of the 001_Inventory program that its reports fill and clear (DELETE FROM tempdb.dbo.X,
-- INSERT INTO tempdb.dbo.X) but never create. The other tempdb tables are created by the program itself.
-- The SQL Server stand-in runs it at every start (it empties tempdb when it starts, as SQL Server does):
--   --init 001_Inventory/db/tempdb.sql
USE [tempdb];
GO

CREATE TABLE [dbo].[DispatchData] (
    [CdItem] bigint NULL,
    [ItemNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [ReqQty] float NULL,
    [Weight] float NULL,
    [RecQty] float NULL,
    [DispStatus] varchar(255) NULL,
    [InwQty] float NULL,
    [Qty] float NULL,
    [PendQty] float NULL
);
GO

CREATE TABLE [dbo].[DispatchItem] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [ItemCode] bigint NULL,
    [ItemNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Qty] float NULL,
    [Weight] float NULL,
    [YesORNo] varchar(255) NULL,
    [Data] varchar(5) NULL,
    [InwQty] float NULL
);
GO

-- FgNm is the third column: Frm_FinishGoodsInwardEntry reads it as column 2 of SELECT *.
CREATE TABLE [dbo].[FGInward] (
    [FgCode] bigint NULL,
    [PartNo] varchar(255) NULL,
    [FgNm] varchar(255) NULL,
    [ReqQty] float NULL,
    [Data] varchar(5) NULL,
    [YesORNo] varchar(255) NULL,
    [InwQty] float NULL,
    [DispQty] float NULL,
    [PendQty] float NULL,
    [CurInwQty] float NULL,
    [FGIEntNo] bigint NULL
);
GO

CREATE TABLE [dbo].[FGInward001] (
    [ReqQty] float NULL,
    [InwQty] float NULL,
    [DispQty] float NULL,
    [PendQty] float NULL,
    [ItemName] varchar(255) NULL,
    [YesORNo] varchar(255) NULL,
    [CdItem] bigint NULL,
    [ItemNo] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Weight] float NULL
);
GO

CREATE TABLE [dbo].[INS_ENTNO_DUP_CHEKING] (
    [db] varchar(128) NULL,
    [Typ] varchar(10) NULL,
    [Host] varchar(128) NULL,
    [EntNo] bigint NULL,
    [Dt] datetime NULL
);
GO

CREATE TABLE [dbo].[Inward] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [PartNo] varchar(255) NULL,
    [FgNm] varchar(255) NULL,
    [ReqQty] float NULL,
    [InwQty] float NULL,
    [PendQty] float NULL,
    [FgCode] bigint NULL,
    [NewInwQty] float NULL,
    [IssQty] float NULL,
    [Data] varchar(5) NULL,
    [YesORNo] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[ME_DirectItemList] (
    [GroupId] bigint NULL,
    [GroupNmE] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Req_Qty] float NULL,
    [Data] varchar(5) NULL,
    [ItemNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [Iss_Qty] float NULL,
    [Diff_Qty] float NULL
);
GO

CREATE TABLE [dbo].[ME_ItemList] (
    [GroupId] int NULL,
    [GroupNmE] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Req_Qty] float NULL,
    [Data] varchar(5) NULL,
    [EntNo] bigint NULL,
    [ItemNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [Iss_Qty] float NULL,
    [Diff_Qty] float NULL,
    [scrapper] float NULL
);
GO

CREATE TABLE [dbo].[OneAcc] (
    [Temdt] datetime NULL,
    [CdLed] bigint NULL,
    [Lednm] varchar(255) NULL,
    [CdRef] bigint NULL,
    [Refnm] varchar(255) NULL,
    [Typ1] varchar(255) NULL,
    [Dr] float NULL,
    [Cr] float NULL,
    [CL] float NULL,
    [DRCR] varchar(255) NULL,
    [Auto] int IDENTITY(1,1) NOT NULL,
    [SRNO] bigint NULL,
    [Vov] varchar(255) NULL,
    [Dt] datetime NULL,
    [Typ] varchar(255) NULL,
    [BilChq] varchar(255) NULL,
    [Rmk] varchar(255) NULL,
    [DrAmt] float NULL,
    [CrAmt] float NULL,
    [TTT] varchar(255) NULL,
    [CON] varchar(255) NULL,
    [CC] varchar(255) NULL,
    [Cash] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[PakingListItem] (
    [PartNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [Type] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Qty] float NULL,
    [Amount] float NULL,
    [ANo1] varchar(255) NULL,
    [ItemCode] bigint NULL,
    [Packing] varchar(255) NULL,
    [Painting] varchar(255) NULL,
    [YesORNo] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[Rpt_EFGRMI] (
    [EntNo] bigint NULL,
    [EQPNm] varchar(255) NULL,
    [PartNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [UQty] float NULL,
    [RMINo] varchar(255) NULL,
    [RMI] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [PlusMinus] varchar(255) NULL,
    [RMIQty] float NULL,
    [Data] varchar(5) NULL
);
GO

CREATE TABLE [dbo].[Rpt_EQP_RMRequirement] (
    [EntNo] bigint NULL,
    [EQPNm] varchar(255) NULL,
    [PartNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [UQty] float NULL,
    [RMINo] varchar(255) NULL,
    [RMI] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [ReqQty] float NULL,
    [Data] varchar(5) NULL,
    [Remarks] varchar(255) NULL,
    [Type] varchar(255) NULL,
    [IssQty] float NULL,
    [IssAmt] float NULL,
    [InwQty] float NULL,
    [MinQty] float NULL,
    [Stock] float NULL,
    [GRNRate] float NULL
);
GO

CREATE TABLE [dbo].[Rpt_InProcess_EFG] (
    [EntNo] bigint NULL,
    [EQPNmE] varchar(255) NULL,
    [PartNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Qty] float NULL,
    [Final] varchar(255) NULL,
    [YesORNo] varchar(255) NULL,
    [Data] varchar(5) NULL,
    [Remarks] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[Rpt_InProcess_EQP] (
    [EntNo] bigint NULL,
    [EQPNm] varchar(255) NULL,
    [PartNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [UQty] float NULL,
    [RMINo] varchar(255) NULL,
    [RMI] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [ReqQty] float NULL,
    [Data] varchar(5) NULL,
    [Remarks] varchar(255) NULL,
    [Type] varchar(255) NULL,
    [IssQty] float NULL,
    [IssAmt] float NULL,
    [IssRetQty] float NULL,
    [IssRetAmt] float NULL,
    [InwQty] float NULL,
    [InprocessQty] float NULL,
    [InpAmt] float NULL,
    [PendingQty] float NULL,
    [Temp] varchar(255) NULL,
    [ItemGroup] varchar(255) NULL,
    [InpQty] float NULL,
    [DerivedTbl] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[Rpt_IssItmMachineWise] (
    [Series] varchar(10) NULL,
    [IssNo] varchar(255) NULL,
    [IssDt] datetime NULL,
    [DeptName] varchar(255) NULL,
    [CostHead] varchar(255) NULL,
    [ItemNo] varchar(255) NULL,
    [ItemName] varchar(255) NULL,
    [Iss_Qty] float NULL,
    [Rate] float NULL,
    [Amount] float NULL,
    [MachineId] bigint NULL,
    [MachineName] varchar(255) NULL,
    [Req_Qty] float NULL,
    [NoOfMachine] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[Rpt_ME_InProcess] (
    [EntNo] bigint NULL,
    [EQPNmE] varchar(255) NULL,
    [PartNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Req_Qty] float NULL,
    [Data] varchar(5) NULL,
    [Remarks] varchar(255) NULL,
    [Iss_Qty] float NULL,
    [AuNo] varchar(255) NULL,
    [Diff_Qty] float NULL
);
GO

CREATE TABLE [dbo].[Rpt_MEINPROC] (
    [GroupId] bigint NULL,
    [GroupNmE] varchar(255) NULL,
    [Req_Qty] float NULL,
    [Iss_Qty] float NULL,
    [Diff_Qty] float NULL,
    [EntNo] bigint NULL
);
GO

CREATE TABLE [dbo].[Rpt_ONEEQP_RMRequirement] (
    [EntNo] bigint NULL,
    [EQPNm] varchar(255) NULL,
    [PartNo] varchar(255) NULL,
    [ItemNmE] varchar(255) NULL,
    [UQty] float NULL,
    [RMINo] varchar(255) NULL,
    [RMI] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [PlanQty] float NULL,
    [Data] varchar(5) NULL,
    [Remarks] varchar(255) NULL,
    [Type] varchar(255) NULL,
    [ReqQty] float NULL,
    [IssQty] float NULL,
    [IssAmt] float NULL,
    [InwQty] float NULL,
    [MinQty] float NULL,
    [Stock] float NULL,
    [GRNRate] float NULL
);
GO

CREATE TABLE [dbo].[Rpt_RM_Item] (
    [PartNo] varchar(255) NULL,
    [ItemNm] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Qty] float NULL,
    [Data] varchar(5) NULL
);
GO

CREATE TABLE [dbo].[Rpt_TStock] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [Party_Dept_Nm] varchar(255) NULL,
    [Inw_Iss_Dt] datetime NULL,
    [Opn_Qty] float NULL,
    [Inw_Qty] float NULL,
    [Iss_Qty] float NULL,
    [IssR_Qty] float NULL,
    [GP_Qty] float NULL,
    [Clo_Qty] float NULL
);
GO

CREATE TABLE [dbo].[TempLog1] (
    [UserName] varchar(50) NULL,
    [ExeVer] varchar(50) NULL,
    [LoginTm] datetime NULL,
    [Hostname] varchar(128) NULL
);
GO

CREATE TABLE [dbo].[Tmp_PhysicalDispatch] (
    [CdItem] bigint NULL,
    [ItemNo] varchar(255) NULL,
    [ItemName] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [ReqQty] float NULL,
    [InwQty] float NULL,
    [DispQty] float NULL,
    [YesORNo] varchar(255) NULL,
    [Weight] float NULL
);
GO

CREATE TABLE [dbo].[TmpLedger] (
    [CdLed] bigint NULL,
    [Lednm] varchar(255) NULL,
    [Opbl] varchar(255) NULL,
    [opcrdr] varchar(255) NULL,
    [clcrdr] varchar(255) NULL,
    [ClBl] varchar(255) NULL,
    [Drbl] varchar(255) NULL,
    [Crbl] varchar(255) NULL
);
GO

-- NEw_entno: the entry-number claim that the entry screens' saves run (`use tempdb exec NEw_entno ...`).
-- Its text is MDIParent1.new_entno's; nothing in the program calls that routine, and tempdb starts empty.
CREATE PROCEDURE NEw_entno @Typ varchar(15) , @Entno int , @dbName varchar(50)
as
declare @Cont int
 waitfor delay '00:00:01'
SET LOCK_TIMEOUT 1000
BEGIN TRANSACTION InProc
set @Cont =(select count(entno) from ins_Entno_Dup_Cheking WITH (NOLOCK) where Typ=@Typ and entno=@Entno and db=@dbName )
if @Cont = 0
begin
insert into ins_Entno_Dup_Cheking (Entno,Typ,host,dt,db) values (@entno,@Typ,host_name(),getdate(),@dbName)
End
Else
 begin
 COMMIT  TRANSACTION InProc
 Select -2
 Return 0
End
if (select count(entno) from ins_Entno_Dup_Cheking WITH (NOLOCK) where Typ=@Typ and entno=@Entno and db=@dbName) > 1
begin
ROLLBACK TRANSACTION InProc
Select 0
End
else
begin
COMMIT  TRANSACTION InProc
select @Entno
End
GO
