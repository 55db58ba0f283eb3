/*
 * Reads payroll definitions and shapes payment results for output. GetNominaResults queries nomina
 * rows without change tracking, ordered by name and optionally narrowed to one code, and projects
 * them into NominaResult. GetNomiPagoDTO works only in memory, turning payment results it is
 * handed into transfer records sorted by payee name.
 */
using ERP.DAL.Repositories;
using ERP.DAL.Services;
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.Payroll;
using System.Collections.Generic;
using System.Linq;
using ERP.Entities.DTO.Payroll;
using ERP.DAL.Factory;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class NominaRepositoryEF : RepositoryEF<nomina>
    {
        public NominaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<NominaResult> GetNominaResults(string nominaID = null)
        {
            IQueryable<nomina> qPeriocidadNomina = DC.nomina.AsNoTracking().OrderBy(t => t.nombre); ;
            // A null nominaID returns every payroll; otherwise only rows whose codigo matches are
            // kept.
            if (nominaID != null)
            {
                qPeriocidadNomina = qPeriocidadNomina.Where(q => q.codigo == nominaID);
            }


            return qPeriocidadNomina.Select(q => new NominaResult
            {
                codigo = q.codigo,
                nombre = q.nombre,
                periocidadnomina = q.periocidadnomina

            }).ToList();
        }

        public List<NomiPagoDTO> GetNomiPagoDTO(List<NomiOrdenPago_Result> pagos)
        {
            // Every record gets account type AHO; a null totpagar throws InvalidOperationException
            // when Value is read.
            return pagos.OrderBy(q => q.nomter)
                   .Select(q => new NomiPagoDTO {
                       id = q.terceroID,
                       cuentabanco = q.cuentabancaria,
                       ctatipo = "AHO",
                       nombrecompleto = q.nomter,
                       valor = q.totpagar.Value})
                   .ToList();
        }
    }
}
