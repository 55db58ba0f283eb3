/*
 * Returns account groups as id and name pairs sorted by name, optionally limited to one id and to
 * a set of classes.
 */
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Accounting;

namespace ERP.DAL;

public class GrupoCtasRepositoryEF : RepositoryEF<grupoctas>
{
    public GrupoCtasRepositoryEF(UnitOfWorkEF uow) : base(uow)
    {
    }

    public List<GrupoCtasResult> GetGrupoCtasResults(string grupoctasID = null, string[]
        clases = null)
    {
        IQueryable<grupoctas> query = DC.grupoctas.OrderBy(gc => gc.nombre);

        if (grupoctasID != null)
        {
            query = query.Where(q => q.id == grupoctasID);
        }

        if (clases != null)
        {
            // An empty clases array, unlike null, matches no group, so the list comes back empty.
            query = query.Where(q => clases.Contains(q.clase));
        }

        return query.Select(q => new GrupoCtasResult
        {
            id = q.id,
            nombre = q.nombre
        }).ToList();
    }
}
