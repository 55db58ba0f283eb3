/*
 * Reads and deletes a documento together with its detail rows through the context DC.
 * GetWithDetails asks GetInternalQueryWithDetails for a set of unexecuted queries chosen by
 * include flags. It runs the document query first and then each requested detail query, so EF Core
 * fixup attaches the detail rows to the tracked document. It then trims the document's itcontabs
 * with InternalFilterItcontab. The two delete methods issue set-based ExecuteDeleteAsync
 * statements table by table, detail tables before documento, and return the summed row count.
 */
using AutoMapper;
using Fennetix.Common.Data.Core.Contexts;
using Fennetix.Common.Data.Core.Interfaces;
using ERP.Constants.Constants;
using ERP.DAL.Contracts;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.ReadModels;
using ERP.Integration.Dtos.Documents.Outputs;
using Microsoft.EntityFrameworkCore;
using Microsoft.Extensions.Configuration;
using System;
using System.Collections.Generic;
using System.Linq;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    /// <summary>
    /// Repositorio para la entidad documento.
    /// </summary>
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    {
        public DocumentRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>Borra el documento y sus detalles.</summary>
        public async Task<int> DeleteWithDetailsAsync(int id)
        {
            // Each ExecuteDeleteAsync sends one DELETE statement straight to the database, outside
            // SaveChanges and without updating entities already tracked by DC. The detail tables
            // keyed by documentID go first and the documento row goes last. The result is the sum
            // of affected rows, so an id with no document and no details returns 0.
            int rows = await DC.itart.Where(t => t.documentID == id).ExecuteDeleteAsync();
            rows += await DC.itfpago.Where(t => t.documentID == id).ExecuteDeleteAsync();
            rows += await DC.itcontab.Where(t => t.documentID == id).ExecuteDeleteAsync();
            rows += await DC.flujodoc.Where(t => t.documentID == id).ExecuteDeleteAsync();
            rows += await DC.itinvent.Where(t => t.documentID == id).ExecuteDeleteAsync();
            rows += await DC.itestadofe.Where(t => t.documentID == id).ExecuteDeleteAsync();
            rows += await DC.itemscambio.Where(t => t.documentID == id).ExecuteDeleteAsync();
            // The parent row is removed only after every detail table has been cleared for this
            // id.
            rows += await DC.documento.Where(t => t.id == id).ExecuteDeleteAsync();
            return rows;
        }

        /// <summary>Borra todos los documentos y sus detalles.</summary>
        public async Task<int> DeleteAllWithDetailsAsync()
        {
            // Same order as DeleteWithDetailsAsync but with no filter, so every row of each table
            // is deleted. For example, 10 itart rows, 4 itfpago rows and 2 documento rows give 16
            // when the other tables are empty.
            int rows = await DC.itart.ExecuteDeleteAsync();
            rows += await DC.itfpago.ExecuteDeleteAsync();
            rows += await DC.itcontab.ExecuteDeleteAsync();
            rows += await DC.flujodoc.ExecuteDeleteAsync();
            rows += await DC.itinvent.ExecuteDeleteAsync();
            rows += await DC.itestadofe.ExecuteDeleteAsync();
            rows += await DC.itemscambio.ExecuteDeleteAsync();
            rows += await DC.documento.ExecuteDeleteAsync();
            return rows;
        }

        /// <summary>
        /// Builds, without executing, one query for the document and one per requested detail
        /// table. An entry is null when its table was not requested, and callers must check for
        /// that before running it. The flags that refine a detail query (includeArts,
        /// includeFpagos, includeCheques) only take effect together with the flag that creates that
        /// query, which is why the checks test both.
        /// </summary>
        private Tuple<IQueryable<documento>, IQueryable<itart>, IQueryable<itfpago>, IQueryable<itcontab>, IQueryable<flujodoc>, IQueryable<itinvent>, IQueryable<itestadofe>> GetInternalQueryWithDetails(int id, bool reloadData, bool includeItarts, bool includeArts, bool includeItfpagos, bool includeFpagos, bool includeCheques, bool includeItcontabs, bool includeItcontabsAuto, bool includeItinvents, bool includeFlujodocs, bool includeItemsCambio, bool includeArtsWithoutPreciosAndPresentaciones, bool includeItEstadoFe)
        {
            if (reloadData)
            {
                // A tracking query returns an already tracked documento without refreshing its
                // values. The tracked instance, or null when none is tracked, is therefore handed
                // to DetachDocumento with the detail flags before the new query is built.
                DC.DetachDocumento(DC.documento.Local.SingleOrDefault(t => t.id == id), includeItarts, includeItfpagos, includeItcontabs, includeFlujodocs, includeItemsCambio, includeItEstadoFe);
            }

            var query = DC.documento
                            .Include(t => t.tipodoc)
                            .Include(t => t.tercero.cliente)
                            .Include(t => t.tercero.condipago_condipagoID)
                            .Include(t => t.tercero.proveecondipago)
                            .Include(t => t.tercero.tergrupos)
                            .Include(t => t.bodega)
                            .Include(t => t.ccosto)
                            .Include(t => t.vendedor.repvend)
                            .Include(t => t.areadatos)
                            .Where(d => d.id == id);

            IQueryable<itart> queryItarts = null;

            if (includeItarts)
            {
                queryItarts = DC.itart.Where(it => it.documentID == id);
            }

            // Both flags are tested so queryItarts is never dereferenced while null; includeArts
            // alone does nothing here.
            if (includeItarts & includeArts)
            {
                // IncludeOptimized from Z.EntityFramework.Plus loads each listed navigation of the
                // itart rows, down to the article's base, group, brand, line and cost centre.
                queryItarts = queryItarts
                    .IncludeOptimized(t => t.articulo)
                    .IncludeOptimized(t => t.articulo.articulobase)
                    .IncludeOptimized(t => t.articulo.articulobase.articulobasepadre)
                    .IncludeOptimized(t => t.areadatos)
                    .IncludeOptimized(t => t.bodega)
                    .IncludeOptimized(t => t.listprecio)
                    .IncludeOptimized(t => t.tariva)
                    .IncludeOptimized(t => t.ccosto)
                    .IncludeOptimized(t => t.articulobase.articulobases)
                    .IncludeOptimized(t => t.articulo.grupoctas)
                    .IncludeOptimized(t => t.articulo.grupo)
                    .IncludeOptimized(t => t.articulo.marca)
                    .IncludeOptimized(t => t.articulo.linea)
                    .IncludeOptimized(t => t.articulo.tariva)
                    .IncludeOptimized(t => t.articulo.ccosto);

                // When includeArtsWithoutPreciosAndPresentaciones is true, the article
                // presentations, prices and their price lists are left out of the load.
                if (!includeArtsWithoutPreciosAndPresentaciones)
                {
                    queryItarts = queryItarts
                        .IncludeOptimized(t => t.articulo.presentaciones)
                        .IncludeOptimized(t => t.articulo.precios)
                        .IncludeOptimizedByPath("articulo.precios.listprecio");
                }
            }

            IQueryable<itfpago> queryItfpagos = null;
            if (includeItfpagos)
            {
                queryItfpagos = DC.itfpago.Where(itf => itf.documentID == id);
            }

            if (includeItfpagos & includeFpagos)
            {
                queryItfpagos = queryItfpagos
                    .Include(t => t.fpago)
                    .Include(t => t.ccosto)
                    .Include(t => t.tercero)
                    .Include(t => t.areadatos);
            }

            if (includeItfpagos & includeCheques)
            {
                queryItfpagos = queryItfpagos
                    .Include(d => d.cheque);
            }

            IQueryable<itinvent> queryItinvents = null;

            if (includeItinvents)
            {
                queryItinvents = DC.itinvent.Where(itiv => itiv.documentID == id);
            }

            // includeArts also drives the itinvent includes, but only when itinvents were
            // requested.
            if (includeItinvents & includeArts)
            {
                queryItinvents = queryItinvents
                    .Include(i => i.articulo)
                    .Include(t => t.bodega)
                    .Include(t => t.documento);
            }

            IQueryable<flujodoc> queryFlujodocs = null;
            if (includeFlujodocs)
            {
                queryFlujodocs = DC.flujodoc.Where(fld => fld.documentID == id);
            }

            IQueryable<itemscambio> queryItemsCambio = null;
            if (includeItemsCambio)
            {
                queryItemsCambio = DC.itemscambio.Where(itcb => itcb.documentID == id);
            }

            if (includeItemsCambio & includeItarts)
            {
                queryItemsCambio = queryItemsCambio
                    .Include(itc => itc.articulo)
                    .Include(itc => itc.bodega);
            }

            IQueryable<itcontab> queryItcontabs = null;
            // The itcontab rows are loaded when either flag is set; which of them stay on the
            // document is decided afterwards, in memory, by InternalFilterItcontab.
            if (includeItcontabs | includeItcontabsAuto)
            {
                queryItcontabs = DC.itcontab
                    .Include(t => t.cuenta)
                    .Include(t => t.tercero)
                    .Include(t => t.ccosto)
                    .Include(t => t.documentorela)
                    .Include(t => t.areadatos)
                    .Where(itc => itc.documentID == id);
            }

            IQueryable<itestadofe> queryItestadofes = null;
            if (includeItEstadoFe)
            {
                queryItestadofes = DC.itestadofe
                    .Where(ite => ite.documentID == id);
            }

            // These references are added to the document query regardless of any flag.
            query = query
                 .Include(d => d.tarete)
                 .Include(d => d.tareteiva)
                 .Include(d => d.taretecree)
                 .Include(d => d.tarica.tarbomb);

            return new Tuple<IQueryable<documento>, IQueryable<itart>, IQueryable<itfpago>, IQueryable<itcontab>, IQueryable<flujodoc>, IQueryable<itinvent>, IQueryable<itestadofe>>(query, queryItarts, queryItfpagos, queryItcontabs, queryFlujodocs, queryItinvents, queryItestadofes);
        }

        /// <summary>
        /// Keeps only the itcontab rows that match the flags. With includeItcontabs true and
        /// includeItcontabsAuto false, the predicate is auto == false || auto == false, keeping
        /// rows with auto false. With both true it is auto == false || auto == true, keeping all
        /// rows. With only includeItcontabsAuto set it keeps rows whose auto is true.
        /// </summary>
        private void InternalFilterItcontab(documento docx, bool includeItcontabs, bool includeItcontabsAuto)
        {
            if (docx == null) return;
            List<itcontab> itcontabsTemp = new List<itcontab>();
            if (includeItcontabs | includeItcontabsAuto)
            {
                itcontabsTemp = docx.itcontabs.Where(i => i.auto == !includeItcontabs || i.auto == includeItcontabsAuto).ToList();
                // The loop walks a copy because the collection is modified inside it. Each dropped
                // row is detached before removal so the change tracker does not record the removal
                // as a change to the relationship.
                foreach (itcontab itt in docx.itcontabs.ToList())
                {
                    if (!itcontabsTemp.Contains(itt))
                    {
                        DC.Entry(itt).State = Microsoft.EntityFrameworkCore.EntityState.Detached;
                        docx.itcontabs.Remove(itt);
                    }
                }
            }
            if (!includeItcontabs && !includeItcontabsAuto)
            {
                // With neither flag set, the collection is only marked as loaded, so EF Core
                // treats itcontabs as already populated with whatever it holds now.
                DC.Entry(docx).Collection(t => t.itcontabs).IsLoaded = true;
            }

        }
        public documento GetWithDetails(int id, bool includeItarts = false, bool includeItfpagos = false, bool includeArts = false, bool includeFpagos = false, bool includeCheques = false, bool includeItcontabs = false, bool includeItcontabsAuto = false, bool includeItinvents = false, bool includeFlujodocs = false, bool includeItemsCambio = false, bool reloadData = true, bool includeArtsWithoutPreciosAndPresentaciones = false, bool includeItEstadofes = false, bool includeItartimptos = false)
        {
            var queries = GetInternalQueryWithDetails(id, reloadData, includeItarts, includeArts, includeItfpagos, includeFpagos, includeCheques, includeItcontabs, includeItcontabsAuto, includeItinvents, includeFlujodocs, includeItemsCambio, includeArtsWithoutPreciosAndPresentaciones, includeItEstadofes);

            #region Query Executor

            // SingleOrDefault throws if more than one row matches; no match returns null before
            // any detail query runs.
            documento doc = queries.Item1.SingleOrDefault();

            if (doc == null)
            {
                return null;
            }

            if (queries.Item2 != null)
            {
                // The list itself is not used. Running the query makes DC track the rows, and
                // relationship fixup places them in doc.itarts because doc is tracked. Marking the
                // collection as loaded then stops EF Core from loading it again.
                var itartsTemp = queries.Item2.ToList();                
                DC.Entry(doc).Collection(t => t.itarts).IsLoaded = true;

            }
            // The remaining detail tables follow the same pattern: run the query so fixup fills
            // the collection, then mark that collection as loaded.
            if (queries.Item3 != null)
            {
                List<itfpago> itfpagosTemp = queries.Item3.ToList();
                DC.Entry(doc).Collection(t => t.itfpagos).IsLoaded = true;
            }
            if (queries.Item4 != null)
            {
                List<itcontab> itcontabsTemp = queries.Item4.ToList();
                DC.Entry(doc).Collection(t => t.itcontabs).IsLoaded = true;
            }
            if (queries.Item5 != null)
            {
                List<flujodoc> flujodocsTemp = queries.Item5.ToList();
                DC.Entry(doc).Collection(t => t.flujodocs).IsLoaded = true;
            }
            if (queries.Item6 != null)
            {
                List<itinvent> itinventsTemp = queries.Item6.ToList();                
                DC.Entry(doc).Collection(t => t.itinvents).IsLoaded = true;
            }
            if (queries.Item7 != null)
            {
                List<itestadofe> itestadofesTemp = queries.Item7.ToList();
                DC.Entry(doc).Collection(t => t.itestadofes).IsLoaded = true;
            }

            // Filtering runs last, after itcontabs has been filled from the fourth query.
            InternalFilterItcontab(doc, includeItcontabs, includeItcontabsAuto);

            return doc;
            #endregion
        }
    }
}
