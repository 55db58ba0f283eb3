/*
 * Reads payroll social-benefit rows from itprestacionsocial and sums their valor, dias and
 * diasfiscal per contract, company and concept class, up to an inclusive cutoff date. Three
 * queries cover accrued entries that do not come from a consolidation document, and each one puts
 * them into a time bucket: calendar year for severance and its interest, half-year end for the
 * bonus, year end for vacations. Three parallel queries sum only consolidation-document rows,
 * keyed by exact date and document. The queries share no state beyond the inherited repository and
 * can be called in any order.
 */
using System.Collections.Generic;
using System.Linq;
using ERP.Entities.Results;
using ERP.Entities;
using System;
using ERP.Entities.Results.Payroll;
using Z.EntityFramework.Extensions;
using System.Threading.Tasks;
using ERP.Constants;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL.Repositories
{
    /// <summary>
    /// Read-side repository for itprestacionsocial; the entity type passed to RepositoryEF ties the
    /// base repository to that table.
    /// </summary>
    public class ItprestacionsocialRepositoryEF : RepositoryEF<itprestacionsocial>
    {

        /// <summary>
        /// One accrued ("Causada") concept code for each of the four benefits: severance, severance
        /// interest, bonus and vacations.
        /// </summary>
        public string[] ClaseProvisionPrestaciones = new string[] { ClaseConceptoNomina.CesantiasCausadas.Codigo, ClaseConceptoNomina.InteresesCesantiasCausados.Codigo, ClaseConceptoNomina.PrimaCausada.Codigo, ClaseConceptoNomina.VacacionesCausadas.Codigo };

        /// <summary>
        /// Severance and severance-interest codes in all three states: liquidated, accrued, and
        /// consolidated from prior years.
        /// </summary>
        public string[] ClaseConceptoCesantiasEIntereses = new string[] {ClaseConceptoNomina.CesantiasLiquidadas.Codigo, ClaseConceptoNomina.CesantiasCausadas.Codigo, ClaseConceptoNomina.CesantiasConsolidadasAnosAnteriores.Codigo,
                                                                         ClaseConceptoNomina.InteresesCesantiasLiquidados.Codigo, ClaseConceptoNomina.InteresesCesantiasConsolidadosAnosAnteriores.Codigo, ClaseConceptoNomina.InteresesCesantiasCausados.Codigo};

        /// <summary>
        /// Vacation codes for liquidated, accrued, and liquidated-paid-in-cash entries.
        /// </summary>
        public string[] ClasesConceptoVacacionesPrestacionSocial = new string[] { ClaseConceptoNomina.VacacionesLiquidadas.Codigo, ClaseConceptoNomina.VacacionesCausadas.Codigo,
                                                                                  ClaseConceptoNomina.VacacionesLiquidadasPagadasEnDinero.Codigo };

        /// <summary>
        /// Bonus codes for the accrued and liquidated states.
        /// </summary>
        public string[] ClasesConceptoPrimasPrestacionSocial = new string[] { ClaseConceptoNomina.PrimaCausada.Codigo, ClaseConceptoNomina.PrimaLiquidada.Codigo };


        /// <summary>
        /// Hands the unit of work to the base repository, which provides the context the queries
        /// below read from.
        /// </summary>
        public ItprestacionsocialRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }

        /// <summary>
        /// The whole query, including the grouping, is composed as an EF query and run by
        /// ToListAsync, so the sums are computed by the database. Rows must be accrued severance or
        /// accrued interest, must not belong to the consolidation subtype, and must have fecha on
        /// or before fechaDocumento. If nothing matches, the result is an empty list, not null.
        /// </summary>
        public async Task<List<ItprestacionsocialSaldo_Result>> GetItprestacionsocialCeIcAsync(DateTime fechaDocumento)
        {
            return await (from r in DC.itprestacionsocial
                          where (r.claseconcepto == ClaseConceptoNomina.CesantiasCausadas.Codigo || r.claseconcepto == ClaseConceptoNomina.InteresesCesantiasCausados.Codigo)
                          && r.subtipodoc != SubTiposNomina.ConsolidarPrestaciones.Codigo
                          && r.fecha <= fechaDocumento
                          group r by new
                          {
                              // Grouping on the year makes each result a yearly total. For
                              // example, contract 7 with severance rows of 100 in March 2023 and
                              // 50 in November 2023 yields one row with Ano 2023 and Valor 150.
                              r.fecha.Year,
                              r.contratoID,
                              r.claseconcepto,
                              r.empresaID
                          }
                into g
                          select new ItprestacionsocialSaldo_Result()
                          {
                              // The year is returned in Ano, and Fecha is left at its default,
                              // unlike the bonus and vacation queries, which return a bucket date.
                              Ano = g.Key.Year,
                              Claseconcepto = g.Key.claseconcepto,
                              ContratoID = g.Key.contratoID,
                              EmpresaID = g.Key.empresaID,
                              Valor = g.Sum(t => t.valor),
                              Dias = g.Sum(t => t.dias),
                              Diasfiscal = g.Sum(t => t.diasfiscal)
                          }
                        ).ToListAsync();
        }

        /// <summary>
        /// The filter runs in the database, but the rows are then materialized, and grouping
        /// happens in memory. This lets the semester key be built with the DateTime constructor in
        /// C# rather than translated to SQL. subtipodoc is part of the key, so the same contract
        /// and semester can produce several rows, one per subtype.
        /// </summary>
        public async Task<List<ItprestacionsocialSaldo_Result>> GetItprestacionsocialPrAsync(DateTime fechaDocumento)
        {
            return (from r in (await DC.itprestacionsocial
                               //Se calcula el semestre de Código = ClaseConceptoNomina.PrimaCausada.Codigo para ver cuando se causan 
                          .Where(r => r.claseconcepto == ClaseConceptoNomina.PrimaCausada.Codigo && r.subtipodoc != SubTiposNomina.ConsolidarPrestaciones.Codigo && r.fecha <= fechaDocumento)
                          .ToListAsync())
                    group r by new
                    {
                        // Months 1 to 6 fall into the semester ending June 30, and all other
                        // months into the one ending December 31. For example, 2023-04-15 maps to
                        // 2023-06-30, and 2023-09-01 maps to 2023-12-31.
                        Fecha = r.fecha.Month < 1 || r.fecha.Month > 6 ? new DateTime(r.fecha.Year, 12, 31) : new DateTime(r.fecha.Year, 6, 30),
                        r.contratoID,
                        r.claseconcepto,
                        r.empresaID,
                        r.subtipodoc
                    }
                into g
                    select new ItprestacionsocialSaldo_Result()
                    {
                        // The bucket date is returned as Fecha, and the subtype is passed through
                        // so callers can tell the subtype groups apart.
                        Fecha = g.Key.Fecha,
                        Claseconcepto = g.Key.claseconcepto,
                        ContratoID = g.Key.contratoID,
                        EmpresaID = g.Key.empresaID,
                        Subtipodoc = g.Key.subtipodoc,
                        Valor = g.Sum(t => t.valor),
                        Dias = g.Sum(t => t.dias),
                        Diasfiscal = g.Sum(t => t.diasfiscal)
                    }
               ).ToList();
        }

        /// <summary>
        /// As with the bonus query, only accrued vacation rows outside consolidation documents are
        /// filtered in the database, and the year-end grouping is done on the materialized list.
        /// </summary>
        public async Task<List<ItprestacionsocialSaldo_Result>> GetItprestacionsocialVaAsync(DateTime fechaDocumento)
        {
            return (from r in (await DC.itprestacionsocial
                          .Where(r => r.claseconcepto == ClaseConceptoNomina.VacacionesCausadas.Codigo && r.subtipodoc != SubTiposNomina.ConsolidarPrestaciones.Codigo && r.fecha <= fechaDocumento)
                          .ToListAsync())
                    group r by new
                    {
                        // Every date in a year collapses to December 31 of that year, so
                        // 2022-05-10 and 2022-11-30 fall in the same 2022-12-31 group.
                        Fecha = new DateTime(r.fecha.Year, 12, 31),
                        r.contratoID,
                        r.claseconcepto,
                        r.empresaID
                    }
                    into g
                    select new ItprestacionsocialSaldo_Result()
                    {
                        // Besides the plain totals, the result carries three "liquidated" sums
                        // computed with a per-row concept-class test.
                        Fecha = g.Key.Fecha,
                        Claseconcepto = g.Key.claseconcepto,
                        ContratoID = g.Key.contratoID,
                        EmpresaID = g.Key.empresaID,
                        Valor = g.Sum(t => t.valor),
                        Dias = g.Sum(t => t.dias),
                        Diasfiscal = g.Sum(t => t.diasfiscal),
                        ValorLiquidado = g.Sum(t => t.claseconcepto != ClaseConceptoNomina.VacacionesCausadas.Codigo ? t.valor : 0),
                        DiasLiquidados = g.Sum(t => t.claseconcepto != ClaseConceptoNomina.VacacionesCausadas.Codigo ? t.dias : 0),
                        DiasfiscalLiquidados = g.Sum(t => t.claseconcepto != ClaseConceptoNomina.VacacionesCausadas.Codigo ? t.diasfiscal : 0)
                    }
               ).ToListDynamic();
        }
        
        /// <summary>
        /// Counterpart of the severance query that keeps only rows whose subtype is the
        /// consolidation subtype, up to the same inclusive cutoff. Grouping and summing run in the
        /// database.
        /// </summary>
        public async Task<List<ItprestacionsocialSaldo_Result>> GetConsolidadoCeIcAsync(DateTime fechaDocumento)
        {
            return await (from r in DC.itprestacionsocial
                                where 
                                    (r.claseconcepto == ClaseConceptoNomina.CesantiasCausadas.Codigo ||
                                    r.claseconcepto == ClaseConceptoNomina.InteresesCesantiasCausados.Codigo)
                                    && r.subtipodoc == SubTiposNomina.ConsolidarPrestaciones.Codigo
                                    && r.fecha <= fechaDocumento
                                    group r by new
                                    {
                                        // The key uses the exact date plus documentID, so every
                                        // consolidation document yields its own row per contract,
                                        // company and concept instead of being merged into a
                                        // yearly total.
                                        Fecha = r.fecha,
                                        r.contratoID,
                                        r.claseconcepto,
                                        r.empresaID,
                                        r.documentID
                                    }
                         into g
                                    select new ItprestacionsocialSaldo_Result()
                                    {
                                        // DocumentID lets callers trace each consolidated balance
                                        // back to the document that posted it.
                                        Fecha = g.Key.Fecha,
                                        ContratoID = g.Key.contratoID,
                                        EmpresaID = g.Key.empresaID,
                                        DocumentID = g.Key.documentID,
                                        Claseconcepto = g.Key.claseconcepto,
                                        Valor = g.Sum(t => t.valor),
                                        Dias = g.Sum(t => t.dias),
                                        Diasfiscal = g.Sum(t => t.diasfiscal)
                                    }).ToListAsync();
        }

        /// <summary>
        /// Same consolidation-only shape for accrued bonus rows, grouped by exact date, contract,
        /// company, document and concept.
        /// </summary>
        public async Task<List<ItprestacionsocialSaldo_Result>> GetConsolidadoPrAsync(DateTime fechaDocumento)
        {
            return await (from r in DC.itprestacionsocial
                                where 
                                    r.claseconcepto == ClaseConceptoNomina.PrimaCausada.Codigo                                    
                                    && r.subtipodoc == SubTiposNomina.ConsolidarPrestaciones.Codigo
                                    && r.fecha <= fechaDocumento
                                    group r by new
                                    {
                                        Fecha = r.fecha,
                                        r.contratoID,
                                        r.empresaID,
                                        r.documentID,
                                        r.claseconcepto
                                    }
                         into g
                                    select new ItprestacionsocialSaldo_Result()
                                    {
                                        Fecha = g.Key.Fecha,
                                        ContratoID = g.Key.contratoID,
                                        EmpresaID = g.Key.empresaID,
                                        DocumentID = g.Key.documentID,
                                        Claseconcepto = g.Key.claseconcepto,
                                        Valor = g.Sum(t => t.valor),
                                        Dias = g.Sum(t => t.dias),
                                        Diasfiscal = g.Sum(t => t.diasfiscal)
                                    }).ToListAsync();
        }

        /// <summary>
        /// Same consolidation-only shape for accrued vacation rows. Unlike the non-consolidated
        /// vacation query, it returns no liquidated sums.
        /// </summary>
        public async Task<List<ItprestacionsocialSaldo_Result>> GetConsolidadoVaAsync(DateTime fechaDocumento)
        {
            return await (from r in DC.itprestacionsocial
                                where
                                     r.claseconcepto == ClaseConceptoNomina.VacacionesCausadas.Codigo
                                     && r.subtipodoc == SubTiposNomina.ConsolidarPrestaciones.Codigo
                                     && r.fecha <= fechaDocumento
                                     group r by new
                                     {
                                         // Exact date and document in the key keep separate
                                         // consolidation runs on different dates as separate rows.
                                         Fecha = r.fecha,
                                         r.claseconcepto,
                                         r.contratoID,
                                         r.empresaID,
                                         r.documentID
                                     }
                         into g
                                     select new ItprestacionsocialSaldo_Result()
                                     {
                                         Fecha = g.Key.Fecha,
                                         ContratoID = g.Key.contratoID,
                                         EmpresaID = g.Key.empresaID,
                                         DocumentID = g.Key.documentID,
                                         Claseconcepto = g.Key.claseconcepto,
                                         Valor = g.Sum(t => t.valor),
                                         Dias = g.Sum(t => t.dias),
                                         Diasfiscal = g.Sum(t => t.diasfiscal)
                                     }).ToListAsync();
        }

        public async Task<List<TranSaldosPrestacionSocial_Result>> GetSaldosPrestacionSocialAsync(DateTime fecha, int empresaID)
        {

            return null;
        }
    }
}
