/*
 * Exposes favrecurrconfigprogramacion rows through the inherited RepositoryEF members on the given
 * unit of work.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class FavRecurrConfigProgramacionRepository : RepositoryEF<favrecurrconfigprogramacion>
    {
        public FavRecurrConfigProgramacionRepository(UnitOfWorkEF uow) : base(uow) { }
    }
}
