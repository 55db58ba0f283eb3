/*
 * Gives itcontabrela entities the base repository's operations over the given unit of work, and
 * adds no members of its own.
 */
using ERP.Entities;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class ItContabRelaRepoRepositoryEF : RepositoryEF<itcontabrela>
    {
        public ItContabRelaRepoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }
}
