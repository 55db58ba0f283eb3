/*
 * Exposes favrecurrplantilladetalle rows through the inherited RepositoryEF members, sharing the
 * caller's unit of work.
 */
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class FavRecurrPlantillaDetalleRepository : RepositoryEF<favrecurrplantilladetalle>
    {
        public FavRecurrPlantillaDetalleRepository(UnitOfWorkEF uow) : base(uow) { }
    }
}
