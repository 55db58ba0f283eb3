/*
 * Repository for invenfis entities that adds nothing to the inherited RepositoryEF behavior.
 */
using ERP.Entities;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class InvenfisRepositoryEF : RepositoryEF<invenfis>
    {
        public InvenfisRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {

        }
    }
}
