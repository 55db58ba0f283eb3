/*
 * Declares gspedidoservicio access: loading an order with its details by ID, fetching many
 * filtered by external keys, deleting orders with their details, and projecting orders and their
 * items to result lists.
 */
using Binapps.Common.Data.Core.Repositories;
using ERP.Entities;
using ERP.Entities.Results;


using System.Collections.Generic;


using System.Threading.Tasks;

namespace ERP.DAL.Repositories
{
    public interface IgsPedidoservicioRepository : IRepository<gspedidoservicio>
    {
        /// <summary>
        /// Navigation properties load by default; pass false to skip them.
        /// </summary>
        gspedidoservicio GetWithDetails(long id, bool LoadNavigationProperties = true);

        Task<gspedidoservicio> GetWithDetailsAsync(long id, bool LoadNavigationProperties = true);

        Task<List<gspedidoservicio>> GetAllWithDetailsAsync(List<long> filterExtenalkeys);

        Task<int> DeleteWithDetailsAsync(long id);

        /// <summary>
        /// Takes no ID or filter, unlike DeleteWithDetailsAsync.
        /// </summary>
        Task<int> DeleteAllWithDetailsAsync();

        /// <summary>
        /// Both filters are optional and default to null.
        /// </summary>
        List<gsPedidoservicio_Result> GetListResult(long? pedidoservicioID = null, string estadolocal = null);

        List<gsItpedidoservicio_Result> GetItpedidoservicioListResult(int? tipotransaccion = null, long? pedidoservicioID = null);
    }
}
