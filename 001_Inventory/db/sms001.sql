-- SMS001 database: the SMS queue and log that the program writes as SMS001.dbo.<table>
-- (SendSMS: PO, item, rate and account approval messages; RecSMS: replies; LogFile: login/logout; MstLedger: copy of the ledger master).
-- The SQL Server stand-in runs it once, when its data directory is new: --init 001_Inventory/db/sms001.sql
CREATE DATABASE [SMS001];
GO
USE [SMS001];
GO

CREATE TABLE [dbo].[LogFile] (
    [AutoNo] int IDENTITY(1,1) NOT NULL,
    [LogOutTime] datetime NULL,
    [guid] varchar(50) NULL,
    [UserNm] varchar(50) NULL,
    [HostNm] varchar(128) NULL,
    [dbName] varchar(128) NULL,
    [logintime] datetime NULL
);
GO

CREATE TABLE [dbo].[SendSMS] (
    [CmpShortName] varchar(255) NULL,
    [EntNo] bigint NULL,
    [EntTyp] varchar(255) NULL,
    [Status] varchar(10) NULL,
    [MobileNo] varchar(255) NULL,
    [SMSText] varchar(255) NULL,
    [Rdt] datetime NULL,
    [Sdt] datetime NULL,
    [Racref] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[RecSMS] (
    [EntNo] bigint NULL,
    [EntTyp] varchar(255) NULL,
    [SMSFrom] varchar(255) NULL,
    [SMSText] varchar(255) NULL,
    [RecDt] datetime NULL,
    [Status] varchar(10) NULL,
    [CmpShortName] varchar(255) NULL
);
GO

CREATE TABLE [dbo].[MstLedger] (
    [ShortName] varchar(255) NULL,
    [CdLed] bigint NULL,
    [LedNmE] varchar(255) NULL,
    [AliasE] varchar(255) NULL,
    [AccTy] varchar(255) NULL,
    [CdGrp] bigint NULL,
    [CdSub] bigint NULL,
    [Address1] varchar(255) NULL,
    [Address2] varchar(255) NULL,
    [City] varchar(255) NULL,
    [District] varchar(255) NULL,
    [State] varchar(255) NULL,
    [Phone] varchar(255) NULL,
    [Mobile] varchar(255) NULL,
    [Email] varchar(255) NULL,
    [GstNo] varchar(255) NULL,
    [GstDt] datetime NULL,
    [CstNo] varchar(255) NULL,
    [CstDt] datetime NULL,
    [StNo] varchar(255) NULL,
    [StDt] datetime NULL,
    [PanNo] varchar(255) NULL,
    [Other] varchar(255) NULL,
    [OpeBal] float NULL,
    [CrDr] varchar(255) NULL,
    [BilSta] varchar(255) NULL,
    [Grprate] varchar(50) NULL,
    [DueDay] int NULL,
    [DuePer] float NULL,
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
    [Other5] varchar(255) NULL,
    [Creditlimit] float NULL,
    [Salelimit] float NULL,
    [Purchaselimit] float NULL,
    [AccNo] varchar(255) NULL,
    [Deactive] varchar(255) NULL,
    [ExpPercentage] float NULL,
    [BLPLTR] varchar(255) NULL,
    [Approve] varchar(255) NULL,
    [TableName] varchar(255) NULL,
    [Purbal] float NULL,
    [Purretbal] float NULL,
    [Salebal] float NULL,
    [Saleretbal] float NULL,
    [Receiptbal] float NULL,
    [Paymentbal] float NULL,
    [FolioNo] varchar(255) NULL,
    [SalTp] varchar(255) NULL,
    [SalSta] varchar(255) NULL,
    [Status] varchar(10) NULL,
    [SysStatus] varchar(10) NULL,
    [CdUser] int NULL,
    [UserDt] datetime NULL DEFAULT (getdate()),
    [Remk] varchar(255) NULL,
    [Host] int NULL,
    [SaleStaId] bigint NULL
);
GO
