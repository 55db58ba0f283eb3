/*
 * Specializes the generic RepositoryEF base for condicionpromo, passing the caller's unit of work
 * to the base constructor.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL;

public class CondicionPromoRepositoryEF : RepositoryEF<condicionpromo>
{
    public CondicionPromoRepositoryEF(UnitOfWorkEF UoW) :
        base(UoW)
    {
    }
}
