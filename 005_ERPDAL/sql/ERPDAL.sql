-- Functions and procedures of the ERP database that the data layer's raw SQL and mapped functions call.
-- Run after the tables are created from the model (ERPContext.Database.EnsureCreated()).
IF OBJECT_ID('dbo.fnSplitTable') IS NOT NULL DROP FUNCTION dbo.fnSplitTable
GO
-- Values of a separated list, one row each (column pvalor).
CREATE FUNCTION dbo.fnSplitTable(@lista nvarchar(max), @separador nchar(1))
RETURNS TABLE
AS
RETURN (SELECT LTRIM(RTRIM(value)) AS pvalor FROM STRING_SPLIT(@lista, @separador) WHERE LTRIM(RTRIM(value)) <> '')
GO
IF OBJECT_ID('dbo.fnParamconfigLeerInt') IS NOT NULL DROP FUNCTION dbo.fnParamconfigLeerInt
GO
-- Integer value of a configuration parameter; values are stored serialized as <int>n</int>.
CREATE FUNCTION dbo.fnParamconfigLeerInt(@id varchar(100))
RETURNS int
AS
BEGIN
    DECLARE @valor nvarchar(max)
    SELECT @valor = valor FROM dbo.paramconfig WHERE id = @id
    IF @valor IS NULL RETURN NULL
    RETURN CAST(REPLACE(REPLACE(@valor, '<int>', ''), '</int>', '') AS int)
END
GO
IF OBJECT_ID('dbo.fnSaldosArtBod') IS NOT NULL DROP FUNCTION dbo.fnSaldosArtBod
GO
-- Stock of each article in each warehouse up to a date: entries (movimiento = 1) less issues.
CREATE FUNCTION dbo.fnSaldosArtBod(@fecha datetime2, @articuloID nvarchar(450), @bodegasID nvarchar(max), @areadatosID nvarchar(max), @empresaID nvarchar(20))
RETURNS TABLE
AS
RETURN (
    SELECT i.articuloID, i.bodegaID, SUM(CASE WHEN i.movimiento = 1 THEN i.cantidad ELSE -i.cantidad END) AS SaldoCant
    FROM dbo.itinvent i
    WHERE i.fecha <= @fecha
      AND (@articuloID IS NULL OR i.articuloID = @articuloID)
      AND (@bodegasID IS NULL OR i.bodegaID IN (SELECT pvalor FROM dbo.fnSplitTable(@bodegasID, ',')))
      AND i.empresaID = CAST(@empresaID AS int)
    GROUP BY i.articuloID, i.bodegaID)
GO
IF OBJECT_ID('dbo.fnSaldoCuenta') IS NOT NULL DROP FUNCTION dbo.fnSaldoCuenta
GO
-- Balance (debits less credits) of an account and its sub-accounts up to a date, for the company and, if given, the data areas.
CREATE FUNCTION dbo.fnSaldoCuenta(@fecha datetime2, @cuentaID nvarchar(450), @areadatosID nvarchar(max), @empresaID nvarchar(20))
RETURNS TABLE
AS
RETURN (
    SELECT SUM(i.debito - i.credito) AS VrSaldoCuenta
    FROM dbo.itcontab i
    INNER JOIN dbo.documento d ON d.id = i.documentID
    WHERE d.fecha <= @fecha AND d.anulado = 0 AND d.empresaID = CAST(@empresaID AS int)
      AND i.cuentaID LIKE @cuentaID + '%'
      AND (@areadatosID IS NULL OR i.areadatosID IN (SELECT pvalor FROM dbo.fnSplitTable(@areadatosID, ','))))
GO
IF OBJECT_ID('dbo.sp_sync_rutavenprogramaciondia') IS NOT NULL DROP PROCEDURE dbo.sp_sync_rutavenprogramaciondia
GO
-- Visits of a seller's routes programmed between two dates, one row per visit, in route order.
CREATE PROCEDURE dbo.sp_sync_rutavenprogramaciondia @vendedorID nvarchar(450), @fechaInicio datetime2, @fechaFin datetime2
AS
BEGIN
    SET NOCOUNT ON
    SELECT p.fechainicio AS fecha, r.id AS rutavenID, d.id AS rutavendetID, d.clienteID, d.orden
    FROM dbo.rutavenprogramacion p
    INNER JOIN dbo.rutavendet d ON d.id = p.rutavendetID
    INNER JOIN dbo.rutaven r ON r.id = d.rutavenID
    WHERE r.vendedorID = @vendedorID AND p.fechainicio >= @fechaInicio AND p.fechainicio <= @fechaFin
    ORDER BY p.fechainicio, d.orden
END
GO
IF OBJECT_ID('dbo.fnCtasTipo') IS NOT NULL DROP FUNCTION dbo.fnCtasTipo
GO
-- Active accounts of an account type (cuenta.tipocta).
CREATE FUNCTION dbo.fnCtasTipo(@tipocuenta nvarchar(100), @empresaID nvarchar(20))
RETURNS TABLE
AS
RETURN (SELECT c.codigo AS cuentaID, CAST(0 AS bit) AS nocargarenfiltro FROM dbo.cuenta c WHERE c.tipocta = @tipocuenta AND c.inactivo = 0)
GO
IF OBJECT_ID('dbo.fnCtasSeleccion') IS NOT NULL DROP FUNCTION dbo.fnCtasSeleccion
GO
-- Active accounts of an account type, optionally only those of a code length.
CREATE FUNCTION dbo.fnCtasSeleccion(@tipocuenta nvarchar(100), @longitud int, @empresaID nvarchar(20))
RETURNS TABLE
AS
RETURN (SELECT c.codigo AS cuentaID, CAST(0 AS bit) AS nocargarenfiltro FROM dbo.cuenta c
        WHERE c.tipocta = @tipocuenta AND c.inactivo = 0 AND (@longitud IS NULL OR LEN(c.codigo) = @longitud))
GO
