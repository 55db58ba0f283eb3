/*
 * Adds to the generic promocion repository one asynchronous query returning promotion results for
 * a given date and a time of day.
 */
using Binapps.Common.Core;
using Binapps.Common.Data.Core.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Sales.Promotions;

using System;

using System.Threading.Tasks;
using ERP.Entities.Esablishment;
using ERP.Constants;

namespace ERP.DAL.Repositories
{
    /// <summary>
    /// Repositorio de promociones.
    /// </summary>
    public interface IPromocionRepository : IRepository<promocion>
    {
        /// <summary>
        /// The date and the time of day are passed as separate values, not as one combined
        /// timestamp.
        /// </summary>
        Task<System.Collections.Generic.List<PromocionResult>> GetPromocionesVigentesAsync(DateTime fecha, TimeSpan hora);
    }
}
