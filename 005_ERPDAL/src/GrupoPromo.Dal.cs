/*
 * Specializes the generic RepositoryEF base for grupopromo, passing the caller's unit of work to
 * the base constructor.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL;

public class GrupoPromoRepositoryEF : RepositoryEF<grupopromo>
{
    public GrupoPromoRepositoryEF(UnitOfWorkEF uow) :
        base(uow)
    {
    }
}
