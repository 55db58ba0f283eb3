/*
 * Builds the master list for the document audit screen. One method queries the current
 * enterprise's documents, narrows them by explicit ids, by an accounting/inventory difference list
 * or by an audit filter type, and sorts them by date. It then reads the matching document types
 * and periods and fills in each row's closed-period flag and document class. Finally, if a
 * difference list was given, its values override the imputed and inventoried flags.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Threading.Tasks;

using Microsoft.EntityFrameworkCore;

using ERP.Entities;
using ERP.Entities.Results;
using ERP.DAL.Repositories;

using Fennetix.Common.Data.Core;
using ERP.Constants;
using System.Linq.Expressions;
using System.Data.Common;

namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    {
        /// <summary>
        /// The three inputs are checked in order: documentIds wins over the filter type,
        /// documentInvAccDifList replaces the default sync condition, and TipoAuditoria applies
        /// only when both lists are null.
        /// </summary>
        public async Task<List<DocumentoProcesoResult>> ObtenerMaestroDocumentosAuditoria(
            List<DocumentoContabInventarioDifResult> documentInvAccDifList,
            List<int> documentIds,
            TipoFiltroAuditoriaDocumento TipoAuditoria)
        {
            var claseDocsInventariables = ClasesComprobante.Coleccion
                .Where(t => t.Inventariable).Select(t => t.Codigo).ToArray();

            var ids = new List<int>();
            // ids stays empty when no difference list is given; in that case the query below uses
            // the sync-state condition instead.
            if (documentInvAccDifList != null)
            {
                ids = documentInvAccDifList.Select(id => id.DocumentoID).ToList();
            }

            // With a difference list, only its documents are taken. Otherwise a document qualifies
            // if it is synced, or if it is not synced and its estadofludoc is null or differs from
            // RecibidoEnServidor.
            var maestroQuery = DC.documento
                .Where(d => d.empresaID == this.DC.CurrentTransactionEnterpriseID &&
                    (documentInvAccDifList != null ? ids.Contains(d.id) :
                    (d.sincronizado == true ||
                    (d.sincronizado == false && (d.estadofludoc == null || d.estadofludoc != EstadosFludoc.RecibidoEnServidor.Codigo)))))
                .Select(d => new DocumentoProcesoResult
                {
                    Anulado = d.anulado,
                    DocumentoID = d.id,
                    versionfila = d.versionfila,
                    Fecha = d.fecha,
                    PeriodoID = d.periodoID,
                    Balanceado = d.balanceado,
                    LogFecreo = d.logfecreo,
                    Numero = d.numero,
                    Tipo = d.tipo,
                    Vrtotal = d.vrtotal,
                    Imputado = d.imputado,
                    Costeado = d.costeado,
                    Inventariado = d.inventariado,
                    LogPcname = d.logpcname,
                    TerceroID = d.terceroID1,
                    VrtotalDebito = d.vrtotaldebito,
                    VrtotalCredito = d.vrtotalcredito,
                    EstadoProceso = (EstadoProcesoSistema)d.estadoproceso,
                    EstadoDoc = (EstadoDocumento)d.estado
                });

            // These process-state codes are compared against EstadoProceso cast back to short, so
            // the enum values must keep these underlying numbers.
            var estadosProceso = new short[] { 0, 2, 3 };

            if (documentIds != null)
                maestroQuery = maestroQuery.Where(d => documentIds.Contains(d.DocumentoID));
            else if (documentInvAccDifList == null)
            {
                // Filter types that have no case here leave the query unchanged.
                switch (TipoAuditoria)
                {
                    case TipoFiltroAuditoriaDocumento.SincronizacionCompletada:
                        maestroQuery = maestroQuery.Where(d => estadosProceso.Contains((short)d.EstadoProceso));
                        break;
                    case TipoFiltroAuditoriaDocumento.Desimputados:
                        maestroQuery = maestroQuery.Where(d => d.Imputado == false);
                        break;
                    case TipoFiltroAuditoriaDocumento.SinInventario:
                        maestroQuery = maestroQuery.Where(d => d.Inventariado == false);
                        break;
                    case TipoFiltroAuditoriaDocumento.Descuadrados:
                        maestroQuery = maestroQuery.Where(d => d.Balanceado == 0);
                        break;
                    case TipoFiltroAuditoriaDocumento.Descosteados:
                        maestroQuery = maestroQuery.Where(d => d.Costeado == false);
                        break;
                }
            }

            var list = await maestroQuery.OrderBy(d => d.Fecha).ToListAsync();

            // These sequences are evaluated against the materialized list, so they hold only the
            // types and periods actually present in the result.
            var tipodocIds = list.Select(t => t.Tipo).Distinct();
            var periodoIds = list.Select(t => t.PeriodoID).Distinct();
            var tipoDocs = DC.tipodoc
                .Where(td => tipodocIds.Contains(td.codigo))
                .Select(td => new
                {
                    codigo = td.codigo,
                    clasedoc = td.clasedoc
                }).ToList();

            var periodos = DC.periodos
                .Where(per => periodoIds.Contains(per.id))
                .Select(per => new
                {
                    id = per.id,
                    cerrado = per.cerrado
                }).ToList();

            // Single throws if a row's period or document type is missing from the lookups or
            // appears more than once.
            foreach (var item in list)
            {
                item.PeriodoCerrado = periodos.Single(t => t.id == item.PeriodoID).cerrado;
                item.Clasedoc = tipoDocs.Single(t => t.codigo == item.Tipo).clasedoc;
            }


            if (documentInvAccDifList != null)
            {
                // SingleOrDefault throws if the difference list has two entries for one
                // DocumentoID. For a matching row, Imputado and Inventariado are copied from the
                // entry and Costeado is set to false; rows with no entry keep their database
                // values.
                foreach (var item in list)
                {
                    var accDiff = documentInvAccDifList.Where(t => t.DocumentoID == item.DocumentoID).SingleOrDefault();
                    if (accDiff != null)
                    {
                        item.Imputado = accDiff.Imputado;
                        item.Inventariado = accDiff.Inventariado;
                        item.Costeado = false;
                    }
                }
            }

            return list;
        }
    }
}
