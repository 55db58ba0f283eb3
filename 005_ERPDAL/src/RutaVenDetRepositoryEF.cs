/*
 * Handles the visit rows of a sales route (rutavendet), using the DC context and the Add/Remove
 * helpers from RepositoryEF. Visits are grouped by route and weekday and ordered by orden.
 * ReOrdenarRuta renumbers that sequence, CopiarRutaVenDet copies a visit to another weekday, and
 * RemoveByID marks one visit for deletion.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Integration;
using ERP.Entities.Results.Sales.Route;
using Microsoft.EntityFrameworkCore;
using Fennetix.Common.Serialization;

namespace ERP.DAL
{
    public class RutaVenDetRepositoryEF : RepositoryEF<rutavendet>
    {
        public RutaVenDetRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }
        /// <summary>
        /// Moves one visit to position abs(ordenasignado) and shifts the later visits so their
        /// order values stay consecutive.
        /// </summary>
        public void ReOrdenarRuta(int rutaVEnID, int rutavendetmueveID, short diasemana, int ordenasignado)
        {
            int ordenNuevo = Math.Abs(ordenasignado);
            DC.rutavendet.SingleOrDefault((rutavendet rtd) => rtd.id == rutavendetmueveID).orden = ordenNuevo;
            // Only visits at or after the new position can clash, and the moved visit is left out
            // so it keeps its slot. For example, moving to 3 when the others are at 3, 4 and 7
            // gives 4, 5 and 6.
            List<rutavendet> list = DC.rutavendet.Where((rutavendet rtd) => rtd.rutavenID == rutaVEnID & rtd.diasemana == diasemana & rtd.orden >= ordenNuevo & rtd.id != rutavendetmueveID).OrderBy((rutavendet rtd) => rtd.orden).ToList();
            int ordenSiguiente = ordenNuevo;
            foreach (rutavendet item in list)
            {
                ordenSiguiente++;
                if (Math.Abs(ordenSiguiente) != item.orden)
                {
                    item.orden = ordenSiguiente;
                }
            }
            try
            {
                BulkSaveChanges(false);
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error guardando ruta reordenada", ex);
            }
        }
        public void CopiarRutaVenDet(int copiarutaVEnDetID, short ConDiaSemana)
        {
            rutavendet rutavendet = DC.rutavendet.SingleOrDefault((rutavendet rtd) => rtd.id == copiarutaVEnDetID);
            try
            {
                rutavendet entity = CloneHelper.Clone<rutavendet>(rutavendet, null, null, true);
                Add(entity);
                // The weekday is set after Add but before the single SaveChanges, so the copy is
                // stored with the new day.
                entity.diasemana = ConDiaSemana;
                DC.SaveChanges();
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error copiando visita", ex);
            }
        }
        public async Task RemoveByID(int rutaVenDetID)
        {
            rutavendet entity = await DC.rutavendet.Where((rutavendet t) => t.id == rutaVenDetID).SingleOrDefaultAsync();
            // The row is only marked for removal, because no save call follows here.
            Remove(entity);
        }
    }
}
