/*
 * Adds vacation-day rules on top of the novedad repository: an accrual estimate for a contract,
 * and a check of requested days against accrued days.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using System;

namespace ERP.DAL
{
    public class NovedadRepositoryEF : RepositoryEF<novedad>
    {
        public NovedadRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public decimal CalcularDiasAcumVacaciones(contrato contrato)
        {
            // Counts from the last paid vacation date when it is set, otherwise from the contract
            // start.
            DateTime fecharef = contrato.fvacacionpagas != null ? contrato.fvacacionpagas.Value : contrato.fechaini;
            double diasacum = 45;
            // Accrues 15 days per 360 elapsed, truncated: 1440 days gives 60, which is above 45,
            // so 15 is returned; 720 days gives 30, which is returned unchanged.
            decimal diasacumuladoas = decimal.Truncate(System.Convert.ToDecimal(
                DateHelper.DateDiff(DateHelper.DateInterval.Day, fecharef, DateTime.Now.Date)
                * Convert.ToDouble(15) / Convert.ToDouble(360)));
            if (diasacumuladoas > Convert.ToDecimal(diasacum))
            {
                diasacumuladoas -= Convert.ToDecimal(diasacum);
            }
            return diasacumuladoas;
        }

        public bool ValidarDiasVacacionesATomar(int diasacumuladoas, int diastomar)
        {
            // Equal counts pass, so all accrued days may be taken.
            if (diasacumuladoas < diastomar)
                return false;
            
            return true;
        }
    }
}
