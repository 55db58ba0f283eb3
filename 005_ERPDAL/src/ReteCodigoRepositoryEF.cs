/*
 * Returns every retecodigo row with a text label for its clase.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Payroll.Taxes;

namespace ERP.DAL
{
    public class ReteCodigoRepositoryEF : RepositoryEF<retecodigo>
    {
        public ReteCodigoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }
        public List<ReteCodigoResult> GetReteCodigosResults()
        {
            // Classes 1 to 4 get their own label and any other value gets "Otros".
            var retecodigoResult = DC.retecodigo.Select(q => new ReteCodigoResult
            {
                retecodigo = q,
                clasestring = q.clase == 1 ? "Pagos Brutos" : q.clase == 2 ? "Ingresos No gravables" : q.clase == 3 ? "Deducciones Mensuales" : q.clase == 4 ? "Rentas exentas" : "Otros"
            }).ToList();
            return retecodigoResult;
        }
    }
}
