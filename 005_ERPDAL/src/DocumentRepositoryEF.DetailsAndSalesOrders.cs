/*
 * Reads sales and other documents from the ERP database for this repository, by three routes: EF
 * Core LINQ queries projected into result DTOs, raw SQL scalar lookups by tipo and numero, and one
 * detail loader that runs several partial queries into the same context. GetWithDetailsAsync takes
 * its per-collection queries from GetInternalQueryWithDetails and runs them before handing the
 * document to InternalFilterItcontab. The sales-order methods share the same filters: state COM,
 * not annulled, class of document, and an inclusive date range cut to whole days. They then differ
 * in whether a row is a whole document or a single item line.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;
using Fennetix.Common.Core.FormatStrings;
using Fennetix.Common.Core.Query;
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO;
using ERP.Entities.Results;
namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    {
        /// <summary>
        /// Loads one document by id and, depending on the flags, its item, payment, accounting,
        /// flow, inventory and electronic-state collections, each fetched by its own query rather
        /// than one large join.
        /// </summary>
        public async Task<documento> GetWithDetailsAsync(int id, bool includeItarts = false, bool includeArts = false, bool includeItfpagos = false, bool includeFpagos = false, bool includeCheques = false, bool includeItcontabs = false, bool includeItcontabsAuto = false, bool includeItinvents = false, bool includeFlujodocs = false, bool includeItemsCambio = false, bool reloadData = true, bool includeArtsWithoutPreciosAndPresentaciones = false, bool includeItEstadofes = false, bool includeItartimpos = false) 
        {
            // Item1 is the document query; Items 2 to 7 are the collection queries in the order
            // itart, itfpago, itcontab, flujodoc, itinvent, itestadofe, and any of them may be
            // null when its flag is off.
            Tuple<IQueryable<documento>, IQueryable<itart>, IQueryable<itfpago>, IQueryable<itcontab>, IQueryable<flujodoc>, IQueryable<itinvent>, IQueryable<itestadofe>>
                tupleQueries = GetInternalQueryWithDetails(id, reloadData, includeItarts, includeArts, includeItfpagos, includeFpagos,
                    includeCheques, includeItcontabs, includeItcontabsAuto, includeItinvents, includeFlujodocs,
                    includeItemsCambio, includeArtsWithoutPreciosAndPresentaciones, includeItEstadofes);

            // SingleOrDefaultAsync gives null when no document has this id and throws if more than
            // one row matches.
            var docx = await tupleQueries.Item1.SingleOrDefaultAsync();

            // Each block runs its collection query in the same context and then marks the
            // navigation as loaded, so EF Core does not try to load that collection again when it
            // is read later.
            if (tupleQueries.Item2 != null)
            { 
                // This query runs synchronously with ToList, unlike the later blocks, which await
                // ToListAsync; the list itself is not used, only the effect of running it.
                var itarts = tupleQueries.Item2.ToList();
                DC.Entry(docx).Collection(t => t.itarts).IsLoaded = true;
            }

            if (tupleQueries.Item3 != null)
            {
                await tupleQueries.Item3.ToListAsync();
                DC.Entry(docx).Collection(t => t.itfpagos).IsLoaded = true;
            }

            if (tupleQueries.Item4 != null)
            {
                await tupleQueries.Item4.ToListAsync();
                DC.Entry(docx).Collection(t => t.itcontabs).IsLoaded = true;
            }

            if (tupleQueries.Item5 != null)
            {
                await tupleQueries.Item5.ToListAsync();
                DC.Entry(docx).Collection(t => t.flujodocs).IsLoaded = true;
            }

            if (tupleQueries.Item6 != null)
            {
                await tupleQueries.Item6.ToListAsync();
                DC.Entry(docx).Collection(t => t.itinvents).IsLoaded = true;
            }

            if (tupleQueries.Item7 != null)
            {
                await tupleQueries.Item7.ToListAsync();
                DC.Entry(docx).Collection(t => t.itestadofes).IsLoaded = true;
            }

            // Runs after all collections are loaded because it receives the document together with
            // both itcontab flags.
            this.InternalFilterItcontab(docx, includeItcontabs, includeItcontabsAuto);

            return docx;
        }

        /// <summary>
        /// Builds, without running it, a document query that eagerly loads areadatos and every item
        /// line with its article chain, base article, warehouse, price list, group, brand and line;
        /// callers add their own filters.
        /// </summary>
        public IQueryable<documento> GetDocumentItartIncludes()
        {
            // Select(d => d) only turns the DbSet into a plain IQueryable so the Include chain can
            // be built on it.
            var docQuery = DC.documento.Select(d=>d).Include(t=>t.areadatos);
            // Include(d => d.itarts) is repeated before each ThenInclude because a ThenInclude
            // continues only from the path just included; each pair adds one more branch hanging
            // off the same item lines.
            return 
                docQuery
                .Include(d => d.itarts)
                .ThenInclude(t => t.articulo.articulobase.articulobasepadre)
                .Include(d => d.itarts)
                .ThenInclude(t => t.articulobase)
                .Include(d => d.itarts)
                .ThenInclude(t => t.bodega)
                .Include(d => d.itarts)
                .ThenInclude(t => t.listprecio)
                .Include(d => d.itarts)
                .ThenInclude(t => t.articulo.grupo)
                .Include(d => d.itarts)
                .ThenInclude(t => t.articulo.marca)
                .Include(d => d.itarts)
                .ThenInclude(t => t.articulo.linea);
                
        }

        /// <summary>Documentos (todos, o el dado) en el estado local dado.</summary>
        private List<DocumentoInfo_Result> GetListDTO(int? documentoID, string estadolocal)
        {
            // estadolocal arrives as text and is parsed to short; null means no state filter, so
            // "3" filters on estadolocal 3, while text that is not a number or is outside the
            // short range makes short.Parse throw.
            short? estado = estadolocal == null ? null : short.Parse(estadolocal);
            // A null documentoID means all documents; results are ordered by id and only six
            // columns are read from the database.
            return DC.documento
                .Where(d => (documentoID == null || d.id == documentoID) && (estado == null || d.estadolocal == estado))
                .OrderBy(d => d.id)
                .Select(d => new DocumentoInfo_Result
                {
                    id = d.id,
                    tipo = d.tipo,
                    numero = d.numero,
                    fecha = d.fecha,
                    estadolocal = d.estadolocal,
                    vrtotal = d.vrtotal
                })
                .ToList();
        }

        /// <summary>
        /// Explicit interface implementation, so it is reachable only through an
        /// IDocumentoRepository reference and simply delegates to GetListDTO.
        /// </summary>
        List<DocumentoInfo_Result> IDocumentoRepository.GetListResult(int? documentoID, string estadolocal)
        {
            return GetListDTO(documentoID, estadolocal);
        }
        
        /// <summary>
        /// True when the tipo and numero pair exists in either documento or documento_aux.
        /// </summary>
        public virtual bool DocumentoYaExisteEnServidor(string tipo, string numero)
        {
            try
            {
                // The two COUNTs are stacked with UNION ALL and summed, so a match in either table
                // gives a total above zero; nolock reads without waiting on locks, which means
                // rows not yet committed can be counted.
                var commandText = @"SELECT SUM(n)
                                FROM (
                                SELECT COUNT(*) n FROM dbo.documento (nolock) WHERE tipo=@tipo and numero=@numero
                                UNION ALL
                                SELECT COUNT(*) FROM dbo.documento_aux (nolock) WHERE tipo=@tipo2 and numero=@numero2
                                ) as s ";
                // Each half of the UNION has its own parameter names carrying the same values; a
                // null tipo or numero is sent as an empty string.
                return DC.ExecuteDbCommandScalar<int>(commandText,
                    new SqlParameter("@tipo", tipo ?? string.Empty),
                    new SqlParameter("@numero", numero ?? string.Empty),
                    new SqlParameter("@tipo2", tipo ?? string.Empty),
                    new SqlParameter("@numero2", numero ?? string.Empty)) > 0;
            }
            catch (Exception e)
            {
                // Any failure, including a database error, is rethrown with the original exception
                // kept as the inner exception.
                throw new Exception("Error consultando existencia del documento en el servidor", e);
            }
        }

        /// <summary>
        /// Reads the sincronizado flag of the document with this tipo and numero from documento
        /// only, under nolock.
        /// </summary>
        public virtual bool DocumentoProcesadoEnServidor(string tipo, string numero)
        {
            try
            {
                var commandText = "SELECT sincronizado FROM dbo.documento (nolock) WHERE tipo=@tipo and numero=@numero ";
                return DC.ExecuteDbCommandScalar<bool>(commandText,
                    new SqlParameter("@tipo", tipo ?? string.Empty),
                    new SqlParameter("@numero", numero ?? string.Empty));
            }
            catch (Exception)
            {
                // Any failure is replaced by an ApplicationException with a fixed message; the
                // original exception is not attached.
                throw new ApplicationException("Error consultando estado Sincronizado del documento en el servidor");
            }
        }

        /// <summary>
        /// True when a document with this tipo and numero is in one of the five listed electronic
        /// states (not sent, accepted, on its way, signed, XML not validated).
        /// </summary>
        public virtual bool DocumentoEmitidoElectronicamente(string tipo, string numero)
        {
            // The array is sent into the LINQ query, where Contains becomes an IN list over
            // estadofe.
            var estadosFe =  new short[] { EstadoEnvio.SinEnviar, EstadoEnvio.Aceptado, EstadoEnvio.EnCamino, EstadoEnvio.Firmado, EstadoEnvio.XmlSinValidar };
                
            try
            {
                // Any only asks whether a matching row exists, so duplicates of the same tipo and
                // numero do not change the result.
                return DC.documento.Where(t => t.numero == numero && t.tipo == tipo && estadosFe.Contains(t.estadofe)).Any();
            }
            catch (Exception)
            {
                throw new ApplicationException("Error consultando estadofe del documento en el servidor");
            }
        }

        /// <summary>
        /// Returns the id of the document with this tipo and numero, as a nullable int.
        /// </summary>
        public virtual int? ObtenerDocumentoID(string tipo, string numero, bool withLock = true)
        {
            int? retVal = null;
            try
            {
                // The interpolation only inserts the fixed nolock hint when withLock is false;
                // tipo and numero still travel as parameters. With the default withLock true the
                // read takes normal locks.
                var commandText = $"SELECT id FROM dbo.documento {((withLock) ? "" : "(nolock)")} WHERE tipo=@tipo and numero=@numero ";
                retVal =  DC.ExecuteDbCommandScalar<int?>(commandText,
                    new SqlParameter("@tipo", tipo ?? string.Empty),
                    new SqlParameter("@numero", numero ?? string.Empty));
            }
            catch (Exception e)
            {
                throw new ApplicationException("Error obteniendo id del documento en el servidor", e);
            }

            return retVal;
        }

        /// <summary>
        /// Same lookup as ObtenerDocumentoID, against documento_aux.
        /// </summary>
        public virtual int? ObtenerDocumentoAUXID(string tipo, string numero, bool withLock = true)
        {
            int? retVal = null;
            try
            {
                // withLock false adds the nolock hint, so the read neither waits on nor takes
                // shared locks.
                var commandText = $"SELECT id FROM dbo.documento_aux {((withLock) ? "" : "(nolock)")} WHERE tipo=@tipo and numero=@numero ";
                retVal = DC.ExecuteDbCommandScalar<int?>(commandText,
                    new SqlParameter("@tipo", tipo ?? string.Empty),
                    new SqlParameter("@numero", numero ?? string.Empty));
            }
            catch (Exception e)
            {
                throw new ApplicationException("Error obteniendo id del documento auxiliar en el servidor", e);
            }

            return retVal;
        }

        /// <summary>
        /// Every filter is optional and is added only when given; with no arguments every document
        /// is returned as a DTO.
        /// </summary>
        public async Task<List<documentoDTO>> GetDocumentDTOs(DateTime? initDate = null, DateTime? endDate = null, string[] tipodocIDs = null, string[] claseDocs = null, string clienteID = null)
        {
            IQueryable<documento> query = DC.documento.Select(d => d);
            if (initDate != null)
            {
                // Both date bounds are inclusive and compare the full fecha value.
                query = query.Where(d => d.fecha >= initDate);
            }

            if (endDate != null)
            {
                query = query.Where(d => d.fecha <= endDate);
            }

            if (tipodocIDs != null)
            {
                // A non-null but empty array still adds the filter, and Contains over an empty set
                // matches no document.
                query = query.Where(d => tipodocIDs.Contains(d.tipo));
            }

            if (claseDocs != null)
            {
                query = query.Where(d => claseDocs.Contains(d.tipodoc.clasedoc));
            }

            // An empty clienteID is treated like null and adds no filter.
            if (!string.IsNullOrEmpty(clienteID))
            {
                query = query.Where(d => d.terceroID1 == clienteID);
            }

            // Projecting through the shared expression lets EF Core turn the DTO building into the
            // SELECT list instead of loading whole entities.
            return await query.Select(DocumentToDocumentDTOSelector()).ToListAsync();
        }

        /// <summary>
        /// Returned as an expression tree, not a delegate, so it can be passed to IQueryable.Select
        /// and translated to SQL.
        /// </summary>
        public static Expression<Func<documento, documentoDTO>> DocumentToDocumentDTOSelector()
        {
            // The null checks on tercero, ciudad and vendedor give null names when the related row
            // is missing rather than failing.
            return d => new documentoDTO
            {
                id = d.id,
                tipo = d.tipo,
                numero = d.numero,
                fecha = d.fecha,
                clasedoc = d.tipodoc.clasedoc,
                anulado = d.anulado,
                bodegaID = d.bodegaID,
                bodega2ID = d.bodega2ID,
                vrtotal = d.vrtotal,
                vriva = d.vriva,
                logfecreo = d.logfecreo,
                logfecreopkt = d.logfecreopkt,
                observac = d.observac,
                observac2 = d.observac2,
                msjreqaprobcomer = d.msjreqaprobcomer,
                estado = d.estado.ToString(),
                clienteID = d.terceroID1,
                vendedorID = d.vendedorID,
                nomcliente = d.tercero != null ? d.tercero.nombrecompleto : null,
                nomciudad = d.ciudad != null ? d.ciudad.nombre : null,
                nomvendedor = d.vendedor != null ? d.vendedor.nombrecompleto : null,
                versionfila = d.versionfila
            };
        }

        /// <summary>
        /// Retorna resultado de liniensw tabla documento/producto para pedidos de venta pendientes por
        /// despacho/aprobacion (estado-COM, aprobado- 0)
        /// </summary>
        /// <param name="docsID">Filtro de numeros de documentos especificos</param>
        public async Task<List<PedidoVentaAprobaResult>> GetSalesOrderByApprovalResults(DateTime fechaini, DateTime fechafin, string clasedoc, StateOrderApprovalView stateOrderApprovalView, int[] docsID = null)
        {
            // New works at document level: each result is one document with the list of its item
            // lines still open for approval.
            if (stateOrderApprovalView == StateOrderApprovalView.New)
            {
                // Besides the common filters (class, not annulled, not approved, state COM, date
                // range), a document must have at least one item line with an itartfuturos row.
                var pendlist = await DC.documento
                    .Where(doc => doc.tipodoc.clasedoc == clasedoc
                                  && doc.anulado == false
                                  && doc.aprobado == false
                                  && doc.estado == EstadoDocumento.COM
                                  && doc.fecha >= fechaini.Date && fechafin.Date >= doc.fecha
                                  && (docsID == null || docsID.Contains(doc.id))
                                  && doc.itarts.Any(it => it.itartfuturos.Any())
                    )
                    .Select(doc => new PedidoVentaAprobaResult()
                    {
                        id = doc.id,
                        tipo = doc.tipo,
                        numero = doc.numero,
                        fecha = doc.fecha,
                        cliente = doc.tercero.nombrecompleto,
                        observac = doc.observac,
                        vendedorID = doc.vendedorID,
                        vrtotal = doc.vrtotal,
                        vriva = doc.vriva,
                        itarts = doc.itarts.Where(t => t.aprobado == false && t.pendconsumo > 0).Select(t =>
                                new ItartDTO
                                {
                                    id = t.id,
                                    item = t.item,
                                    artID = t.artID,
                                    articuloID = t.articuloID,
                                    descuento = t.descuento,
                                    pendentregar = t.pendentregar,
                                    canttot = t.canttot,
                                    disponible = t.articulo.existencia.disponible,
                                    nomart = t.articuloID.Trim() + " - " + t.articulo.nombre,
                                    vrneto = t.vrneto,
                                    vrtotal = t.vrtotal,
                                    vrneto2 = t.vrneto2,
                                    vriva = t.vrivaind,
                                    porcdesc2 = t.porcdesc2,
                                    tasaiva = t.tasaiva,
                                    bodegaID = t.bodegaID,
                                    nombodega = t.bodega.nombre,
                                    tipo = t.tipo,
                                    numero = t.numero,
                                    aprobado = t.aprobado,
                                    lote = t.lote,
                                    fechapedpos = t.adicionalescol.fechapedpos,
                                    OCcliente = t.adicionalescol.OCcliente,
                                    cantpendconfirmada = t.cantpendconfirmada
                                }
                            )
                            .ToList(),
                    })
                    .ToListAsync();

                // Documents whose lines all fail the aprobado false and pendconsumo above zero
                // filter are still returned, with an empty itarts list.
                return pendlist;
            }
            else
            {
                // Every other view works at item level, and the latest mass-inventory date is only
                // needed by Pending.
                DateTime? FmaxInventariado = null;
                if (stateOrderApprovalView == StateOrderApprovalView.Pending)
                {
                    // Takes the newest fecha_ingmasivo of the ZI rows in documento_aux, read
                    // without locks.
                    var rd = DC.ExecSqlCmd("SELECT max(fecha_ingmasivo) fmax FROM dbo.documento_aux (nolock) where tipo='ZI'");
                    if (rd.Read() && !rd.IsDBNull(0)) // sin documentos ZI el máximo es NULL
                        FmaxInventariado = rd.GetDateTime(0);
                    // The reader is closed before the item query below is built and run.
                    rd.Close();
                }

                // Approve keeps only approved lines and Pending only unapproved ones; any other
                // view passes both checks and keeps every line of the matching documents.
                var selectQuery = DC.itart
                    .Where(t =>
                        t.documento.tipodoc.clasedoc == clasedoc
                        && t.documento.anulado == false
                        && t.documento.aprobado == false
                        && t.documento.estado == EstadoDocumento.COM
                        && t.documento.fecha >= fechaini.Date && fechafin.Date >= t.documento.fecha

                        && (stateOrderApprovalView != StateOrderApprovalView.Approve || t.aprobado)
                        && (stateOrderApprovalView != StateOrderApprovalView.Pending || t.aprobado == false)

                        && (stateOrderApprovalView != StateOrderApprovalView.Pending || t.docpendientes.Any() ||
                            t.documento.fecha_ingmasivo >= FmaxInventariado)

                        && (docsID == null || docsID.Contains(t.documento.id))
                    );

                // Each result wraps a single item line, so a document with three matching lines
                // comes back as three results with the same header data.
                var pendlist = await selectQuery.Select(t => new PedidoVentaAprobaResult()
                        {
                            id = t.documento.id,
                            tipo = t.documento.tipo,
                            numero = t.documento.numero,
                            fecha = t.documento.fecha,
                            cliente = t.documento.tercero.nombrecompleto,
                            observac = t.documento.observac,
                            vendedorID = t.documento.vendedorID,
                            vrtotal = t.documento.vrtotal,
                            vriva = t.documento.vriva,
                            itarts = new List<ItartDTO>()
                            {
                                new ItartDTO
                                {
                                    // Pending lines qualify when they have pending-document rows
                                    // or when their document's fecha_ingmasivo is at or after the
                                    // newest ZI date; when that date is null the SQL comparison is
                                    // never true, so only lines with pending-document rows remain.
                                    id = t.id,
                                    item = t.item,
                                    artID = t.artID,
                                    articuloID = t.articuloID,
                                    descuento = t.descuento,
                                    pendentregar = t.pendentregar,
                                    canttot = t.canttot,
                                    disponible = t.articulo.existencia.disponible,
                                    nomart = t.articuloID.Trim() + " - " + t.articulo.nombre,
                                    vrneto = t.vrneto,
                                    vrtotal = t.vrtotal,
                                    vrneto2 = t.vrneto2,
                                    vriva = t.vrivaind,
                                    porcdesc2 = t.porcdesc2,
                                    tasaiva = t.tasaiva,
                                    bodegaID = t.bodegaID,
                                    nombodega = t.bodega.nombre,
                                    tipo = t.tipo,
                                    numero = t.numero,
                                    aprobado = t.aprobado,
                                    lote = t.lote,
                                    fechapedpos = t.adicionalescol.fechapedpos,
                                    OCcliente = t.adicionalescol.OCcliente,
                                    docpendientes = stateOrderApprovalView == StateOrderApprovalView.Pending 
                                                        ? t.docpendientes
                                                            .Where(dp => (dp.tipo == clasedoc || dp.tipo == "ZN"))
                                                            .Select(itp=>new DocumentoPendienteDTO()
                                                            {
                                                                idsource = itp.idsource,
                                                                itemsource = itp.itemsource,
                                                                cantpendconfirmada = itp.cantpendconfirmada,
                                                                numero = itp.numero,
                                                                tipo = itp.tipo
                                                            })
                                                            .ToList() 
                                                        : null
                                }
                            }
                        }
                    )
                    .ToListAsync();

                // docpendientes is filled only for Pending and keeps only rows whose tipo equals
                // clasedoc or is ZN; in the other views it is null.
                return pendlist;
            }
        }

        /// <summary>
        /// Retorna resultado de las lineas tabla documento/producto para pedidos de venta pendientes por
        /// despacho/aprobacion (estado-COM, inventarizado - ZI, pendconsumo>0)
        /// </summary>
        /// <param name="docsID">Filtro de numeros de documentos especificos</param>
        /// <param name="clasedoc">Clase de documento Pedido de venta</param>
        public async Task<List<PedidoVentaAprobaResult>> GetSalesOrderByApprovalResults(int[] docsID, string clasedoc, StateOrderApprovalView stateOrderApprovalView)
        {
            // Passes the widest dates DateTimeFormats offers, so in practice only docsID, clasedoc
            // and the view decide the rows.
            var fechaini = DateTimeFormats.DateFromMinimum;
            var fechafin = DateTimeFormats.DateToMaximum;
            return await GetSalesOrderByApprovalResults(fechaini, fechafin, clasedoc, stateOrderApprovalView, docsID);
        }

        /// <summary>
        /// Obtiene los pedidos en estado COM a nivel de documento pendientes de alistamiento y/o despacho
        /// </summary>
        public async Task<List<PedidoVentaAprobaResult>> GetSalesOrderByStateResults(DateTime fechaini, DateTime fechafin, string clasedoc, EstadoDocumento[] estados, bool filtraEstadoANivelItart = false, int? documentoID = null, bool validarItartsConOrdenCompra = false)
        {
            // estados are cast to short and compared with estadolocal; an empty array matches no
            // document.
            IQueryable<documento> queryDocumento = DC.documento.Where(doc => doc.estado == EstadoDocumento.COM 
                                                                         && doc.tipodoc.clasedoc == clasedoc
                                                                         && estados.Select(e=> (short)e).Contains(doc.estadolocal)
                                                                         && doc.anulado == false 
                                                                         && doc.aprobado == false 
                                                                         && doc.fecha >= fechaini.Date && fechafin.Date >= doc.fecha);


            // Because fechafin is cut to its Date and compared with <=, a fecha carrying a time
            // later than midnight on the last day falls outside the range.
            List<documento> documentos;

            // With filtraEstadoANivelItart the document must also have at least one item line in
            // one of the states; validarItartsConOrdenCompra is only applied together with it and
            // requires every line to have ordencompra 0.
            if (filtraEstadoANivelItart)
            {
                queryDocumento = queryDocumento.Where(doc => doc.itarts.Any(it => estados.Select(e=> (short)e).Contains(it.estadolocal)));
                if (validarItartsConOrdenCompra)
                    queryDocumento = queryDocumento.Where(doc => doc.itarts.All(it => it.ordencompra == 0));
            }

            if (documentoID != null)
            {
                queryDocumento = queryDocumento.Where(doc => doc.id == documentoID);
            }

            // At most 750 documents are read, and since no order is given, which ones are returned
            // when more match depends on the database.
            documentos = await queryDocumento.Take(750).ToListAsync();

            // This projection runs in memory over the fetched entities, not in SQL, so tercero,
            // itarts and the items' article, stock and warehouse are reached through the
            // navigation properties of the loaded entities; no Include is added here.
            List<PedidoVentaAprobaResult> result = documentos.Select(doc => new PedidoVentaAprobaResult()
                {
                    id = doc.id,
                    tipo = doc.tipo,
                    numero = doc.numero,
                    fecha = doc.fecha,
                    cliente = doc.tercero != null ? doc.tercero.nombrecompleto : string.Empty,
                    observac = doc.observac,
                    vendedorID = doc.vendedorID,
                    vrtotal = doc.vrtotal,
                    vriva = doc.vriva,
                    itarts = doc.itarts.Where(t => t.aprobado == false && t.pendentregar > 0).Select(t => new ItartDTO
                    {
                        id = t.id,
                        item = t.item,
                        artID = t.artID,
                        articuloID = t.articuloID,
                        descuento = t.descuento,
                        pendentregar = t.pendentregar,
                        canttot = t.canttot,
                        disponible = t.articulo.existencia.disponible,
                        nomart = t.articuloID.Trim() + " - " + t.articulo.nombre,
                        vrneto = t.vrneto,
                        vrtotal = t.vrtotal,
                        vrneto2 = t.vrneto2,
                        vriva = t.vrivaind,
                        porcdesc2 = t.porcdesc2,
                        tasaiva = t.tasaiva,
                        bodegaID = t.bodegaID,
                        nombodega = t.bodega.nombre,
                        tipo = t.tipo,
                        numero = t.numero,
                        aprobado = t.aprobado,
                        ordencompra = t.ordencompra,
                        estado = (EstadoDocumento)t.estado,
                        estadolocal = (LocalState)t.estadolocal
                    }).ToList(),
                })
                .ToList();

            // Only lines that are unapproved with pendentregar above zero are listed, and each
            // carries its purchase-order value and its global and local states.
            return result;
        }

        /// <summary>
        /// Obtenr pedidos nivel documento listos para picking
        /// </summary>
        public async Task<List<PedidoVentaAprobaResult>> GetSalesOrderByPickingResults(DateTime fechaini, DateTime fechafin, string[] clasedocs, string estadoFludoc, int[] docsID = null)
        {
            // Documents are ready for picking when their flow has a step named estadoFludoc with
            // valor 0 and at least one item line has itartfuturos rows.
            var pendlist = await DC.documento.Where(doc => clasedocs.Contains(doc.tipodoc.clasedoc)
                                                && doc.anulado == false
                                                && doc.estado == EstadoDocumento.COM
                                                && doc.fecha >= fechaini.Date && fechafin.Date >= doc.fecha
                                                && (docsID == null || docsID.Contains(doc.id))
                                                && doc.flujodocs.Any(fl => fl.nomestadotarea == estadoFludoc 
                                                                           && fl.valor == 0)
                                                && doc.itarts.Any(it => it.itartfuturos.Any())
                                  )
                                  .Select(doc => new PedidoVentaAprobaResult()
                                        {
                                            documentoId = doc.id,
                                            tipo = doc.tipo,
                                            numero = doc.numero,
                                            fecha = doc.fecha
                                        }
                                   ).ToListAsync();

            // Only documentoId, tipo, numero and fecha are filled; id and itarts are left unset.
            return pendlist;
        }

        /// <summary>
        /// Obtenr pedidos nivel documento listos para la aprobacion en el mdulo de bodega (Guias Picking)
        /// </summary>
        public async Task<List<PedidoVentaAprobaResult>> GetDocumentsWithReservedInventoryResults(DateTime fechaini, DateTime fechafin)
        {
            // The class is fixed to PV, and besides state COM, not annulled and the date range no
            // other condition is checked.
            IQueryable<documento> queryDocumento = DC.documento.Where(doc => doc.tipodoc.clasedoc == "PV"
                        && doc.estado == EstadoDocumento.COM
                        && doc.anulado == false 
                        && doc.fecha >= fechaini.Date && fechafin.Date >= doc.fecha);

            // As in GetSalesOrderByPickingResults, the id goes into documentoId and only the
            // header fields are set.
            var pendlist = await queryDocumento.Select(doc => new
                            PedidoVentaAprobaResult()
                            {
                                documentoId = doc.id,
                                tipo = doc.tipo,
                                numero = doc.numero,
                                fecha = doc.fecha
                            }
                          ).ToListAsync();
            return pendlist;
        }

        /// <summary>
        /// Counts documents whose inventariado equals the argument, so the default counts those not
        /// yet inventoried and true counts those already inventoried.
        /// </summary>
        public async Task<int> GetTotalDocumentsNonInventoried(bool inventariado = false)
        {
            var query = DC.documento.Where(e=>e.inventariado == inventariado);
            var retVal = await query.CountAsync();

            return retVal;
        }

        /// <summary>
        /// Obtiene los documentos no inventariados(propiedad inventariado por defecto en false)
        /// </summary>
        public async Task<List<DocumentoNoInventariadoResult>> GetDocumentsNonInventoriedResults(int topRows = 1000, bool inventariado = false, List<int> documentIds = null)
        {
            // With inventariado true the same query returns documents already inventoried.
            var query = DC.documento.Where(e => e.inventariado == inventariado);

            if (documentIds != null)
            {
                // A non-null empty list matches nothing, unlike null, which applies no id filter.
                query = query.Where(e => documentIds.Contains(e.id));
            }

            // Document types with prioridadsort above zero come first in ascending order, and
            // those with zero or less are pushed to the end through int.MaxValue; for priorities
            // 2, 0 and 1 the order is 1, 2 and then 0, each group by fecha.
            var retVal = await query
                            .OrderBy(dt=> dt.tipodoc.prioridadsort > 0 ? dt.tipodoc.prioridadsort : int.MaxValue)
                            .ThenBy(d=> d.fecha)
                            .Select(t => new DocumentoNoInventariadoResult
                                {
                                    documentoID = t.id,
                                    fecha = t.fecha,
                                    tipo = t.tipo,
                                    numero = t.numero,
                                    terceroID1 = t.terceroID1
                                }
                            ).Take(topRows).ToListAsync();

            // At most topRows rows are returned, taken after the ordering so the highest-priority
            // and oldest documents come first.
            return retVal;
        }
    }
}
