/*
 * Reads rows of itordcomprarelaitpedido whose itordcompraID matches the given value. One method
 * returns whole rows; the other two return only itpedID, in async and blocking forms built on the
 * same query.
 */
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.Entities;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class ItOrdCompraRelaItPedidoRepository : RepositoryEF<itordcomprarelaitpedido>

    {
        public ItOrdCompraRelaItPedidoRepository(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// Returns an empty list, not null, when no row has the given itordcompraID.
        /// </summary>
        public async Task<List<itordcomprarelaitpedido>> GetItOrdCompraRelaItpeds(int itOrdCompraID)
        {
            return await DC.itordcomprarelaitpedido.Where(t => t.itordcompraID == itOrdCompraID).ToListAsync();
        }

        public async Task<List<int>> GetItpedIdsAsync(int itOrdCompraID)
        {
            // Selecting itpedID before ToListAsync reads only that column, and repeated itpedID
            // values are kept.
            return await DC.itordcomprarelaitpedido
                .Where(t => t.itordcompraID == itOrdCompraID).Select(t => t.itpedID)
                .ToListAsync();
        }
         
        /// <summary>
        /// Blocking twin of GetItpedIdsAsync, with the same filter and projection.
        /// </summary>
        public List<int> GetItpedIds(int itOrdCompraID)
        {
            return DC.itordcomprarelaitpedido
                .Where(t => t.itordcompraID == itOrdCompraID).Select(t => t.itpedID)
                .ToList();
        }

    }
}
