/*
 * Specializes the generic RepositoryEF base for artspromo, passing the caller's unit of work to
 * the base constructor.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL;

public class ArtsPromoRepositoryEF : RepositoryEF<artspromo>
{
    public ArtsPromoRepositoryEF(UnitOfWorkEF UoW) :
        base(UoW)
    {
    }
}
