/*
 * Reads price lists (listprecio) from the repository's data context. A private query builder
 * applies the code, area, inactive-state and interad filters. One public method runs that query at
 * once; another also applies the current user's read permissions from the permiso table and defers
 * the query as a Z.EntityFramework.Plus future so it can be batched with other queries. Other
 * methods fetch an area's single base price list and read a list's codigo.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Constants;
using System.Linq;
using System.Collections.Generic;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    public class ListPrecioRepositoryEF : RepositoryEF<listprecio>
    {
        public ListPrecioRepositoryEF(UnitOfWorkEF OC) : base(OC)
        {
        }

        /// <summary>
        /// Builds an unexecuted query ordered by nombre. When listpreciosIncludeID is given, only
        /// those codigo values decide the result and the area, inactive and interad filters are
        /// skipped. A null inactivo keeps both active and inactive lists.
        /// </summary>
        private IQueryable<listprecio> GetListPreciosQueryable(int? areadatosID, bool exclulistpreInterad = true, bool? inactivo = false, List<string> listpreciosIncludeID = null)
        {
            IQueryable<listprecio> listPreciosQuery = from lpre in DC.listprecio
                                                      orderby lpre.nombre
                                                      select lpre;
            if (listpreciosIncludeID != null)
            {
                listPreciosQuery = listPreciosQuery.Where(q => listpreciosIncludeID.Contains(q.codigo));
            }
            else
            {
                if (areadatosID != null)
                {
                    // Lists flagged comun pass for every area, e.g. areadatosID 3 returns area 3's
                    // lists plus all common ones.
                    listPreciosQuery = listPreciosQuery.Where(lpre => lpre.areadatosID == areadatosID || lpre.comun == true);
                }

                if (inactivo != null)
                {
                    listPreciosQuery = listPreciosQuery.Where(q => q.inactivo == (bool)inactivo);
                }
                if (exclulistpreInterad == true)
                {
                    listPreciosQuery = listPreciosQuery.Where(q => q.interad == false);
                }
            }
            return listPreciosQuery;
        }

        public List<listprecio> GetListprecios(int? areadatosID, bool exclulistpreInterad = true, bool? inactivo = false, List<string> listpreciosIncludeID = null)
        {
            return GetListPreciosQueryable(areadatosID, exclulistpreInterad, inactivo, listpreciosIncludeID).ToList();

        }

        public Z.EntityFramework.Plus.QueryFutureEnumerable<listprecio> GetListpreciosFuture(int? areadatosID, bool exclulistpreInterad = true, bool? inactivo = false, List<string> listpreciosIncludeID = null)
        {
            IQueryable<listprecio> listPreciosQuery = GetListPreciosQueryable(areadatosID, exclulistpreInterad, inactivo, listpreciosIncludeID);

            string[] datosPermitidos = null;
            // Leer permissions are fetched for both the user and the user's role, so the user's
            // own row can take precedence below.
            List<ks<int, string>> lsPermisos = (from p in DC.permiso where p.operacionID == AsegurableEntidadOperacion.Leer.ToString() && (p.usuarioID == DC.CurrentUserId || p.usuarioID == DC.CurrentUserRoleId) select new ks<int, string>() { usuarioID = p.usuarioID, datos = p.datos }).ToList();

            if (lsPermisos.Any())
            {
                // SingleOrDefault throws if the user (or, below, the role) has more than one Leer
                // row.
                ks<int, string> currentPermiso = lsPermisos.SingleOrDefault(t => t.usuarioID == DC.CurrentUserId);
                if (currentPermiso != null && !string.IsNullOrEmpty(currentPermiso.datos))
                {
                    datosPermitidos = currentPermiso.datos.Split(',');
                }
                // The role's datos are used only when the user's row is missing or has empty
                // datos; if both are empty, no codigo filter is applied.
                if (datosPermitidos == null)
                {
                    currentPermiso = lsPermisos.SingleOrDefault(t => t.usuarioID == DC.CurrentUserRoleId);
                    if (currentPermiso != null && !string.IsNullOrEmpty(currentPermiso.datos))
                    {
                        datosPermitidos = currentPermiso.datos.Split(',');
                    }
                }
            }
            else
            {
                // With no Leer rows at all, every user except dba and sa gets an always-false
                // filter, so the future yields no rows.
                if (DC.CurrentUser != "dba" && DC.CurrentUser != "sa")
                {
                    listPreciosQuery = listPreciosQuery.Where(lp => false);
                }
            }

            if (datosPermitidos != null && DC.CurrentUser != "dba" && DC.CurrentUser != "sa")
            {
                // datos holds comma-separated codigo values, e.g. "A,B" keeps only lists with
                // codigo A or B; dba and sa skip this filter.
                listPreciosQuery = listPreciosQuery.Where(listPre => datosPermitidos.Contains(listPre.codigo));
            }

            // Execution is deferred until a future from the same batch is enumerated.
            return listPreciosQuery.Future();
        }

        /// <summary>
        /// Returns the list flagged esprebase, within one area when areadatosID is given and across
        /// all areas when it is null; null if none matches, and SingleOrDefault throws if several
        /// do.
        /// </summary>
        public listprecio GetListPrecioBase(int? areadatosID)
        {
            IQueryable<listprecio> listPrecioBaseQuery = from lpre in DC.listprecio
                                                         where lpre.esprebase == true
                                                         select lpre;
            if (areadatosID != null)
            {
                listPrecioBaseQuery = listPrecioBaseQuery.Where(lpre => lpre.areadatosID == areadatosID);
            }
            listprecio listPrecioBase = (from q in listPrecioBaseQuery
                                         select q).SingleOrDefault();
            return listPrecioBase;
        }

        public string ObtenerListPrecioID(listprecio listprecio)
        {
            // Null in gives null out, so a missing list passes straight through.
            if (listprecio == null) return null;
            return listprecio.codigo;
        }
    }
}
