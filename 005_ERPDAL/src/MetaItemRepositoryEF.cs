/*
 * Builds one summary row per meta from its metaitem rows that are active in the month of
 * fechaPeriodoDesde, as a single query run asynchronously on the context DC. Items are filtered
 * before grouping. The first item of each group supplies the seller, group, brand and period
 * shown, with display names looked up from the seller, group and brand tables.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class MetaItemRepositoryEF : RepositoryEF<metaitem>
    {
        public MetaItemRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public async Task<List<MetaItemResult>> GetMetaItemResults(int? metaID = null, DateTime? fechaPeriodoDesde = null, DateTime? fechaPeriodoHasta = null, bool forEditing = false, string? vendedorID = null, int? tipo = null)
        {
            // Metaitem rows act as an inner join here, so a meta with no item passing the date
            // filter produces no row.
            var Mi = from m in DC.meta
                     from mi in DC.metaitem.Where(mi => mi.metaID == m.id)
                     where !fechaPeriodoDesde.HasValue || (mi.fdesde == null || mi.fhasta == null) || (mi.fdesde.Year * 12 + mi.fdesde.Month <= fechaPeriodoDesde.Value.Year * 12 + fechaPeriodoDesde.Value.Month && mi.fhasta.Year * 12 + mi.fhasta.Month >= fechaPeriodoDesde.Value.Year * 12 + fechaPeriodoDesde.Value.Month)
                     orderby (int)m.clasemeta descending, m.nombre descending
                     group new { m, mi } by m into meta
                     where metaID == null || meta.Key.id == Convert.ToInt32(metaID)
                     select new MetaItemResult
                     {
                         Id = meta.Key.id,
                         VendedorID = meta.FirstOrDefault().mi.vendedorID,
                         VendedorNombre = DC.vendedor.Where(v => v.vendedorID == meta.FirstOrDefault().mi.vendedorID).Select(v => v.nombreVendedor).FirstOrDefault() ?? "",
                         GrupoID = meta.FirstOrDefault().mi.grupoID,
                         GrupoNombre = DC.articuloGruposRow.Where(g => g.grupoID == meta.FirstOrDefault().mi.grupoID).Select(g => g.descripcion).FirstOrDefault() ?? "",
                         MarcaID = meta.FirstOrDefault().mi.marcaID,
                         MarcaNombre = DC.articuloMarcasRow.Where(m => m.marcaID == meta.FirstOrDefault().mi.marcaID).Select(m => m.nombreMarca).FirstOrDefault() ?? "",
                         Fdesde = meta.FirstOrDefault().mi.fdesde,
                         Fhasta = meta.FirstOrDefault().mi.fhasta,
                         MetaID = meta.FirstOrDefault().m.id
                     };

            return await Mi.ToListAsync();
        }
    }
}
