/*
 * Builds recosting candidate lists from itinvent rows of the enterprise in
 * DC.CurrentTransactionEnterpriseID, through the base repository's context DC. One query selects
 * articles by cost status and takes each one's earliest row date; the other selects articles with
 * any row on or after a given date.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Inventory;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class ItInventRepositoryEF : RepositoryEF<itinvent>
    {
        public ItInventRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }
        public async Task<List<ArticuloSugeridoParaCosteoItinventResult>> GetArticulosSugeridosParaCosteo()
        {
            // Only rows with estadocosto 100 or 101 count; grouping is by article and its detalle,
            // and each group reports its earliest fecha, so rows dated day 3 and day 5 yield day
            // 3.
            return await DC.itinvent
                            .Where(it => it.empresaID == DC.CurrentTransactionEnterpriseID && (it.estadocosto == 101 || it.estadocosto == 100))
                            .GroupBy(it => new { it.articuloID, it.articulo.detalle })
                            .Select(g => new ArticuloSugeridoParaCosteoItinventResult() { ArticuloID = g.Key.articuloID, FechaDesdeRecosteo = g.Min(it => it.fecha) })
                            .ToListAsync();
        }
        public async Task<List<ArticuloRecosteoResult>> GetArticulosConItInventFechaDesde(DateTime fechaDesde)
        {
            // The bound is inclusive, and every result carries the passed fechaDesde rather than
            // its own row dates, marked Seleccionado; an article with no qualifying rows is
            // absent.
            return await DC.itinvent
                .Where(it => it.fecha >= fechaDesde && it.empresaID == DC.CurrentTransactionEnterpriseID)
                .GroupBy(it => it.articuloID)
                .Select(Group => new ArticuloRecosteoResult()
                {
                    ArticuloID = Group.Key,
                    FechaDesdeRecosteo = fechaDesde,
                    Seleccionado = true
                })
                .ToListAsync();
        }
    }
}
