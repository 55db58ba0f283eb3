/*
 * Specializes the generic RepositoryEF base for limitepromo, passing the caller's unit of work to
 * the base constructor.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL;

public class LimitePromoRepositoryEF : RepositoryEF<limitepromo>
{
    public LimitePromoRepositoryEF(UnitOfWorkEF UoW) :
        base(UoW)
    {
    }
}
