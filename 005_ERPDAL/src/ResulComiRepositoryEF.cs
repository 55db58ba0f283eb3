/*
 * Returns commission results whose fechafin falls in one target month, ordered by start date. Each
 * result is paired with the idpadre of its related tercero. The flag chooses the target month: the
 * month of the payroll period's start date when true, and the month before it when false.
 */
using Binapps.Common.Core.Extensions;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Commissions;
using ERP.Entities.DTO.Payroll;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class ResulComiRepositoryEF : RepositoryEF<resulcomi>
    {
        public ResulComiRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<ResulComiDTO> GetResulcomiDTO(PeriodoNomiDTO periodonomiDTO, bool CancelarComisionElMismoMes)
        {
       DateTime? fecha2 = default;
            // For a period that starts in month M, true compares against month M and false
            // compares against month M-1.
            if (CancelarComisionElMismoMes)
            {
                DateTime fecha1;
                fecha1 = new DateTime(periodonomiDTO.fechainicio.Year, periodonomiDTO.fechainicio.Month, 1);
                fecha2 = new DateTime(periodonomiDTO.fechainicio.Year, periodonomiDTO.fechainicio.Month, DateTime.DaysInMonth(periodonomiDTO.fechainicio.Year, periodonomiDTO.fechainicio.Month));
            }
            else
            {
                DateExtensions.FechaConPrimerDia(periodonomiDTO.fechainicio.FechaMesesAtras(1));
                // Only the year and month of fecha2 are used by the query, so only the month it
                // falls in matters.
                fecha2 = DateExtensions.FechaUltimoDia(periodonomiDTO.fechainicio.FechaMesesAtras(1));
            }
                // AsNoTracking means the returned entities are not tracked by this context, so
                // changes made to them are not saved unless they are attached again.
                return DC.resulcomi.AsNoTracking().Where(cn =>
                      cn.fechafin.Year == fecha2.Value.Year &&
                       cn.fechafin.Month == fecha2.Value.Month
                    )
                .OrderBy(q => q.fechaini).Select(q => new
                 ResulComiDTO
                {
                    resulcomi = q,
                    idpadre = q.tercero.idpadre,
                }).ToList(); 
        }
    }
}
