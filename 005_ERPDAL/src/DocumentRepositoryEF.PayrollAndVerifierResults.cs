/*
 * Reads and updates `documento` records and their item and line tables through the context `DC`.
 * Most queries keep to the enterprise in `DC.CurrentTransactionEnterpriseID`. Payroll listings
 * share two steps: a status-exclusion array that switches on "Traslado", and a second projection
 * that drops any document referenced by another document in a given state. Verifier queries build
 * grouping keys and amounts for review screens; `UpdateCollectionsPaymentDates` then writes the
 * chosen payment dates back through the same context. `RevertirCantCruzaConItartsCompras` saves
 * each item on its own and retries when a concurrency conflict occurs.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Exceptions;
using ERP.Entities.Results.Document;
using ERP.Entities.DataTableTemp;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.Constants;
using ERP.Entities.Common.Payroll;
using ERP.Entities.Payroll;
using ERP.Entities.Results.Payroll;
using Z.BulkOperations;
using Z.EntityFramework.Plus;
using ERP.DAL.Core;

namespace ERP.DAL
{
    #region Repositories EF(Entity Framework)
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    {
        /// <summary>
        /// Counts documents waiting to be sent electronically for the current enterprise. A
        /// document counts only if its type class is one of the five listed sale classes, its type
        /// is marked electronic, and it is not annulled but is posted (`imputado`). The whole
        /// filter is translated to SQL, so the count runs in the database and no rows are loaded.
        /// </summary>
        public async Task<int> GetConteoProcesosElectronicosPendientes() => await DC.documento
                               .CountAsync(t =>
                               t.estadofe == TipoEstadoFE.PendienteEnviar &&
                               t.empresaID == DC.CurrentTransactionEnterpriseID &&
                               new string[] { ClasesComprobante.FacturaDeVenta.Codigo, ClasesComprobante.NotaDebitoVenta.Codigo, ClasesComprobante.DevolucionesEnVenta.Codigo, ClasesComprobante.FacturaServiciosMensuales.Codigo, ClasesComprobante.FacturaPOS.Codigo }.Contains(t.tipodoc.clasedoc) &&
                               t.tipodoc.eselectronica == true &&
                               t.anulado == false &&
                               t.imputado == true);

        /// <summary>
        /// Subtracts each purchase item's crossed quantity from the item it references through
        /// `itartrID`, saving after every item. Items with no reference, or with a null or zero
        /// `cantcruza`, are skipped. The method returns true whenever it finishes; a missing
        /// referenced record or a non-concurrency save error ends it with an exception instead.
        /// </summary>
        public bool RevertirCantCruzaConItartsCompras(List<itart> Itarts)
		{
            // Each item gets its own retry loop, so a conflict on one item does not repeat work
            // already saved for earlier items.
            foreach (var item in Itarts)
            {
                // Set only by the concurrency catch below; it is what makes the do-while run the
                // same item again.
                bool refreshRequired = false;
                do
                {
                    // Cleared at the top of each pass so that one successful save ends the loop
                    // even after an earlier retry.
                    refreshRequired = false;
                    // Null `cantcruza` counts as zero, so such items are left alone and the break
                    // skips the save.
                    if (item.itartrID == null || (item.cantcruza ?? 0) == 0)
                        break;

                    // Taken from the incoming item and not from the referenced record, so a retry
                    // subtracts the same amount again from freshly loaded values.
                    var cantcruza = item.cantcruza ?? 0;
                    // Loaded again on every pass, so a retry works on the values brought back by
                    // `Reload` and not on the stale ones.
                    var itart = UOW.ItartRepo.GetById(item.itartrID);
                    // A dangling `itartrID` stops the whole run; items saved earlier in the loop
                    // stay saved.
                    if (itart == null)
                        throw new ApplicationException($"No se encontró el registro de control de itart item {item.itartrID}");

                    // The subtraction happens only while the referenced quantity is above zero.
                    // For example, 10 with an item quantity of 4 leaves 6. A referenced value of 0
                    // or less is left unchanged, but the save below still runs.
                    if (itart.cantcruza > 0)
                        itart.cantcruza -= cantcruza;

                    // `BulkSaveChanges` comes from the Z.EntityFramework extensions and writes
                    // every pending change in the context, not only this item.
                    try
					{
                        BulkSaveChanges();
                    }
                    catch (DbUpdateConcurrencyException ex)
                    {
                        // Each conflicting entry is refreshed from the database so that the next
                        // pass sees current values and does not conflict again on the same data.
                        foreach (var entry in ex.Entries)
                        {                     
                            entry.Reload();
                        }               
                        // Triggers another pass for the same item after the refresh.
                        refreshRequired = true;                      
                    }
                    catch (Exception ex)
					{                     
                        // Any other failure is passed on to the caller and ends the loop for all
                        // remaining items.
                        throw ex;
					}

                } while (refreshRequired);               
            }

            // Reached only when every item was processed without an unhandled exception.
            return true;
        }

        /// <summary>Ítems de artículo con los datos del documento al que pertenecen.</summary>
        private IQueryable<ItartGeneralResult> GetItartGeneralResultQuery()
        {
            // The inner join drops items whose `documentID` has no matching document. Each row
            // carries the document's state, dispatch flags and enterprise, so callers can filter
            // on them without another join.
            return from t in DC.itart
                   join d in DC.documento on t.documentID equals d.id
                   select new ItartGeneralResult
                   {
                       // Only the item's own ids, article and quantity are taken from `itart`; the
                       // other fields come from the joined document.
                       id = t.id,
                       itartrID = t.itartrID,
                       documentID = d.id,
                       articuloID = t.articuloID,
                       cantidad = t.cantidad,
                       estado = d.estado,
                       despachodirecto = d.despachodirecto,
                       ordenpadre = d.ordenpadre,
                       empresaID = d.empresaID
                   };
        }

        /// <summary>
        /// Filters the shared item query by one of two id lists; nothing is read until
        /// `ToListAsync`.
        /// </summary>
        public async Task<List<ItartGeneralResult>> GetItartGeneralResults(List<int> itartIds, List<int> itartRIds = null) {

            var query = GetItartGeneralResultQuery();

            // When `itartRIds` is given it takes precedence and `itartIds` is ignored; an empty
            // list yields no rows.
            if (itartRIds != null)
            {
                // Matches items by the record they reference, casting the nullable `itartrID` to
                // int for the comparison.
                query = query.Where(t => itartRIds.Contains((int)t.itartrID));
            }
            else
            {
                // Used when no reference list is passed; it matches the items' own ids.
                query = query.Where(t => itartIds.Contains(t.id));
            }

            return await query.ToListAsync();
        }

        /// <summary>
        /// Returns items of documents that are in transport dispatch, are not direct dispatches,
        /// have no parent order, and belong to the current enterprise.
        /// </summary>
        public async Task<List<ItartGeneralResult>> GetItartGeneralDespachoEnProcesoTransporteResults() {

            var query = GetItartGeneralResultQuery();

            // A `despachodirecto` of null is treated the same as false, so documents without the
            // flag set are included.
            query = query.Where(t => t.estado == TipoEstado.DespachoEnProcesoTransporte && (t.despachodirecto == null || t.despachodirecto == false) && t.ordenpadre == null && t.empresaID == DC.CurrentTransactionEnterpriseID );

            return await query.ToListAsync();
        }

        /// <summary>
        /// Lists payroll-class documents in the inclusive date range for the current enterprise.
        /// `pAsunto` and `pMensaje` act both as a switch for the status exclusion and as the states
        /// that mark a document as replaced. Only rows left with `anulado` false are returned.
        /// </summary>
        public async Task<List<DocumentoNominaResult>> GetDocumentosNomina(DateTime Fecha1, DateTime Fecha2, string pAsunto, string pMensaje)
        {
            // Read once into a local so the value is passed into the query as a parameter.
            var benEmpresaID = DC.CurrentTransactionEnterpriseID;
            // Becomes 1 when the temporary table `#Cruzasaldocontabili` exists for this unit of
            // work, and 0 otherwise. The digit is appended to `numero` after the legal beneficiary
            // id and a dash, so id 55 with the table present gives "55-1".
            var Contabilbenef = (SqlTemporaryTableHelper.Instance.Exist("#Cruzasaldocontabili", UOW) == true ? 1 : 0);

            // The first filter removes the states in a two-item array. Each slot holds "zz" when
            // its parameter is "Traslado" and "anulado" otherwise, so only when both are
            // "Traslado" do documents in state "anulado" pass. The second projection sets
            // `anulado` to true when any document points to this one through `documentoID` and is
            // in state `pAsunto` or `pMensaje`; the final Where then drops those rows. When the
            // company's nature record has id 7001, `razonsocial1` joins its four name parts with
            // spaces; otherwise the company name is used.
            return await DC.documento
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.cuenta.itpuc)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.ccosto)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.areadatos)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.documentoNavigation)                
                .Include(a => a.empresa)
                .Include(a => a.penefilegal.ciudad1)
                .Where(a => a.eacredosem == true
                && !new string[]{ (pAsunto == "Traslado" ? "zz" : "anulado") , (pMensaje == "Traslado" ? "zz" : "anulado") }.Contains(a.estado)
                && new string[] { "ANBN", "ANG", "CONC", "NOMRE", "PLANILAPILA", "PRE", "NOMPR", "NOMFCSHPRDUC", "LIQPOSLAB","NOMDES", "NMLFU", "NMLOBLIQRRLLBNFCRCEROS", "NOMAJEDIAS", "NOMGNRCNTRCTOPRLBNFCS" }.Contains(a.tipodoc.clasedoc)
                && a.fecha >= Fecha1 && a.fecha <= Fecha2
                && (a.empresaID == benEmpresaID))
                .Select(a => new DocumentoNominaResult
                {
                    documentoID = a.id,
                    id = a.id,
                    numero = a.penefilegal.id + "-" + Contabilbenef.ToString(),
                    fecha = a.fecha,
                    fechaexpedicion = a.fecha,
                    fecfac = a.fecfac,
                    anulado = a.anulado,
                    beneficiarioID = a.beneficiarioID,
                    penefilegalID = a.penefilegalID,
                    empresaID = a.empresaID,
                    razonsocial1 = a.empresa.penaturaleza.id == 7001
                    ? a.empresa.penaturaleza.nombre1
                    + " " + a.empresa.penaturaleza.nombre2
                    + " " + a.empresa.penaturaleza.apellido1
                    + " " + a.empresa.penaturaleza.apellido2
                    : a.empresa.nombre,
                    codigousuario = a.codigousuario,
                    estado = a.estado,
                    fenvio = a.fenvio,
                    usuarioenvio = a.usuarioenvio,
                    femail = a.femail,
                    usuarioemail = a.usuarioemail,
                    estadomail = a.estadomail,
                    idmensaje = a.idmensaje,
                    checkeo = a.checkeo,
                    fcheckeo = a.fcheckeo,
                    usuariocheckeo = a.usuariocheckeo
                })
                .Select(a => new DocumentoNominaResult
                {
                    documentoID = a.documentoID,
                    id = a.id,
                    numero = a.numero,
                    fecha = a.fecha,
                    fechaexpedicion = a.fechaexpedicion,
                    fecfac = a.fecfac,
                    anulado = DC.documento.Any(b => b.documentoID == a.documentoID && new string[] { pAsunto, pMensaje }.Contains(b.estado))
                              ? true
                              : a.anulado,
                    beneficiarioID = a.beneficiarioID,
                    penefilegalID = a.penefilegalID,
                    empresaID = a.empresaID,
                    razonsocial1 = a.razonsocial1,
                    codigousuario = a.codigousuario,
                    estado = a.estado,
                    fenvio = a.fenvio,
                    usuarioenvio = a.usuarioenvio,
                    femail = a.femail,
                    usuarioemail = a.usuarioemail,
                    estadomail = a.estadomail,
                    idmensaje = a.idmensaje,
                    checkeo = a.checkeo,
                    fcheckeo = a.fcheckeo,
                    usuariocheckeo = a.usuariocheckeo
                })
                .Where(c => c.anulado == false)                 
                .ToListAsync();
        }

        /// <summary>
        /// Same as the overload above, but first limited to the document ids in `IDs`. An empty
        /// list returns nothing.
        /// </summary>
        public async Task<List<DocumentoNominaResult>> GetDocumentosNomina(List<int> IDs, DateTime Fecha1, DateTime Fecha2, string pAsunto, string pMensaje)
        {
            // Read once so the enterprise id goes into the query as a parameter value.
            var benEmpresaID = DC.CurrentTransactionEnterpriseID;
            // Same 1 or 0 flag as in the other overload, appended to `numero` after a dash.
            var Contabilbenef = (SqlTemporaryTableHelper.Instance.Exist("#Cruzasaldocontabili", UOW) == true ? 1 : 0);

            // Filters by ids, payroll classes, dates, enterprise and the "Traslado"/"zz" status
            // exclusion. The second projection then marks a document annulled when another
            // document references it through `documentoID` in state `pAsunto` or `pMensaje`, and
            // the last Where drops those rows.
            var EList = await DC.documento
                .Where(a => IDs.Contains(a.id)
                && a.eacredosem == true
                && !new string[] { (pAsunto == "Traslado" ? "zz" : "anulado"), (pMensaje == "Traslado" ? "zz" : "anulado") }.Contains(a.estado)
                && new string[] { "ANBN", "ANG", "CONC", "NOMRE", "PLANILAPILA", "PRE", "NOMPR", "NOMFCSHPRDUC", "LIQPOSLAB","NOMDES", "NMLFU", "NMLOBLIQRRLLBNFCRCEROS", "NOMAJEDIAS", "NOMGNRCNTRCTOPRLBNFCS" }.Contains(a.tipodoc.clasedoc)
                && a.fecha >= Fecha1 && a.fecha <= Fecha2
                && (a.empresaID == benEmpresaID)
                )
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.cuenta.itpuc)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.ccosto)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.areadatos)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.documentoNavigation)
                .Include(a => a.empresa)
                .Include(a => a.penefilegal.ciudad1)
                .Select(a => new DocumentoNominaResult
                {
                    documentoID = a.id,
                    id = a.id,
                    numero = a.penefilegal.id + "-" + Contabilbenef.ToString(),
                    fecha = a.fecha,
                    fechaexpedicion = a.fecha,
                    fecfac = a.fecfac,
                    anulado = a.anulado,
                    beneficiarioID = a.beneficiarioID,
                    penefilegalID = a.penefilegalID,
                    empresaID = a.empresaID,
                    razonsocial1 = a.empresa.penaturaleza.id == 7001
                    ? a.empresa.penaturaleza.nombre1
                    + " " + a.empresa.penaturaleza.nombre2
                    + " " + a.empresa.penaturaleza.apellido1
                    + " " + a.empresa.penaturaleza.apellido2
                    : a.empresa.nombre,
                    codigousuario = a.codigousuario,
                    estado = a.estado,
                    fenvio = a.fenvio,
                    usuarioenvio = a.usuarioenvio,
                    femail = a.femail,
                    usuarioemail = a.usuarioemail,
                    estadomail = a.estadomail,
                    idmensaje = a.idmensaje,
                    checkeo = a.checkeo,
                    fcheckeo = a.fcheckeo,
                    usuariocheckeo = a.usuariocheckeo
                })
                .Select(a => new DocumentoNominaResult
                {
                    documentoID = a.documentoID,
                    id = a.id,
                    numero = a.numero,
                    fecha = a.fecha,
                    fechaexpedicion = a.fechaexpedicion,
                    fecfac = a.fecfac,
                    anulado = DC.documento.Any(b => b.documentoID == a.documentoID && new string[] { pAsunto, pMensaje }.Contains(b.estado))
                              ? true
                              : a.anulado,
                    beneficiarioID = a.beneficiarioID,
                    penefilegalID = a.penefilegalID,
                    empresaID = a.empresaID,
                    razonsocial1 = a.razonsocial1,
                    codigousuario = a.codigousuario,
                    estado = a.estado,
                    fenvio = a.fenvio,
                    usuarioenvio = a.usuarioenvio,
                    femail = a.femail,
                    usuarioemail = a.usuarioemail,
                    estadomail = a.estadomail,
                    idmensaje = a.idmensaje,
                    checkeo = a.checkeo,
                    fcheckeo = a.fcheckeo,
                    usuariocheckeo = a.usuariocheckeo
                })
                .Where(c => c.anulado == false)
                .ToListAsync();

            // Documents that are annulled, or are referenced by a document in one of the two given
            // states, are not in this list.
            return EList;
        }

        /// <summary>
        /// Lists documents of class "CDC" only, with `fechaexpedicion` taken from the parameter and
        /// not from the document date. Unlike the payroll listings, its second projection copies
        /// `anulado` unchanged, so referencing documents do not exclude a row; only documents
        /// already annulled are dropped.
        /// </summary>
        public async Task<List<DocumentoNominaResult>> GetDocumentosNominaCertificadoIngresosYRetenciones(DateTime pFecha1, DateTime pFecha2, string ciudadID, DateTime fechaexpedicion, string pAsunto, string pMensaje)
        {
            // Read once so the current enterprise is passed into the query as a parameter.
            var benEmpresaID = DC.CurrentTransactionEnterpriseID;
            // Gives 1 when `#Cruzasaldocontabili` exists for this unit of work, otherwise 0; the
            // digit ends `numero`.
            var Contabilbenef = (SqlTemporaryTableHelper.Instance.Exist("#Cruzasaldocontabili", UOW) == true ? 1 : 0);

            // Applies the same "Traslado"/"zz" status exclusion as the payroll queries. For
            // example, with both parameters "Traslado" the excluded set is {"zz","zz"}, so
            // documents in state "anulado" are kept.
            var docs = await DC.documento
                .Where(a => a.eacredosem == true
                && !new string[] { (pAsunto == "Traslado" ? "zz" : "anulado"), (pMensaje == "Traslado" ? "zz" : "anulado") }.Contains(a.estado)
                && new string[] { "CDC" }.Contains(a.tipodoc.clasedoc)
                && a.fecha >= pFecha1 && a.fecha <= pFecha2
                && (a.empresaID == benEmpresaID))
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.cuenta.itpuc)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.ccosto)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.areadatos)
                .Include(a => a.itdocumentos)
                .ThenInclude(b => b.documentoNavigation)
                .Include(a => a.empresa)
                .Include(a => a.penefilegal.ciudad1)
                .Select(a => new DocumentoNominaResult
                {
                    documentoID = a.id,
                    id = a.id,
                    numero = a.penefilegal.id + "-" + Contabilbenef.ToString(),
                    fecha = a.fecha,
                    fechaexpedicion = fechaexpedicion,
                    fecfac = a.fecfac,
                    anulado = a.anulado,
                    beneficiarioID = a.beneficiarioID,
                    penefilegalID = a.penefilegalID,
                    empresaID = a.empresaID,
                    razonsocial1 = a.empresa.penaturaleza.id == 7001
                    ? a.empresa.penaturaleza.nombre1
                    + " " + a.empresa.penaturaleza.nombre2
                    + " " + a.empresa.penaturaleza.apellido1
                    + " " + a.empresa.penaturaleza.apellido2
                    : a.empresa.nombre,
                    codigousuario = a.codigousuario,
                    estado = a.estado,
                    fenvio = a.fenvio,
                    usuarioenvio = a.usuarioenvio,
                    femail = a.femail,
                    usuarioemail = a.usuarioemail,
                    estadomail = a.estadomail,
                    idmensaje = a.idmensaje,
                    checkeo = a.checkeo,
                    fcheckeo = a.fcheckeo,
                    usuariocheckeo = a.usuariocheckeo
                })
                .Select(a => new DocumentoNominaResult
                {
                    documentoID = a.documentoID,
                    id = a.id,
                    numero = a.numero,
                    fecha = a.fecha,
                    fechaexpedicion = a.fechaexpedicion,
                    fecfac = a.fecfac,
                    anulado = a.anulado,
                    beneficiarioID = a.beneficiarioID,
                    penefilegalID = a.penefilegalID,
                    empresaID = a.empresaID,
                    razonsocial1 = a.razonsocial1,
                    codigousuario = a.codigousuario,
                    estado = a.estado,
                    fenvio = a.fenvio,
                    usuarioenvio = a.usuarioenvio,
                    femail = a.femail,
                    usuarioemail = a.usuarioemail,
                    estadomail = a.estadomail,
                    idmensaje = a.idmensaje,
                    checkeo = a.checkeo,
                    fcheckeo = a.fcheckeo,
                    usuariocheckeo = a.usuariocheckeo
                })
                .Where(c => c.anulado == false)
                .ToListAsync();

            // Every returned row has `anulado` false and carries the caller's `fechaexpedicion`.
            return docs;
        }

        /// <summary>
        /// Returns one row per "CONC" document in the date range for the current enterprise,
        /// excluding ids of 0 or less and the states chosen by the "Traslado" switch. Each row
        /// holds the document id, state, a fixed `penefilegalID` of 2 and the company name, and the
        /// list is sorted by that name.
        /// </summary>
        public async Task<List<DocumentoClientesResult>> GetClientesRetenciones(DateTime Fecha1, DateTime Fecha2, string CiudadEntrega, string CiudadPago, int? ClaseRetencion, string Titulo, string NitDIAN, DateTime FechaExpedicion, int tiporetencion, int MediaCarta, string pAsunto, string pMensaje)
        {
            // The name follows the same rule as the payroll queries: the four joined name parts
            // when the nature record id is 7001, otherwise the company name.
            var clientesEF = await DC.documento
                .Where(a => a.fecha >= Fecha1 && a.fecha <= Fecha2
                && a.id > 0
                && !new string[] { (pAsunto == "Traslado" ? "zz" : "anulado"), (pMensaje == "Traslado" ? "zz" : "anulado") }.Contains(a.estado)
                && new string[] { "CONC" }.Contains(a.tipodoc.clasedoc)
                && (a.empresaID == DC.CurrentTransactionEnterpriseID))
                .Select(a => new DocumentoClientesResult
                {
                    documentoID = a.id,
                    estado = a.estado,
                    penefilegalID = 2,
                    razonsocial = a.empresa.penaturaleza.id == 7001
                    ? a.empresa.penaturaleza.nombre1
                    + " " + a.empresa.penaturaleza.nombre2
                    + " " + a.empresa.penaturaleza.apellido1
                    + " " + a.empresa.penaturaleza.apellido2
                    : a.empresa.nombre
                })
                .OrderBy(a => a.razonsocial)
                .ToListAsync();

            // One entry per matching document, so the same company name repeats once per document.
            return clientesEF;
        }

        /// <summary>
        /// Obtiene comprobantes a verificar pago
        /// </summary>
        /// <param name="fechaIni">Fecha Inicio</param>
        /// <param name="fechaFin">Fecha Fin</param>
        /// <param name="vistaVerificacionDocumento">Opciones incluir anulados/ incluir verificados</param>
        /// <param name="vendedorID">Id Vendedor/Tercero</param>
        /// <returns>Devuelve una lista de comprobantes a verificar pago</returns>
        public async Task<List<DocumentVerifierResult>> GetSalesInvoiceVerifierResults(DateTime fechaIni, DateTime fechaFin,
            VistaVerificacionDocumento vistaVerificacionDocumento, string[] clasesComprobante, string vendedorID = null, bool usaIntegraSiigo = false)
        {
            // With `SinAnularYSinVerificar`, a row must be unannulled, not `Verificado` and not
            // `Cerrado`, and either have `docpago` more than 100 above `vrdoc` (vrdoc 1000 needs
            // docpago above 1100) or have no `tipodocpredetlegalizaRC`. Any other view returns
            // annulled documents only. `tipo` and `numero` come from the document itself when its
            // account allows multiple payables, and from the type's reference fields otherwise.
            // `vraiu` is (iva − vrdctoivamot + vrbasemerdescto − vrgenmerdescto) × vraiu / 100:
            // with 190, 10, 50, 30 and 5 that is 200 × 5 / 100 = 10. `docSaldo` is |docpago| −
            // vrdoc.
            var dV = await DC.documento
                .Where(t => t.fecha >= fechaIni && t.fecha <= fechaFin
                    && clasesComprobante.Contains(t.tipodoc.clasedoc)
                    && (t.bodegaID == null || t.bodega.pideadjunto == false)
                    && t.empresaID == DC.CurrentTransactionEnterpriseID
                    && (vistaVerificacionDocumento == VistaVerificacionDocumento.SinAnularYSinVerificar ? (t.anulado == false && (t.docpago > t.vrdoc + 100 || t.tipodocpredetlegalizaRC == null) && t.estado != EstadoDocumento.Verificado) : t.anulado == true)
                    && (vendedorID == null ? true : t.vendedorID == vendedorID)
                    && (vistaVerificacionDocumento == VistaVerificacionDocumento.SinAnularYSinVerificar ? t.estado != ERP.Constants.EstadoDocumento.Cerrado : true))
                    .Select(t => new DocumentVerifierResult()
                    {
                        agrupador1 = t.ccosto.parcostodoc.path + "*" + t.ccosto.parcostodoc.nombre,
                        agrupador2 = t.ccosto.path + "*" + t.ccosto.nombre,
                        agrupador3 = t.vendedor.nombre1 + " " + t.vendedor.nombre2 + " " + t.vendedor.apellido1 + " " + t.vendedor.apellido2 + " - " + t.vendedorID,
                        agrupador4 = t.sucursal.nombre,
                        sel = false,
                        tipo = t.cuenta.multiplecxp == true ? t.tipo : t.tipodoc.claseref,
                        numdocumentoID = t.id,
                        numero = t.cuenta.multiplecxp == true ? t.numero : t.numref,
                        nomccosto = t.ccosto.nombre,
                        nomvendedor = t.vendedor.nombre1 + " " + t.vendedor.nombre2 + " " + t.vendedor.apellido1 + " " + t.vendedor.apellido2,
                        nomsucursal = t.sucursal.nombre,
                        rtefte = t.rtefte,
                        rteiva = t.rteiva,
                        rteica = t.rteica,
                        vralivcosto = 0,
                        vrcree = t.vrcree,
                        vrxivamottransp = t.vrxivamottransp,
                        vrbasemotdescto = t.vrbasemotdescto,
                        vrbasemerdescto = t.vrbasemerdescto,
                        vrgenmotdescto = t.vrgenmotdescto,
                        vrgenmerdescto = t.vrgenmerdescto,
                        vrreteiva = t.vrreteiva,
                        vrellaboracion = t.elaborado2.HasValue == true ? t.elaborado - t.nit : 0,
                        vrprovechamiento = 0,
                        vrtransporte = t.vrivamottransp,
                        valorservicios = t.valorservicio,
                        valorst = t.valorsiigo,
                        iva = t.iva,
                        vraiu = t.vraiu.HasValue == true ? ((t.iva - t.vrdctoivamot + (t.vrbasemerdescto - t.vrgenmerdescto)) * t.vraiu.Value)/100 : 0,
                        vrivaexcluido = t.vrivaexcluido.HasValue == true ? t.vrivaexcluido.Value : 0,
                        vrimpoconsumo = t.vrimpoconsumo.HasValue == true ? t.vrimpoconsumo.Value : 0,
                        numexterno = t.numex,
                        fecha = t.fecha,
                        detalle = t.detalle,
                        estado = t.estado,
                        cliente = t.tercero.nombrecompleto,
                        docpago = t.docpago,
                        docSaldo = Math.Abs(t.docpago) - t.vrdoc,
                        moneda = t.tipofact,
                        vrtotal = t.vrdoc,
                        usuarioID = t.codigousuario,                        
                        madreID = t.madreID
                    })
                .OrderBy(t => t.agrupador1)
                .ThenBy(t => t.agrupador3)
                .ThenBy(t => t.agrupador4)
                .ThenBy(t => t.fecha)
                .ToListAsync();

            // When enabled, replaces `valorst` on each returned row with amounts from the Siigo
            // integration lines of unannulled, unverified "CONC" documents in the same date range.
            if (usaIntegraSiigo)
			{             
                // Obtener las facturas ST
                var parPrefiSt = await DC.parprefi.Include(x => x.mnt).Select(x => new { AID = x.AID, AccID = x.mnt.id,  IVAID = x.IVAID, VALORSIIGOID = x.VALORSIIGOID }).FirstOrDefaultAsync();
                // The first `parprefi` row supplies the account ids used below; `accIdSt` is the
                // id of its `mnt` account.
                var accIdSt = parPrefiSt?.AccID;
                // Loads full document entities so that their ids can be used to limit the line
                // query.
                var docs = await DC.documento.Where(t => t.fecha >= fechaIni && t.fecha <= fechaFin && t.anulado == false && t.estado != EstadoDocumento.Verificado && new string[] { "CONC" }.Contains(t.tipodoc.clasedoc) && t.empresaID == DC.CurrentTransactionEnterpriseID).ToListAsync();
                // Item lines are joined to `cuentaterc` on the expression cuentaID + terceroID
                // from both sides. Only lines on the `mnt` account or with the debit or credit
                // integration type, and belonging to the documents loaded above, are kept.
                var docItems = await DC.itdocumento.Join(DC.cuentaterc, x => x.cuentaID + x.terceroID, y => y.cuentaID + y.terceroID, (x, y) => new { x.id, x.documentoID, x.cuentaID, x.credito, x.debito, x.terceroID, y.TipoIntegracionID })
                    .Where(t => (t.cuentaID == accIdSt || t.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxCreditoST || t.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxDebitoST) && docs.Select(x => x.id).ToArray().Contains(t.documentoID)).ToListAsync();

                // Serializar Información IntegraSiigo
                foreach (var item in dV)
                {                    
                    // The third party id is read from the first nine characters of `cliente`.
                    // Shorter names leave it at 0, and `Convert.ToInt32` throws when those
                    // characters are not digits.
                    var valId = 0;
                    // A null withholding value is treated as 0, so nothing is subtracted.
                    var vrReteIva = item.vrreteiva.GetValueOrDefault();
                    // Only names of at least nine characters are parsed, so `Substring(0, 9)`
                    // cannot go past the end.
                    if (item.cliente.Length >= 9)
                        valId = Convert.ToInt32(item.cliente.Substring(0, 9));

                    // Facturas Normales
                    if (parPrefiSt.IVAID != null && docItems.Any(x => x.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxDebitoST && x.cuentaID == parPrefiSt.IVAID && x.terceroID == valId && x.documentoID == item.numdocumentoID))
                    {
                        // The first debit-type line on the VAT account for this document and third
                        // party sets `valorst`, less any positive VAT withholding: a 500 debit
                        // with 50 withheld gives 450. The credit check that follows this block
                        // runs afterwards and overwrites the value whenever credit lines match.
                        item.valorst = docItems.First(x => x.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxDebitoST && x.cuentaID == parPrefiSt.IVAID && x.terceroID == valId && x.documentoID == item.numdocumentoID).debito.GetValueOrDefault();
                        // The subtraction happens only for a positive withholding, so zero or
                        // negative values leave the debit as it is.
                        if(vrReteIva > 0)
                            item.valorst -= vrReteIva;
                    } 
                    else if (parPrefiSt.VALORSIIGOID != null && docItems.Any(x => x.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxDebitoST && x.cuentaID == parPrefiSt.VALORSIIGOID && x.terceroID == valId && x.documentoID == item.numdocumentoID))
                    {
                        // Used only when no debit line on the VAT account matched; it takes the
                        // debit from the `VALORSIIGOID` account instead, less any positive
                        // withholding. After this, the credit-type rule sets `valorst` to the sum
                        // of positive credits on the VAT account, or failing that on the
                        // `VALORSIIGOID` account, replacing any debit-based value.
                        item.valorst = docItems.First(x => x.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxDebitoST && x.cuentaID == parPrefiSt.VALORSIIGOID && x.terceroID == valId && x.documentoID == item.numdocumentoID).debito.GetValueOrDefault();
                        // As in the VAT branch above, only a positive withholding is taken off.
                        if (vrReteIva > 0)
                            item.valorst -= vrReteIva;
                    }
                        
                    // Facturas Docrela
                    if (parPrefiSt.IVAID != null && docItems.Any(x => x.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxCreditoST && x.cuentaID == parPrefiSt.IVAID && x.terceroID == valId && x.documentoID == item.numdocumentoID && x.credito > 0))
                        item.valorst = docItems.Where(x => x.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxCreditoST && x.cuentaID == parPrefiSt.IVAID && x.terceroID == valId && x.documentoID == item.numdocumentoID && x.credito > 0).Sum(x => x.credito).GetValueOrDefault();
                    else if (parPrefiSt.VALORSIIGOID != null && docItems.Any(x => x.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxCreditoST && x.cuentaID == parPrefiSt.VALORSIIGOID && x.terceroID == valId && x.documentoID == item.numdocumentoID && x.credito > 0))
                        item.valorst = docItems.Where(x => x.TipoIntegracionID == ProcesoIntegracionSiigoContabilidadIniciencm.TipoIntegracionIDxCreditoST && x.cuentaID == parPrefiSt.VALORSIIGOID && x.terceroID == valId && x.documentoID == item.numdocumentoID && x.credito > 0).Sum(x => x.credito).GetValueOrDefault();                        
                }
            }
            // Rows with no matching integration lines keep the `valorsiigo` value from the main
            // query.
            return dV;
        }

        /// <summary>
        /// Actualiza la fecha de pago a los comprobantes siempre y cuando estén seleccionados
        /// </summary>
        /// <param name="collections">Comprobantes actualizar fecha de pago</param>
        /// <returns>True si todo se actualizó sin problemas. De lo contrario devuelve False</returns>
        public bool UpdateCollectionsPaymentDates(IEnumerable<DocumentVerifierResult> collections, out Dictionary<string, string> errors)
        {
            // Created before any check so the caller always gets a dictionary, even when nothing
            // is selected.
            errors = new Dictionary<string, string>();
            // Only rows marked `sel` are checked and written; the rest are ignored.
            foreach (var collection in collections.Where(t => t.sel))
            {
                // Error keys are built from `tipo` and `numexterno`. A second error for the same
                // pair makes `Dictionary.Add` throw `ArgumentException`.
                if (collection.fechapago == null)
                    errors.Add("Tipo: " + collection.tipo + " - NumExterno: " + collection.numexterno, "La fecha de pago no puede estar vacía.");
                else if (collection.fechapago.Value.Date > DateTime.Today)
                    errors.Add("Tipo: " + collection.tipo + " - NumExterno: " + collection.numexterno, "La fecha de pago del documento no puede ser mayor a la fecha actual.");
                else
                {
                    // Finds the first document with the same `tipo` and `numexterno`. Setting
                    // `fecha1` on the tracked entity is what the later `SaveChanges` writes.
                    var itdoc = DC.documento.Where(doc => doc.tipo == collection.tipo && doc.numexterno == collection.numexterno).FirstOrDefault();
                    // A matching document gets its date set now, but nothing reaches the database
                    // unless every selected row passes.
                    if (itdoc != null)
                        itdoc.fecha1 = collection.fechapago;
                    else
                        errors.Add("Tipo: " + collection.tipo + " - NumExterno: " + collection.numexterno, "El documento no se encontró en la base de datos.");
                }
            }

            // One bad row blocks all writes: the method returns false, and dates already set on
            // tracked entities stay pending in the context.
            if (errors.Count == 0)
            {
                // All selected payment dates are written by a single `SaveChanges` call.
                try
                {
                    // Also saves any other pending changes held by `DC`.
                    DC.SaveChanges();
                    // Means every selected row passed its checks and the save succeeded.
                    return true;
                }
                catch (Exception ex)
                {
                    // A save failure is reported under the fixed key "Errores: " with the
                    // exception message.
                    errors.Add("Errores: ", $"{ex.Message}");
                    // Gives the caller false together with the save error in `errors`.
                    return false;
                }
            }
            else
                return false;
        }

        /// <summary>
        /// Obtiene comprobantes de recaudo
        /// </summary>
        /// <param name="fechaIni">Fecha Inicio</param>
        /// <param name="fechaFin">Fecha Fin</param>
        /// <param name="vistaVerificacionDocumento">Opciones incluir anulados/ incluir verificados</param>
        /// <param name="vendedorID">Id Vendedor/Tercero</param>
        /// <returns>Devuelve una lista de comprobantes de recaudos</returns>
        public async Task<List<DocumentVerifierResult>> GetCashReceiptVerifierResults(DateTime fechaIni, DateTime fechaFin,
            VistaVerificacionDocumento vistaVerificacionDocumento, string tipodocpredetlegalizaRCEnAlmacen, bool sincronizarRecaudosEnElCentroMovilidadConFechaServidor, string vendedorID = null)
        {
            // Uses the same pending-verification rule as the sales verifier but with no
            // document-class filter and no `Cerrado` exclusion. Because `?:` binds looser than
            // `||`, the vendor test applies only to cash-receipt documents, and is skipped
            // entirely when `vendedorID` is null and the sync flag is true. With a null
            // `vendedorID` and the flag false, cash receipts must also have a null `vendedorID`.
            // The query is run with `ToList`, so it finishes before the task is returned.
            var documentVerifierResults = DC.documento
                .Where(t => t.fecha >= fechaIni && t.fecha <= fechaFin
                    && t.empresaID == DC.CurrentTransactionEnterpriseID
                    && (vistaVerificacionDocumento == VistaVerificacionDocumento.SinAnularYSinVerificar ?
                    (t.anulado == false && (t.docpago > t.vrdoc + 100 || t.tipodocpredetlegalizaRC == null)
                    && !new string[] { EstadoDocumento.Verificado }.Contains(t.estado)
                    ) : t.anulado == true)
                    && ((vendedorID == null && sincronizarRecaudosEnElCentroMovilidadConFechaServidor == true) || t.tipodoc.clasedoc != ClasesComprobante.ReciboDeCaja.Codigo ? true : t.vendedorID == vendedorID)
                )
                .Select(t => new DocumentVerifierResult()
                {
                    agrupador1 = t.ccosto.parcostodoc.path + "*" + t.ccosto.parcostodoc.nombre,
                    agrupador2 = t.ccosto.path + "*" + t.ccosto.nombre,
                    agrupador3 = t.vendedor.nombre1 + " " + t.vendedor.nombre2 + " " + t.vendedor.apellido1 + " " + t.vendedor.apellido2 + " - " + t.vendedorID,
                    agrupador4 = t.sucursal.nombre,
                    sel = false,
                    tipo = t.cuenta.multiplecxp == true ? t.tipo : t.tipodoc.claseref,
                    numdocumentoID = t.id,
                    numero = t.cuenta.multiplecxp == true ? t.numero : t.numref,
                    nomccosto = t.ccosto.nombre,
                    nomvendedor = t.vendedor.nombre1 + " " + t.vendedor.nombre2 + " " + t.vendedor.apellido1 + " " + t.vendedor.apellido2,
                    nomsucursal = t.sucursal.nombre,
                    numexterno = t.numex,
                    fecha = t.fecha,   
                    detalle = t.detalle,
                    estado = t.estado,   
                    cliente= t.tercero.nombrecompleto,
                    docpago = t.docpago,
                    docSaldo = Math.Abs(t.docpago) - t.vrdoc,
                    moneda = t.tipofact,
                    vrtotal = t.vrdoc,
                    usuarioID = t.codigousuario,
                    madreID = t.madreID
                })
                .OrderBy(t => t.agrupador1)
                    .ThenBy(t => t.agrupador3)
                        .ThenBy(t => t.agrupador4)
                            .ThenBy(t => t.fecha)
                .ToList();

            // Rows are ordered by cost-center parent, vendor, branch and date, which are the
            // grouping keys the verifier uses.
            return  documentVerifierResults;
        }


        /// <summary>
        /// Counts unannulled, unverified cash-receipt documents from `fechaIni` onward, with no
        /// upper date limit, for the current enterprise.
        /// </summary>
        public async Task<int> GetUnverifiedCashReceiptCount(DateTime fechaIni, string tipodocpredetlegalizaRCEnAlmacen)
        {
            // Uses the same pending rule as the verifiers: `docpago` more than 100 above `vrdoc`,
            // or no `tipodocpredetlegalizaRC`.
            var documentVerifierResults = await DC.documento
                .CountAsync(t => t.fecha >= fechaIni &&                     
                    t.empresaID == DC.CurrentTransactionEnterpriseID
                    && t.anulado == false 
                    && (t.docpago > t.vrdoc + 100 || t.tipodocpredetlegalizaRC == null)
                    && t.estado != EstadoDocumento.Verificado
                    && t.tipodoc.clasedoc == ClasesComprobante.ReciboDeCaja.Codigo
                );

            // Zero means no cash receipt from that date on is waiting for verification.
            return documentVerifierResults;
        }

        /// <summary>
        /// Obtiene comprobantes transferencia entre almacenes
        /// </summary>
        /// <param name="fechaIni">Fecha Inicio</param>
        /// <param name="fechaFin">Fecha Fin</param>
        /// <param name="vistaVerificacionDocumento">Opciones incluir anulados/ incluir verificados</param>
        /// <param name="vendedorID">Id Vendedor/Tercero</param>
        /// <returns>Devuelve una lista de comprobantes de transferencia entre almacenes</returns>
        public async Task<List<DocumentVerifierResult>> GetTransferWareHouseVerifierResults(DateTime fechaIni, DateTime fechaFin,
            VistaVerificacionDocumento vistaVerificacionDocumento, string vendedorID = null)
        {
            // Loads full entities with their cost center, vendor, branch and third party, because
            // the rows are mapped in memory below. Only "COO" and "SAL" classes are read, with the
            // same view rules as the sales verifier, including the `Cerrado` exclusion. The
            // database sorts by each name part separately, not by the joined grouping strings.
            var docs = await DC.documento.Include(t => t.ccosto.parcostodoc).Include(t => t.vendedor).Include(t => t.sucursal).Include(t => t.tercero)
                .Where(t => t.fecha >= fechaIni && t.fecha <= fechaFin
                    && t.empresaID == DC.CurrentTransactionEnterpriseID
                    && (vistaVerificacionDocumento == VistaVerificacionDocumento.SinAnularYSinVerificar ? (t.anulado == false && (t.docpago > t.vrdoc + 100 || t.tipodocpredetlegalizaRC == null) && t.estado != EstadoDocumento.Verificado) : t.anulado == true)
                    && new string[] { "COO", "SAL" }.Contains(t.tipodoc.clasedoc)
                    && (vendedorID == null ? true : t.vendedorID == vendedorID)
                    && (vistaVerificacionDocumento == VistaVerificacionDocumento.SinAnularYSinVerificar ? t.estado != ERP.Constants.EstadoDocumento.Cerrado : true)
                )
                .OrderBy(t => t.ccosto.parcostodoc.path)
                .ThenBy(t => t.ccosto.path)
                .ThenBy(t => t.vendedor.nombre1)
                .ThenBy(t => t.vendedor.nombre2)
                .ThenBy(t => t.vendedor.apellido1)
                .ThenBy(t => t.vendedor.apellido2)
                .ThenBy(t => t.sucursal.nombre)
                .ThenBy(t => t.fecha)
                .ToListAsync();
            // Rows are added in the database's sort order, so that order is the order returned.
            var dV = new List<DocumentVerifierResult>();
            // Mapping here needs the included navigations; a document without a cost center,
            // vendor, branch or third party would fail on the null access.
            foreach (var t in docs)
            {
                // Unlike the sales and cash verifiers, `tipo` and `numero` always come from the
                // document itself, and only `rtefte` is filled among the tax amounts.
                dV.Add(new DocumentVerifierResult
                {
                    agrupador1 = t.ccosto.parcostodoc.path + "*" + t.ccosto.parcostodoc.nombre,
                    agrupador2 = t.ccosto.path + "*" + t.ccosto.nombre,
                    agrupador3 = t.vendedor.nombre1 + " " + t.vendedor.nombre2 + " " + t.vendedor.apellido1 + " " + t.vendedor.apellido2 + " - " + t.vendedorID,
                    agrupador4 = t.sucursal.nombre,
                    sel = false,
                    tipo = t.tipo,
                    numdocumentoID = t.id,
                    numero = t.numero,
                    nomccosto = t.ccosto.nombre,
                    nomvendedor = t.vendedor.nombre1 + " " + t.vendedor.nombre2 + " " + t.vendedor.apellido1 + " " + t.vendedor.apellido2,
                    nomsucursal = t.sucursal.nombre,
                    rtefte = t.rtefte,
                    numexterno = t.numex,
                    fecha = t.fecha,
                    detalle = t.detalle,
                    estado = t.estado,
                    cliente = t.tercero.nombrecompleto,
                    vrtotal = t.vrdoc,
                    usuarioID = t.codigousuario,                    
                    madreID = t.madreID
                });
            }
            // The list may be empty; it is never null.
            return dV;
        }

        /// <summary>
        /// Runs raw SQL that joins, with UNION ALL, a document's accounting lines from `itcontab`
        /// and its payment-method lines from `itfpago`, each limited to the given document and to
        /// the enterprises that `fnSplitTable` yields from `empresaID`. The column names must match
        /// `ItRecaudoVerifica_Result` properties, because `FromSqlRaw` maps by name.
        /// </summary>
        public async Task<List<ItRecaudoVerifica_Result>> GetItsRecaudoVerificacion(int documentID, int empresaID)
        {
            // In the accounting part, a positive `valorex` becomes `debitoex` and a negative one
            // becomes `creditoex` as its absolute value, so −25 gives 0 and 25. In the payment
            // part, `vrfpago` is the debit, credit is 0, `auto` is true, and the bank transaction
            // fields are filled. The inner joins on `areadatos` and `cuenta` drop lines that lack
            // either.
            var sqlComand = @"SELECT  itc.cuentaID,
	                                        itc.detalle,
	                                        itc.debito,
	                                        itc.credito,
	                                        tercero.nombrecompleto + ' - ' + tercero.id as nomtercero,
	                                        ccosto.nombre+' - '+ccosto.codigo as nomccosto,
	                                        itc.cuotadocr,
	                                        itc.docrelaID,
	                                        docrela.tipo+'-'+docrela.numero as tipnumdocrela,
	                                        itc.base,
	                                        itc.base2,
	                                        itc.auto,
	                                        itc.ref1,
	                                        itc.ref2,
	                                        itc.ref3,
	                                        itc.areadatosID,
	                                        areadatos.nombre as nomareadatos,
	                                        ct.nombre as nomcuenta,
	                                        CASE WHEN itc.valorex>0 THEN itc.valorex ELSE CAST(0 AS NUMERIC(14,4)) END as debitoex,
	                                        CASE WHEN itc.valorex<0 THEN ABS(itc.valorex) ELSE CAST(0 AS NUMERIC(14,4)) END as creditoex,
	                                        CAST('' as nvarchar(50)) as refpagoexterna,
                                            CAST(0 AS BIT) transacbancariacliente,
                                            CAST(NULL AS date) fechatransacbancaria,
                                            CAST(NULL AS nvarchar(20)) bancotransacbancariaID,
                                            CAST(NULL AS NVARCHAR(MAX)) nombancotransacbancaria
	                                        From dbo.itcontab itc LEFT JOIN dbo.tercero ON tercero.id = itc.terceroid
						                                         LEFT JOIN dbo.ccosto ON ccosto.codigo = itc.ccostoid
						                                         LEFT JOIN dbo.[documento] docrela on docrela.[id] = itc.docrelaid
						                                         INNER JOIN dbo.areadatos on areadatos.id = itc.areadatosID
						                                         INNER JOIN dbo.cuenta ct on ct.codigo = itc.cuentaID
	                                        where itc.documentID = {0}
	                                        and ({1} is null or itc.empresaID in(select pvalor from dbo.fnSplitTable({1},',')))
	                                        UNION ALL
	                                        Select  fp.cuentaID,
	                                        fp.codigo + ' - ' + fp.detalle as detalle,
	                                        itf.vrfpago as debito,
	                                        0 as credito,
	                                        '' as nomtercero,
	                                        ccosto.nombre+' - '+ccosto.codigo as nomccosto,
	                                        itf.num cuotadocr,
	                                        NULL as docrelaID,
	                                        NULL as tipnumdocrela,
	                                        0 as base,
	                                        0 as base2,
	                                        CAST(1 as bit) as auto,
	                                        NULL as ref1,
	                                        NULL as ref2,
	                                        NULL as ref3,
	                                        itf.areadatosID,
	                                        areadatos.nombre as nomareadatos,
	                                        ct.nombre as nomcuenta,
	                                        0 as debitoex,
	                                        0 as creditoex,
	                                        itf.voucher as refpagoexterna,
                                            itf.transacbancariacliente,
                                            itf.fechatransacbancaria,
                                            itf.bancotransacbancariaID,
                                            terbanco.nombrecompleto as nombancotransacbancaria
	                                        From dbo.itfpago itf INNER JOIN dbo.fpago fp ON  itf.fpagoID = fp.codigo
						                                        LEFT JOIN dbo.ccosto ON itf.ccostoID = ccosto.codigo
						                                        INNER JOIN dbo.areadatos ON itf.areadatosID = areadatos.id
						                                        INNER JOIN dbo.cuenta ct ON fp.cuentaID = ct.codigo
                                                                LEFT JOIN tercero terbanco ON itf.bancotransacbancariaID=terbanco.id
	                                        WHERE itf.documentID = {0}
	                                        AND ({1} is null or itf.empresaID in(select pvalor from dbo.fnSplitTable({1},',')))";

            // `FromSqlRaw` turns `{0}` and `{1}` into database parameters holding `documentID` and
            // `empresaID`, so neither value is pasted into the SQL text.
            return await DC.Set<ItRecaudoVerifica_Result>().FromSqlRaw(sqlComand, documentID, empresaID).ToListAsync();
        }
    }
    #endregion

}
