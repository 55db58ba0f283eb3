/*
 * Exposes favrecurrplantilla rows through the inherited RepositoryEF members on the supplied unit
 * of work.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class FavRecurrPlantillaRepository : RepositoryEF<favrecurrplantilla>
    {
        public FavRecurrPlantillaRepository(UnitOfWorkEF uow) : base(uow) { }
    }
}
