-- Company database of the 001_Inventory program (the database that server.INI [Database] Database_nm names;
-- Frm_Login sets DbName from it and every form connects to it).
-- Tables and columns are inferred from the SQL in 001_Inventory/src/Inventory; types follow the readers
-- (GetInt64 -> bigint, GetInt32 -> int, GetDouble -> float, GetString -> varchar, GetDateTime -> datetime).
-- The SQL Server stand-in runs it once, when its data directory is new, after master.sql and sms001.sql and
-- before seed.sql; tempdb.sql runs at every start:
--   dotnet run --project stubs/SqlServer -- --port 14330 --data <dir> --init 001_Inventory/db/tempdb.sql
--     [--init 001_Inventory/db/master.sql --init 001_Inventory/db/sms001.sql
--      --init 001_Inventory/db/company.sql --init 001_Inventory/db/seed.sql]   (only when <dir> is new)
CREATE DATABASE [Inventory];
GO
USE [Inventory];
GO

CREATE TABLE [dbo].[Balance] (
    [LedCd] bigint NULL,
    [Lednm] varchar(255) NULL,
    [BalOp] float NULL,
    [opcrdr] varchar(255) NULL,
    [Sale] float NULL,
    [Pur] float NULL,
    [Pay] float NULL,
    [Rec] varchar(255) NULL,
    [saleret] varchar(255) NULL,
    [purret] varchar(255) NULL,
    [Group1] varchar(255) NULL,
    [SubGroup] varchar(255) NULL,
    [A1] varchar(255) NULL,
    [A2] varchar(255) NULL,
    [A3] varchar(255) NULL,
    [A4] varchar(255) NULL,
    [A5] varchar(255) NULL,
    [A6] varchar(255) NULL,
    [LastBal] float NULL,
    [DrBal] float NULL,
    [CrBal] float NULL,
    [DrOpn] float NULL,
    [CrOPn] float NULL,
    [Drbl] varchar(255) NULL,
    [Crbl] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[Master] (
    [Master] varchar(50) NULL,
    [dnm1] varchar(50) NULL,
    [dnm2] varchar(50) NULL,
    [dnm3] varchar(50) NULL,
    [Det1] varchar(50) NULL,
    [Det2] varchar(50) NULL,
    [Duplicate1] varchar(1) NULL,
    [Duplicate2] varchar(1) NULL
);
GO

CREATE TABLE [dbo].[MenuMst] (
    [Id] int NULL,
    [MenuMain] varchar(50) NULL,
    [submenu] varchar(100) NULL
);
GO

CREATE TABLE [dbo].[MstAddUser] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [CdUser] int NULL,
    [UserNm] varchar(50) NULL,
    [Pwd] varchar(255) NULL,
    [UserTy] varchar(255) NULL,
    [Desig] varchar(255) NULL,
    [BirthDate] datetime NULL,
    [Mobile] varchar(255) NULL,
    [Phone] varchar(255) NULL,
    [Add1] varchar(255) NULL,
    [Add2] varchar(255) NULL,
    [City] varchar(255) NULL,
    [State] varchar(255) NULL,
    [Email] varchar(255) NULL,
    [CdUs] bigint NULL,
    [Host] int NULL,
    [EmpId] bigint NULL
);
GO

-- Frm107_CompanyMaster reads SELECT * by position (Sno 7, GstNo 23 … Per1 34, CmpTyp 36, Database1 44, Hide1 45, ShortName 47),
-- and Frm_PaymentReceipt reads 23-25 the same way; the SpareN columns only keep those positions.
CREATE TABLE [dbo].[MstCmp] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [CdCmp] int NULL,
    [CmpNo] varchar(10) NULL,
    [CmpNme] varchar(100) NULL,
    [CmpNmg] varchar(100) NULL,
    [CmpAliasE] varchar(255) NULL,
    [CmpAliasG] varchar(255) NULL,
    [Sno] smallint NULL,
    [Spare8] varchar(255) NULL,
    [Add1] varchar(70) NULL,
    [Add2] varchar(70) NULL,
    [Add3] varchar(70) NULL,
    [City] varchar(255) NULL,
    [Phone] varchar(255) NULL,
    [Mobile] varchar(255) NULL,
    [Email] varchar(255) NULL,
    [OAdd1] varchar(70) NULL,
    [OAdd2] varchar(70) NULL,
    [OCity] varchar(50) NULL,
    [OPhone] varchar(50) NULL,
    [Omobile] varchar(50) NULL,
    [Spare21] varchar(255) NULL,
    [Spare22] varchar(255) NULL,
    [GstNo] varchar(255) NULL,
    [GstDt] datetime NULL,
    [CstNo] varchar(255) NULL,
    [CstDt] datetime NULL,
    [RegNo] varchar(255) NULL,
    [regdt] datetime NULL,
    [StxNo] varchar(255) NULL,
    [StxDt] datetime NULL,
    [LicNo] varchar(255) NULL,
    [Spare32] varchar(255) NULL,
    [PanNo] varchar(255) NULL,
    [Per1] datetime NULL,
    [Per2] datetime NULL,
    [CmpTyp] varchar(255) NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [Spare39] varchar(255) NULL,
    [Spare40] varchar(255) NULL,
    [Spare41] varchar(255) NULL,
    [Spare42] varchar(255) NULL,
    [Spare43] varchar(255) NULL,
    [Database1] int NULL,
    [Hide1] tinyint NULL,
    [Spare46] varchar(255) NULL,
    [ShortName] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstComTax] (
    [EntNo] int NULL,
    [MstID] bigint NULL,
    [EffDt] datetime NULL,
    [comname] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstEmp] (
    [EmpNm] varchar(255) NULL,
    [EmpId] bigint NULL,
    [desg1] bigint NULL,
    [preadd1] varchar(255) NULL,
    [preadd2] varchar(255) NULL,
    [precity] varchar(255) NULL,
    [predistrict] varchar(255) NULL,
    [prestate] varchar(255) NULL,
    [prephone] varchar(255) NULL,
    [premobile] varchar(255) NULL,
    [preemail] varchar(255) NULL,
    [peradd1] varchar(255) NULL,
    [peradd2] varchar(255) NULL,
    [percity] varchar(255) NULL,
    [perdistrict] varchar(255) NULL,
    [perstate] varchar(255) NULL,
    [perphone] varchar(255) NULL,
    [permobile] varchar(255) NULL,
    [peremail] varchar(255) NULL,
    [ref] varchar(255) NULL,
    [birthdt] datetime NULL,
    [joindt] datetime NULL,
    [bloodgrp] varchar(255) NULL,
    [Status] varchar(255) NULL,
    [DepId] bigint NULL,
    [cateid] bigint NULL,
    [Image] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstEQPL] (
    [AutoNo] bigint IDENTITY(1,1) NOT NULL,
    [CdItem] bigint NULL,
    [PartNo] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Qty] float NULL,
    [ItemCode] bigint NULL,
    [Type] varchar(255) NULL,
    [Amount] float NULL,
    [Data] varchar(5) NULL,
    [CalculatingString] varchar(255) NULL,
    [CdEQP] bigint NULL,
    [McnNo] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstFGIL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [FGICode] bigint NULL,
    [PlusMinus] varchar(255) NULL,
    [Qty] float NULL,
    [Scrap] varchar(255) NULL,
    [CdItem] bigint NULL,
    [ItemName] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstGen] (
    [MstID] int NULL,
    [MstName] varchar(255) NULL,
    [Det1Eng] varchar(255) NULL,
    [Det2Eng] varchar(255) NULL,
    [Name] varchar(255) NULL,
    [Det3Eng] varchar(255) NULL,
    [NameGuj] varchar(255) NULL,
    [Det1Guj] varchar(255) NULL,
    [Det2Guj] varchar(255) NULL,
    [Det3Guj] varchar(255) NULL,
    [Remk] varchar(255) NULL,
    [Status] varchar(255) NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [SysStatus] varchar(10) NULL,
    [UserDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[MstGrp] (
    [AccTyp] varchar(4) NULL,
    [GrpNmE] varchar(255) NULL,
    [CdGrp] bigint NULL,
    [GrpAliaseE] varchar(255) NULL,
    [Order1] int NULL,
    [Order2] int NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [GrpNm] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstHost] (
    [HostNm] varchar(255) NULL,
    [Id] int IDENTITY(1,1) NOT NULL
);
GO

CREATE TABLE [dbo].[MstInq] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntTyp] varchar(255) NULL,
    [Title] varchar(255) NULL,
    [Condition] varchar(255) NULL,
    [Status] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstIntPer] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] int NULL,
    [days1] int NULL,
    [Per1] float NULL,
    [days2] int NULL,
    [Per2] float NULL,
    [days3] int NULL,
    [Per3] float NULL,
    [days4] int NULL,
    [Per4] float NULL
);
GO

-- frm104_GeneralMaster checks a UNIT entry against DispatchItem.Unit of the company database before deleting it.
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
CREATE TABLE [dbo].[MstItm] (
    [AutoNo] bigint IDENTITY(1,1) NOT NULL,
    [CdItem] bigint NULL,
    [ItemNo] varchar(12) NULL,
    [OItemNo] varchar(10) NULL,
    [ItemNmE] varchar(50) NULL,
    [ItemAliasE] varchar(50) NULL,
    [AlternativeItem] bigint NULL,
    [Unit] varchar(10) NULL,
    [Pcs] float NULL,
    [ItSize] varchar(20) NULL,
    [ITCATE] varchar(25) NULL,
    [ItBarCd] varchar(30) NULL,
    [ItGrCd] bigint NULL,
    [ItGrp] varchar(25) NULL,
    [ItSGrCd] bigint NULL,
    [ItTxCd] bigint NULL,
    [ItPGrCd] bigint NULL,
    [LocNm] bigint NULL,
    [DeptCd] bigint NULL,
    [MinQty] float NULL,
    [MaxQty] float NULL,
    [Reorderlvl] float NULL,
    [DrawingNo] varchar(15) NULL,
    [ItDiscPer] float NULL,
    [ItDiscAmt] float NULL,
    [ChkMaintStock] bit NULL,
    [ChkActInact] bit NULL,
    [ChkStopSale] bit NULL,
    [ChkAllDept] bit NULL,
    [ChkInspec] bit NULL,
    [ChkDailyRpt] bit NULL,
    [ChkWeeklyRpt] bit NULL,
    [ChkMonthlyRpt] bit NULL,
    [ImgFileNm] varchar(300) NULL,
    [ItemDesc] varchar(100) NULL,
    [PODesc] varchar(100) NULL,
    [Status] varchar(1) NULL,
    [SysStatus] varchar(1) NULL,
    [CdUser] bigint NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Host] bigint NULL,
    [Remk] varchar(100) NULL,
    [CurrStock] float NULL,
    [Data] varchar(3) NULL,
    [SaleDesc] varchar(100) NULL,
    [Spec1] varchar(50) NULL,
    [Spec2] varchar(50) NULL,
    [Spec3] varchar(50) NULL,
    [Spec4] varchar(50) NULL,
    [Spec5] varchar(50) NULL,
    [PurchaseUnit] bigint NULL,
    [Length] float NULL,
    [Width] float NULL,
    [Height] float NULL,
    [Rate] float NULL,
    [OpQtyMonth] float NULL,
    [OpAmtMonth] float NULL,
    [OpQty] float NULL,
    [OpAmt] float NULL,
    [InwUpdate] float NULL,
    [InwQty] float NULL,
    [InwAmt] float NULL,
    [IssUpdate] float NULL,
    [IssQty] float NULL,
    [IssAmt] float NULL,
    [CloQty] float NULL,
    [UnitStock] float NULL,
    [PurUnitStock] float NULL,
    [POQtyPlusMinus] varchar(10) NULL,
    [POQty] float NULL,
    [InwardQtyPlusMinus] varchar(10) NULL,
    [InwardQty] float NULL,
    [Approve] varchar(255) NULL,
    [ItWeight] float NULL,
    [MaxQtyZero] varchar(255) NULL,
    [PhyDisp] varchar(255) NULL,
    [IssueCount] varchar(255) NULL,
    [Deactive] varchar(255) NULL,
    [CdLocation] bigint NULL
);
GO

CREATE TABLE [dbo].[MstItmL] (
    [AutoNo] bigint IDENTITY(1,1) NOT NULL,
    [CdItem] float NULL,
    [CdPartyNm] bigint NULL,
    [City] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstLedger] (
    [LedNmE] varchar(255) NULL,
    [CdLed] bigint NULL,
    [CdGrp] bigint NULL,
    [Approve] varchar(255) NULL,
    [City] varchar(255) NULL,
    [AccTy] varchar(255) NULL,
    [BilSta] varchar(255) NULL,
    [DueDay] int NULL,
    [OpeBal] float NULL,
    [CrDr] varchar(255) NULL,
    [ledcode] bigint NULL,
    [Purbal] float NULL,
    [TableName] varchar(255) NULL,
    [Other5] varchar(255) NULL,
    [Address1] varchar(255) NULL,
    [Address2] varchar(255) NULL,
    [Deactive] varchar(255) NULL,
    [District] varchar(255) NULL,
    [State] varchar(255) NULL,
    [iseditdelete] varchar(255) NULL,
    [CdSub] bigint NULL,
    [GstNo] varchar(255) NULL,
    [GstDt] datetime NULL,
    [CstNo] varchar(255) NULL,
    [CstDt] datetime NULL,
    [StNo] varchar(255) NULL,
    [StDt] datetime NULL,
    [PanNo] varchar(255) NULL,
    [Phone] varchar(255) NULL,
    [Mobile] varchar(255) NULL,
    [Email] varchar(255) NULL,
    [DuePer] float NULL,
    [Purretbal] float NULL,
    [Salebal] float NULL,
    [Saleretbal] float NULL,
    [Receiptbal] float NULL,
    [Paymentbal] float NULL,
    [LedNmG] varchar(255) NULL,
    [FolioNo] varchar(255) NULL,
    [AccNo] varchar(255) NULL,
    [AliasE] varchar(255) NULL,
    [Other] varchar(255) NULL,
    [SalTp] varchar(255) NULL,
    [SalSta] varchar(255) NULL,
    [Grprate] varchar(50) NULL,
    [Area] varchar(255) NULL,
    [Broker] varchar(255) NULL,
    [SalesMan] varchar(255) NULL,
    [Authnm] varchar(255) NULL,
    [Refnm] varchar(255) NULL,
    [Bankdet] varchar(255) NULL,
    [Other1] varchar(255) NULL,
    [Other2] varchar(255) NULL,
    [Other3] varchar(255) NULL,
    [Other4] varchar(255) NULL,
    [Status] varchar(10) NULL,
    [SysStatus] varchar(10) NULL,
    [CdUser] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Remk] varchar(255) NULL,
    [Host] int NULL,
    [Creditlimit] float NULL,
    [Salelimit] float NULL,
    [Purchaselimit] float NULL,
    [SaleStaId] bigint NULL,
    [BLPLTR] varchar(255) NULL,
    [ExpPercentage] float NULL,
    [ledger_name] varchar(255) NULL,
    [ledmne] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstMACL] (
    [AutoNo] bigint IDENTITY(1,1) NOT NULL,
    [CdItem] bigint NULL,
    [PartNo] bigint NULL,
    [Type] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Qty] float NULL,
    [Amount] float NULL,
    [Data] varchar(5) NULL
);
GO

CREATE TABLE [dbo].[MstProperty] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [ProValN] float NULL,
    [ProForm] varchar(255) NULL,
    [ProNm] varchar(255) NULL,
    [ProDsp] varchar(255) NULL,
    [ProValT] varchar(255) NULL,
    [rangsta] int NULL,
    [rangend] varchar(255) NULL,
    [maxlenth] tinyint NULL,
    [Remk] varchar(255) NULL,
    [EffDt] datetime NULL
);
GO

CREATE TABLE [dbo].[MstSub] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [CdGrp] bigint NULL,
    [CdSub] bigint NULL,
    [SubNme] varchar(255) NULL,
    [SubAliase] varchar(255) NULL,
    [Order1] int NULL,
    [Order2] int NULL,
    [CdUser] int NULL,
    [Host] int NULL
);
GO

CREATE TABLE [dbo].[MstTarget] (
    [Jan] varchar(255) NULL,
    [Feb] varchar(255) NULL,
    [Mar] varchar(255) NULL,
    [Apr] varchar(255) NULL,
    [May] varchar(255) NULL,
    [Jun] varchar(255) NULL,
    [Jul] varchar(255) NULL,
    [Aug] varchar(255) NULL,
    [Sep] varchar(255) NULL,
    [Oct] varchar(255) NULL,
    [Nov] varchar(255) NULL,
    [Dec] varchar(255) NULL,
    [CdLed] bigint NULL
);
GO

CREATE TABLE [dbo].[MstTax] (
    [CdTax] int NULL,
    [TaxNme] varchar(100) NULL,
    [TaxAliase] varchar(100) NULL,
    [TaxCd] bigint NULL,
    [CdUser] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Host] int NULL
);
GO

CREATE TABLE [dbo].[MstTaxFeild] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] int NULL,
    [taxname] varchar(255) NULL,
    [addless] varchar(255) NULL,
    [Per] float NULL,
    [TString] varchar(255) NULL,
    [SOrder] tinyint NULL,
    [Display] tinyint NULL,
    [DOrder] tinyint NULL,
    [ReVCal] tinyint NULL
);
GO

CREATE TABLE [dbo].[MstTaxFeildM] (
    [EntNo] int NULL,
    [TaxName1] varchar(255) NULL,
    [Taxper1] varchar(255) NULL,
    [Gujarati] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstTaxL] (
    [TaxRate] float NULL,
    [Cess] float NULL,
    [Date1] datetime NULL,
    [Date2] datetime NULL,
    [EntNo] bigint NULL,
    [CdTax] bigint NULL
);
GO

CREATE TABLE [dbo].[R_Set] (
    [Fnm] varchar(255) NULL,
    [Fheder] varchar(255) NULL,
    [Sz] varchar(255) NULL,
    [DisplayOrd] varchar(255) NULL,
    [DTyp] datetime NULL,
    [Ali] varchar(255) NULL,
    [Spc] varchar(255) NULL,
    [Frmt] varchar(255) NULL,
    [Gtot1] varchar(255) NULL,
    [Gtot2] varchar(255) NULL,
    [BoldGroup1] varchar(255) NULL,
    [BoldGroup2] varchar(255) NULL,
    [Lt] varchar(255) NULL,
    [AllPageTot] float NULL
);
GO

CREATE TABLE [dbo].[R_Set1] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [FNm] varchar(50) NULL,
    [FHeder] varchar(50) NULL,
    [Sz] tinyint NULL,
    [DisplayOrd] tinyint NULL,
    [DTyp] varchar(50) NULL,
    [Ali] varchar(50) NULL,
    [Spc] tinyint NULL,
    [Frmt] varchar(50) NULL,
    [Gtot1] varchar(50) NULL,
    [Gtot2] varchar(50) NULL,
    [BoldGroup1] varchar(50) NULL,
    [BoldGroup2] varchar(50) NULL,
    [Lt] varchar(50) NULL,
    [AllPageTot] varchar(50) NULL,
    [FontNm] varchar(50) NULL,
    [ReportName] varchar(30) NULL,
    [DupPrintYN] varchar(255) NULL,
    [DupPrintField] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[R_Set_H] (
    [RptNm] varchar(255) NULL,
    [formNM] varchar(255) NULL,
    [TabNm] varchar(255) NULL,
    [f1] varchar(255) NULL,
    [f2] varchar(255) NULL,
    [f3] varchar(255) NULL,
    [ctnm] varchar(255) NULL,
    [filed1] varchar(255) NULL,
    [filed2] varchar(255) NULL,
    [filed3] varchar(255) NULL,
    [sp] varchar(255) NULL,
    [t1] varchar(255) NULL,
    [T3] varchar(255) NULL,
    [ordby] varchar(255) NULL,
    [rptnmrset] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[Rpt_FinishedGoodsItem_Stock] (
    [CdEQP] bigint NULL,
    [EQPNm] varchar(255) NULL,
    [OpnQty] float NULL,
    [OpnAmt] float NULL,
    [MenuQty] float NULL,
    [MenuAmt] float NULL,
    [SaleQty] float NULL,
    [SaleAmt] float NULL,
    [ClosingQty] float NULL,
    [ClosingAmt] float NULL,
    [McnNo] varchar(255) NULL,
    [DispatchQty] float NULL,
    [DispatchAmt] float NULL,
    [Data] varchar(5) NULL
);
GO

CREATE TABLE [dbo].[Rpt_TransactionLog] (
    [Host] varchar(30) NULL,
    [RefNo] varchar(50) NULL,
    [ModuleName] varchar(255) NULL,
    [OldEntNo] bigint NULL,
    [EntNo] bigint NULL,
    [UserName] varchar(255) NULL,
    [TransactionDate] datetime NULL,
    [TransactionType] varchar(255) NULL,
    [TableName] varchar(255) NULL,
    [HostNm] varchar(255) NULL,
    [AppUserDt] datetime NULL,
    [AppHost] int NULL,
    [Rate1] float NULL,
    [Rate2] float NULL
);
GO

CREATE TABLE [dbo].[Setup] (
    [Branch] varchar(10) NULL,
    [BranchCd] varchar(10) NULL,
    [CrNote_Cd] varchar(10) NULL
);
GO

CREATE TABLE [dbo].[TrnBilToBil] (
    [TotAmt] float NULL,
    [PayRecEntNo] bigint NULL,
    [PurSalEntNo] bigint NULL,
    [CdParty] bigint NULL,
    [IntAmt] float NULL,
    [DisAmt] float NULL,
    [CusAmt] float NULL,
    [BSta] varchar(255) NULL,
    [ISta] varchar(255) NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [IsEditDel] varchar(1) NULL,
    [Branchno] varchar(255) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [CdOldEnt] bigint NULL
);
GO

CREATE TABLE [dbo].[TrnBudget] (
    [Amt] float NULL,
    [Dept] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [EntNo] bigint NULL,
    [Host] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [CdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [DelCdUser] int NULL,
    [Type] varchar(255) NULL,
    [mnth/yr] varchar(20) NULL
);
GO

CREATE TABLE [dbo].[TrnChipsDisc] (
    [EntNo] bigint NULL,
    [CdSupplier] bigint NULL,
    [CdItem] bigint NULL,
    [Qty] float NULL,
    [Dis_Amt] float NULL,
    [Disc_Date] datetime NULL,
    [IsEditDel] varchar(1) NULL,
    [From_Date] datetime NULL,
    [To_Date] datetime NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL
);
GO

CREATE TABLE [dbo].[TrnDispatch] (
    [Series] varchar(255) NULL,
    [Branchno] varchar(255) NULL,
    [Data] varchar(5) NULL,
    [CdParty] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [EntNo] bigint NULL,
    [DispatchNo] bigint NULL,
    [MachineNo] varchar(255) NULL,
    [DispatchDt] datetime NULL,
    [MachineCode] bigint NULL,
    [Remarks] varchar(255) NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [CdOldEnt] bigint NULL,
    [UserDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[TrnEQP] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [Series] varchar(5) NULL,
    [DocNo] bigint NULL,
    [EQPNo] varchar(12) NULL,
    [EQPNm] varchar(50) NULL,
    [Qty] float NULL,
    [StartDt] datetime NULL,
    [EndDt] datetime NULL,
    [ExpCompDt] datetime NULL,
    [SysStatus] varchar(1) NULL,
    [CdUser] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Host] int NULL,
    [IsEditDel] varchar(1) NULL,
    [CdOldEnt] bigint NULL,
    [Branchno] varchar(4) NULL,
    [Remarks] varchar(255) NULL,
    [scrapper] float NULL,
    [Data] varchar(5) NULL,
    [Status] varchar(10) NULL,
    [CdSale] bigint NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [DelCdUser] int NULL
);
GO

CREATE TABLE [dbo].[TrnEQPL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [PartNo] varchar(50) NULL,
    [Type] varchar(20) NULL,
    [Unit] varchar(10) NULL,
    [UQty] float NULL,
    [PurUnit] varchar(10) NULL,
    [PurQty] float NULL,
    [Weight] float NULL,
    [Rate] float NULL,
    [Amount] float NULL,
    [Painting] varchar(5) NULL,
    [Packing] varchar(5) NULL,
    [Final] varchar(5) NULL,
    [Data] varchar(5) NULL,
    [ItemCode] bigint NULL,
    [YesORNo] varchar(255) NULL,
    [InwDate] datetime NULL
);
GO

CREATE TABLE [dbo].[TrnEQPMfg] (
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [GroupId] bigint NULL,
    [Unit] varchar(10) NULL,
    [Data] varchar(5) NULL,
    [Qty] float NULL,
    [Rate] float NULL,
    [Amount] float NULL
);
GO

CREATE TABLE [dbo].[TrnFGIInward] (
    [EntNo] bigint NULL,
    [EQPNo] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [InwDate] datetime NULL,
    [ChallanNo] varchar(255) NULL,
    [PackingNo] varchar(255) NULL,
    [InwBy] varchar(255) NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [Data] varchar(5) NULL,
    [Branchno] varchar(255) NULL,
    [Remarks] varchar(255) NULL,
    [CdOldEnt] bigint NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[TrnFGIInwardL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [CdItem] bigint NULL,
    [InwQty] float NULL,
    [EntNo] bigint NULL,
    [ReqQty] float NULL,
    [YesORNo] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnFGM] (
    [Series] varchar(255) NULL,
    [Branchno] varchar(255) NULL,
    [FGMNo] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [FGICode] bigint NULL
);
GO

CREATE TABLE [dbo].[TrnFGML] (
    [CdItem] bigint NULL,
    [EntNo] bigint NULL,
    [PlusMinus] varchar(255) NULL,
    [Qty] float NULL,
    [Data] varchar(5) NULL
);
GO

CREATE TABLE [dbo].[TrnGPR] (
    [series] varchar(10) NULL,
    [Issseries] varchar(10) NULL,
    [ICSeries] varchar(10) NULL,
    [GPNo] bigint NULL,
    [GPDt] datetime NULL,
    [EntNo] bigint NULL,
    [CdPartyNm] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [ClrStus] varchar(255) NULL,
    [ClrBy] varchar(255) NULL,
    [ClrDt] datetime NULL,
    [IssNo] bigint NULL,
    [DirectIC] varchar(255) NULL,
    [GPTyp] varchar(255) NULL,
    [Purpose] varchar(255) NULL,
    [VehicleNo] varchar(255) NULL,
    [Branchno] varchar(255) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [Remrks] varchar(255) NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [CdOldEnt] bigint NULL,
    [ICNo] bigint NULL,
    [UserDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[TrnGPRL] (
    [CdItem] bigint NULL,
    [PndStus] varchar(255) NULL,
    [Qty] float NULL,
    [RtnQty] float NULL,
    [EntNo] bigint NULL,
    [Unit] varchar(255) NULL,
    [MinStus] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnGRN] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [series] varchar(10) NULL,
    [CdGRNNo] bigint NULL,
    [GRNDt] datetime NULL,
    [CdSupplier] bigint NULL,
    [BillNo] varchar(20) NULL,
    [BillDt] datetime NULL,
    [Tp1] float NULL,
    [Ta1] float NULL,
    [Tp2] float NULL,
    [Ta2] float NULL,
    [Tp3] float NULL,
    [Ta3] float NULL,
    [Tp4] float NULL,
    [Ta4] float NULL,
    [Tp5] float NULL,
    [Ta5] float NULL,
    [Tp6] float NULL,
    [Ta6] float NULL,
    [Tp7] float NULL,
    [Ta7] float NULL,
    [Tp8] float NULL,
    [Ta8] float NULL,
    [Tp9] float NULL,
    [Ta9] float NULL,
    [Tp10] float NULL,
    [Ta10] float NULL,
    [Tp11] float NULL,
    [Ta11] float NULL,
    [Tp12] float NULL,
    [Ta12] float NULL,
    [Tp13] float NULL,
    [Ta13] float NULL,
    [Tp14] float NULL,
    [Ta14] float NULL,
    [Tp15] float NULL,
    [Ta15] float NULL,
    [Remks] varchar(100) NULL,
    [CdPreparedBy] bigint NULL,
    [Amt] float NULL,
    [RndOff] float NULL,
    [TotAmt] float NULL,
    [AssVal] float NULL,
    [PassingAmt] float NULL,
    [SysStatus] varchar(1) NULL,
    [CdUser] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Host] int NULL,
    [IsEditDel] varchar(1) NULL,
    [CdOldEnt] bigint NULL,
    [Data] varchar(3) NULL,
    [GRNEncloseStatus] varchar(255) NULL,
    [Branchno] varchar(255) NULL,
    [EncEntNo] bigint NULL,
    [RejectionNo] varchar(255) NULL,
    [CdComd] bigint NULL,
    [ItoI] varchar(255) NULL,
    [BillType] varchar(255) NULL,
    [RegCol] bigint NULL,
    [RevCap] varchar(255) NULL,
    [Expenses] float NULL,
    [ExcAmount] float NULL,
    [ModvateType] varchar(255) NULL,
    [ModvateAmt] float NULL,
    [BillAmt] float NULL,
    [BillAmtRemak] varchar(255) NULL,
    [GrnHead] varchar(255) NULL,
    [PurHead] varchar(255) NULL,
    [TrfStatus] varchar(255) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [GRN] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnGRNENC] (
    [series] varchar(10) NULL,
    [Branch] varchar(255) NULL,
    [EntNo] bigint NULL,
    [CdENCNo] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [ENCdt] datetime NULL,
    [TotPassingAmt] float NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [Data] varchar(5) NULL,
    [CdOldEnt] bigint NULL,
    [UserDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[TrnGrnJv] (
    [EntNo] bigint NULL,
    [Series] varchar(10) NULL,
    [CdJvNo] bigint NULL,
    [Grn_EntNo] bigint NULL,
    [Date] datetime NULL,
    [CdSupplier] bigint NULL,
    [AssVal] float NULL,
    [DiffAmt] float NULL,
    [Tp1] float NULL,
    [Ta1] float NULL,
    [Tp2] float NULL,
    [Ta2] float NULL,
    [Tp3] float NULL,
    [Ta3] float NULL,
    [Tp4] float NULL,
    [Ta4] float NULL,
    [Tp5] float NULL,
    [Ta5] float NULL,
    [Tp6] float NULL,
    [Ta6] float NULL,
    [Tp7] float NULL,
    [Ta7] float NULL,
    [Tp8] float NULL,
    [Ta8] float NULL,
    [Tp9] float NULL,
    [Ta9] float NULL,
    [Tp10] float NULL,
    [Ta10] float NULL,
    [Tp11] float NULL,
    [Ta11] float NULL,
    [Tp12] float NULL,
    [Ta12] float NULL,
    [Tp13] float NULL,
    [Ta13] float NULL,
    [Tp14] float NULL,
    [Ta14] float NULL,
    [Ta15] float NULL,
    [RndOff] float NULL,
    [Remks] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL
);
GO

CREATE TABLE [dbo].[TrnGRNL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [ICNO] varchar(15) NULL,
    [ICENTNo] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [Data] varchar(5) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [CdOldEnt] bigint NULL
);
GO

CREATE TABLE [dbo].[TrnIndent] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [series] varchar(10) NULL,
    [EntNo] bigint NULL,
    [CdDept] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [IndBy] bigint NULL,
    [CdIndNo] bigint NULL,
    [IndDate] datetime NULL,
    [Branchno] varchar(255) NULL,
    [CloseIndent] varchar(255) NULL,
    [Status] varchar(255) NULL,
    [AppBy] bigint NULL,
    [Appdt] datetime NULL,
    [IndTyp] varchar(255) NULL,
    [Remk] varchar(255) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [Data] varchar(5) NULL,
    [IndentHead] datetime NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [AppCdUser] int NULL,
    [AppUserDt] datetime NULL,
    [AppHost] int NULL,
    [CdOldEnt] bigint NULL,
    [UserDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[TrnIndentL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [AppqtyPo] float NULL,
    [AppQty] float NULL,
    [Amount] float NULL,
    [IQty] float NULL,
    [Days] int NULL,
    [ReqDate] datetime NULL,
    [Rate] float NULL,
    [PendPOQty] float NULL,
    [PIQty] float NULL
);
GO

CREATE TABLE [dbo].[TrnIndPo] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [IndAutoNo] int NULL,
    [IndLAutoNo] int NULL,
    [IndSeries] varchar(50) NULL,
    [IndNo] int NULL,
    [IndDate] datetime NULL,
    [dept] varchar(50) NULL,
    [ItemName] varchar(50) NULL,
    [Unit] varchar(20) NULL,
    [ItemNo] varchar(50) NULL,
    [CdItem] bigint NULL,
    [IndQty] int NULL,
    [PoEntNo] bigint NULL,
    [PoSeries] varchar(50) NULL,
    [PoNo] int NULL,
    [PoDate] datetime NULL,
    [PoPartyNme] varchar(50) NULL,
    [PoQty] float NULL,
    [PoRate] float NULL,
    [POAmount] int NULL,
    [POTotAmt] int NULL,
    [GatEntno] varchar(50) NULL,
    [GateEntDt] datetime NULL,
    [MINAutoNo] int NULL,
    [MINLAutoNo] int NULL,
    [MINSeries] varchar(50) NULL,
    [MINNo] int NULL,
    [MINDate] datetime NULL,
    [MINQty] int NULL,
    [AppQty] int NULL,
    [MinRate] float NULL,
    [GrnEntNo] bigint NULL,
    [GrnSeries] varchar(50) NULL,
    [GrnNo] bigint NULL,
    [GrnDate] datetime NULL,
    [GrnQty] int NULL,
    [GrnRate] float NULL,
    [GrnAmt] int NULL,
    [BillNo] varchar(50) NULL,
    [BillDt] datetime NULL,
    [GPNo] varchar(50) NULL,
    [Dt] datetime NULL,
    [Qty] int NULL,
    [RefNo] varchar(50) NULL,
    [DelData] int NULL,
    [NewRate] float NULL,
    [Ind] float NULL
);
GO

CREATE TABLE [dbo].[TrnInspection] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [ICRemks] varchar(100) NULL,
    [ICBy] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [MinEntNo] bigint NULL,
    [EntNo] bigint NULL,
    [GRNStatus] varchar(255) NULL,
    [ICSeries] varchar(255) NULL,
    [CdICNo] bigint NULL,
    [Branch] varchar(255) NULL,
    [ICDate] datetime NULL,
    [IntimationEntno] bigint NULL,
    [Data] varchar(5) NULL,
    [IRNo] bigint NULL,
    [IRSeries] varchar(10) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [IsOldEnt] varchar(255) NULL,
    [UseDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[TrnIntimation] (
    [IRRemks] varchar(100) NULL,
    [EntNo] bigint NULL,
    [IRSeries] varchar(255) NULL,
    [CdIRNo] bigint NULL,
    [IRDate] datetime NULL,
    [Minseries] varchar(255) NULL,
    [MinNo] bigint NULL,
    [MinEntNo] bigint NULL,
    [IRBy] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [Branch] varchar(255) NULL,
    [UseDt] datetime NULL DEFAULT (getdate()),
    [Host] int NULL,
    [CdUser] int NULL,
    [Data] varchar(5) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [IsOldEnt] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnIssue] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [data] varchar(3) NULL,
    [Branchno] varchar(50) NULL,
    [MachineId] varchar(20) NULL,
    [CdFinishGoods] varchar(20) NULL,
    [SlipNo] varchar(50) NULL,
    [FifoLifo] varchar(10) NULL,
    [Remks] varchar(100) NULL,
    [series] varchar(10) NULL,
    [IssueBy] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [EntNo] bigint NULL,
    [IssueDt] datetime NULL,
    [CdIssueNo] bigint NULL,
    [CdDept] bigint NULL,
    [IssueTyp] varchar(255) NULL,
    [Amount] float NULL,
    [IssueHead] varchar(255) NULL,
    [IssuetoCd] bigint NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [SysStatus] varchar(10) NULL,
    [CdOldEnt] bigint NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Typ] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnIssueL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [CdItem] bigint NULL,
    [EntNo] bigint NULL,
    [Amt] float NULL,
    [IssueQty] float NULL,
    [IssueDt] datetime NULL,
    [Unit] varchar(255) NULL,
    [Stock] float NULL,
    [IssueNo] bigint NULL,
    [IssueSeries] varchar(10) NULL,
    [CostHead] bigint NULL,
    [PQty] float NULL
);
GO

CREATE TABLE [dbo].[TrnItemRate] (
    [ItDate] datetime NULL,
    [MinRate] float NULL,
    [MaxRate] float NULL,
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [CdUser] int NULL,
    [Approve] varchar(255) NULL,
    [Host] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [ModuleName] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnLedger] (
    [CdAcc] bigint NULL,
    [DrAmt] float NULL,
    [Etyp] varchar(255) NULL,
    [LedDt] datetime NULL,
    [CrAmt] float NULL,
    [EntNo] bigint NULL,
    [BillNo] varchar(255) NULL,
    [CdRef] bigint NULL,
    [SlipNo] varchar(255) NULL,
    [ChqNo] varchar(255) NULL,
    [ClearingDt] datetime NULL,
    [CdBank] bigint NULL,
    [LedDesc] varchar(255) NULL,
    [Serial] varchar(255) NULL,
    [Status] varchar(10) NULL,
    [Data] varchar(5) NULL,
    [account_name] varchar(255) NULL,
    [Debit] varchar(255) NULL,
    [Credit] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnLog] (
    [ModuleName] varchar(255) NULL,
    [Description] varchar(255) NULL,
    [CdOldEnt] bigint NULL,
    [EntNo] bigint NULL,
    [Host] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [IsEditDel] varchar(1) NULL,
    [CdUser] int NULL
);
GO

CREATE TABLE [dbo].[TrnMIN] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [series] varchar(10) NULL,
    [CdMINNo] bigint NULL,
    [MINType] varchar(1) NULL,
    [MINDt] datetime NULL,
    [CdSupplier] bigint NULL,
    [Address] varchar(100) NULL,
    [TransNm] varchar(50) NULL,
    [VehicleNo] varchar(20) NULL,
    [LRNo] varchar(20) NULL,
    [BillNo] varchar(20) NULL,
    [BillDt] datetime NULL,
    [ChlnNo] varchar(20) NULL,
    [ChlnDt] datetime NULL,
    [GetEntNo] varchar(20) NULL,
    [GetEntDt] datetime NULL,
    [Tp1] float NULL,
    [Ta1] float NULL,
    [Tp2] float NULL,
    [Ta2] float NULL,
    [Tp3] float NULL,
    [Ta3] float NULL,
    [Tp4] float NULL,
    [Ta4] float NULL,
    [Tp5] float NULL,
    [Ta5] float NULL,
    [Tp6] float NULL,
    [Ta6] float NULL,
    [Tp7] float NULL,
    [Ta7] float NULL,
    [Tp8] float NULL,
    [Ta8] float NULL,
    [Tp9] float NULL,
    [Ta9] float NULL,
    [Tp10] float NULL,
    [Ta10] float NULL,
    [Tp11] float NULL,
    [Ta11] float NULL,
    [Tp12] float NULL,
    [Ta12] float NULL,
    [Tp13] float NULL,
    [Ta13] float NULL,
    [Tp14] float NULL,
    [Ta14] float NULL,
    [Tp15] float NULL,
    [Ta15] float NULL,
    [Remks] varchar(100) NULL,
    [CdReceivedBy] bigint NULL,
    [Amt] float NULL,
    [TotAmt] float NULL,
    [SysStatus] varchar(1) NULL,
    [CdUser] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Host] int NULL,
    [IsEditDel] varchar(1) NULL,
    [CdOldEnt] bigint NULL,
    [Data] varchar(3) NULL,
    [Branchno] varchar(255) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [ItoI] varchar(255) NULL,
    [AssVal] float NULL,
    [RndOff] float NULL,
    [Expenses] float NULL,
    [CdComd] bigint NULL,
    [FGMNo] bigint NULL,
    [GRNDt] datetime NULL,
    [CdGRNNo] bigint NULL
);
GO

CREATE TABLE [dbo].[TrnMINL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [CdLocation] bigint NULL,
    [CdPONo] varchar(20) NULL,
    [POQty] float NULL,
    [ChlnQty] float NULL,
    [RecdQty] float NULL,
    [Rate] float NULL,
    [DisPer] float NULL,
    [DisAmt] float NULL,
    [VatPer] float NULL,
    [VatAmt] float NULL,
    [AVatPer] float NULL,
    [AVatAmt] float NULL,
    [Amount] float NULL,
    [CdDept] bigint NULL,
    [Status] tinyint NULL,
    [POEntNo] bigint NULL,
    [Data] varchar(5) NULL,
    [Issueunitqty] float NULL,
    [IssRQty] float NULL DEFAULT (0),
    [UnitQty] float NULL,
    [Urate] float NULL,
    [Purchissueqty] float NULL,
    [IsEditDel] varchar(1) NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [Approvedqty] float NULL,
    [AppUnitqty] float NULL,
    [CdPurUnit] bigint NULL,
    [PurQty] float NULL,
    [CdUnit] bigint NULL,
    [PendingMIN] float NULL,
    [NewUrate] float NULL,
    [NewRate] float NULL,
    [IssueQty] float NULL,
    [Chips_Disc] float NULL,
    [CdOldEnt] bigint NULL,
    [PreYearIssue] float NULL DEFAULT (0),
    [PreYearReturn] float NULL DEFAULT (0),
    [MIN_dt] datetime NULL,
    [IssQty] float NULL,
    [OldRate] float NULL,
    [Recddqty] float NULL,
    [chips_disc_date] datetime NULL
);
GO

CREATE TABLE [dbo].[TrnMonEnd] (
    [Modulenm] varchar(255) NULL,
    [MonYear] datetime NULL,
    [Status] varchar(255) NULL,
    [Remark] varchar(255) NULL,
    [EntryCode] bigint NULL,
    [CdUser] int NULL,
    [Host] int NULL
);
GO

CREATE TABLE [dbo].[TrnPayRec] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [Etyp] varchar(255) NULL,
    [VouNo] bigint NULL,
    [Trntype] varchar(255) NULL,
    [jv] bigint NULL,
    [jv1] varchar(255) NULL,
    [CdAcc] bigint NULL,
    [RecTyp] varchar(255) NULL,
    [CheNo] varchar(255) NULL,
    [TrnDt] datetime NULL,
    [AgreementNo] bigint NULL,
    [CdPty] bigint NULL,
    [Against] varchar(255) NULL,
    [Amt] float NULL,
    [Remk] varchar(250) NULL,
    [Branchno] varchar(255) NULL,
    [WOEntNo] bigint NULL,
    [Descr] varchar(250) NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [IsEditDel] varchar(1) NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [CdOldEnt] bigint NULL
);
GO

CREATE TABLE [dbo].[TrnPhysicalDispatch] (
    [DispatchNo] varchar(255) NULL,
    [EntNo] bigint NULL,
    [CdDispatch] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [Branchno] varchar(255) NULL,
    [Series] varchar(255) NULL,
    [Data] varchar(5) NULL,
    [PhysicalDispNo] bigint NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [physicalDispDt] datetime NULL,
    [TranspoterNm] varchar(255) NULL,
    [TruckNo] varchar(255) NULL,
    [DriverName] varchar(255) NULL,
    [ContactNo] varchar(255) NULL,
    [CdParty] bigint NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [CdOldEnt] bigint NULL,
    [UserDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[TrnPhysicalDispatchL] (
    [ReqQty] float NULL,
    [Qty] float NULL,
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [DispStatus] varchar(255) NULL,
    [Weight] float NULL,
    [PendQty] float NULL,
    [PartNo] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnPOL] (
    [indseries] varchar(10) NULL,
    [Descript] varchar(100) NULL,
    [EntNo] bigint NULL,
    [DepId] bigint NULL,
    [CdItem] bigint NULL,
    [Amt] float NULL,
    [RemainPO] float NULL,
    [AppQty] float NULL,
    [POQty] float NULL,
    [Rate] float NULL,
    [DisPer] float NULL,
    [CdInd] bigint NULL,
    [Unit] varchar(255) NULL,
    [UnitQty] float NULL,
    [DiffPOqty] float NULL,
    [Disc] float NULL,
    [indentno] bigint NULL,
    [PendMIN1] float NULL,
    [PrePOQty] float NULL,
    [PrePOAmt] float NULL,
    [Status] varchar(10) NULL,
    [RRecQty] float NULL,
    [Qty] float NULL
);
GO

CREATE TABLE [dbo].[TrnPOL1] (
    [EntNo] bigint NULL,
    [IndentEntno] bigint NULL,
    [ItemCode] bigint NULL,
    [Series] varchar(255) NULL,
    [indentno] bigint NULL,
    [POINDENT] varchar(255) NULL,
    [PoSeries] varchar(10) NULL,
    [POQty] float NULL,
    [AppQty] float NULL,
    [indentdt] datetime NULL,
    [DepId] bigint NULL,
    [Auto] int IDENTITY(1,1) NOT NULL
);
GO

CREATE TABLE [dbo].[TrnPur] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [InvDT] datetime NULL,
    [Tm_RecAmt] float NULL DEFAULT (0),
    [CdLed] int NULL,
    [InvNo] varchar(255) NULL,
    [Ta15] float NULL,
    [Status] varchar(10) NULL DEFAULT ('N'),
    [Oth1] varchar(255) NULL,
    [PTyp] varchar(255) NULL,
    [CCtyp] varchar(255) NULL,
    [PartyNm] varchar(255) NULL,
    [RegCol] varchar(255) NULL,
    [AssVal] float NULL,
    [RndOff] float NULL,
    [PurTyp] varchar(255) NULL,
    [RecPayemt] float NULL,
    [PenPayment] float NULL,
    [IntAmt] float NULL,
    [DisAmt] float NULL,
    [CusAmt] float NULL,
    [IntSta] varchar(255) NULL,
    [BSta] varchar(255) NULL,
    [PurHead] varchar(255) NULL,
    [NtWt] float NULL,
    [ItoI] varchar(255) NULL,
    [Book] varchar(255) NULL,
    [Oth2] varchar(255) NULL,
    [Remk] varchar(255) NULL,
    [CshBk] varchar(255) NULL,
    [ChnNo] varchar(255) NULL,
    [OrderNo] varchar(255) NULL,
    [Trans] varchar(255) NULL,
    [LRNo] varchar(255) NULL,
    [CbPurTyp] varchar(255) NULL,
    [CdComi] bigint NULL,
    [PassingAmt] float NULL,
    [Tp1] float NULL,
    [Ta1] float NULL,
    [Tp2] float NULL,
    [Ta2] float NULL,
    [Tp3] float NULL,
    [Ta3] float NULL,
    [Tp4] float NULL,
    [Ta4] float NULL,
    [Tp5] float NULL,
    [Ta5] float NULL,
    [Tp6] float NULL,
    [Ta6] float NULL,
    [Tp7] float NULL,
    [Ta7] float NULL,
    [Tp8] float NULL,
    [Ta8] float NULL,
    [Tp9] float NULL,
    [Ta9] float NULL,
    [Tp10] float NULL,
    [Ta10] float NULL,
    [Tp11] float NULL,
    [Ta11] float NULL,
    [Tp12] float NULL,
    [Ta12] float NULL,
    [Tp13] float NULL,
    [Ta13] float NULL,
    [Tp14] float NULL,
    [Ta14] float NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [IntTrans] varchar(255) NULL,
    [Add1] varchar(255) NULL,
    [CdUser] int NULL,
    [Hostid] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [BtoB] varchar(255) NULL,
    [AllBox] varchar(255) NULL,
    [Add2] varchar(255) NULL,
    [Area] varchar(255) NULL,
    [Oth3] varchar(255) NULL,
    [Rate] float NULL,
    [Tp15] float NULL,
    [PayTerm] varchar(255) NULL,
    [Manual] varchar(255) NULL,
    [CdLedC] bigint NULL,
    [Tm_RecPayemt] varchar(255) NULL,
    [Tm_DisAmt] float NULL,
    [Tm_CusAmt] float NULL,
    [ToAmt] float NULL
);
GO

CREATE TABLE [dbo].[TrnPurchaseOrder] (
    [AutoNo] bigint IDENTITY(1,1) NOT NULL,
    [series] varchar(10) NULL,
    [EntNo] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [Branchno] varchar(255) NULL,
    [CdPartyNm] bigint NULL,
    [t1] varchar(255) NULL,
    [T2] varchar(255) NULL,
    [T3] varchar(255) NULL,
    [T4] varchar(255) NULL,
    [T5] varchar(255) NULL,
    [T6] varchar(255) NULL,
    [T7] varchar(255) NULL,
    [T8] varchar(255) NULL,
    [T9] varchar(255) NULL,
    [T10] varchar(255) NULL,
    [ApproveStatus] varchar(255) NULL,
    [CdPoNo] bigint NULL,
    [PODate] datetime NULL,
    [PoTyp] varchar(255) NULL,
    [RefNo] varchar(255) NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Host] int NULL,
    [CdUser] int NULL,
    [ApproveDt] datetime NULL,
    [ApproveBy] bigint NULL,
    [AppCdUser] int NULL,
    [AppUserDt] datetime NULL,
    [AppHost] int NULL,
    [Data] varchar(5) NULL,
    [TotAmt] float NULL,
    [ChangeParty] varchar(255) NULL,
    [Status] varchar(255) NULL DEFAULT ('N'),
    [MINStatus] varchar(255) NULL,
    [ClearanceBy] varchar(255) NULL,
    [ClearanceDate] datetime NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [IsOldEnt] varchar(255) NULL,
    [PreTotAmt] float NULL
);
GO

CREATE TABLE [dbo].[TrnPurL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [ItQty] float NULL,
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [Rate] float NULL,
    [ItmDesc] varchar(255) NULL,
    [DisPer] float NULL,
    [DisAmt] float NULL,
    [SkimPer] float NULL,
    [SkimAmt] float NULL,
    [VatPer] float NULL,
    [VatAmt] float NULL,
    [ItAmt] float NULL,
    [FrPieces] float NULL,
    [AVatPer] float NULL,
    [AVatAmt] float NULL,
    [MfgComp] varchar(255) NULL,
    [BatchNo] int NULL,
    [ExpDt] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Oth1] varchar(255) NULL,
    [Oth2] varchar(255) NULL,
    [Oth3] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnReturn] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [SlipNo] varchar(50) NULL,
    [series] varchar(10) NULL,
    [IssueRetBy] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [EntNo] bigint NULL,
    [RetDt] datetime NULL,
    [RetNo] bigint NULL,
    [DepId] bigint NULL,
    [Branch] varchar(255) NULL,
    [IssNo] bigint NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [Remks] varchar(255) NULL,
    [IssuetoCd] bigint NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [Data] varchar(5) NULL,
    [CdOldEnt] bigint NULL,
    [UserDt] datetime NULL DEFAULT (getdate())
);
GO

CREATE TABLE [dbo].[TrnReturnL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [poseries] bigint NULL,
    [RetQty] float NULL,
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [Rate] float NULL,
    [Unit] varchar(255) NULL,
    [CloseQty] float NULL,
    [Amount] float NULL,
    [CostHead] bigint NULL,
    [MinNo] bigint NULL
);
GO

CREATE TABLE [dbo].[TrnSale] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [EntNo] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [InvDT] datetime NULL,
    [Tm_RecAmt] float NULL DEFAULT (0),
    [CdLed] int NULL,
    [InvNo] varchar(255) NULL,
    [Ta15] float NULL,
    [Status] varchar(10) NULL DEFAULT ('N'),
    [PartyNm] varchar(255) NULL,
    [PTyp] varchar(255) NULL,
    [RecPayemt] float NULL,
    [PenPayment] float NULL,
    [IntAmt] float NULL,
    [DisAmt] float NULL,
    [CusAmt] float NULL,
    [IntSta] varchar(255) NULL,
    [BSta] varchar(255) NULL,
    [salecode] bigint NULL,
    [SALHead] varchar(255) NULL,
    [CCtyp] varchar(255) NULL,
    [NtWt] float NULL,
    [RegCol] varchar(255) NULL,
    [ItoI] varchar(255) NULL,
    [Book] varchar(255) NULL,
    [Oth1] varchar(255) NULL,
    [Oth2] varchar(255) NULL,
    [Remk] varchar(255) NULL,
    [CshBk] varchar(255) NULL,
    [ChnNo] varchar(255) NULL,
    [OrderNo] varchar(255) NULL,
    [Trans] varchar(255) NULL,
    [LRNo] varchar(255) NULL,
    [cbSalTyp] varchar(255) NULL,
    [CdComi] bigint NULL,
    [AssVal] float NULL,
    [RndOff] float NULL,
    [OrderType] varchar(255) NULL,
    [CdDept] bigint NULL,
    [Tp1] float NULL,
    [Ta1] float NULL,
    [Tp2] float NULL,
    [Ta2] float NULL,
    [Tp3] float NULL,
    [Ta3] float NULL,
    [Tp4] float NULL,
    [Ta4] float NULL,
    [Tp5] float NULL,
    [Ta5] float NULL,
    [Tp6] float NULL,
    [Ta6] float NULL,
    [Tp7] float NULL,
    [Ta7] float NULL,
    [Tp8] float NULL,
    [Ta8] float NULL,
    [Tp9] float NULL,
    [Ta9] float NULL,
    [Tp10] float NULL,
    [Ta10] float NULL,
    [Tp11] float NULL,
    [Ta11] float NULL,
    [Tp12] float NULL,
    [Ta12] float NULL,
    [Tp13] float NULL,
    [Ta13] float NULL,
    [Tp14] float NULL,
    [Ta14] float NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [IntTrans] varchar(255) NULL,
    [Add1] varchar(255) NULL,
    [CdUser] int NULL,
    [Hostid] int NULL,
    [SalTyp] varchar(255) NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [ToAmt] float NULL
);
GO

CREATE TABLE [dbo].[TrnSaleL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [ItQty] float NULL,
    [Rate] float NULL,
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [ItmDesc] varchar(255) NULL,
    [DisPer] float NULL,
    [DisAmt] float NULL,
    [SkimPer] float NULL,
    [SkimAmt] float NULL,
    [VatPer] float NULL,
    [VatAmt] float NULL,
    [ItAmt] float NULL,
    [FrPieces] float NULL,
    [AVatPer] float NULL,
    [AVatAmt] float NULL,
    [MfgComp] varchar(255) NULL,
    [BatchNo] int NULL,
    [ExpDt] varchar(255) NULL,
    [CdWONo] bigint NULL,
    [CdEqpNo] bigint NULL,
    [Unit] varchar(255) NULL,
    [Oth1] varchar(255) NULL,
    [Oth2] varchar(255) NULL,
    [Oth3] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnScrapReturn] (
    [Series] varchar(255) NULL,
    [ScrapReturnNo] bigint NULL,
    [ScrapReturnDt] datetime NULL,
    [KG] float NULL,
    [EQPNo] varchar(255) NULL,
    [EqpCode] bigint NULL,
    [ReceivedBy] varchar(255) NULL,
    [EntryBy] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [Branchno] varchar(255) NULL,
    [Data] varchar(5) NULL,
    [EntNo] bigint NULL,
    [DelCdUser] int NULL,
    [DelUserDt] datetime NULL,
    [DelHost] int NULL,
    [CdUser] int NULL,
    [Host] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [CdOldEnt] bigint NULL
);
GO

CREATE TABLE [dbo].[TrnSubIssueL] (
    [AutoNo] bigint IDENTITY(1,1) NOT NULL,
    [PONOSEREIS] varchar(13) NULL,
    [CdItem] bigint NULL,
    [Rate] float NULL,
    [Prate] float NULL,
    [MinNo] bigint NULL,
    [IssReturn] float NULL,
    [PQty] float NULL,
    [EntNo] bigint NULL,
    [Issue] float NULL,
    [POEntNo] float NULL,
    [Stock] float NULL,
    [IssueStock] float NULL,
    [MINDt] datetime NULL,
    [CrNo] bigint NULL,
    [FifoLifo] varchar(255) NULL,
    [AtoNoMinl] varchar(255) NULL,
    [CostHead] bigint NULL,
    [Tmp] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnTender] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [GRNStatus] varchar(255) NULL,
    [OrderNo] varchar(255) NULL,
    [IsEditDel] varchar(1) NULL,
    [EntNo] bigint NULL,
    [CdLed] bigint NULL,
    [ActualSdt] datetime NULL,
    [ActualEdt] datetime NULL,
    [TotAmt] float NULL,
    [CdDepartment] bigint NULL,
    [t1] varchar(255) NULL,
    [T2] varchar(255) NULL,
    [T3] varchar(255) NULL,
    [T4] varchar(255) NULL,
    [T5] varchar(255) NULL,
    [T6] varchar(255) NULL,
    [T7] varchar(255) NULL,
    [T8] varchar(255) NULL,
    [T9] varchar(255) NULL,
    [T10] varchar(255) NULL,
    [OrderDT] datetime NULL,
    [StartDt] datetime NULL,
    [EndDt] datetime NULL,
    [CdUser] int NULL,
    [CdHost] int NULL,
    [Branchno] varchar(255) NULL,
    [RefNo] varchar(255) NULL,
    [OldEntNo] bigint NULL,
    [Remark] varchar(255) NULL,
    [progress] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[TrnTenderL] (
    [NmOWork] varchar(255) NULL,
    [Unit] varchar(255) NULL,
    [Qty] float NULL,
    [Rate] float NULL,
    [Amount] float NULL,
    [EntNo] bigint NULL
);
GO

CREATE TABLE [dbo].[TrnWorkOrder] (
    [AgreementNo] bigint NULL,
    [EntNo] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [CdLed] bigint NULL,
    [OrderNo] bigint NULL,
    [OrderDT] datetime NULL,
    [ItoI] varchar(255) NULL,
    [CdDept] bigint NULL,
    [Hostid] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [CdUser] int NULL,
    [DelUserDt] datetime NULL,
    [Capacity] varchar(255) NULL,
    [Ta15] float NULL,
    [StartDt] datetime NULL,
    [NtWt] float NULL,
    [t1] float NULL,
    [T2] float NULL,
    [T3] float NULL,
    [T4] float NULL,
    [T5] float NULL,
    [T6] float NULL,
    [T7] float NULL,
    [T8] float NULL,
    [T9] float NULL,
    [T10] float NULL,
    [T11] float NULL,
    [T12] float NULL,
    [AgreementDt] datetime NULL,
    [WoAmt] float NULL,
    [SaleAmt] float NULL,
    [Balance] varchar(255) NULL,
    [Per40] varchar(255) NULL,
    [Per60] varchar(255) NULL,
    [RecAmt] float NULL,
    [WO] varchar(255) NULL,
    [Salel] varchar(255) NULL,
    [Sale] varchar(255) NULL,
    [Qry] varchar(255) NULL,
    [A1] float NULL,
    [A2] float NULL,
    [A3] float NULL,
    [A4] float NULL,
    [A5] float NULL,
    [A6] float NULL,
    [A7] float NULL,
    [A8] float NULL,
    [A9] float NULL,
    [A10] float NULL,
    [A11] float NULL,
    [A12] float NULL
);
GO

CREATE TABLE [dbo].[TrnWorkOrderL] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [PendQty] float NULL,
    [EntNo] bigint NULL,
    [CdItem] bigint NULL,
    [Status] varchar(10) NULL,
    [Unit] varchar(255) NULL,
    [Rate] float NULL,
    [ItQty] float NULL,
    [ItAmt] float NULL,
    [CdWONo] bigint NULL,
    [WOQty] float NULL,
    [RSalQty] float NULL,
    [CdPartyNm] bigint NULL,
    [IsEditDel] varchar(1) NULL,
    [Branchno] varchar(255) NULL,
    [Amt] float NULL,
    [TotAmt] float NULL,
    [RefNo] varchar(255) NULL,
    [order_date] datetime NULL,
    [item_name] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[URights] (
    [CmpID] int NULL,
    [UserID] int NULL,
    [POAppLim] float NULL,
    [YearId] int NULL,
    [BranchID] varchar(10) NULL,
    [MenuID] int NULL,
    [moduletype] int NULL,
    [Fshow] bit NULL,
    [UAdd] bit NULL,
    [UModify] bit NULL,
    [UDelete] bit NULL,
    [UView] bit NULL,
    [Uprinting] bit NULL
);
GO

-- Procedures that the program only ALTERs (MDIParent1.CreateAlterProc): created here with the program's own bodies.
CREATE PROCEDURE insupdledger
@CdLed bigint,
@AccNo varchar(50),
@LedNme varchar(50),
@Aliase varchar(50),
@AccTy char(2),
@CdGrp bigint,
@CdSub bigint,
@Address1 varchar(50),
@Address2 varchar(50),
@City varchar(50),
@District varchar(50),
@State varchar(50),
@Phone varchar(50),
@Mobile varchar(50),
@Email varchar(50),
@GstNo varchar(50),
@GstDt smalldatetime,
@CstNo varchar(50),
@CstDt smalldatetime,
@StNo varchar(50),
@StDt smalldatetime,
@PanNo varchar(50),
@Other varchar(50),
@OpeBal float,
@CrDr char(1),
@BilSta varchar(1),
@SaleStaId bigint,
@Grprate varchar(50),
@DueDay int,
@DuePer float,
@Area varchar(50),
@Broker varchar(50),
@SalesMan varchar(50),
@Authnm varchar(50),
@Refnm varchar(50),
@Bankdet varchar(50),
@Other1 varchar(50),
@Other2 varchar(50),
@Other3 varchar(50),
@Other4 varchar(50),
@Other5 varchar(50),
@Creditlimit float,
@ExpPercentage float,
@Salelimit float,
@Purlimit float,
@tablename varchar(50),
@CdUser bigint,
@UserDt smalldatetime,
@Host 	int,
@check varchar(10),
@Deactive varchar(1),
@BLPLTR varchar(2),
@Approve varchar(1)
as
 begin
if(@check='insert')
insert into MstLedger(CdLed,AccNo,LedNme,Aliase,AccTy,CdGrp,CdSub,Address1,Address2,City,District,State,Phone,Mobile,Email,GstNo,GstDt,CstNo,CstDt,StNo,StDt,PanNo,Other,OpeBal,CrDr,BilSta,SaleStaId,Grprate,DueDay,DuePer,Area,Broker,SalesMan,Authnm,Refnm,Bankdet,Other1,Other2,Other3,Other4,Other5,Creditlimit,Salelimit,Purchaselimit,tablename,CdUser,UserDt,Host,Deactive,BLPLTR,Approve,ExpPercentage)
values(@CdLed,@AccNo,@LedNme,@Aliase,@AccTy,@CdGrp,@CdSub,@Address1,@Address2,@City,@District,@State,@Phone,@Mobile,@Email,@GstNo,@GstDt,@CstNo,@CstDt,@StNo,@StDt,@PanNo,@Other,@OpeBal,@CrDr,@BilSta,@SaleStaId,@Grprate,@DueDay,@DuePer,@Area,@Broker,@SalesMan,@Authnm,@Refnm,@Bankdet,@Other1,@Other2,@Other3,@Other4,@Other5,@Creditlimit,@Salelimit,@Purlimit,@tablename,@CdUser,@UserDt,@Host,@Deactive,@BLPLTR,@Approve,@ExpPercentage)
if(@check='update')
update MstLedger set AccNo=@AccNo,LedNme=@LedNme,Aliase=@Aliase,AccTy=@AccTy,CdGrp=@CdGrp,CdSub=@CdSub,Address1=@Address1,Address2=@Address2,City=@City,District=@District,State=@State,Phone=@Phone,Mobile=@Mobile,Email=@Email,GstNo=@GstNo,GstDt=@GstDt,CstNo=@CstNo,CstDt=@CstDt,StNo=@StNo,StDt=@StDt,PanNo=@PanNo,Other=@Other,OpeBal=@OpeBal,CrDr=@CrDr,BilSta=@BilSta,SaleStaId=@SaleStaId,Grprate=@Grprate,DueDay=@DueDay,DuePer=@DuePer,Area=@Area,Broker=@Broker,SalesMan=@SalesMan,Authnm=@Authnm,Refnm=@Refnm,Bankdet=@Bankdet,Other1=@Other1,Other2=@Other2,Other3=@Other3,Other4=@Other4,Other5=@Other5,Creditlimit=@Creditlimit,Salelimit=@Salelimit,Purchaselimit=@Purlimit,tablename=@tablename,CdUser=@CdUser,UserDt=@UserDt,Host=@Host,Deactive=@Deactive,BLPLTR=@BLPLTR,Approve=@Approve, ExpPercentage=@ExpPercentage where CdLed=@CdLed
End
GO

CREATE PROCEDURE getmaster
as
begin
select Master from Master where Master <> 'PRODUCT GROUP'
End
GO

CREATE PROCEDURE ins
@code bigint,
@no varchar(12),
@otherno varchar(10),
@namee varchar(50),
@aliase varchar(50),
@alternativeitem bigint,
@unit varchar(10),
@pcs float(8),
@weight float(9),
@size varchar(20),
@itcategory varchar(20),
@barcode varchar(30),
@itemgrp bigint,
@brandnm bigint,
@poqtyplusminus Varchar(10),
@poqty float(8),
@inwardqtyplusminus varchar(10),
@inwardqty float(8),
@taxgrp bigint,
@prodgrp bigint,
@loc bigint,
@dept bigint,
@minqty float(8),
@maxqty float(8),
@MaxQtyZero bit,
@MinRate float(8),
@MaxRate float(8),
@drawingno varchar(15),
@discper float(8),
@discamt float(8),
@maintstock bit,
@actinact bit,
@stopstock bit,
@alldept bit,
@inspec bit,
@dailyrpt bit,
@weeklyrpt bit,
@monthlyrpt bit,
@imgfilenm varchar(300),
@desc varchar(100),
@podesc varchar(100),
@purunit bigint,
@length float(8),
@width float(8),
@height float(8),
@cduser bigint,
@userdt datetime,
@host bigint,
@tabnm varchar(3),
@insupd varchar(10)
AS
begin
if(@insupd='insert')
insert into  MstItm(CdItem,ItemNo,OItemNo,ItemNme,ItemAliase,AlternativeItem,unit,Pcs,ItWeight,ItSize,ItCate,ItBarCd,ItGrCd,ItSGrCd,POQtyPlusMinus,POQty,InwardQtyPlusMinus,InwardQty,ItTxCd,ItPGrCd,LocNm,DeptCd,MinQty,MaxQty,MaxQtyZero,ReorderLvl,Rate,DrawingNo,ItDiscPer,ItDiscAmt,ChkMaintStock,ChkActInact,ChkStopSale,ChkAllDept,ChkInspec,ChkDailyRpt,ChkWeeklyRpt,ChkMonthlyRpt,ImgFileNm,ItemDesc,PODesc,CdUser,UserDt,Host,Data,PurchaseUnit,Length,Width,Height)
values(@code,@no,@otherno,@namee,@aliase,@alternativeitem,@unit,@pcs,@weight,@size,@itcategory,@barcode,@itemgrp,@brandnm,@poqtyplusminus,@poqty,@inwardqtyplusminus,@inwardqty,@taxgrp,@prodgrp,@loc,@dept,@minqty,@maxqty,@MaxQtyZero,@MinRate,@MaxRate,@drawingno,@discper,@discamt,@maintstock,@actinact,@stopstock,@alldept,@inspec,@dailyrpt,@weeklyrpt,@monthlyrpt,@imgfilenm,@desc,@podesc,@cduser,@userdt,@host,@tabnm,@purunit,@length,@width,@height)
if(@insupd='update')
update MstItm set ItemNo=@no,OItemNo=@otherno,ItemNme=@namee,ItemAliase=@aliase,AlternativeItem=@alternativeitem,unit=@unit,Pcs=@pcs,ItWeight=@weight,ItSize=@size,ItCate=@itcategory,ItBarCd=@barcode,ItGrCd=@itemgrp,ItSGrCd=@brandnm,POQtyPlusMinus=@poqtyplusminus,POQty=@poqty,InwardQtyPlusMinus=@inwardqtyplusminus,InwardQty=@inwardqty,ItTxCd=@taxgrp,ItPGrCd=@prodgrp,LocNm=@loc,DeptCd=@dept,MinQty=@minqty,MaxQty=@maxqty,MaxQtyZero=@maxqtyZero,ReorderLvl=@MinRate,Rate=@MaxRate,DrawingNo=@drawingno,ItDiscPer=@discper,ItDiscAmt=@discamt,ChkMaintStock=@maintstock,ChkActInact=@actinact,ChkStopSale=@stopstock,ChkAllDept=@alldept,ChkInspec=@inspec,ChkDailyRpt=@dailyrpt,ChkWeeklyRpt=@weeklyrpt,ChkMonthlyRpt=@monthlyrpt,ImgFileNm=@imgfilenm,ItemDesc=@desc,PODesc=@podesc,CdUser=@cduser,UserDt=@userdt,Host=@host,PurchaseUnit=@purunit,Length=@length,Width=@width,Height=@height where CdItem=@code
End
GO

-- Procedures that the program only calls (Frm105_TaxMater): plainest bodies from the calls.
CREATE PROCEDURE iutax
@cdtax bigint,
@nme varchar(100),
@aliase varchar(100),
@cduser int,
@userdt datetime,
@host int,
@insupd varchar(10)
AS
BEGIN
IF @insupd = 'ins'
INSERT INTO MstTax (CdTax, TaxNmE, TaxAliasE, CdUser, UserDt, Host) VALUES (@cdtax, @nme, @aliase, @cduser, @userdt, @host)
IF @insupd = 'upd'
UPDATE MstTax SET TaxNmE = @nme, TaxAliasE = @aliase, CdUser = @cduser, UserDt = @userdt, Host = @host WHERE CdTax = @cdtax
END
GO

CREATE PROCEDURE insupdtaxL
@cdtax bigint,
@taxrate float,
@cess float,
@entno bigint,
@startdt datetime,
@enddt datetime,
@insupd varchar(10)
AS
BEGIN
IF @insupd = 'ins'
INSERT INTO MstTaxL (EntNo, CdTax, TaxRate, Cess, Date1, Date2) VALUES (@entno, @cdtax, @taxrate, @cess, @startdt, @enddt)
IF @insupd = 'upd'
UPDATE MstTaxL SET CdTax = @cdtax, TaxRate = @taxrate, Cess = @cess, Date1 = @startdt, Date2 = @enddt WHERE EntNo = @entno
END
GO

-- instaxl1 replaces the rate periods of one tax: @qry holds the INSERT INTO msttaxl statements built by the form.
CREATE PROCEDURE instaxl1
@cdtax bigint,
@qry varchar(max)
AS
BEGIN
DELETE FROM MstTaxL WHERE CdTax = @cdtax
EXEC (@qry)
END
GO

-- Update_PendingMIN2: Frm_MIN calls it for each open PO of the supplier before listing them. Its text is
-- MDIParent1.Create_Update_PendingMin2's, which nothing calls.
CREATE PROCEDURE [dbo].[Update_PendingMIN2]  @PoEntno int 
as
DECLARE @Qty float
DECLARE @entno int
DECLARE @item int
DECLARE @is char 
DECLARE @Frdt as smalldatetime 
DECLARE @Podt as smalldatetime 
select @frdt=per1 from MstCmp 
DECLARE Entno_C CURSOR FOR
SELECT cditem from TrnPurchaseOrder as P ,trnpol as L  WHERE iseditdel ='c'  and p.entno = l.entno and l.entno = @PoEntno
OPEN Entno_C;
FETCH NEXT FROM Entno_C into @item;
WHILE @@FETCH_STATUS = 0
BEGIN
declare iseditdel cursor for 
select iseditdel from trnminl where  poentno = @PoEntno and cditem = @item 
open iseditdel;
fetch next from iseditdel into @is;
 while @@fetch_status=0
 BEGIN
 set @qty = (select isnull(sum(recdqty),0) from trnminl where (iseditdel = 'c' OR iseditdel ='A') and poentno = @PoEntno and cditem = @item)
 if (@is = 'C')
 select @podt=podate from trnpurchaseorder where entno=@poentno 
 BEGIN
 if @podt<@frdt
 update trnpol set pendMin1 = prepoqty - @qty where cditem = @item and entno = @PoEntno 
 Else 
 update trnpol set pendMin1 = poqty - @qty where cditem = @item and entno = @PoEntno 
 End
 fetch next from iseditdel into @is;
 End
 close iseditdel;
 deallocate iseditdel;
 FETCH NEXT FROM Entno_C into @item;
 End
 CLOSE Entno_C;
 DEALLOCATE Entno_C;
GO

-- MstItm has no ItGrp, OpQtyMonth, OpAmtMonth, InwUpdate, IssUpdate or CloQty column in the code that runs (only the uncalled
-- Module1.checktab names them); Frm_RowMaterialStatment copies MstItm.* with columns of those names into tempdb.
ALTER TABLE [dbo].[MstItm] DROP COLUMN [ItGrp];
GO
ALTER TABLE [dbo].[MstItm] DROP COLUMN [OpQtyMonth];
GO
ALTER TABLE [dbo].[MstItm] DROP COLUMN [OpAmtMonth];
GO
ALTER TABLE [dbo].[MstItm] DROP COLUMN [InwUpdate];
GO
ALTER TABLE [dbo].[MstItm] DROP COLUMN [IssUpdate];
GO
ALTER TABLE [dbo].[MstItm] DROP COLUMN [CloQty];
GO
-- NEWRep reads each multi-report's query from R_Set_H.sql (select sql,sp from R_Set_H).
ALTER TABLE [dbo].[R_Set_H] ADD [sql] varchar(4000) NULL;
GO
-- Stock_amt, as MDIParent1.Stock_Amt writes it (nothing calls that routine): Frm_MisMatchReport runs it for each item.
CREATE procedure [dbo].[Stock_amt]  @cditem int as
 declare @minqty money
 declare @minqty1 money
 declare @issqty money
 declare @SubissQty money
 declare @minamt money
 DECLARE @RET money
 DECLARE @RETAMT money
 DECLARE @SUBRET money
 declare @stock money
 declare @stock1 money
 declare @issdif money
 declare @minentno int
 declare @stockamt money
 declare @newrate money
 declare @IssAmt money
 declare @fifoamt money
 DECLARE @ITEMNAME VARCHAR(80)
declare @issqty01 money
 SET @ITEMNAME=(SELECT ITEMNME FROM MSTITM WHERE CDITEM=@cditem)
 
 set @minqty1 =(select sum(isnull(approvedQty,0)+isnull(preyearreturn,0)-isnull(preyearissue,0))  
 from trnminl where cditem=@cditem and iseditdel='c')
 
 set @minamt=(select sum((isnull(approvedQty,0)+isnull(preyearreturn,0)-isnull(preyearissue,0))*newrate) 
 from trnminl where cditem=@cditem and iseditdel='c')
 set @issqty=(SELECT SUM(trnminl.Issueunitqty) AS iss 
 FROM         trnminl INNER JOIN 
 trnmin ON trnminl.EntNo = trnmin.EntNo 
 WHERE   trnminl.DATA not  IN('OPN','JV') and  trnminl.IsEditDel = 'c' and trnminl.CdItem =@cditem )
 
 set @issqty01= (SELECT SUM(trnminl.Issueunitqty) AS iss 
 FROM trnminl
 WHERE    trnminl.IsEditDel = 'c' and trnminl.CdItem =@cditem AND DATA IN('OPN','JV') )
 set @issqty=isnull(@issqty01,0)+isnull(@issqty,0)
 
 set @subissqty=(SELECT SUM(TrnsubIssueL.Issue) AS iss 
 FROM         TrnsubIssueL INNER JOIN 
 TrnIssue ON TrnsubIssueL.EntNo = TrnIssue.EntNo 
 WHERE     TrnIssue.IsEditDel = 'c' and TrnsubIssueL.CdItem =@cditem
 GROUP BY TrnsubIssueL.CdItem )
 
 set @IssAmt=(SELECT SUM(TrnsubIssueL.Issue*Trnsubissuel.prate) AS iss 
 FROM         TrnsubIssueL INNER JOIN 
 TrnIssue ON TrnsubIssueL.EntNo = TrnIssue.EntNo 
 WHERE     TrnIssue.IsEditDel = 'c' and TrnsubIssueL.CdItem =@cditem
 GROUP BY TrnsubIssueL.CdItem )
 
 set @RET=(SELECT isnull(SUM(ISNULL(TrnReturnL.RetQty,0)) ,0)
 FROM         TrnReturn INNER JOIN 
 TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo 
 WHERE  TrnReturn.IsEditDel = 'c' AND TRNRETURNL.CDITEM=@CDITEM)
 
 set @RETAMT=(SELECT SUM(ISNULL(TrnReturnL.RetQty,0)*TRNRETURNL.RATE) 
 FROM         TrnReturn INNER JOIN 
 TrnReturnL ON TrnReturn.EntNo = TrnReturnL.EntNo 
 WHERE  TrnReturn.IsEditDel = 'c' AND TRNRETURNL.CDITEM=@CDITEM)
 SET @SUBRET=( SELECT SUM(TrnSubIssueL.IssReturn) AS issret 
 FROM         TrnSubIssueL INNER JOIN 
 TrnIssue ON TrnSubIssueL.EntNo = TrnIssue.EntNo 
 WHERE     TrnIssue.IsEditDel = 'c' AND CDITEM=@CDITEM)
 
 set @issdif =isnull(@subissqty,0)-isnull(@issqty,0)
 set @stock1=isnull(@minqty1,0)+isnull(@ret,0)-isnull(@subissqty ,0)
 SET @STOCKAMT=(@minamt-@issamt+@RETAMT)
 ---------------------------------------------------------
 DECLARE Entno_Min CURSOR FOR
 
 SELECT     EntNo, Approvedqty-preyearissue+preyearreturn ,newrate FROM TrnMINL WHERE  iseditdel='C' and  (CdItem = @cditem) ORDER BY autono DESC
 
 set @fifoamt =0
 SET @STOCK =@STOCK1
 OPEN Entno_Min;
 FETCH NEXT FROM Entno_Min into @Minentno,@minqty,@newrate
 
 WHILE @@FETCH_STATUS = 0
 BEGIN---c2
 if  @stock <= @minqty
 begin
 
 set @fifoamt=@fifoamt+(@stock*@newrate)
 GoTo c1
 End
 if @stock > @minqty
 begin
 set @fifoamt=@fifoamt+(@minqty*@newrate)
 
 set @stock = @stock - @minqty
 End
 FETCH NEXT FROM Entno_Min into @Minentno,@minqty,@newrate
 End ---c2
 c1:
 CLOSE Entno_Min;
 DEALLOCATE Entno_Min;
 
 
 select @CDITEM AS CDITEM, @ITEMNAME as ITEMNAME,isnull(@MINQTY1,0) AS MINQTY,isnull(@ISSQTY,0) AS MINISSQTY,isnull(@SUBISSQTY,0) AS SUBISSQTY, isnull(@ISSQTY-@SUBISSQTY,0) AS DIFISSQTY, isnull(@stock1,0) as STOCK,isnull(@stockamt,0) as STOCKAMT,isnull(@fifoamt,0) as FIFOAMT, isnull(@stockamt-@fifoamt,0) as DIFAMT
 
GO
