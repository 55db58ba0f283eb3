/*
 * Defines thin Entity Framework repositories, each bound to one entity set through RepositoryEF<T>
 * and built from the shared UnitOfWorkEF passed to its constructor. Most add nothing to the base
 * class. Three add queries over the context DC: a seller's price factor, the promotions in force
 * at a given moment, and the salary history rows still open on a date.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Payroll;
using ERP.Entities.Results.Sales.Promotions;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace ERP.DAL
{
    // Repositorios que UnitOfWorkEF expone y que ningún archivo definía.

    public class CCostoRepositoryEF : RepositoryEF<ccosto>
    {
        public CCostoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }

    public class TerceroRepositoryEF : RepositoryEF<tercero>
    {
        public TerceroRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// Porcentaje (como fracción: 5% = 0.05) que el vendedor suma al precio de venta.
        /// </summary>
        public decimal GetFactorPrecioPorcenVendedorParaVenta(string vendedorID)
        {
            // A seller ID with no row gives the default 0 from FirstOrDefault, so the factor
            // returned is 0.
            var porcentaje = DC.tercero.Where(t => t.id == vendedorID).Select(t => t.porcprecioventa).FirstOrDefault();
            // The stored value is a whole percentage, so 5 becomes 0.05 and 12.5 becomes 0.125.
            return porcentaje / 100m;
        }
    }

    public class ConceptoRepositoryEF : RepositoryEF<concepto>
    {
        public ConceptoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }

    /// <summary>
    /// The query is exposed through IPromocionRepository as well as the generic repository.
    /// </summary>
    public class PromocionRepositoryEF : RepositoryEF<promocion>, IPromocionRepository
    {
        public PromocionRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// Promociones activas cuya vigencia (fechas y franja horaria) incluye la fecha y hora dadas.
        /// </summary>
        public Task<List<PromocionResult>> GetPromocionesVigentesAsync(DateTime fecha, TimeSpan hora)
        {
            // Only the date part is compared against fechaini and fechafin, so a promotion whose
            // fechafin is today's midnight still matches at 15:00 today.
            var dia = fecha.Date;
            // A null horaini or horafin leaves that side of the time window open. Ordering by id
            // keeps the list order stable between calls.
            return DC.promocion
                .Where(p => p.inactivo == false && p.fechaini <= dia && p.fechafin >= dia
                            && (p.horaini == null || p.horaini <= hora) && (p.horafin == null || p.horafin >= hora))
                .OrderBy(p => p.id)
                .Select(p => new PromocionResult { id = p.id, nombre = p.nombre, fechaini = p.fechaini, fechafin = p.fechafin })
                .ToListAsync();
        }
    }

    public class ConceptoNovRepositoryEF : RepositoryEF<conceptonov>
    {
        public ConceptoNovRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }

    public class HistoSalarioRepositoryEF : RepositoryEF<histosalario>
    {
        public HistoSalarioRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// Salarios de los contratos vigentes desde la fecha dada (los que terminan antes no aplican).
        /// </summary>
        public List<HistoSalarioDTO> GetHistosalarioDTO(DateTime fecha)
        {
            // A null fechahasta marks an open contract and is always kept, and a row ending
            // exactly on fecha still matches. Each DTO also carries the whole entity in
            // histosalario alongside the copied fields.
            return DC.histosalario
                .Where(h => h.fechahasta == null || h.fechahasta >= fecha)
                .Select(h => new HistoSalarioDTO
                {
                    ID = h.id,
                    contratoID = h.contratoID,
                    fechadesde = h.fechadesde,
                    fechahasta = h.fechahasta,
                    salfacprest = h.salfacprest,
                    auxtrans = h.auxtrans,
                    horas = h.horas,
                    histosalario = h
                })
                .ToList();
        }
    }

    public class ItNomiRepositoryEF : RepositoryEF<itnomi>
    {
        public ItNomiRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }

    public class RetencionMinimaRepositoryEF : RepositoryEF<retencionminima>
    {
        public RetencionMinimaRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }

    public class RetePorceFijoRepositoryEF : RepositoryEF<reteporcefijo>
    {
        public RetePorceFijoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }

    public class ItFpagoRepositoryEF : RepositoryEF<itfpago>
    {
        public ItFpagoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }

    public class ConciliaBancoRepositoryEF : RepositoryEF<conciliabanco>
    {
        public ConciliaBancoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
    }
}
