/*
 * Repository for itnomiresolformula entities, adding nothing to the base RepositoryEF behavior.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class ItnomiresolformulaRepositoryEF : RepositoryEF<itnomiresolformula>
    {
        public ItnomiresolformulaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }
    }
}
