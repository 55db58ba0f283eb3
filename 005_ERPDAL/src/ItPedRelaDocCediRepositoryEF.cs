using System.Threading.Tasks;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class ItPedRelaDocCediRepositoryEF : RepositoryEF<ERP.Entities.itpedreladoccedi>
    {
        public ItPedRelaDocCediRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        /// <summary>
        /// Obtiene la línea de pedido de cliente relacionada con documento CEDI por su identificador
        /// </summary>
        /// <param name="itpedID">Identificador de la línea de pedido de cliente</param>
        /// <returns>La línea de pedido de cliente relacionada con documento CEDI con el identificador especificado</returns>
        public async Task<ERP.Entities.itpedreladoccedi> GetItPedRelaDocCediAsync(int itpedID)
        {
            return await GetByIdAsync(itpedID);
        }

        public ERP.Entities.itpedreladoccedi GetItPedRelaDocCedi(int itpedID)
        {
            return GetById(itpedID);
        }

        public async Task<ERP.Entities.itpedreladoccedi> GetOrCreateItPedRelaDocCediAsync(int itpedID)
        {
            ERP.Entities.itpedreladoccedi entity = await GetItPedRelaDocCediAsync(itpedID);

            if (entity == null)
            {
                entity = new ERP.Entities.itpedreladoccedi();
                entity.itpedID = itpedID;
                this.Add(entity);
            }

            return entity;
        }
    }
}
