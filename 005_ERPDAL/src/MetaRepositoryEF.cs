/*
 * Loads metas, or only the one with the given id, each with the metaitem rows whose end date falls
 * in a chosen month. The query runs first; the enum names for class and dimension are then filled
 * in memory on the loaded list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.Constants;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class MetaRepositoryEF : RepositoryEF<meta>
    {
        public MetaRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public async Task<List<MetaResult>> GetMetaResults(string? metaID=null, DateTime? fechaPeriodo=null)
        {
            // Without a period, the server date from DC is used. If that is also absent,
            // fechaPeriodo stays null and every item is kept.
            if (!fechaPeriodo.HasValue)
                if (DC.ServerDateTime.HasValue)
                    fechaPeriodo =  DC.ServerDateTime ?? DateTime.Now.Date;

            var Mz = from m in DC.meta
                     where metaID == null || m.id == Convert.ToInt32(metaID)
                     select new MetaResult
                     {
                         Id = m.id,
                         Nombre = m.nombre,
                         DimensionMeta = m.dimensionmeta,
                         ClaseMeta = m.clasemeta,
                         MetaitemsResult = m.metaitems.Where(mi => fechaPeriodo == null || (mi.fhasta.Month == fechaPeriodo.Value.Month && mi.fhasta.Year == fechaPeriodo.Value.Year)).Select(mi => new MetaItemResult
                         {
                             Id = mi.id,
                             VendedorID = mi.vendedorID,
                             ArticuloID = mi.articuloID,
                             GrupoID = mi.grupoID,
                             MarcaID = mi.marcaID,
                             Fdesde = mi.fdesde,
                             Fhasta = mi.fhasta,
                             MetaID = mi.metaID
                         }).ToList()
                     };

            var lista = await Mz.ToListAsync();

            foreach (var o in lista)
            {
                // Enum.GetName returns null for a value with no named member, so these names can
                // be null.
                o.NombreClaseMeta = Enum.GetName(typeof(ClaseMeta), o.ClaseMeta);
                o.NombreDimensionMeta = Enum.GetName(typeof(DimensionMeta), o.DimensionMeta);
            }
            return lista;
        }
    }
}
