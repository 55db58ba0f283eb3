/*
 * Reads and deletes the visit schedule entries (rutavenprogramacion), each of which belongs to one
 * route visit row. One query joins the entries to their visit rows to list them by customer.
 * Another deletes one visit's entries within a date window, and a third reads day results from a
 * stored procedure.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Sales.Route;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class RutaVenProgramacionRepositoryEF : RepositoryEF<rutavenprogramacion>
    {
        public RutaVenProgramacionRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public async Task<List<RutaVenProgramaResult>> GetRutaVenProgramacionByRutaVenIDResults(int rutavenID, DateTime fechaInicio, DateTime fechaFin)
        {
            // An entry passes only if its whole window lies inside the range. An entry from the
            // 1st to the 10th passes a range from the 1st to the 31st, but not one from the 5th to
            // the 31st.
            var query = from pr in DC.rutavenprogramacion // Tu contexto de base de datos
                        join rdet in DC.rutavendet on pr.rutavendetID equals rdet.id
                        where pr.fechainicio >= fechaInicio && pr.fechafin <= fechaFin
                        select new { pr, rdet };

            // Zero means no route filter, so entries from every route come back.
            if (rutavenID != 0)
            {
                query = query.Where(t => t.rdet.rutavenID == rutavenID);
            }

            // EF Core turns navigations such as tercero.ciudad into joins within this same SQL
            // query.
            var result = await query.Select(t => new RutaVenProgramaResult
            {
                ClienteID = t.rdet.tercero.id,
                FechaFin = t.pr.fechafin,
                FechaInicio = t.pr.fechainicio,
                Id = t.pr.id,
                NomCliente = t.rdet.tercero.nombrecompleto,
                NomRuta = t.rdet.rutaven.nombre,
                OrdenVisita = t.pr.orden,
                VendedorID = t.rdet.rutaven.vendedorID,
                NomVendedor=t.rdet.rutaven.tercero.nombrecompleto,
                UbicacionDireccion=t.rdet.tercero.ciudad.nombre
            }).ToListAsync();

            return result;
        }

        public async Task RemoveByRutaVenDet(int rutaVenDetID,DateTime fechaDesde, DateTime? fechaHasta = null)
        {
            // A null fechaHasta removes the upper bound, so every entry starting on or after
            // fechaDesde is removed.
            List<rutavenprogramacion> entitys = await DC.rutavenprogramacion.Where(t => t.rutavendetID == rutaVenDetID && t.fechainicio >= fechaDesde && (fechaHasta == null || t.fechafin <= fechaHasta)).ToListAsync();
            Remove(entitys);
        }

        public async Task<List<RutaVenProgramacionDiaResult>> GetRutaVenProgramacionDiaByRutaVenIDResults(string vendedorID, DateTime fechaInicio, DateTime fechaFin)
        {
            // EF Core sends the {0}..{2} placeholders as parameters. Set needs the result type to
            // be mapped in the context.
            return await DC.Set<RutaVenProgramacionDiaResult>()
                .FromSqlRaw(
                    "EXEC dbo.sp_sync_rutavenprogramaciondia {0}, {1}, {2}",
                    vendedorID, fechaInicio, fechaFin
                )
                .ToListAsync();
        }
    }
}
