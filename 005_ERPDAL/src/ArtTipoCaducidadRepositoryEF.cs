/*
 * Looks up arttipocaducidad rows, narrowed by an optional id and an optional search word, and
 * returns id, codigo, nombre and vidautil sorted by nombre.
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
    public class ArtTipoCaducidadRepositoryEF : RepositoryEF<arttipocaducidad>
    {
        public ArtTipoCaducidadRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        ///     Obtiene los valores de arttipocaducidad.
        /// </summary>
        /// <returns>Lista de <see cref="ArtTipoCaducidadResult">ArtTipoCaducidadResult</see></returns>
        public List<ArtTipoCaducidadResult> GetArtTipoCaducidadResults(string palabrabusqueda = null, int tipocaducidadID = -1)
        {
            IQueryable<arttipocaducidad> q = DC.arttipocaducidad
                .OrderBy(t => t.nombre);
            // The default of -1 means no id filter. Any other value, including 0, is matched
            // against id.
            if (tipocaducidadID != -1)
            {
                q = q
                    .Where(q => q.id == tipocaducidadID);
            }
            // A null or empty palabrabusqueda skips the search. Otherwise a row is kept when
            // either nombre or codigo contains the word, so a word that matches only codigo still
            // returns the row.
            if (palabrabusqueda != null && !string.IsNullOrEmpty(palabrabusqueda))
            {
                q = q
                    .Where(q => q.nombre.Contains(palabrabusqueda)
                                | q.codigo.Contains(palabrabusqueda));
            }
            var v = q
                .Select(q => new ArtTipoCaducidadResult
                {
                    id = q.id,
                    codigo = q.codigo,
                    nombre = q.nombre,
                    vidautil = q.vidautil,
                });
            return v.ToList();
        }
    }
}
