/*
 * Looks up itpedrelafactuprog rows by itpedID, which is passed as the key to the base GetById and
 * GetByIdAsync. GetOrCreateItPedRelaDocCediAsync builds on the async lookup, so it returns either
 * the found row or a new one.
 */
using System.Threading.Tasks;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class ItPedRelaFactuProgRepositoryEF : RepositoryEF<ERP.Entities.itpedrelafactuprog>
    {
        public ItPedRelaFactuProgRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public async Task<ERP.Entities.itpedrelafactuprog> GetItPedRelaDocCediAsync(int itpedID)
        {
            return await GetByIdAsync(itpedID);
        }

        public ERP.Entities.itpedrelafactuprog GetItPedRelaDocCedi(int itpedID)
        {
            return GetById(itpedID);
        }

        public async Task<ERP.Entities.itpedrelafactuprog> GetOrCreateItPedRelaDocCediAsync(int itpedID)
        {
            ERP.Entities.itpedrelafactuprog entity = await GetItPedRelaDocCediAsync(itpedID);

            // When the lookup yields null, a new entity is passed to Add with only itpedID set;
            // its other fields keep their defaults until the caller fills them.
            if (entity == null)
            {
                entity = new ERP.Entities.itpedrelafactuprog();
                entity.itpedID = itpedID;
                this.Add(entity);
            }

            return entity;
        }
    }
}
