/*
 * Reads attributes joined to their attribute type and projects them into search rows sorted by
 * name, optionally narrowed to one id.
 */
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Article;

namespace ERP.DAL;

public class ArtAtributoRepositoryEF : RepositoryEF<artatributo>
{
    public ArtAtributoRepositoryEF(UnitOfWorkEF uow) : base(uow)
    {
    }

    public List<ArtAtributoBusquedaResult> GetatributoBusquedaResults(int? id = null)
    {
        // An inner join, so an attribute whose tipoatributoID matches no arttipoatributo row is
        // left out of the results.
        var query = from t in DC.artatributo
                    join tipatrib in DC.arttipoatributo on t.tipoatributoID equals tipatrib.id
                    orderby t.nombre
                    select new { t, tipatrib };

        if (id != null)
        {
            query = query.Where(q => q.t.id == id);
        }

        // eslistafija and tipodato come from the joined type and the other fields from the
        // attribute; ToList runs the query at once.
        return query.Select(q => new ArtAtributoBusquedaResult()
        {
            id = q.t.id,
            nombre = q.t.nombre,
            tipoatributoID = q.t.tipoatributoID,
            eslistafija = q.tipatrib.eslistafija,
            tipodato = q.tipatrib.tipodato,
            valortextopredet = q.t.valortextopredet
        }).ToList();
    }
}
