/*
 * Gives prospecto entities the generic EF repository, bound to the supplied unit of work, with
 * nothing added.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class ProspectoRepositoryEF : DAL.Repositories.RepositoryEF<prospecto>
    {
        public ProspectoRepositoryEF(DAL.Repositories.UnitOfWorkEF Uow)
            : base(Uow)
        {

        }
    }
}
