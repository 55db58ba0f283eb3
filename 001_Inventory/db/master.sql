-- master database: the session table that MDIParent1 (OnlineUser, FormClosed) reads and writes as master.dbo.OnlineUser.
-- The SQL Server stand-in runs it once, when its data directory is new: --init 001_Inventory/db/master.sql
USE [master];
GO

CREATE TABLE [dbo].[OnlineUser] (
    [guid] varchar(50) NULL,
    [Auto] int IDENTITY(1,1) NOT NULL,
    [AppName] varchar(100) NULL,
    [CurTime] datetime NULL,
    [UserName] varchar(255) NULL,
    [UserDate] datetime NULL,
    [usertime] datetime NULL,
    [dbName] varchar(128) NULL
);
GO
