-- Base central: registro de cambios (change tracking por triggers) de las tablas que sincroniza el POS.
SET XACT_ABORT ON
GO
IF OBJECT_ID('tempdb..#tmpErrors') IS NOT NULL DROP TABLE #tmpErrors
GO
CREATE TABLE #tmpErrors (Error int)
GO
BEGIN TRANSACTION
GO
IF OBJECT_ID('dbo.ctcambio') IS NULL
CREATE TABLE dbo.ctcambio
(
    id bigint IDENTITY(1,1) NOT NULL PRIMARY KEY,
    tabla varchar(100) NOT NULL,
    llave varchar(100) NOT NULL,
    operacion char(1) NOT NULL,
    fecha datetime NOT NULL DEFAULT GETDATE()
)
GO
IF OBJECT_ID('dbo.trCtArticulo') IS NOT NULL DROP TRIGGER dbo.trCtArticulo
GO
CREATE TRIGGER dbo.trCtArticulo ON dbo.articulo AFTER INSERT, UPDATE, DELETE AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO dbo.ctcambio (tabla, llave, operacion) SELECT 'articulo', i.codigo, CASE WHEN EXISTS (SELECT 1 FROM deleted) THEN 'U' ELSE 'I' END FROM inserted i
    INSERT INTO dbo.ctcambio (tabla, llave, operacion) SELECT 'articulo', d.codigo, 'D' FROM deleted d WHERE NOT EXISTS (SELECT 1 FROM inserted)
END
GO
IF OBJECT_ID('dbo.trCtTercero') IS NOT NULL DROP TRIGGER dbo.trCtTercero
GO
CREATE TRIGGER dbo.trCtTercero ON dbo.tercero AFTER INSERT, UPDATE, DELETE AS
BEGIN
    SET NOCOUNT ON
    INSERT INTO dbo.ctcambio (tabla, llave, operacion) SELECT 'tercero', i.id, CASE WHEN EXISTS (SELECT 1 FROM deleted) THEN 'U' ELSE 'I' END FROM inserted i
    INSERT INTO dbo.ctcambio (tabla, llave, operacion) SELECT 'tercero', d.id, 'D' FROM deleted d WHERE NOT EXISTS (SELECT 1 FROM inserted)
END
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
