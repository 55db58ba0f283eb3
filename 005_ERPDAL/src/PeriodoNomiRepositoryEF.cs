/*
 * Reads payroll period rows (periodonomi) through the EF context DC inherited from RepositoryEF,
 * and nothing here writes to the database. Queries filter by period type, date range or id, and
 * shape rows as PeriodoNomiResult, PeriodoNomiDTO or raw entities. Wherever the type argument is
 * null, it defaults to TipoPeriodonomina.Nomina.Codigo. Result objects then get a display label,
 * fechastring, built in memory from the start day, the end day, and the end date's month and year.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Constants;
using ERP.Entities.DTO.Payroll;
using Binapps.Common.Core.Extensions;
using ERP.Entities.Results.Payroll;
using Microsoft.Data.SqlClient;
using ERP.Integration.Dtos.Payroll;
using Microsoft.VisualBasic;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class PeriodoNomiRepositoryEF : RepositoryEF<periodonomi>
    {
        public PeriodoNomiRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }
        /// <summary>
        /// Returns one period of the given type whose start date falls in the inclusive range
        /// PeriodoActual to PeriodoActualFin, or null when none does. The join to periocidadnomina
        /// drops periods with no matching periodicity row. The ordering picks the row with the
        /// smallest perioci.dias and, among ties, the latest start.
        /// </summary>
        public PeriodoNomiResult? GetPeriodonomiPosterioresAlPeriodoActualResults(DateTime PeriodoActual, DateTime PeriodoActualFin, string tipopernomi = null)
        {
            // recupero el siguiente periodo
            PeriodoNomiResult? pernomi = null;
            // Only null falls back to the Nomina code; an empty string is used as given.
            tipopernomi = tipopernomi == null ? TipoPeriodonomina.Nomina.Codigo : tipopernomi;
            // AsNoTracking means the periodonomi entity placed in the result is not tracked, so
            // edits to it are not saved by this context unless it is attached.
            pernomi = (from pn in DC.periodonomi.AsNoTracking()
                       join perioci in DC.periocidadnomina.AsNoTracking() on pn.periocidadnominaID equals perioci.codigo
                       where pn.tipo == tipopernomi && pn.fechainicio >= PeriodoActual && pn.fechainicio <= PeriodoActualFin


                       orderby perioci.dias, pn.fechainicio descending
                       select new PeriodoNomiResult
                       {
                           fechainicio = pn.fechainicio,
                           fechafin = pn.fechafin,
                           id = pn.id,
                           nomperiocidad = pn.periocidadnomina.nombre,
                           periocidadnominaID = pn.periocidadnominaID,
                           tipo = pn.tipo,
                           numeroperiodo = pn.numeroperiodo,
                           diasapagar = pn.diasapagar,
                           periodonomi = pn,
                           year = pn.fechainicio.Year,
                       }).FirstOrDefault();
            if (pernomi != null)
            {
                // Day values are not zero-padded and MonthName(…, false) gives the full month name
                // in the current culture. So start day 1 and end day 15 give "Del 1 Al 15 De
                // <month> De <year>", with month and year taken from fechafin.
                pernomi.fechastring = "Del " + pernomi.fechainicio.Day + " Al " + pernomi.fechafin.Day + " De " + DateAndTime.MonthName(pernomi.fechafin.Month, false) + " De " + pernomi.fechafin.Year;
            }
            return pernomi;
        }


        /// <summary>
        /// Finds a period by id, or returns null when no row matches; SingleOrDefault throws if
        /// more than one row has that id. This query is tracked, so the entity in the result is
        /// tracked by the context.
        /// </summary>
        public PeriodoNomiResult GetPeriodonomiResults(int pernomiID)
        {
            var pernomi = (from pn in DC.periodonomi
                           where pn.id == pernomiID


                           orderby pn.fechainicio.Year descending
                           select new PeriodoNomiResult
                           {
                               periodonomi = pn,
                               fechainicio = pn.fechainicio,
                               fechafin = pn.fechafin,
                               id = pn.id,
                               nomperiocidad = pn.periocidadnomina.nombre,
                               periocidadnominaID = pn.periocidadnominaID,
                               tipo = pn.tipo,
                               numeroperiodo = pn.numeroperiodo,
                               diasapagar = pn.diasapagar,
                               year = pn.fechainicio.Year
                           }).SingleOrDefault();
            if (pernomi != null)
            {
                pernomi.fechastring = "Del " + pernomi.fechainicio.Day + " Al " + pernomi.fechafin.Day + " De " + DateAndTime.MonthName(pernomi.fechafin.Month, false) + " De " + pernomi.fechafin.Year;
            }
            return pernomi;
        }
        public List<PeriodoNomiResult> GetPeriodoNomiFechaResult(DateTime fecha)
        {
            // Keeps Nomina periods that overlap the span from fecha.FechaConPrimerDia() to
            // fecha.FechaUltimoDia(): the start is on or before the span's end and the end is on
            // or after its start. Include loads periocidadnomina onto each returned entity.
            var periodonomidia = (from pn in DC.periodonomi.Include(t => t.periocidadnomina)
                                  where pn.fechainicio <= fecha.FechaUltimoDia() && pn.fechafin >= fecha.FechaConPrimerDia() && pn.tipo == TipoPeriodonomina.Nomina.Codigo
                                  orderby pn.periocidadnominaID, pn.fechainicio descending
                                  select new PeriodoNomiResult
                                  {
                                      periodonomi = pn,
                                      fechainicio = pn.fechainicio,
                                      fechafin = pn.fechafin,
                                      id = pn.id,
                                      nomperiocidad = pn.periocidadnomina.nombre,
                                      periocidadnominaID = pn.periocidadnominaID,
                                      tipo = pn.tipo,
                                      numeroperiodo = pn.numeroperiodo,
                                      diasapagar = pn.diasapagar,
                                      year = pn.fechainicio.Year
                                  }).ToList();
            // Adds the same label as the single-result methods to every row; an empty list returns
            // empty.
            foreach (var item in periodonomidia)
            {
                item.fechastring = "Del " + item.fechainicio.Day + " Al " + item.fechafin.Day + " De " + DateAndTime.MonthName(item.fechafin.Month, false) + " De " + item.fechafin.Year;

            }
            return periodonomidia;

        }

        /// <summary>
        /// Same id lookup as GetPeriodonomiResults but fills the DTO, with dias taken from the
        /// periodicity's diaspagar and no text label. Returns null when the id is not found.
        /// </summary>
        public PeriodoNomiDTO GetPeriodonomiDTO(int pernomiID)
        {
            var pernomi = (from pn in DC.periodonomi
                           where pn.id == pernomiID


                           orderby pn.fechainicio.Year descending
                           select new PeriodoNomiDTO
                           {
                               periodonomi = pn,
                               fechainicio = pn.fechainicio,
                               fechafin = pn.fechafin,
                               dias = pn.periocidadnomina.diaspagar

                           }).SingleOrDefault();
            return pernomi;
        }
        public List<PeriodoNomiDTO> GetPeriodonomiTodoDTO(string tipopernomi = null)
        {
            tipopernomi = tipopernomi == null ? TipoPeriodonomina.Nomina.Codigo : tipopernomi;
            // Returns every period of the type, sorted only by start year, newest first; the order
            // within a year is left to the database.
            var pernomi = (from pn in DC.periodonomi.AsNoTracking()
                           join perioci in DC.periocidadnomina.AsNoTracking() on pn.periocidadnominaID equals perioci.codigo
                           where pn.tipo == tipopernomi


                           orderby pn.fechainicio.Year descending
                           select new PeriodoNomiDTO
                           {
                               periodonomi = pn,
                               fechainicio = pn.fechainicio,
                               fechafin = pn.fechafin,
                               dias = pn.periocidadnomina.diaspagar

                           }).ToList();
            return pernomi;
        }
        public List<periodonomi> GetPeriodoNomi(string? tipopernomi = null, DateTime? Fecha = null)
        {
            tipopernomi = tipopernomi == null ? TipoPeriodonomina.Nomina.Codigo : tipopernomi;
            // The join selects nothing from periocidadnomina; it only excludes periods without a
            // matching periodicity. With Fecha set, only periods starting in the same month and
            // year are kept; with Fecha null, all periods of the type are returned as tracked
            // entities.
            var periodonomimes = (from tpc in DC.periodonomi
                                  join pc in DC.periocidadnomina on tpc.periocidadnominaID equals pc.codigo
                                  where tpc.tipo == tipopernomi

                                  && (Fecha == null || (tpc.fechainicio.Month == Fecha.Value.Month && tpc.fechainicio.Year == Fecha.Value.Year))


                                  orderby tpc.fechainicio.Year descending
                                  select tpc).ToList();


            return periodonomimes;
        }


    }
}
