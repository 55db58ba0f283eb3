/*
 * Reads document data without writing anything, producing a per-customer balance list with emails,
 * a document verifier list and two sales-order approval lists. Each method composes an EF Core
 * LINQ query on the DC context, appends optional filters to the IQueryable, and runs it once with
 * ToListAsync, so every filter ends up in the same SQL statement. The balance list works
 * differently: it first loads balances through GetSaldosCXCPAsync, then fetches customer and
 * seller emails and joins them in memory. The methods share no state other than DC and can be
 * called in any order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Fennetix.Common.Data.Core.Repositories;
using ERP.Entities;
using ERP.Entities.Views;
using ERP.Entities.Results;
using ERP.DAL.Repositories;
using Microsoft.EntityFrameworkCore;
using Z.EntityFramework.Extensions;
using System.Data;
using ERP.Constants;
using ERP.Entities.Results.Document;

namespace ERP.DAL
{
    /// <summary>
    /// Provee los métodos necesarios para: (1) acceder/manipular datos (dominio: Document); y, (2) para las validaciones preliminares asociad(os/as) a algún objeto de tipo Documento.
    /// La clase implementa la interface <code>IDocumentoRepository</code>.
    /// </summary>
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    {
        /// <summary>
        /// Fetches balances through GetSaldosCXCPAsync, then loads the name and email of the
        /// customers and sellers those rows reference, and joins everything in memory into one
        /// result per balance row. Both joins are inner joins, so a balance row is dropped when its
        /// terceroID or its vendedorID has no tercero row. The same Asunto and Mensaje are copied
        /// onto every row, and an empty balance list yields an empty result.
        /// </summary>
        public async Task<List<DocumentoCircularizacionClienteResult>> GetDocumentoCircularizacionClienteAsync(DateTime Fecha1, DateTime Fecha2, string cuentas, string Asunto, string Mensaje)
        {
            // The balance call runs first, and its list drives both lookups below; it is scoped by
            // the current transaction enterprise ID, passed as a string.
            var saldosCxcp = await DC.GetSaldosCXCPAsync(
                Fecha1, Fecha2, cuentas, null, null, null,
                verFacturas: true, maxNivel: 0, swCONTA: true, swEmpleados: null, this.DC.CurrentTransactionEnterpriseID.ToString(), true);
            // These are deferred selections over the already loaded list; EF Core turns the
            // Contains calls below into a membership test over these ids, where repeated ids only
            // repeat values.
            var tercerosCarteraIds = saldosCxcp.Select(t => t.terceroID);
            var tercerosCarteraVendedoresIds = saldosCxcp.Select(t => t.vendedorID);

            // Only id, name and email are projected; the join uses id to match and email for the
            // result, and the second query does the same for sellers.
            var terceros = await DC.tercero.Where(t => tercerosCarteraIds.Contains(t.id)).Select(t => new { id = t.id, nombrecompleto = t.nombrecompleto, email = t.email }).ToListAsync();
            var terceroVendedores = await DC.tercero.Where(t => tercerosCarteraVendedoresIds.Contains(t.id)).Select(t => new { id = t.id, nombrecompleto = t.nombrecompleto, email = t.email }).ToListAsync();

            // The first join attaches the customer email by terceroID, and the second attaches the
            // seller email by vendedorID. Saldo is local-currency debit minus credit: debeML 1500
            // and haberML 400 give 1100, and a credit-heavy row gives a negative value. LINQ to
            // Objects Join keeps the order of the outer sequence, so rows follow saldosCxcp.
            var informacionCorreos = saldosCxcp.Join(terceros, r => r.terceroID, t => t.id, (r, t) => new { r, t }
                ).Join(terceroVendedores, c => c.r.vendedorID, v => v.id, (c, v) => new DocumentoCircularizacionClienteResult()
                {
                    terceroId = c.r.terceroID,
                    terceroNombre = c.r.terceroNombre,
                    correoTercero = c.t.email,
                    Cuenta = c.r.cuentaID,
                    Id = c.r.documentoID,
                    Fecha = c.r.fecha,
                    Prefijo = c.r.prefijo,
                    Numero = c.r.numeroDoc,
                    Saldo = c.r.debeML - c.r.haberML,
                    Etiqueta = c.r.etiqueta,
                    vendedorId = c.r.vendedorID,
                    VendedorNombre = c.r.vendedorNombre,
                    correoVendedor = v.email,
                    fechaVencimiento = c.r.fechaven,
                    Asunto = Asunto,
                    Mensaje = Mensaje,
                }).ToList();

            return informacionCorreos;
        }

        /// <summary>
        /// Builds one EF Core query over non-annulled documents whose fecha lies within
        /// fechaIni..fechaFin inclusive. It narrows that query by the chosen view and by optional
        /// class, seller and location filters, and runs it once at the end. Each filter is appended
        /// to the IQueryable, so all of them become part of a single SQL statement.
        /// </summary>
        public async Task<List<DocumentVerifierResult>> GetVerificadorDocumentoAsync(string[] clasesComprobante, DateTime fechaIni, DateTime fechaFin, bool usaIntegraSiigo, string vendedorID, VistaVerificacionDocumento vistaVerificacionDocumento)
        {
            var resultados = new List<DocumentVerifierResult>();

            //Creacion de query para la busqueda de documentos
            var query = from doc in DC.documento
                        join ic in DC.itcomprobante
                                .Where(t => !t.formapago.StartsWith(Transaccion.FORMAPAGO_REC_ANTICIPADOS_RECIBIDOS) && !t.formapago.StartsWith(Transaccion.FORMAPAGO_REC_ANTICIPADOS_RECIBIDOS_DEVOLVER))
                                .GroupBy(g => g.documentoID)
                                .Select(g => new
                                {
                                    g.Key,
                                    DebeTotalImpuesto = g.Sum(t => t.debeTotalimpuesto),
                                    HaberTotalImpuesto = g.Sum(t => t.haberTotalimpuesto),
                                    It_debeml = g.Sum(t => t.debe),
                                    It_haberml = g.Sum(t => t.haber),
                                })
                            on doc.id equals ic.Key
                            let paridad = (doc.monedaOtr == null) || (doc.monedaOtr == "") ? 1 : doc.TRM
                            where
                                doc.anulado == false &&
                                doc.fecha >= fechaIni &&
                                doc.fecha <= fechaFin
                            select new DocumentVerifierResult
                            {
                                // Each document is inner-joined to per-document sums of its
                                // itcomprobante lines, leaving out lines whose formapago starts
                                // with the advance-payment values, so a document with no remaining
                                // lines is absent. paridad is 1 when monedaOtr is null or empty,
                                // and TRM otherwise; with totalOtr 100, TRM 4000 and totalML 0,
                                // documentoML is 400000. totalIva is minus the credit tax sum when
                                // that is nonzero, and the debit tax sum otherwise, so 190 in
                                // credit gives -190. sw 1 marks documentoContabilizado, sw 3 marks
                                // isElectronica, and coEmitido needs a cufe, state ACEPTADO and
                                // usaIntegraSiigo.
                                documentoid = doc.id,
                                fecha = doc.fecha,
                                cxpventasOri = doc.cxpventasOr,
                                cxpVentasML = doc.cxpventasMLOr + doc.cxpventasML,
                                prefijoNumero = doc.concatenado,
                                nitNombreEmpleado = doc.terceroP.nitNombre + " - " + doc.empleadoP.nombre + " " + doc.empleadoP.apellido1 + (((string.IsNullOrEmpty(doc.empleadoP.apellido2))) ? "" : " " + doc.empleadoP.apellido2),
                                documentoOriMonedaId = doc.monedaOtr,
                                documentoOriTrm = doc.TRM,
                                documentoOriTotalPagar = doc.totalOtr,
                                documentoML = doc.totalOtr * paridad + doc.totalML,
                                placa = doc.placaP.nombre,
                                solicita = doc.solicitaP.nombre,
                                aprueba = doc.apruebaP.nombre,
                                tasaCambio = doc.documentotasa.trm,
                                ciudad = doc.ciudadNombre,
                                vendedorNombre = doc.vendedorP.nombrecompleto,
                                saldo = doc.saldo,
                                estado = doc.estado,
                                observacion1 = doc.observacion1,
                                claseDocumentoNombre = doc.claseP.nombre,
                                empleado = doc.empleadoP.nombre + " " + doc.empleadoP.apellido1,
                                documentomlOri = (doc.totalOtr * paridad),
                                claseDocumentoId = doc.claseP.id,
                                prefijo = doc.prefijoP.nombre,
                                documentoTotalOle = doc.totalOLE,
                                documentoTotalImpuesto = doc.cxpventasML + doc.cxpventasMLOr + ic.DebeTotalImpuesto,
                                DocumentoTotal = doc.totalML,
                                DocumentoVendedorNit = doc.vendedorID,
                                documentoiVA = doc.ivaOT,
                                documentoBaseOriginal = doc.baseOt,
                                costoOtrDoc = doc.costoOtrDoc,
                                documentonroInterno = doc.nroInterno,
                                documentoTietosterceroid = doc.terceroID,
                                documentoVendedor = doc.vendedorID,
                                tasaCambioRelativa = doc.documentotasa.relativa,
                                documentoBase = doc.@base,
                                documentoIvaml = doc.ivaML,
                                documentousuarioAprueba = doc.usuarioAprueba,
                                documentolocalizacion = doc.localizacionID,
                                empleadoEmpresaId = doc.empleadoP.id,
                                empleadoEmpresaNombre = doc.empleadoP.nombrecompleto,
                                documentoContabilizado = doc.sw == 1,
                                totalIva = ic.HaberTotalImpuesto != 0 ? -(ic.HaberTotalImpuesto) : ic.DebeTotalImpuesto,
                                It_debeml = ic.It_debeml,
                                It_haberml = ic.It_haberml,
                                empleadoNumeroDocumento = doc.empleadoP.numerodoc,
                                isElectronica = doc.sw == 3,
                                coEmitido = doc.cufe != null && doc.estadoFactElec == "ACEPTADO" && usaIntegraSiigo,
                                moneda = doc.monedaP.nombre,
                                ciudadId = doc.ciudadReteivaID,
                                ciudadnombre = doc.ciudadP.nombre,
                                nitCliente = doc.terceroID,
                                nombreCliente = doc.terceroP.nombrecompleto,
                                puntoVenta = doc.puntoVenta,
                                CostoTotal = doc.costoTotalML + doc.costoTotalOrML,
                            };

            //Seleccion de vista
            switch (vistaVerificacionDocumento)
            {
                // The integrity view keeps rows whose city name is not null and orders them by
                // totalML ascending; the class, seller and location filters below still apply on
                // top of this ordering.
                case VistaVerificacionDocumento.PruebaIntegridadDocumentos:
                    query = from doc in query where doc.ciudad != null orderby doc.DocumentoTotal select doc;
                    break;
                // The freight-cost view keeps documents with costoOtrDoc above zero, also ordered
                // by totalML ascending.
                case VistaVerificacionDocumento.CostoFletes:
                    query = from result in query where result.costoOtrDoc > 0 orderby result.DocumentoTotal select result;
                    break;
                // The real-cost view keeps rows whose combined cost, costoTotalML plus
                // costoTotalOrML, is exactly zero, and it adds no ordering.
                case VistaVerificacionDocumento.CostoReal:
                    query = from result in query
                            where result.CostoTotal == 0
                            select result;

                    break;
            }

            //Filtro por bodega
            var bodegaLocalizacionId = DC.rl_localizacion_centrocosto.Where(t => t.centrocostoID == vendedorID).Select(t => t.localizacionID).FirstOrDefault();

            //Filtro por clases
            if (clasesComprobante != null)
            {
                // A null array skips the class filter; an empty array keeps the filter and matches
                // no rows, because Contains over no values is false.
                query = from result in query where clasesComprobante.Contains(result.claseDocumentoId) select result;
            }

            //Filtro por vendedor
            if (!string.IsNullOrEmpty(vendedorID))
            {
                // A null or empty vendedorID returns documents of every seller.
                query = from result in query where result.DocumentoVendedorNit == vendedorID select result;
            }

            //Filtro por bodega
            if (bodegaLocalizacionId != null)
            {
                // The location id comes from the lookup above, which reads
                // rl_localizacion_centrocosto with vendedorID as the cost center through a
                // synchronous FirstOrDefault that runs before this query. When no mapping row
                // exists it is null and documents of every location remain; otherwise only
                // documents with that localizacionID are kept.
                query = from result in query where result.documentolocalizacion == bodegaLocalizacionId select result;
            }

            //Se ejecuta la consulta
            resultados = await query.ToListAsync();
            // The ToListAsync above is the only point where the composed verifier query reaches
            // the database, and no match yields an empty list.
            return resultados;
        }

        /// <summary>
        /// Lists sales orders of class clasedoc that are not annulled, have FechaDocu within
        /// fechaini..fechafin inclusive and a validation state of Aprobado or NoAprobado, and are
        /// referenced by at least one itDocPedido line. Customer and employee names come from two
        /// inner joins on tercero, so a document whose terceroID or empleado has no tercero row is
        /// left out. One itcomprobante line, taken by Take(1) with no ordering, supplies Concepto,
        /// which is null when the document has no lines. Rows are ordered by fecha and then
        /// narrowed by docsID and the view.
        /// </summary>
        public async Task<List<PedidoVentaAprobaResult>> GetPedidosDeVentasAprobacionAsync(string clasedoc, DateTime fechaini, DateTime fechafin, int[] docsID, StateOrderApprovalView stateOrderApprovalView)
        {
            //Creación de la consulta principal para obtener documentos
            var query = from doc in from d in DC.documento
                                    join tc in DC.tercero on d.terceroID equals tc.id
                                    join em in DC.tercero on d.empleado equals em.id
                                    join c in DC.itcomprobante on d.id equals c.documentoID into compb
                                    from c in compb.Take(1).DefaultIfEmpty()
                                    where d.claseID == clasedoc && d.FechaDocu >= fechaini && d.FechaDocu <= fechafin && d.anulado == false && (d.docValidacionStateID == DocSalesOrderValidationState.Aprobado || d.docValidacionStateID == DocSalesOrderValidationState.NoAprobado)
                                    orderby d.fecha
                                    select new
                                    {
                                        // NombreEmpleado concatenates nombrecompleto and apellido1
                                        // with no separator. Valor is base plus local-currency
                                        // VAT, so base 1000 and ivaML 190 give 1190, while
                                        // ValorOtr takes cxpventasML as is. EstadoFludoc is the
                                        // Text of the validation-state row, which the state filter
                                        // below compares against.
                                        Id = d.id,
                                        Fecha = d.fecha,
                                        Nrointerno = d.nroInterno,
                                        Documento = d.concatenado,
                                        Nit = d.terceroID,
                                        Tercero = tc.nombrecompleto,
                                        Concepto = c.vl_1,
                                        Empleado = d.empleado,
                                        NombreEmpleado = em.nombrecompleto + em.apellido1,
                                        Base = d.@base,
                                        Iva = d.ivaML,
                                        Valor = d.@base + d.ivaML,
                                        ValorOtr = d.cxpventasML,
                                        Monedaorigen = d.monedaOrigen,
                                        Tasa = d.TRM,
                                        EstadoFludoc = d.docValidacionState.Text,
                                        Observacion = d.observacion1,
                                        CodigoJustificacionRechazo = d.JustificacionRechazoID,
                                        NombreJustificacionRechazo = d.JustificacionRechazoName,
                                        DescripcionJustificacionRechazo = d.JustificacionRechazoDescription
                                    }
                    where DC.itDocPedido.Any(it => it.pedidoID == doc.Id)
                    select new PedidoVentaAprobaResult
                    {
                        // Each anonymous field is copied one to one into the result type; at this
                        // point the itDocPedido existence check has already removed documents that
                        // no pedido line refers to.
                        Id = doc.Id,
                        Fecha = doc.Fecha,
                        Nrointerno = doc.Nrointerno,
                        Documento = doc.Documento,
                        Nit = doc.Nit,
                        Tercero = doc.Tercero,
                        Concepto = doc.Concepto,
                        Empleado = doc.Empleado,
                        NombreEmpleado = doc.NombreEmpleado,
                        Base = doc.Base,
                        Iva = doc.Iva,
                        Valor = doc.Valor,
                        ValorOtr = doc.ValorOtr,
                        Monedaorigen = doc.Monedaorigen,
                        Tasa = doc.Tasa,
                        EstadoFludoc = doc.EstadoFludoc,
                        Observacion = doc.Observacion,
                        CodigoJustificacionRechazo = doc.CodigoJustificacionRechazo,
                        NombreJustificacionRechazo = doc.NombreJustificacionRechazo,
                        DescripcionJustificacionRechazo = doc.DescripcionJustificacionRechazo
                    };

            //Filtrado por documentos seleccionados
            if (docsID.Length > 0)
            {
                // docsID must not be null, because its Length is read. An empty array means no id
                // restriction, while a non-empty one keeps only the listed ids.
                query = from x in query where docsID.Contains(x.Id) select x;
            }

            //Filtrado por estados
            switch (stateOrderApprovalView)
            {
                // All adds nothing. New, Pending and Approve have no case, so they give the same
                // rows as All, and the base query already limits rows to the two validation state
                // ids.
                case StateOrderApprovalView.All:
                    //No se aplican filtros adicionales
                    break;

                case StateOrderApprovalView.OnlyRejected:
                    // NoAprobado is the int 2, so ToString gives "2", and a row stays only when
                    // its state Text equals that string.
                    query = from x in query where x.EstadoFludoc == DocSalesOrderValidationState.NoAprobado.ToString() select x;
                    break;

                case StateOrderApprovalView.OnlyApproved:
                    // Aprobado is the int 1, so here the comparison is against the text "1".
                    query = from x in query where x.EstadoFludoc == DocSalesOrderValidationState.Aprobado.ToString() select x;
                    break;
            }

            //Ejecución de la consulta y retorno de resultados
            var result = await query.ToListAsync();
            // All filters above run here as one query, and no match yields an empty list.
            return result;
        }

        /// <summary>
        /// Has the same query shape as GetPedidosDeVentasAprobacionAsync, with four differences:
        /// the class must be in clasedocs, documents in any validation state are included, the
        /// rejection fields are not read, and the state is filtered by an exact Text string instead
        /// of a view enum.
        /// </summary>
        public async Task<List<PedidoVentaAprobaResult>> GetOpVentaPedidoPagoAprobarListAsync(string[] clasedocs, DateTime fechaini, DateTime fechafin, int[] docsID, string estadoFludoc)
        {
            // creacion de query para obtener documentos
            var query = from doc in from d in DC.documento
                                    join tc in DC.tercero on d.terceroID equals tc.id
                                    join em in DC.tercero on d.empleado equals em.id
                                    join c in DC.itcomprobante on d.id equals c.documentoID into compb
                                    from c in compb.Take(1).DefaultIfEmpty()
                                    where clasedocs.Contains(d.claseID) && d.FechaDocu >= fechaini && d.FechaDocu <= fechafin && d.anulado == false
                                    orderby d.fecha
                                    select new
                                    {
                                        // NombreEmpleado again joins nombrecompleto and apellido1
                                        // with no space, and Valor is base plus ivaML, e.g. 1000
                                        // and 190 give 1190.
                                        Id = d.id,
                                        Fecha = d.fecha,
                                        Nrointerno = d.nroInterno,
                                        Documento = d.concatenado,
                                        Nit = d.terceroID,
                                        Tercero = tc.nombrecompleto,
                                        Concepto = c.vl_1,
                                        Empleado = d.empleado,
                                        NombreEmpleado = em.nombrecompleto + em.apellido1,
                                        Base = d.@base,
                                        Iva = d.ivaML,
                                        Valor = d.@base + d.ivaML,
                                        ValorOtr = d.cxpventasML,
                                        Monedaorigen = d.monedaOrigen,
                                        Tasa = d.TRM,
                                        EstadoFludoc = d.docValidacionState.Text,
                                        Observacion = d.observacion1
                                    }
                    where DC.itDocPedido.Any(it => it.pedidoID == doc.Id)
                    select new PedidoVentaAprobaResult()
                    {
                        // The rejection-reason fields are not assigned here, so they keep their
                        // default values in every row.
                        Id = doc.Id,
                        Fecha = doc.Fecha,
                        Nrointerno = doc.Nrointerno,
                        Documento = doc.Documento,
                        Nit = doc.Nit,
                        Tercero = doc.Tercero,
                        Concepto = doc.Concepto,
                        Empleado = doc.Empleado,
                        NombreEmpleado = doc.NombreEmpleado,
                        Base = doc.Base,
                        Iva = doc.Iva,
                        Valor = doc.Valor,
                        ValorOtr = doc.ValorOtr,
                        Monedaorigen = doc.Monedaorigen,
                        Tasa = doc.Tasa,
                        EstadoFludoc = doc.EstadoFludoc,
                        Observacion = doc.Observacion
                    };

            //Filtrar por IDs de documentos
            if (docsID.Length > 0)
            {
                // docsID must not be null; an empty array leaves the id set unrestricted.
                query = from x in query where docsID.Contains(x.Id) select x;
            }

            //Filtrar por estado de flujo del documento (null devuelve todos los estados)
            if (estadoFludoc != null)
            {
                // Matching is exact equality with docValidacionState.Text, so a value that equals
                // no state Text yields an empty list.
                query = from x in query where x.EstadoFludoc == estadoFludoc select x;
            }

            //Ejecutar consulta y retornar resultados
            var result = await query.ToListAsync();
            // An empty list is returned when nothing matches.
            return result;
        }
    }
}
