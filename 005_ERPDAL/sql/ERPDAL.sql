-- Functions and procedures of the ERP database that the data layer's raw SQL and mapped functions call (and the work table of spNomiAjustesFinales).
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
IF OBJECT_ID('dbo.fnZonasVendedor') IS NOT NULL DROP FUNCTION dbo.fnZonasVendedor
GO
-- Zones where a seller has clients.
CREATE FUNCTION dbo.fnZonasVendedor(@vendedorID nvarchar(450), @empresaID nvarchar(20))
RETURNS TABLE
AS
RETURN (SELECT z.* FROM dbo.zona z WHERE z.codigo IN (SELECT c.zonaID FROM dbo.cliente c WHERE c.vendedorID = @vendedorID))
GO
IF OBJECT_ID('dbo.adm__promediosalarios') IS NOT NULL DROP FUNCTION dbo.adm__promediosalarios
GO
-- Salaries of an employee's contracts in force during a year: the fixed salary, plus the variable part when asked, one row each.
CREATE FUNCTION dbo.adm__promediosalarios(@ano int, @terceroID nvarchar(450), @soloFijo bit, @incluirVariable bit)
RETURNS TABLE
AS
RETURN (
    SELECT h.salfacprest + CASE WHEN @incluirVariable = 1 AND @soloFijo = 0 THEN h.salariovariable ELSE 0 END AS Promediosalarial
    FROM dbo.histosalario h
    INNER JOIN dbo.contrato c ON c.id = h.contratoID
    WHERE c.terceroID = @terceroID AND YEAR(h.fechadesde) <= @ano AND (h.fechahasta IS NULL OR YEAR(h.fechahasta) >= @ano))
GO
IF OBJECT_ID('dbo.st_GetDocumentoExportacionNomina') IS NOT NULL DROP PROCEDURE dbo.st_GetDocumentoExportacionNomina
GO
-- Payroll documents to export, given their ids as a list ([1,2,3] or 1,2,3). Columns named like others but for the case end in _2 (ERPContext.Model.cs).
CREATE PROCEDURE dbo.st_GetDocumentoExportacionNomina @documentosID nvarchar(max)
AS
BEGIN
    SET NOCOUNT ON
    SELECT d.id AS DocumentoID_2, d.anulado AS Anulado_2, d.fecha AS Fecha_2, d.numero AS Numero_2, CAST(d.inventariado AS nvarchar(5)) AS Inventariado, d.vrtotal AS Vrtotal,
           d.id AS documentoID, d.id, d.numero, d.fecha, d.fecha AS fechaexpedicion, d.fecfac, d.anulado, d.beneficiarioID, d.penefilegalID, d.empresaID,
           e.nombre AS razonsocial1, d.codigousuario, d.estado, d.fenvio, d.usuarioenvio, d.femail, d.usuarioemail, d.estadomail, d.idmensaje,
           d.checkeo, d.fcheckeo, d.usuariocheckeo
    FROM dbo.documento d
    LEFT JOIN dbo.empresa e ON e.id = d.empresaID
    WHERE d.id IN (SELECT CAST(pvalor AS int) FROM dbo.fnSplitTable(REPLACE(REPLACE(@documentosID, '[', ''), ']', ''), ','))
    ORDER BY d.id
END
GO
IF OBJECT_ID('dbo.spSaldosCXCP') IS NOT NULL DROP PROCEDURE dbo.spSaldosCXCP
GO
-- Receivable/payable balances per third party and document: accounting lines of the accounts given (prefixes, comma separated)
-- from @fecha1 to @fecha2, grouped by the document that the line settles (docrelaID) or its own document.
CREATE PROCEDURE dbo.spSaldosCXCP @fecha1 datetime2, @fecha2 datetime2, @cuentas nvarchar(max), @terceroID nvarchar(450), @vendedorID nvarchar(450),
    @areadatosID nvarchar(max), @verFacturas bit, @maxNivel int, @swCONTA bit, @swEmpleados bit, @empresaID nvarchar(20), @soloConSaldo bit
AS
BEGIN
    SET NOCOUNT ON
    SELECT i.terceroID, t.nombrecompleto AS terceroNombre, f.vendedorID, v.nombrecompleto AS vendedorNombre,
           f.id AS documentoID, f.fecha, f.prefijo, f.numero AS numeroDoc, f.fechavcto AS fechaven, f.tipo AS etiqueta,
           SUM(i.debito) AS debeML, SUM(i.credito) AS haberML
    FROM dbo.itcontab i
    INNER JOIN dbo.documento d ON d.id = i.documentID
    INNER JOIN dbo.documento f ON f.id = ISNULL(i.docrelaID, i.documentID)
    LEFT JOIN dbo.tercero t ON t.id = i.terceroID
    LEFT JOIN dbo.tercero v ON v.id = f.vendedorID
    WHERE d.anulado = 0 AND d.fecha <= @fecha2 AND d.empresaID = CAST(@empresaID AS int)
      AND EXISTS (SELECT 1 FROM dbo.fnSplitTable(@cuentas, ',') c WHERE i.cuentaID LIKE c.pvalor + '%')
      AND (@terceroID IS NULL OR i.terceroID = @terceroID)
      AND (@vendedorID IS NULL OR f.vendedorID = @vendedorID)
      AND (@areadatosID IS NULL OR i.areadatosID IN (SELECT pvalor FROM dbo.fnSplitTable(@areadatosID, ',')))
    GROUP BY i.terceroID, t.nombrecompleto, f.vendedorID, v.nombrecompleto, f.id, f.fecha, f.prefijo, f.numero, f.fechavcto, f.tipo
    HAVING MAX(d.fecha) >= @fecha1 AND (@soloConSaldo = 0 OR SUM(i.debito) <> SUM(i.credito))
    ORDER BY i.terceroID, f.fecha
END
GO
IF OBJECT_ID('dbo.fnCRMIncidencias') IS NOT NULL DROP FUNCTION dbo.fnCRMIncidencias
GO
-- CRM incidents with their client, users and follow-up count, filtered by id, client, states (lists) and a word.
CREATE FUNCTION dbo.fnCRMIncidencias(@incidenciaID int, @clienteID int, @vistaEstado nvarchar(max), @vistaEstadoExclu nvarchar(max), @tagsdefId nvarchar(max), @palabrabusqueda nvarchar(max))
RETURNS TABLE
AS
RETURN (
    SELECT i.id, i.titulo, i.descripcion, i.estado, i.resolucion, i.solucion, i.categoria, i.prioridad, i.urgencia, i.clienteID,
           ISNULL(i.contactoID, 0) AS contactoID, ISNULL(i.responsableID, 0) AS responsableID, i.logusucreoID, ISNULL(i.logusumodificoID, 0) AS logusumodificoID,
           CONVERT(nvarchar(30), i.logfechacreo, 121) AS logfechacreo, CONVERT(nvarchar(30), i.logfechamodi, 121) AS logfechamodi,
           CAST(DATEDIFF(day, i.logfechacreo, GETDATE()) AS nvarchar(20)) AS dias, CAST(DATEDIFF(hour, i.logfechacreo, GETDATE()) AS nvarchar(20)) AS horas,
           t.nombrecompleto AS nomcliente, t.email AS emailcliente, uc.nombre AS nomusucreo, um.nombre AS nomusumodi, ur.nombre AS nomusuresponsa,
           CAST(NULL AS nvarchar(200)) AS emailusuresponsable, CAST('incidencia' AS nvarchar(50)) AS tipocrmentidad,
           CAST((SELECT COUNT(*) FROM dbo.segincidencia s WHERE s.incidenciaID = i.id) AS nvarchar(20)) AS cntSegIncidencia,
           CAST(NULL AS nvarchar(200)) AS nomcontacto, CAST(NULL AS nvarchar(200)) AS emailcontacto, CAST(NULL AS nvarchar(200)) AS nombre1contacto,
           CAST(NULL AS nvarchar(200)) AS apellido1contacto, CAST(NULL AS nvarchar(200)) AS contactoc, CAST(NULL AS nvarchar(20)) AS notificado,
           CAST(NULL AS nvarchar(30)) AS ultfechanotif, CAST(NULL AS nvarchar(200)) AS tagdefp, CAST(NULL AS nvarchar(200)) AS tagdefc
    FROM dbo.incidencia i
    LEFT JOIN dbo.tercero t ON t.id = CAST(i.clienteID AS nvarchar(450))
    LEFT JOIN dbo.usuario uc ON uc.id = i.logusucreoID
    LEFT JOIN dbo.usuario um ON um.id = i.logusumodificoID
    LEFT JOIN dbo.usuario ur ON ur.id = i.responsableID
    WHERE (@incidenciaID IS NULL OR i.id = @incidenciaID)
      AND (@clienteID IS NULL OR i.clienteID = @clienteID)
      AND (@vistaEstado IS NULL OR i.estado IN (SELECT pvalor FROM dbo.fnSplitTable(@vistaEstado, ',')))
      AND (@vistaEstadoExclu IS NULL OR i.estado NOT IN (SELECT pvalor FROM dbo.fnSplitTable(@vistaEstadoExclu, ',')))
      AND (@palabrabusqueda IS NULL OR i.titulo LIKE '%' + @palabrabusqueda + '%' OR i.descripcion LIKE '%' + @palabrabusqueda + '%'))
GO
IF OBJECT_ID('dbo.fnContrato') IS NOT NULL DROP FUNCTION dbo.fnContrato
GO
-- Contracts with the payroll, periodicity, employee and cost area data that payroll liquidation reads; the caller filters by dates.
CREATE FUNCTION dbo.fnContrato(@fechaInicio datetime2, @fechaFin datetime2)
RETURNS TABLE
AS
RETURN (
    SELECT c.id, c.fechaini, c.fechafin, c.nominaID, n.periocidadnominaID, t.nombrecompleto AS nomempleado, n.nombre AS nomnomina,
           ISNULL(c.areacostoID, 0) AS areacostoID, a.nombre AS nomareacosto, c.tipocotizante, c.porcen_empleador,
           CAST(CASE WHEN c.estado = 'R' THEN 0 ELSE 1 END AS bit) AS estado, c.terceroID, c.numcontrato, c.empresaID, ISNULL(c.areadatosID, 0) AS areadatosID,
           c.horasmeslaboral, c.diasmeslaboral, c.horasturnolaboral, c.horasturnolaboralapagar, CAST(ISNULL(p.dias, 0) AS decimal(18, 2)) AS diasperiocidad,
           c.diasvaca, c.diasparavaca, c.tipoliquidacion, c.tipocontrato, c.tipovinculacion, c.ffinindemnizacion, c.motivoretiro
    FROM dbo.contrato c
    LEFT JOIN dbo.nomina n ON n.codigo = c.nominaID
    LEFT JOIN dbo.periocidadnomina p ON p.codigo = n.periocidadnominaID
    LEFT JOIN dbo.tercero t ON t.id = c.terceroID
    LEFT JOIN dbo.areacosto a ON a.id = c.areacostoID)
GO
IF OBJECT_ID('dbo.nomiresuliquidanomina') IS NULL
    CREATE TABLE dbo.nomiresuliquidanomina (empresaID int NOT NULL, contratoID int NOT NULL)
GO
IF OBJECT_ID('dbo.spNomiAjustesFinales') IS NOT NULL DROP PROCEDURE dbo.spNomiAjustesFinales
GO
-- Contracts that take the final adjustments of a payroll period: those in force during it, or for a final liquidation those that end in it.
-- The rows stay in dbo.nomiresuliquidanomina for the company (ERPContext.GetNomiResuLiquidaNomina reads them).
CREATE PROCEDURE dbo.spNomiAjustesFinales @docID int, @periodonominaID int, @liquidacionFinal bit, @empresaID nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    DELETE FROM dbo.nomiresuliquidanomina WHERE empresaID = CAST(@empresaID AS int)
    INSERT INTO dbo.nomiresuliquidanomina (empresaID, contratoID)
    SELECT c.empresaID, c.id
    FROM dbo.contrato c
    INNER JOIN dbo.periodonomi p ON p.id = @periodonominaID
    WHERE c.empresaID = CAST(@empresaID AS int) AND c.fechaini <= p.fechafin AND c.fechafin >= p.fechainicio
      AND (@liquidacionFinal = 0 OR c.fechafin <= p.fechafin)
END
GO
IF OBJECT_ID('dbo.fnNomiSalarioBase') IS NOT NULL DROP FUNCTION dbo.fnNomiSalarioBase
GO
-- Base hours of each contract's salary periods within a payroll period and the contract: days of overlap times the hours of its shift (8 if not given),
-- at most the month's hours for the period's days when @validarHorasMaximas.
CREATE FUNCTION dbo.fnNomiSalarioBase(@ano int, @mes int, @mesesPromediar int, @contratoID int, @periodonomiID int, @empresaID nvarchar(20), @validarHorasMaximas bit)
RETURNS TABLE
AS
RETURN (
    SELECT x.contratoID, x.periodonomiID, x.fechainiciopn, x.fechafinpn, x.fechadesdehs, x.fechahastahs, x.histosalarioID,
           CAST(CASE WHEN @validarHorasMaximas = 1 AND x.horas > x.maximo THEN x.maximo ELSE x.horas END AS decimal(18, 2)) AS horas
    FROM (
        SELECT h.contratoID, p.id AS periodonomiID, p.fechainicio AS fechainiciopn, p.fechafin AS fechafinpn,
               CASE WHEN c.fechaini > h.fechadesde THEN c.fechaini ELSE h.fechadesde END AS fechadesdehs,
               CASE WHEN h.fechahasta IS NULL OR c.fechafin < h.fechahasta THEN c.fechafin ELSE h.fechahasta END AS fechahastahs, h.id AS histosalarioID,
               (DATEDIFF(day, CASE WHEN h.fechadesde > p.fechainicio AND h.fechadesde > c.fechaini THEN h.fechadesde WHEN c.fechaini > p.fechainicio THEN c.fechaini ELSE p.fechainicio END,
                              CASE WHEN h.fechahasta IS NOT NULL AND h.fechahasta < p.fechafin AND h.fechahasta < c.fechafin THEN h.fechahasta
                                   WHEN c.fechafin < p.fechafin THEN c.fechafin ELSE p.fechafin END) + 1) * ISNULL(c.horasturnolaboral, 8) AS horas,
               ISNULL(c.horasmeslaboral, 240) * (DATEDIFF(day, p.fechainicio, p.fechafin) + 1) / 30 AS maximo
        FROM dbo.histosalario h
        INNER JOIN dbo.contrato c ON c.id = h.contratoID
        INNER JOIN dbo.periodonomi p ON p.id = @periodonomiID
        WHERE c.empresaID = CAST(@empresaID AS int) AND (@contratoID IS NULL OR c.id = @contratoID)
          AND h.fechadesde <= p.fechafin AND (h.fechahasta IS NULL OR h.fechahasta >= p.fechainicio)) x)
GO
IF OBJECT_ID('dbo.fnSaldosArtKitProd') IS NOT NULL DROP FUNCTION dbo.fnSaldosArtKitProd
GO
-- Stock up to a date of the components of each kit (artkit), in the warehouses given (comma separated) or all.
CREATE FUNCTION dbo.fnSaldosArtKitProd(@fecha datetime2, @articuloID nvarchar(450), @bodegaID nvarchar(max), @areadatosID nvarchar(max), @empresaID nvarchar(20))
RETURNS TABLE
AS
RETURN (
    SELECT k.articuloID, k.kitID AS kitid, a.nombre AS nomarticulo, ak.nombre AS nomkit,
           CAST(ISNULL((SELECT SUM(CASE WHEN i.movimiento = 1 THEN i.cantidad ELSE -i.cantidad END) FROM dbo.itinvent i
                        WHERE i.articuloID = k.articuloID AND i.fecha <= @fecha AND i.empresaID = CAST(@empresaID AS int)
                          AND (@bodegaID IS NULL OR i.bodegaID IN (SELECT pvalor FROM dbo.fnSplitTable(@bodegaID, ',')))), 0) AS int) AS SaldoCant
    FROM dbo.artkit k
    INNER JOIN dbo.articulo a ON a.codigo = k.articuloID
    INNER JOIN dbo.articulo ak ON ak.codigo = k.kitID
    WHERE @articuloID IS NULL OR k.kitID = @articuloID)
GO
IF OBJECT_ID('dbo.spSaldosArt') IS NOT NULL DROP PROCEDURE dbo.spSaldosArt
GO
-- Stock of the articles of a warehouse up to a date (entries less issues), those with movements only.
CREATE PROCEDURE dbo.spSaldosArt @empresaID nvarchar(20), @fechahasta datetime2, @bodegaID nvarchar(450)
AS
BEGIN
    SET NOCOUNT ON
    SELECT i.articuloID, a.nombre AS nomarticulo, i.bodegaID, SUM(CASE WHEN i.movimiento = 1 THEN i.cantidad ELSE -i.cantidad END) AS SaldoCant
    FROM dbo.itinvent i
    LEFT JOIN dbo.articulo a ON a.codigo = i.articuloID
    WHERE i.empresaID = CAST(@empresaID AS int) AND i.fecha <= @fechahasta AND i.bodegaID = @bodegaID
    GROUP BY i.articuloID, a.nombre, i.bodegaID
    ORDER BY i.articuloID
END
GO
IF OBJECT_ID('dbo.fnSaldosParaDepreciar') IS NOT NULL DROP FUNCTION dbo.fnSaldosParaDepreciar
GO
-- Balances to depreciate up to a cut-off date: for each fixed-asset account set up in dbo.deprecia, the balance of the account (vrSaldo) and of its
-- accumulated depreciation account (vrSaldoDep) per article, cost centre and data area, with the account's depreciation data.
CREATE FUNCTION dbo.fnSaldosParaDepreciar(@fechaCorte datetime2, @cuentaID nvarchar(450), @articuloID nvarchar(450), @bodegaID nvarchar(450), @lineaID nvarchar(450),
    @terceroID nvarchar(450), @ccostoID nvarchar(450), @areadatosID nvarchar(max), @empresaID nvarchar(20))
RETURNS TABLE
AS
RETURN (
    SELECT i.areadatosID, i.articuloID, i.ccostoID, p.ctadepID, p.ctagasto2ID, p.ctagastoID, p.cuentaID, p.empresaID, CAST(p.meses AS nvarchar(10)) AS meses,
           CAST(SUM(CASE WHEN i.cuentaID = p.cuentaID THEN i.debito - i.credito ELSE 0 END) AS decimal(18, 2)) AS vrSaldo,
           CAST(SUM(CASE WHEN i.cuentaID = p.ctadepID THEN i.debito - i.credito ELSE 0 END) AS decimal(18, 2)) AS vrSaldoDep,
           p.psalva, p.vrsalva, p.metododeprecia, p.librodepreciaID, p.factorconsumoID, p.consumoestimado, l.nombre AS nomlibrodeprecia,
           c.nombre AS nomcuentaactivofijo, p.areadatosdepreciaID
    FROM dbo.deprecia p
    INNER JOIN dbo.itcontab i ON i.cuentaID = p.cuentaID OR i.cuentaID = p.ctadepID
    INNER JOIN dbo.documento d ON d.id = i.documentID
    LEFT JOIN dbo.cuenta c ON c.codigo = p.cuentaID
    LEFT JOIN dbo.atflibrodeprecia l ON l.id = p.librodepreciaID
    WHERE d.anulado = 0 AND d.fecha <= @fechaCorte AND d.empresaID = CAST(@empresaID AS int) AND p.empresaID = d.empresaID
      AND (@cuentaID IS NULL OR p.cuentaID = @cuentaID)
      AND (@articuloID IS NULL OR i.articuloID = @articuloID)
      AND (@bodegaID IS NULL OR i.bodegaID = @bodegaID)
      AND (@lineaID IS NULL OR i.articuloID IN (SELECT a.codigo FROM dbo.articulo a WHERE a.lineaID = @lineaID))
      AND (@terceroID IS NULL OR i.terceroID = @terceroID)
      AND (@ccostoID IS NULL OR i.ccostoID = @ccostoID)
      AND (@areadatosID IS NULL OR i.areadatosID IN (SELECT pvalor FROM dbo.fnSplitTable(@areadatosID, ',')))
    GROUP BY i.areadatosID, i.articuloID, i.ccostoID, p.ctadepID, p.ctagasto2ID, p.ctagastoID, p.cuentaID, p.empresaID, p.meses, p.psalva, p.vrsalva,
             p.metododeprecia, p.librodepreciaID, p.factorconsumoID, p.consumoestimado, l.nombre, c.nombre, p.areadatosdepreciaID)
GO
IF OBJECT_ID('dbo.cuentatipocuenta') IS NULL
    CREATE TABLE dbo.cuentatipocuenta (idenum int NOT NULL, cuentaID nvarchar(450) NOT NULL)
GO
IF OBJECT_ID('dbo.vwCtas0') IS NOT NULL DROP VIEW dbo.vwCtas0
GO
-- Account type of each account (dbo.ctas); CuentaRepositoryEF.ActualizarCuentatipocuenta copies it into dbo.cuentatipocuenta with the type's enumeration id.
CREATE VIEW dbo.vwCtas0
AS
SELECT cuentaID, tipocuentaEnum FROM dbo.ctas
GO
-- Document classes of the document types (DocumentRepositoryEF.SearchDocumentResults joins them by clasedocID)
CREATE VIEW dbo.vwDimClaseDocumento
AS
SELECT DISTINCT clasedoc AS clasedocID FROM dbo.tipodoc
GO
