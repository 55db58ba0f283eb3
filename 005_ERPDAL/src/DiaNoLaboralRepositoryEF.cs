/*
 * Reads and seeds the table of non-working days. GetDiasNoLaborales queries stored days ordered by
 * date, optionally narrowed to one year and one id, and projects each into a result carrying year,
 * month and month name. CrearFechasBase walks every calendar day of a given year and inserts each
 * Saturday and Sunday not already stored, writing through raw SQL on the context DC.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using ERP.Entities;
using ERP.Entities.Results.Payroll;
using System.Transactions;
using Microsoft.EntityFrameworkCore;
using HerramientasUtil;
using Fennetix.Tratamientos;
using ERP.DAL.Helper;
using Fennetix.Tratamientos.Constantes;
using System.Globalization;
using ERP.Constants.ContabilidadConsts;
using ERP.Entities.Run;
using ERP.Constants;
using ERP.Constants.SIIFConsts;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class DiaNoLaboralRepositoryEF : ERP.DAL.Repositories.RepositoryEF<ERP.Entities.dianolaboral>
    {
        public DiaNoLaboralRepositoryEF(ERP.DAL.Repositories.UnitOfWorkEF uow)
            : base(uow)
        {
        }

        public List<DiaNoLaboralResult> GetDiasNoLaborales(int? Año = null, int? dianolaboralID = null)
        {

            // Passing null for Año keeps every year; the year and month fields are derived from
            // fecha rather than read from stored columns.
            var query = DC.dianolaboral.Where(dat => Año == null || dat.fecha.Year == Año)
                    .OrderBy(dat => dat.fecha)
                    .Select(dat => new DiaNoLaboralResult
                    {
                        id = dat.id,
                        fecha = dat.fecha,
                        descripcion = dat.descripcion,
                        año =dat.fecha.Year,
                        mes = dat.fecha.Month,
                        mesnombre = dat.fecha.ToString("MMM")
                    });
            if (dianolaboralID.HasValue)
            {
                // The id filter is applied to the projected rows, so an id whose date falls
                // outside the chosen year yields an empty list.
                query = query.Where(q => q.id == dianolaboralID);
            }


            return query.Select(q => q).ToList();
        }
        //crear el dia de Sabados y domingos
        public bool CrearFechasBase(int Año)
        {
            DateTime fecha;
            // All stored days are read once up front; rows inserted below are not added to this
            // list, so repeats within one run are avoided only because each date is visited once.
            List<dianolaboral> lisdia = DC.dianolaboral.Select(r => r).ToList();
            dianolaboral olddia = null;

            fecha = new DateTime();
            string descripcion = null;
            bool creo = false;

            for (int mes = 1; mes <= 12; mes++)
            {
                // Days 1 to 31 are tried for every month, and the switch skips days a month lacks
                // by continuing this loop; for example February stops at 28 in 2023 and at 29 in
                // 2024, while April, June, September and November stop at 30.
                for (int dia = 1; dia <= 31; dia++)
                {
                    switch (mes)
                    {
                        case 2:
                            if (DateTime.IsLeapYear(Año) == false)
                            {
                                if (dia > 28)
                                {
                                    continue;
                                }
                            }
                            else
                            {
                                if (dia > 29)
                                {
                                    continue;
                                }
                            }
                            break;
                        case 4:
                        case 6:
                        case 9:
                        case 11:
                            if (dia > 30)
                            {
                                continue;
                            }
                            break;
                        default:
                            break;
                    }

                    fecha = new DateTime(Año, mes, dia);

                    if (fecha.DayOfWeek == DayOfWeek.Saturday || fecha.DayOfWeek == DayOfWeek.Sunday)
                    {
                        // The description is the weekday name in Spanish culture, whatever culture
                        // the server runs under.
                        descripcion = fecha.ToString("dddd", new CultureInfo("es-ES"));
                        if (lisdia.Count > 0)
                        {
                            // The match is on the exact DateTime value at midnight;
                            // SingleOrDefault throws if two stored rows share that date.
                            olddia = lisdia.Where(r => r.fecha == fecha).SingleOrDefault();
                        }
                        if (olddia == null)
                        {
                            // The insert goes straight to the database with fecha and descripcion
                            // passed as parameters, outside the change tracker, so it takes effect
                            // without a SaveChanges call.
                            DC.Database.ExecuteSqlRaw(@"Insert into th.dianolaboral(fecha,descripcion) values({0},{1}) ", fecha, descripcion);
                            creo = true;
                        }
                    }
                }

            }
            // True when at least one weekend day was inserted; false when every weekend day of the
            // year was already stored.
            return creo;
        }
    }
}
