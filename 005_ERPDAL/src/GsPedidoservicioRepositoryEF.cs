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
            var query = await (from t in DC.gsitpedidoservicio
                               join tr in DC.gsitreparapedidoservicio on t.id equals tr.itpedidoservicioID into itpedido
                               from c in itpedido.DefaultIfEmpty()
                               select new { t, d = t.gspedidoservicio, parts = c }).ToListAsync();

            return query.Select(t => t.d).Distinct().ToList();

        }

        public async Task<int> DeleteAllServiceOrderWithDetails()
        {
            var query = await DC.Database.ExecuteSqlRawAsync("Delete from gsitpedidoservicio;\r\n" +
                "                                      Delete from gsitreparapedidoservicio; \r\n" +
                "                                      Delete from gspedidoServicio;");

            return query;
        }
    }
}
