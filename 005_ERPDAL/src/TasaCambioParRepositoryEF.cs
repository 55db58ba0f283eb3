using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Seller;
using System;
using System.Linq;

namespace ERP.DAL
{
    public class TasaCambioParRepositoryEF : RepositoryEF<tasacambiopar>
    {
        public TasaCambioParRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {

        }

        /// <summary>
        /// Obtiene le objeto TasaCambioPar a partir de la moneda extranjera y local
        /// </summary>
        /// <param name="monedaext">Moneda ext</param>
        /// <param name="monedaloc">Moneda Local</param>
        public tasacambiopar GetTasacambiopar(string monedaext, string monedaloc)
        {
            

            return DC.tasacambiopar.Where(dat => dat.monedaext == monedaext && dat.monedaloc == monedaloc).SingleOrDefault();
        }

        /// <summary>
        /// Crea o actualiza la tasa de cambio por moneda extranjera y local
        /// </summary>
        /// <param name="monedaext">Moneda ext</param>
        /// <param name="monedaloc">Moneda loc</param>
        /// <param name="factor">Factor a Guardar</param>
        public tasacambiopar CrearActualizarTasacambiopar(string monedaext, string monedaloc, decimal factor)
        {
            

            tasacambiopar Entity = GetTasacambiopar(monedaext, monedaloc);
            if (Entity != null)
            {
                Entity.factor = factor;
            }
            else
            {
                Entity = new tasacambiopar() { monedaext = monedaext, monedaloc = monedaloc, factor = factor };
                Add(Entity);
            }

            try
            {
                DC.SaveChanges();
            }
            catch (Exception ex)
            {

                throw new ApplicationException("Error guardando tasa de cambio actual", ex);
            }

            return Entity;
        }
    }
}
