/*
 * Builds filtered bodega queries and returns them as entity lists, deferred future batches or
 * flattened result rows. GetBodegasQueryable is the shared core: it narrows the table by
 * enterprise, active flag, data area, the user's allowed data areas and a CONSULTAR permission
 * whose datos field lists allowed bodega codes. GetBodegas, GetBodegasFuture and
 * GetBodegasPorAreaDatosResults build on that core. GetBodegasResults2 and GetBodegaSearchResults
 * query DC.bodega directly and skip it.
 */
using ERP.Entities;
using ERP.Entities.Results.Inventory;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Z.EntityFramework.Plus;
using ERP.Constants;
using ERP.DAL.Repositories;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class BodegaRepositoryEF : RepositoryEF<bodega>
    {
        public BodegaRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {

        }

        /// <summary>
        /// Returns an unexecuted query in which each filter narrows the previous one; the order by
        /// areadatosID then nombre holds unless a caller reorders.
        /// </summary>
        private IQueryable<bodega> GetBodegasQueryable(int? areadatosID, bool excluirInactivas = false, List<string> incluirBodegasUsadasIDs = null, bool incluirTodasLasBodegasDelClusterEmpresarial = false, bool evaluarPermisosBodega_entidad = true)
        {
            IQueryable<bodega> query = from b in DC.bodega
                        orderby b.areadatosID, b.nombre
                        select b;
            
            if (incluirTodasLasBodegasDelClusterEmpresarial == false)   // Si llegáramos a usar este IF-ELSE en lugar de eliminar el filtro de BDs con el objetivo de restringir las búsquedas por areadatos de la BD actual, hay que agregar la siguiente condición: ", incluirTodasLasBodegasDelClusterEmpresarial" a todos los llamados al método 'GetBodegasQueryable(..)'
                query = query.Where(bod => bod.areadatos.empresaID == DC.CurrentTransactionEnterpriseID);
            
            if (excluirInactivas)
            {
                // Inactive bodegas whose codigo is in the given list stay in the result; an empty
                // list behaves like null.
                if (incluirBodegasUsadasIDs != null && incluirBodegasUsadasIDs.Any())
                    query = query.Where(bod => bod.inactiva == false || incluirBodegasUsadasIDs.Contains(bod.codigo));
                else
                    query = query.Where(bod => bod.inactiva == false);
            }

            if (areadatosID != null)
            {
                query = query.Where(bod => bod.areadatosID == areadatosID);
            }
            // An empty allowed-area list applies no area restriction here.
            if (DC.AllowedDataAreasForCurrentUser.Count > 0 && incluirTodasLasBodegasDelClusterEmpresarial == false)    // (ver excepción más arriba)
            {
                query = query.Where(bod => DC.AllowedDataAreasForCurrentUser.Contains(bod.areadatosID));
            }
            string[] datosPermitidos = null;

            // These permission rows are loaded immediately with ToList on every call, even when
            // evaluarPermisosBodega_entidad is false; rows for both the user and the user's role
            // are fetched.
            var gruposTienenAccesoAlRegistroDeBodega = (
                from p in DC.permiso
                where p.operacionID == AsegurableEntidadOperacion.CONSULTAR.ToString()
                    && (p.usuarioID == DC.CurrentUserId || p.usuarioID == DC.CurrentUserRoleId)
                select new { usuarioID = p.usuarioID, datos = p.datos }
            ).ToList();

            if (evaluarPermisosBodega_entidad)
            {
                if (gruposTienenAccesoAlRegistroDeBodega.Any())
                {
                    // The user's own row wins; the role row is read only when the user row is
                    // missing or has empty datos. SingleOrDefault throws if two rows share the
                    // same ID.
                    var p = gruposTienenAccesoAlRegistroDeBodega.SingleOrDefault(t => t.usuarioID == DC.CurrentUserId);
                    if (p != null && string.IsNullOrEmpty(p.datos) == false)
                        datosPermitidos = p.datos.Split(',');

                    if (datosPermitidos == null)
                    {
                        p = gruposTienenAccesoAlRegistroDeBodega.SingleOrDefault(t => t.usuarioID == DC.CurrentUserRoleId);
                        if (p != null && string.IsNullOrEmpty(p.datos) == false)
                            datosPermitidos = p.datos.Split(',');
                    }
                }
                else
                {
                    // With no CONSULTAR row at all, every bodega is hidden except for the users
                    // dba and sa.
                    if (DC.CurrentUser != "dba" && DC.CurrentUser != "sa")
                        query = query.Where(bod => false);
                }
            }

            // A non-empty datos list limits results to those codigo values, with dba and sa
            // exempt; if the rows exist but datos is empty, no code filter applies.
            if (datosPermitidos != null && (DC.CurrentUser != "dba" && DC.CurrentUser != "sa"))
                query = query.Where(bod => datosPermitidos.Contains(bod.codigo));

            return query;
        }

        public List<bodega> GetBodegas(int? areadatosID, bool evaluarPermisosBodega_entidad = true)
        {
            var q = GetBodegasQueryable(areadatosID, evaluarPermisosBodega_entidad: evaluarPermisosBodega_entidad);

            var r = q.ToList();

            return r;
        }

        public QueryFutureEnumerable<bodega> GetBodegasFuture(int? areadatosID, bool excluirInactivas = false, List<string> incluirBodegasInactivasIDs = null)
        {
            // Future defers execution so the query goes to the database together with other
            // pending future queries when any of them is first enumerated.
            var q = GetBodegasQueryable(areadatosID, excluirInactivas, incluirBodegasInactivasIDs);
            QueryFutureEnumerable<bodega> r = q.Future();

            return r;
        }

        public List<BodegaResult> GetBodegasResults2(string bodegaID)
        {
            // Only the active flag and optional code filter apply here, with no enterprise, area
            // or permission restriction.
            var query = DC.bodega.Where(t => t.inactiva == false).OrderBy(t => t.nombre).AsQueryable();
            if (bodegaID != null)
            {
                query = query.Where(q => q.codigo == bodegaID);
            }
            return query
                    .Select(q => new BodegaResult()
                    {
                        codigo = q.codigo,
                        nombre = q.nombre,
                        areadatosID = q.areadatosID,
                        bodegapadreID = q.bodegapadre,
                        empresabodegaID = q.areadatos.empresaID
                    }).ToList();
        }

        public async Task<List<BodegaSearchResult>> GetBodegaSearchResults()
        {
            // Returns every bodega, active or not, across all enterprises.
            List<BodegaSearchResult> r = await DC.bodega
                                                 .OrderBy(t => t.areadatos.empresaID)
                                                 .ThenBy(t => t.nombre)
                                                 .Select(q => new BodegaSearchResult()
                                                 {
                                                     bodegaID = q.codigo,
                                                     nombre = q.nombre,
                                                     areadatosID = q.areadatosID,
                                                     paisID = q.areadatos.paisregionfiscal,
                                                     empresabodegaID = q.areadatos.empresaID
                                                 }).ToListAsync();

            // Text is built in memory after ToListAsync; area 3, name Central, code B01 gives
            // "AreaDatosID: 3, Central - B01".
            foreach (var t in r)
                t.text = $"AreaDatosID: {t.areadatosID}, {t.nombre} - {t.bodegaID}";

            return r;
        }

        public List<ERP.Entities.Results.Inventory.BodegaResult> GetBodegasPorAreaDatosResults(int? areadatosID, bool incluirTodasLasBodegasDelClusterEmpresarial, bool evaluarPermisosBodega_entidad = true)
        {
            // Passing false and null keeps inactive bodegas; the cluster flag also drops the
            // enterprise and allowed-area filters.
            var query = GetBodegasQueryable(areadatosID, false, null, incluirTodasLasBodegasDelClusterEmpresarial, evaluarPermisosBodega_entidad);

            // This ordering by empresaID then nombre replaces the core's ordering.
            var r = 
                from q in query.OrderBy(q => q.empresaID).ThenBy(q => q.nombre)
                select new BodegaResult()
                {
                    areadatosID = q.areadatosID,
                    bodegapadreID = q.bodegapadre,
                    codigo = q.codigo,
                    nomaredatos = q.areadatos.nombre,
                    nombodegapadre = q.bodega2 == null ? null : q.bodega2.nombre,
                    nombre = q.nombre,
                    empresabodegaID = q.areadatos.empresaID
                };

            var bodegaResults = r.ToList();
            // nombre is overwritten after materialization: enterprise 2, name Central, code B01
            // becomes "EmpID: 2, Central - B01".
            foreach (var t in bodegaResults)
                t.nombre = $"EmpID: {t.empresabodegaID}, {t.nombre} - {t.codigo}";

            
            return bodegaResults;
        }
    }
}
