-- Base de datos local del POS: tabla de versiones del esquema (la versión se registra al confirmar).
SET XACT_ABORT ON
GO
IF OBJECT_ID('tempdb..#tmpErrors') IS NOT NULL DROP TABLE #tmpErrors
GO
CREATE TABLE #tmpErrors (Error int)
GO
BEGIN TRANSACTION
GO
IF OBJECT_ID('dbo.__VERSION') IS NULL
CREATE TABLE dbo.__VERSION
(
    schemaversion int NOT NULL,
    dateupdated datetime NOT NULL,
    versionerp varchar(50) NOT NULL,
    isbeta bit NOT NULL
)
GO
IF @@ERROR <> 0 AND @@TRANCOUNT > 0 ROLLBACK TRANSACTION
GO
IF @@TRANCOUNT = 0 BEGIN INSERT INTO #tmpErrors (Error) SELECT 1 BEGIN TRANSACTION END
GO
IF EXISTS (SELECT * FROM #tmpErrors) ROLLBACK TRANSACTION
GO
IF @@TRANCOUNT > 0 BEGIN PRINT N'The database update succeeded' COMMIT TRANSACTION END ELSE PRINT N'The database update failed'
GO
DROP TABLE #tmpErrors
GO
