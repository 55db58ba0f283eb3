/*
 * Extends the EF Core context with session defaults, database-function queries, raw SQL queries,
 * and helpers for saving and detaching. Both constructors run IniciarSesion. A context built
 * without a configured provider falls back to the connection string in settings. Table-valued
 * functions return composable IQueryable results that run only when enumerated, while the raw SQL
 * methods run at once and return lists, passing CurrentTransactionEnterpriseID where the query
 * filters by enterprise. Saving goes either through DbContext's own SaveChangesAsync or through
 * the bulk extensions, and the detach helpers stop tracking a documento and chosen child
 * collections.
 */
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.AccountsReceivable;
using ERP.Entities.Results.Accounting;
using ERP.Entities.Results.Inventory;
using ERP.Entities.Results.Payroll;
using Microsoft.EntityFrameworkCore;
using Z.EntityFramework.Extensions;

namespace ERP.DAL.Core
{
    /// <summary>
    /// Contexto EF del ERP: tablas, vistas y resultados de consultas de la base de datos SQL Server.
    /// </summary>
    public partial class ERPContext : DbContext
    {
        /// <summary>
        /// Runs IniciarSesion so AppDataAccessInfo and AllowedDataAreasForCurrentUser hold values
        /// before any query reads them.
        /// </summary>
        public ERPContext()
        {
            IniciarSesion();
        }

        /// <summary>
        /// Options supplied here usually already choose a provider, which makes OnConfiguring skip
        /// its fallback; session data is set up exactly as in the parameterless constructor.
        /// </summary>
        public ERPContext(DbContextOptions<ERPContext> options)
            : base(options)
        {
            IniciarSesion();
        }

        /// <summary>Sin opciones (new ERPContext(), p. ej. ValidadorTercero): la conexión que guardó CambiarCS.CambiarConexion.</summary>
        protected override void OnConfiguring(DbContextOptionsBuilder optionsBuilder)
        {
            // IsConfigured is true when the constructor options already picked a provider, so that
            // connection wins and the settings string applies only to a bare new ERPContext().
            if (!optionsBuilder.IsConfigured)
                optionsBuilder.UseSqlServer(ERP.DAL.Properties.Settings.Default.gestionConnectionStringUser);
        }

        /// <summary>Empresa de la transacción en curso, como texto (parámetro de las funciones y procedimientos).</summary>
        public string CurrentTransactionStrEnterpriseID => CurrentTransactionEnterpriseID.ToString();

        /// <summary>Datos de sesión vacíos: sin restricción de áreas de datos.</summary>
        private void IniciarSesion()
        {
            // New instances are created per context, so each context starts with its own session
            // data.
            AppDataAccessInfo = new AppDataAccessInfo();
            AllowedDataAreasForCurrentUser = new List<int>();
        }

        #region Funciones de la base de datos (tabla)

        /// <summary>
        /// The lambda is never run as C#: FromExpression hands the call to EF Core, which
        /// translates it into the database function mapped to this method, so the self-reference
        /// does not recurse. Filters and joins added by the caller run on the server, and nothing
        /// executes until the result is enumerated.
        /// </summary>
        public IQueryable<zona> GetZonasVendedor(string vendedorID, string empresaID)
            => FromExpression(() => GetZonasVendedor(vendedorID, empresaID));

        /// <summary>
        /// Same FromExpression pattern as above; contratoID is nullable, so a caller can pass null
        /// as the SQL argument.
        /// </summary>
        public IQueryable<NomiSalarioBase_Result> GetNomiSalarioBase(int año, int mes, int mesesPromediar, int? contratoID, int periodonomiID, string empresaID, bool validarHorasMaximas)
            => FromExpression(() => GetNomiSalarioBase(año, mes, mesesPromediar, contratoID, periodonomiID, empresaID, validarHorasMaximas));

        public IQueryable<SaldosArtBod_Result> GetSaldosArtBod(DateTime fecha, string articuloID, string bodegasID, string areadatosID, string empresaID)
            => FromExpression(() => GetSaldosArtBod(fecha, articuloID, bodegasID, areadatosID, empresaID));

        public IQueryable<SaldosArtKitProd_Result> GetSaldosArtKitProd(DateTime fecha, string articuloID, string bodegaID, string areadatosID, string empresaID)
            => FromExpression(() => GetSaldosArtKitProd(fecha, articuloID, bodegaID, areadatosID, empresaID));

        public IQueryable<CtasTipo_Result> GetCtasTipo(string tipocuenta, string empresaID)
            => FromExpression(() => GetCtasTipo(tipocuenta, empresaID));

        /// <summary>
        /// Returns CtasTipo_Result like GetCtasTipo, so both database functions must produce the
        /// same column shape.
        /// </summary>
        public IQueryable<CtasTipo_Result> GetCtasSeleccion(string tipocuenta, int? longitud, string empresaID)
            => FromExpression(() => GetCtasSeleccion(tipocuenta, longitud, empresaID));

        public IQueryable<SaldoCuenta_Result> GetSaldoCuenta(DateTime fecha, string cuentaID, string areadatosID, string empresaID)
            => FromExpression(() => GetSaldoCuenta(fecha, cuentaID, areadatosID, empresaID));

        public IQueryable<SaldosParaDepreciar_Result> GetSaldosParaDepreciar(DateTime fechaCorte, string cuentaID, string articuloID, string bodegaID, string lineaID, string terceroID, string ccostoID, string areadatosID, string empresaID)
            => FromExpression(() => GetSaldosParaDepreciar(fechaCorte, cuentaID, articuloID, bodegaID, lineaID, terceroID, ccostoID, areadatosID, empresaID));

        /// <summary>Contratos con vigencia en el periodo (lista en memoria).</summary>
        public List<Contrato_Result> GetContrato(DateTime fechaInicio, DateTime fechaFin)
            => ContratosVigentes(fechaInicio, fechaFin).ToList();

        /// <summary>
        /// GetContrato materializes this query with ToList; callers needing more server-side
        /// filtering should compose on this IQueryable instead.
        /// </summary>
        public IQueryable<Contrato_Result> ContratosVigentes(DateTime fechaInicio, DateTime fechaFin)
            => FromExpression(() => ContratosVigentes(fechaInicio, fechaFin));

        public IQueryable<CRMIncidencias_Result> GetCRMIncidencias(int? incidenciaID, int? clienteID, string vistaEstado, string vistaEstadoExclu, string tagsdefId, string palabrabusqueda)
            => FromExpression(() => GetCRMIncidencias(incidenciaID, clienteID, vistaEstado, vistaEstadoExclu, tagsdefId, palabrabusqueda));

        public IQueryable<PromedioSalarios_Result> adm__promediosalarios(int año, string terceroID, bool soloFijo, bool incluirVariable)
            => FromExpression(() => adm__promediosalarios(año, terceroID, soloFijo, incluirVariable));

        #endregion

        #region Procedimientos y consultas

        /// <summary>Fecha y hora del servidor de base de datos.</summary>
        public DateTime GetDateTime() => this.ExecuteDbCommandScalar<DateTime>("SELECT GETDATE()");

        /// <summary>Resultado de dbo.spNomiAjustesFinales para la empresa de la transacción (tabla dbo.nomiresuliquidanomina).</summary>
        public List<NomiResuLiquidaNomina_Result> GetNomiResuLiquidaNomina()
            => Set<NomiResuLiquidaNomina_Result>().FromSqlRaw("SELECT contratoID FROM dbo.nomiresuliquidanomina WHERE empresaID = {0}", CurrentTransactionEnterpriseID).ToList();

        /// <summary>Tablas que referencian a la tabla dada (llaves foráneas).</summary>
        public List<InfoTableRelationsResult> GetTableRelationsResults(string tableName, string schemaName)
            => Set<InfoTableRelationsResult>().FromSqlRaw(
                @"SELECT OBJECT_SCHEMA_NAME(fk.parent_object_id) AS FKTABLE_OWNER, OBJECT_NAME(fk.parent_object_id) AS FKTABLE_NAME, c.name AS FKCOLUMN_NAME
                  FROM sys.foreign_keys fk
                  JOIN sys.foreign_key_columns fkc ON fkc.constraint_object_id = fk.object_id
                  JOIN sys.columns c ON c.object_id = fkc.parent_object_id AND c.column_id = fkc.parent_column_id
                  WHERE fk.referenced_object_id = OBJECT_ID({0} + '.' + {1})", schemaName, tableName).ToList();

        /// <summary>Saldos de cartera (CxC/CxP) por tercero: dbo.spSaldosCXCP.</summary>
        public Task<List<SaldosCXCPTer_Result>> GetSaldosCXCPAsync(DateTime fecha1, DateTime fecha2, string cuentas, string terceroID, string vendedorID, string areadatosID,
            bool verFacturas, int maxNivel, bool swCONTA, bool? swEmpleados, string empresaID, bool soloConSaldo)
            => Set<SaldosCXCPTer_Result>().FromSqlRaw("EXEC dbo.spSaldosCXCP {0},{1},{2},{3},{4},{5},{6},{7},{8},{9},{10},{11}",
                fecha1, fecha2, cuentas, terceroID, vendedorID, areadatosID, verFacturas, maxNivel, swCONTA, swEmpleados, empresaID, soloConSaldo).ToListAsync();

        #endregion

        #region Guardado

        /// <summary>Guarda con el SaveChanges de EF (sin las rutinas de guardado masivo).</summary>
        public Task<int> SaveChangesNativeAsync(bool acceptAllChangesOnSuccess = true) => base.SaveChangesAsync(acceptAllChangesOnSuccess);

        /// <summary>
        /// Sends all tracked changes through the bulk extension rather than DbContext.SaveChanges;
        /// ignoreCheckConstraint is forwarded unchanged.
        /// </summary>
        public void BulkSaveChanges(bool ignoreCheckConstraint = false) => DbContextBulkExtensions.BulkSaveChanges(this, ignoreCheckConstraint);

        public Task BulkSaveChangesAsync(bool ignoreCheckConstraint = false) => DbContextBulkExtensions.BulkSaveChangesAsync(this, ignoreCheckConstraint);

        /// <summary>
        /// Makes the same call as BulkSaveChangesAsync, so the two methods behave identically.
        /// </summary>
        public Task BulkSaveChangesV2Async(bool ignoreCheckConstraint = false) => DbContextBulkExtensions.BulkSaveChangesAsync(this, ignoreCheckConstraint);

        /// <summary>Desasocia del contexto el documento y, según se pida, sus detalles.</summary>
        public void DetachDocumento(documento doc, bool detachitarts = false, bool detachItfpagos = false, bool detachItcontab = false, bool detachFlujodocs = false, bool detachItemsCambio = false, bool detachItEstadoFe = false)
        {
            // A null documento, as returned by the id overload when nothing is tracked, makes the
            // call a no-op.
            if (doc == null)
                return;
            // Child collections are detached before the parent, each flag touching only its own
            // collection; a null collection is skipped inside DetachAll.
            if (detachitarts) DetachAll(doc.itarts);
            if (detachItfpagos) DetachAll(doc.itfpagos);
            if (detachItcontab) DetachAll(doc.itcontabs);
            if (detachFlujodocs) DetachAll(doc.flujodocs);
            if (detachItemsCambio) DetachAll(doc.itemscambios);
            if (detachItEstadoFe) DetachAll(doc.itestadofes);
            // Detaching only ends tracking; child rows whose flag was false stay tracked and can
            // still be saved.
            Entry(doc).State = EntityState.Detached;
        }

        public void DetachDocumento(int documentID, bool detachitarts = false, bool detachItcontab = false, bool detachItdc = false, bool detachIai = false)
        {
            // Local looks only at entities this context already tracks, with no database query; no
            // match gives null, and two tracked rows with the same id make SingleOrDefault throw.
            var doc = documento.Local.SingleOrDefault(t => t.id == documentID);
            // Arguments are positional: the third is detachItfpagos, fixed to false, and the
            // fourth is detachItcontab, true when any of detachItcontab, detachItdc or detachIai
            // is true. For example (id, false, false, true, false) detaches itcontabs and the
            // documento, while flujodocs, itemscambios and itestadofes are never detached by this
            // overload.
            DetachDocumento(doc, detachitarts, false, detachItcontab || detachItdc || detachIai);
        }

        private void DetachAll<T>(IEnumerable<T> items) where T : class
        {
            // A null collection means there is nothing to detach.
            if (items == null)
                return;
            // ToList takes a snapshot first, so the loop never enumerates a collection that might
            // change while its entities are detached.
            foreach (var item in items.ToList())
                Entry(item).State = EntityState.Detached;
        }

        #endregion
    }
}
