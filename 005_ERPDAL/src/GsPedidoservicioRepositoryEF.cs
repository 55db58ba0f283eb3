/*
 * Reads, deletes and lists service orders together with their items and each item's repair lines.
 * Single-order reads share one query builder, which can optionally eager-load the two child
 * levels. Deletes run straight in the database without the change tracker, removing dependent rows
 * before the order itself. The list methods take nullable filters, where null means no filter on
 * that field.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Filters.dal;
using ERP.Entities.PageFilter;
using ERP.Entities.Results;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace ERP.DAL
{
    public class GsPedidoservicioRepositoryEF : RepositoryEF<gspedidoservicio>, IgsPedidoservicioRepository
    {
        public GsPedidoservicioRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }

        public async Task<List<gspedidoservicio>> GetAllWithDetailsAsync(List<long> filterExtenalkeys)
        {
            // Left-joins every item to its repair lines and loads the whole result into memory. An
            // item with no repair lines still gives one row, with parts set to null.
            var query = await (from t in DC.gsitpedidoservicio
                               join tr in DC.gsitreparapedidoservicio on t.id equals tr.itpedidoservicioID into itpedido
                               from c in itpedido.DefaultIfEmpty()
                               select new { t, d = t.gspedidoservicio, parts = c }).ToListAsync();

            // An order repeats once per item and repair-line row, so Distinct collapses the
            // repeated order references. Orders that have no items never appear in the result.
            return query.Select(t => t.d).Distinct().ToList();

        }

        public async Task<int> DeleteAllServiceOrderWithDetails()
        {
            // Runs one raw SQL batch with no filter, so every row in the three tables is deleted.
            // The returned count is the affected-row total that the provider reports.
            var rows = await DC.Database.ExecuteSqlRawAsync("Delete from gsitpedidoservicio;\r\n" +
                "                                      Delete from gsitreparapedidoservicio; \r\n" +
                "                                      Delete from gspedidoServicio;");

            return rows;
        }

        public gspedidoservicio GetWithDetails(long id, bool LoadNavigationProperties = true)
            => GetWithDetailsQuery(id, LoadNavigationProperties).SingleOrDefault();

        public Task<gspedidoservicio> GetWithDetailsAsync(long id, bool LoadNavigationProperties = true)
            => GetWithDetailsQuery(id, LoadNavigationProperties).SingleOrDefaultAsync();

        /// <summary>
        /// Both GetWithDetails variants call SingleOrDefault on this query, so an unknown id gives
        /// null.
        /// </summary>
        private IQueryable<gspedidoservicio> GetWithDetailsQuery(long id, bool loadNavigationProperties)
        {
            var query = DC.gspedidoservicio.Where(t => t.id == id);
            if (loadNavigationProperties)
                query = query.Include(t => t.gsitpedidoservicios).ThenInclude(t => t.gsitreparapedidoservicios);
            return query;
        }

        /// <summary>
        /// Repair lines go first, matched through their item's order, then the items, then the
        /// order. That way no child row outlives its parent. The counts are added up, so an order
        /// with 2 items and 3 repair lines returns 3 + 2 + 1 = 6.
        /// </summary>
        public async Task<int> DeleteWithDetailsAsync(long id)
        {
            int rows = await DC.gsitreparapedidoservicio.Where(t => t.gsitpedidoservicio.pedidoservicioID == id).ExecuteDeleteAsync();
            rows += await DC.gsitpedidoservicio.Where(t => t.pedidoservicioID == id).ExecuteDeleteAsync();
            rows += await DC.gspedidoservicio.Where(t => t.id == id).ExecuteDeleteAsync();
            return rows;
        }

        public Task<int> DeleteAllWithDetailsAsync() => DeleteAllServiceOrderWithDetails();

        /// <summary>
        /// Filters only on the arguments that are not null, orders by id and projects four columns.
        /// Calling it with no arguments lists every order.
        /// </summary>
        public List<gsPedidoservicio_Result> GetListResult(long? pedidoservicioID = null, string estadolocal = null)
        {
            return DC.gspedidoservicio
                .Where(t => (pedidoservicioID == null || t.id == pedidoservicioID) && (estadolocal == null || t.estadolocal == estadolocal))
                .OrderBy(t => t.id)
                .Select(t => new gsPedidoservicio_Result { id = t.id, fecha = t.fecha, clienteID = t.clienteID, estadolocal = t.estadolocal })
                .ToList();
        }

        /// <summary>
        /// Uses the same optional-filter pattern as GetListResult, but over items, by transaction
        /// type and by parent order.
        /// </summary>
        public List<gsItpedidoservicio_Result> GetItpedidoservicioListResult(int? tipotransaccion = null, long? pedidoservicioID = null)
        {
            return DC.gsitpedidoservicio
                .Where(t => (tipotransaccion == null || t.tipotransaccion == tipotransaccion) && (pedidoservicioID == null || t.pedidoservicioID == pedidoservicioID))
                .OrderBy(t => t.id)
                .Select(t => new gsItpedidoservicio_Result { id = t.id, pedidoservicioID = t.pedidoservicioID, articuloID = t.articuloID, cantidad = t.cantidad, tipotransaccion = t.tipotransaccion })
                .ToList();
        }
    }
}
