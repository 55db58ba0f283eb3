/*
 * Lists linea rows as LineaResult with only codigo and nombre, sorted by nombre in the query.
 */
using ERP.Entities;
using ERP.Entities.Results.Article;
using ERP.DAL.Repositories;
using System.Linq;

namespace ERP.DAL
{
    public class LineaRepositoryEF : RepositoryEF<linea>
    {
        public LineaRepositoryEF(UnitOfWorkEF uow) : base(uow) { }


        public System.Collections.Generic.List<LineaResult> GetLineasResults(string lineaID = null)
        {
            IQueryable<linea> query = DC.linea.OrderBy(t => t.nombre);
            // A null lineaID returns every line; otherwise only rows whose codigo equals it are
            // returned.
            if (lineaID != null)
                query = query.Where(q => q.codigo == lineaID);
            return query.Select(q =>
                new LineaResult()
                {
                    codigo = q.codigo,
                    nombre = q.nombre
                }).ToList();
        }
    }
}
