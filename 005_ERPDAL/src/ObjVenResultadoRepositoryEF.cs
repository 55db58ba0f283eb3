/*
 * Reads sales-target result rows as DTOs, filtered by commission month, measure type and id. The
 * filters are composed on the query before the single ToList.
 */
using ERP.Entities;
using ERP.Entities.DTO.Commissions;
using ERP.Constants;
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class ObjVenResultadoRepositoryEF : RepositoryEF<objvenresultado>
    {
        public ObjVenResultadoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// When MesVencido is non-null, FechaComi must have a value. True selects the month before
        /// FechaComi, so a January FechaComi matches December of the previous year. False selects
        /// FechaComi's own month.
        /// </summary>
        public List<ObjVenResultadoDTO> GetMetasDTOs(string Tipo = null, int? metaID = null, bool? MesVencido = null, DateTime? FechaComi = null)
        {
            // A non-null Tipo equal to the Venta commission code maps to tipomedida "1", and any
            // other non-null Tipo maps to "2". Rows come ordered by vendedorID.
            var dats = DC.objvenresultado.OrderBy(t => t.vendedorID).Where(t => (MesVencido == null || (t.fecha.Month == (MesVencido.Value == true ? FechaComi.Value.AddMonths(-1).Month : FechaComi.Value.Month) && t.fecha.Year == (MesVencido.Value == true ? FechaComi.Value.AddMonths(-1).Year : FechaComi.Value.Year))) && (Tipo == null || t.tipomedida == (Tipo == TipoComision.Venta.Codigo ? "1" : "2")));
            if (metaID != null)
            {
                dats = dats.Where(q => q.id == metaID);
            }
            var datsRes = dats.Select(q => new ObjVenResultadoDTO { objvenresultado = q });
            return datsRes.ToList();
        }


    }

}
