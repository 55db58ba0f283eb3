/*
 * Loads the limite table into LimiteResult objects and, from such a list, picks the upper limit
 * that applies to a class and subclass. A limit flagged as a percentage is returned as a fraction.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Payroll;

namespace ERP.DAL
{
    public class LimiteRepositoryEF : RepositoryEF<limite>
    {
        public LimiteRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }
        /// <summary>
        /// Loads every row of the table with one query and copies each column into a LimiteResult.
        /// </summary>
        public List<LimiteResult> GetLimiteResults(string Palabrabusqueda)
        {
            var limiteResults = DC.limite.Select(l => new LimiteResult
            {
                Id = l.Id,
                Clase = l.clase,
                Devengodesde = l.devengodesde,
                Devengohasta = l.devengohasta,
                EsPorcentaje = l.esporcentaje,
                EsUVT = l.esuvt,
                Fechafin = l.fechafin,
                Fechaini = l.fechaini,
                Limiteinf = l.limiteinf,
                Limitesup = l.limitesup,
                Periodos = l.periodos,
                Subclase = l.subclase,
            }).ToList();
            return limiteResults;
        }

        /// <summary>
        /// A null clase matches any class, but subClase is always compared, so a null subClase
        /// matches only rows whose Subclase is null. The first match in list order is used.
        /// </summary>
        public decimal fnReteLimite(List<LimiteResult> limiteResults, int? clase = null, int? subClase = null)
        {
            var limite = limiteResults.Where(l => (clase == null || l.Clase == clase) && l.Subclase == subClase).FirstOrDefault();
            decimal limiteSup;
            if (limite.EsPorcentaje)
            {
                // A percentage of 25 is returned as 0.25.
                limiteSup = limite.Limitesup / 100;
            }
            else {
                limiteSup = limite.Limitesup;
            }
            return limiteSup;
        }
    }
}
