/*
 * Lists report definitions and labels each one as a server or local report depending on its
 * infbase value. A single report's stored definition can also be read by id.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Filters.dal;
using ERP.Entities.Mappers.dal;
using ERP.Entities.PageFilter;
using ERP.Entities.Results.General;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class RptDefRepositoryEF : RepositoryEF<rptdef>
    {
        public RptDefRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }

        /// <summary>
        /// Retorna la lista de Reportes
        /// </summary>
        public List<RptDefResult> GetResBusquedaPor()
        {
            

            // The two Where clauses split the rows into disjoint sets, so the Union loses nothing.
            // The projection runs in memory after ToList. Only server reports return their real
            // definition, while local ones get the literal "XML". nomtipodoc is null whenever the
            // tipodoc navigation is not populated.
            return (DC.rptdef.Where(rpt => rpt.infbase == "-servidor-").Select(rpt => new { rpt, tipoinforme = "servidor" })
                .Union(DC.rptdef.Where(rpt => rpt.infbase != "-servidor-").Select(rpt => new { rpt, tipoinforme = "local" }))
                .ToList()
                .Select(q => new RptDefResult
                {
                    empresaID = q.rpt.empresaID,
                    grupo = q.rpt.grupo,
                    id = q.rpt.id,
                    infbase = q.rpt.infbase,
                    nombre = q.rpt.nombre,
                    aliasx = q.rpt.aliasx,
                    nomtipodoc = q.rpt?.tipodoc?.nombre,
                    tipodocID = q.rpt.tipodocID,
                    definicion = (q.tipoinforme == "servidor" ) ? q.rpt.definicion : "XML",
                    predet = q.rpt.predet
                })).ToList();
        }

        /// <summary>
        /// Recupera la definición de un reporte
        /// </summary>
        /// <param name="rptdefID"></param>
        public string GetDefinicion(int rptdefID)
        {
            

            // Returns null when no report has that id, and throws if more than one matches.
            return DC.rptdef.Where(rpt => rpt.id == rptdefID).Select(rpt => rpt.definicion).SingleOrDefault();
        }
    }
}
