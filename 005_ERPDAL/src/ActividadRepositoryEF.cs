/*
 * Repository for actividad entities, adding nothing beyond the generic EF repository.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class ActividadRepositoryEF : RepositoryEF<actividad>
    {

        public ActividadRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }


    }
}
