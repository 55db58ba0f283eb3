/*
 * Exposes refarchivo rows through the inherited RepositoryEF members on the supplied unit of work.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class RefArchivoRepoRepositoryEF : RepositoryEF<refarchivo>
    {
        public RefArchivoRepoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }
    }
}
