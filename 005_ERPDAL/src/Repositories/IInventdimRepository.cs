/*
 * Declares the inventdim repository contract, adding lookups that match a search entity and an
 * asynchronous result projection by ID.
 */
using Binapps.Common.Data.Core.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using System.Threading.Tasks;

namespace ERP.DAL.Repositories
{
    public interface IInventdimRepository : IRepository<inventdim>
    {
        Task<inventdim> GetInventdimAsync(inventdim inventdimForSearch);
        inventdim GetInventdim(inventdim inventdimForSearch);
        /// <summary>
        /// The search entity defaults to null, so callers may look up by ID alone.
        /// </summary>
        Task<Inventdim_Result> GetInventdimResultAsync(long inventdimID, inventdim inventdimForSearch = null);
    }
}
