/*
 * Lists payroll periodicities in two ways. GetPeriocidadNomina keeps only rows of tipo N, ordered
 * by name, optionally narrowed to one code given as a string, and projects tipo but not the start
 * date. SearchPeriocidadnominaResults2 applies no tipo filter, takes an optional integer code, and
 * projects the start date instead of tipo.
 */
using ERP.DAL.Factory;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Payroll;
using System;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class PeriocidadNominaRepositoryEF : RepositoryEF<periocidadnomina>
    {
        public PeriocidadNominaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<PeriocidadNominaResult> GetPeriocidadNomina(string codigo = null)
        {
            IQueryable<periocidadnomina> qPeriocidadNomina = DC.periocidadnomina.Where(t => t.tipo == "N").OrderBy(t => t.nombre);
            if (codigo != null)
            {
                // The string code is converted to an integer inside the query before it is
                // compared with codigo.
                qPeriocidadNomina = qPeriocidadNomina
                .Where(q => q.codigo == Convert.ToInt32( codigo));
            }


            return qPeriocidadNomina.Select(q => new PeriocidadNominaResult {
                codigo = q.codigo,
                nombre = q.nombre,
                dias = q.dias,
                diaspagar = q.diaspagar,
                tipo = q.tipo
            
            }).ToList();
        }

        public List<PeriocidadNominaResult> SearchPeriocidadnominaResults2( int? periocidadID = null )
        {

            // Rows are wrapped in nx, so the later filter and projection reach the entity through
            // t.
            IQueryable<nx<periocidadnomina>> q = DC.periocidadnomina.OrderBy(t => t.nombre).Select(t => new nx<periocidadnomina> { t = t });

            // A null periocidadID returns the periodicities of every tipo.
            if ( periocidadID  != null )
            {
                q = q.Where(q => q.t.codigo == periocidadID);
            }

            return q.Select(q => new PeriocidadNominaResult
            {
                codigo = q.t.codigo,
                nombre = q.t.nombre,
                FechaInicio = q.t.fechainicio,
                dias = q.t.dias,
                diaspagar = q.t.diaspagar

            }).ToList();

            
        }
    }
}
