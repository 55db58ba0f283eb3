using ERP.Entities;
using Microsoft.EntityFrameworkCore;
using System.Linq;

namespace ERP.DAL
{
    /// <summary>
    ///     Extensiones de consulta para la entidad articulo.
    /// </summary>
    public static class ArticuloQueryExtensions
    {
        /// <summary>
        ///     Incluye las relaciones elementales de la entidad articulo.
        /// </summary>
        /// <param name="query">La consulta a extender</param>
        /// <param name="localPOS">
        ///     Valor que determina si se incluyen las relaciones de grupoctas, solo se incluyen si no
        ///     es localPOS
        /// </param>
        /// <returns></returns>
        public static IQueryable<articulo> IncludeElementalRelations(this IQueryable<articulo> query, bool localPOS = false)
        {
            query = query
                .Include(t => t.articulobase.articulobasepadre)
                .Include(t => t.articulobase.articulobases)
                .Include(t => t.tariva)
                .Include(t => t.grupo.grupo_grupopadre)
                .Include(t => t.linea)
                .Include(t => t.marca)
                .Include(t => t.ccosto)
                .Include(t => t.presentaciones);
            if (!localPOS)
            {
                query = query
                    .Include(t => t.grupoctas);
            }
            return query;
        }
        public static IQueryable<articulo> IncludeAllRelationships(this IQueryable<articulo> q)
        {
            q = q
                .Include(t => t.articulobase.articulobasepadre)
                .Include(t => t.articulobase.articulobases)
                .Include(t => t.tariva)
                .Include(t => t.grupoctas)
                .Include(t => t.grupo.grupo_grupopadre)
                .Include(t => t.linea)
                .Include(t => t.marca)
                .Include(t => t.ccosto)
                .Include(t => t.producto)
                .Include(t => t.imagenarticulos)
                .Include(t => t.artkits_kitID)
                .Include(t => t.provarts)
                .ThenInclude(t2 => t2.provartdetalles);
            return q;
        }
    }
}
