/*
 * Returns zone lists. GetZonaResults returns code and name for all zones, or only for one
 * salesperson's zones through the context's GetZonasVendedor with the current transaction
 * enterprise ID. GetZonaResults2 searches by code or name with a parameterized raw SQL query
 * joined to cost centers, following the same rules as the department search.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Text;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.Locale;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class ZonaRepositoryEF : RepositoryEF<zona>
    {
        public ZonaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<ZonaResult> GetZonaResults(string vendedorID_ = null)
        {
            // An empty or null salesperson ID falls through to the full zone list rather than an
            // empty one.
            if (!string.IsNullOrEmpty(vendedorID_))
            {
                return DC.GetZonasVendedor(vendedorID_, DC.CurrentTransactionStrEnterpriseID).OrderBy(zon => zon.nombre).Select(zon => new ZonaResult()
                {
                    codigo = zon.codigo,
                    nombre = zon.nombre
                }).ToList();
            }

            return DC.zona.OrderBy(zon => zon.nombre).Select(zon => new ZonaResult()
            {
                codigo = zon.codigo,
                nombre = zon.nombre
            }).ToList();
        }

        public List<ZonaResult> GetZonaResults2(string palabrabusqueda = null, string zonaID = null, bool todos = false)
        {
            if (string.IsNullOrEmpty(palabrabusqueda) && zonaID == null && !todos) { return new List<ZonaResult>(); }
            StringBuilder stringSQL = new StringBuilder();
            List<object> lstParams = new List<object>();
            bool aplica = false;
            // The LEFT JOIN keeps zones that have no cost center, with nomccosto null.
            stringSQL.Append(@"SELECT z.codigo, z.nombre, z.ccostoID, ccosto.nombre nomccosto
                                FROM zona z LEFT JOIN ccosto ON z.ccostoID=ccosto.codigo
                                WHERE 0=0  ");


            if (zonaID != null)
            {
                stringSQL.Append($" AND z.codigo=@p{lstParams.Count} ");
                lstParams.Add(zonaID);
                aplica = true;
            }
            if (todos) { stringSQL.Append(" Order By z.nombre "); aplica = true; }

            if (aplica) { return DC.Set<ZonaResult>().FromSqlRaw(stringSQL.ToString(), lstParams.ToArray()).ToList(); }

            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                // "norte alto" becomes "%norte%alto%", a single parameter matched against both
                // code and name.
                palabrabusqueda = palabrabusqueda.Replace(' ', '%');
                stringSQL.Append($@" AND (z.codigo like @p{lstParams.Count} OR z.nombre like @p{lstParams.Count})
                                        ");
                lstParams.Add("%" + palabrabusqueda + "%");
                stringSQL.Append(" ORDER BY z.nombre ");
            }


            return DC.Set<ZonaResult>().FromSqlRaw(stringSQL.ToString(), lstParams.ToArray()).ToList();
        }
    }
}
