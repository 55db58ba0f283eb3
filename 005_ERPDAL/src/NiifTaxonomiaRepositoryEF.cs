/*
 * Builds a flat search result for taxonomy entries by joining each entry to its component and its
 * XBRL concept row. The search can be narrowed to one component, either by id or by code.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Filters.dal;
using ERP.Entities.Mappers.dal;
using ERP.Entities.PageFilter;
using ERP.Entities.Results.Business;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class NiifTaxonomiaRepositoryEF : RepositoryEF<niiftaxonomia>
    {
        public NiifTaxonomiaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }





        public List<Entities.Results.IFRS.NiifTaxonomiaResult> GetBusquedaRes(string componenteID = null, int? nicfID = null)
        {
            
            // Both joins are inner joins, so an entry missing its component or its xbrlc row is
            // left out.
            var query = DC.niiftaxonomia.Join(DC.niiftaxocomponente, tx => tx.taxocomponenteID, nic => nic.id, (tx, nic) => new { tx, nic })
                .Join(DC.niifxbrlc,
                q => q.tx.xbrlcID, xb => xb.id,
                (q, xb) => new { q.tx, q.nic, xb });

            // When both arguments are given, nicfID takes precedence and componenteID is ignored.
            // With neither given, every joined entry is returned.
            if (nicfID != null) query = query.Where(q => q.nic.id == nicfID);
            else if (componenteID != null) query = query.Where(q => q.nic.codigox == componenteID);

            // Results are ordered by idx. Each row carries the full taxonomy entity as well as the
            // flattened fields, and nomxbrlc is filled from the taxonomy entry's own nombre.
            return query.OrderBy(q => q.tx.idx).Select(q => new Entities.Results.IFRS.NiifTaxonomiaResult
            {
                niiftaxonomia = q.tx,

                id = q.tx.id,
                taxocomponenteID = q.tx.taxocomponenteID,

                nomxbrlc = q.tx.nombre,
                nomtaxocomponente = q.nic.nombre,
                prefijo = q.tx.prefijo,

                referencia = q.xb.referencia,
                tipo = q.tx.tipo,
                xbrlccodigo = q.xb.codigo,

                xbrlcID = q.xb.id

            }).ToList();



        }
    }
}
