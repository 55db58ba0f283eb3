-- Actualización del POS local a la versión 39.
SET XACT_ABORT ON
GO
IF OBJECT_ID('tempdb..#tmpErrors') IS NOT NULL DROP TABLE #tmpErrors
GO
CREATE TABLE #tmpErrors (Error int)
GO
BEGIN TRANSACTION
GO
-- Versión 39 del esquema del POS local: sin cambios de estructura; al confirmar se registra la versión en __VERSION.
SELECT 39 AS schemaversion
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
