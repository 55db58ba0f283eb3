/*
 * Searches arttipoatributo by an optional id and an optional name fragment, returning id and
 * nombre sorted by nombre.
 */
using ERP.DAL.Repositories;
using System.Collections.Generic;
using System.Linq;
using ERP.Constants;
using ERP.DAL.Core;
using ERP.Entities;
using ERP.Entities.Results.Article;
using Microsoft.Data.SqlClient;

namespace ERP.DAL
{
    public class ArtTipoAtributoRepositoryEF : RepositoryEF<arttipoatributo>
    {
        public ArtTipoAtributoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        ///     Obtiene todos los valores de arttipoatributo.
        /// </summary>
        /// <returns>Lista de <see cref="ArtTipoAtributoBusquedaResult">ArtTipoAtributoBusquedaResult</see></returns>
        public List<ArtTipoAtributoBusquedaResult> GetTipoAtributoBusquedaResults(string palabrabusqueda = null, int? id = null)
        {
            IQueryable<arttipoatributo> q = DC.arttipoatributo
                .OrderBy(t => t.nombre);
            // Each filter is added only when its argument is not null, and the two combine as AND.
            // With neither argument, every row is returned.
            if (id != null)
            {
                q = q
                    .Where(q => q.id == id);
            }
            if (palabrabusqueda != null)
            {
                q = q
                    .Where(q => q.nombre.Contains(palabrabusqueda));
            }
            // The projection is part of the query, so only id and nombre are read when ToList runs
            // it.
            var v = q
                .Select(q => new ArtTipoAtributoBusquedaResult
                {
                    id = q.id,
                    nombre = q.nombre
                });
            return v.ToList();
        }
    }
}
