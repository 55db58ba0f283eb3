/*
 * Declares rutaven queries for the route results of a selected day, a check for vendors without
 * tracking routes, and an update of a vendor's tracking route.
 */
using Binapps.Common.Data.Core.Repositories;
using ERP.Entities.Results;
using System;

using System.Collections.Generic;


using ERP.Entities;

namespace ERP.DAL.Repositories
{
    /// <summary>
    /// Lógica del repositorio rutaven.
    /// </summary>
    public interface IRutavenRepository : IRepository<rutaven>
    {
        List<Rutaven_result> GetRouteDay(DateTime fechadiaseleccionado, int rutavenseleccionadaID);

        /// <summary>
        /// The date is optional and defaults to null.
        /// </summary>
        bool IsVendorWithoutTrackingRoute(string vendedorID, DateTime? fecha = null);

        /// <summary>
        /// All three members, this one included, are synchronous.
        /// </summary>
        int UpdateTrackingRouteForVendor(seguimientoruta seguimientoruta);

    }
}
