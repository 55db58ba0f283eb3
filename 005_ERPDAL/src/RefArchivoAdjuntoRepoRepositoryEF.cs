/*
 * Exposes refarchivoadjunto rows only through the inherited RepositoryEF members on the supplied
 * unit of work.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class RefArchivoAdjuntoRepoRepositoryEF : RepositoryEF<refarchivoadjunto>
    {
        public RefArchivoAdjuntoRepoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }
    }
}
