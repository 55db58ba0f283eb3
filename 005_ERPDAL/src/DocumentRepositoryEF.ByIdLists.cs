/*
 * Provides three document lists keyed by document ids. The payroll export list comes from a stored
 * procedure. The non-inventoried list joins documents with their type and filters either by given
 * ids or by class and inventoried flag, with an optional row cap. The process list reads documents
 * with their type for the given ids and orders them in memory according to the audit filter type.
 */
using ERP.Constants;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.Payroll;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository {
        /// <summary>
        /// The stored procedure result is materialized first, then each row is copied into a new
        /// DocumentoNominaResult holding only the nine listed properties; any other property keeps
        /// its default value.
        /// </summary>
        public async Task<List<DocumentoNominaResult>> GetDocumentosNomina(List<int> documentosID) => (await DC.Set<DocumentoNominaResult>()
            .FromSqlRaw("[dbo].[st_GetDocumentoExportacionNomina] @p0", documentosID).ToListAsync())
            .Select(d => new DocumentoNominaResult
            {
                Anulado = d.Anulado,
                Clasedoc = d.Clasedoc,
                DocumentoID = d.DocumentoID,
                Empresa = d.Empresa,
                Fecha = d.Fecha,
                Inventariado = d.Inventariado,
                Numero = d.Numero,
                Tipodoc = d.Tipodoc,
                Vrtotal = d.Vrtotal
            })
            .ToList();

        public async Task<List<DocumentoNoInventariadoResult>> GetDocumentosNoInventariadosList(List<int> documentIds, bool inventariado, int topRows) {
            // These are the document classes whose Afectainventario value is positive, used when
            // no explicit ids are given.
            string[] claseDocsInventored = ClasesComprobante.Coleccion.Where(c => c.Afectainventario > 0).Select(c => c.Clasedoc).ToArray();

            var query =
                   from d in DC.documento
                   join td in DC.tipodoc on d.tipo equals td.codigo
                   where d.empresaID == DC.CurrentTransactionEnterpriseID
                   select new { d, td };


            // With explicit ids, neither the class filter, the inventariado value nor topRows is
            // applied.
            if (documentIds != null) {
                query = query.Where(q => documentIds.Contains(q.d.id));
            } else {
                query = query.Where(q => claseDocsInventored.Contains(q.td.clasedoc) && q.d.inventariado == inventariado);

                // The cap takes the oldest documents first: with topRows 100, the 100 earliest by
                // fecha are kept. With zero or a negative value, there is no limit.
                if (topRows > 0) {
                    query = query.OrderBy(q => q.d.fecha).Take(topRows);
                }
            }

            // The final ordering by fecha applies in every branch, including the capped one.
            query = query.OrderBy(q => q.d.fecha);

            return await query.Select(q => new DocumentoNoInventariadoResult {
                Anulado = q.d.anulado,
                Clasedoc = q.td.clasedoc,
                DocumentoID = q.d.id,
                Fecha = q.d.fecha,
                Logfecreo = q.d.logfecreo,
                Numero = q.d.numero,
                Tipo = q.d.tipo,
                Vrtotal = q.d.vrtotal,
                Imputado = q.d.imputado
            }).ToListAsync();
        }

        public async Task<List<DocumentoProcesoResult>> GetDocumentosProceso(List<int> documentIds, List<DocumentoContabInventarioDifResult> documentInvAccDifList, TipoFiltroAuditoriaDocumento TipoAuditoria) {
            var query =
                from doc in DC.documento
                join td in DC.tipodoc on doc.tipo equals td.codigo
                where documentIds.Contains(doc.id)
                select new {
                    foringresogastopropio = td.foringresogastopropio,
                    document = doc,
                    tipodoc = td,
                    documentoInventario = DC.documentoInventario.Where(di => di.documentoid == doc.id && di.inventario > 0).OrderByDescending(di => di.fecha).FirstOrDefault()
                };

            // foringresogastopropioDescri maps 1 to "Sí", 0 to "No" and any other value to
            // "Parcial".
            var result = (await query.Select(q => new DocumentoProcesoResult {
                foringresogastopropio = q.foringresogastopropio,
                id = q.document.id,
                fecha = q.document.fecha,
                fechavcto = q.document.fechavcto,
                detalle = q.document.detalle,
                numero = q.document.numero,
                codigo = q.tipodoc.codigo,
                vrtotal = q.document.vrtotal,
                clasedoc = q.tipodoc.clasedoc,
                generaorigen = q.document.generaorigen,
                idayu = q.document.id_ayu,
                origennro = q.document.origennro,
                origentipo = q.document.origentipo,
                propiedades = q.document.propiedades,
				foringresogastopropioDescri = q.foringresogastopropio == 1 ? "Sí" : (q.foringresogastopropio == 0 ? "No" : "Parcial")
            }).ToListAsync()).AsEnumerable();

            // Recent sorts by ascending fecha, History by descending fecha. Any other filter type
            // keeps the order in which the database returned the rows, since the query has no
            // ORDER BY.
            result = TipoAuditoria switch {
                TipoFiltroAuditoriaDocumento.Recent => result.OrderBy(q => q.fecha),
                TipoFiltroAuditoriaDocumento.History => result.OrderByDescending(q => q.fecha),
                _ => result,
            };

            // The collection expression materializes the ordered sequence into the returned List.
            return [.. result];
        }
    }
}
