/*
 * Lists tags from arttag, optionally only one of them, and the tags linked to one article through
 * articuloarttag. Each row is projected into a result object inside the query, so only the mapped
 * columns are read.
 */
using ERP.DAL.Repositories;
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.Constants;
using ERP.DAL.Core;
using ERP.Entities;
using ERP.Entities.Results.Article;

namespace ERP.DAL
{
    public class ArtTagRepositoryEF : RepositoryEF<arttag>
    {
        public ArtTagRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        ///     Obtiene todos los valores de arttag.
        /// </summary>
        /// <returns>Lista de <see cref="ArtTagResult">ArtTagResult</see></returns>
        public List<ArtTagResult> GetArtTagResults(string arttagID = null)
        {
            IQueryable<arttag> q = DC.arttag
                .OrderBy(t => t.nombre);
            // A null arttagID keeps every tag. Otherwise the string is converted with
            // Convert.ToInt32 and matched against id, and the earlier ordering by name still
            // applies.
            if (arttagID != null)
            {
                q = q
                    .Where(q => q.id == Convert.ToInt32(arttagID));
            }
            return q
                .Select(q => new ArtTagResult
                {
                    id = q.id,
                    nombre = q.nombre,
                    empresaID = q.empresaID
                }).ToList();
        }

        public List<ArticuloArtTagResult> GetArticuloArtTagResults(string articuloID)
        {
            // Tag and article names are read through the arttag and articulo navigations, so the
            // database joins those tables. Rows are sorted by tag name.
            var q = DC.articuloarttag
                .Where(at => at.articuloID == articuloID)
                .OrderBy(at => at.arttag.nombre)
                .Select(q => new ArticuloArtTagResult()
                {
                    id = q.id,
                    nomarttag = q.arttag.nombre,
                    nomarticulo = q.articulo.detalle,
                    arttagid = q.arttagID,
                    empresaID = q.empresaID,
                })
                .ToList();
            return q;
        }
    }
}
