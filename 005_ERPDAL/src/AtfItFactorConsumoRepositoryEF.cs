/*
 * Lists the item rows of one consumption factor. Each row is joined to its header so the result
 * carries the header's name beside the item's date, quantity and factor.
 */
using ERP.Entities;
using System.Collections.Generic;
using System.Linq;
using AMS.DTO.Core;
using ERP.Entities.Results.FixedAssets;
using ERP.DAL.Repositories;
using ERP.Constants;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    public class AtfItFactorConsumoRepositoryEF : RepositoryEF<atfitfactorconsumo>
    {
        public AtfItFactorConsumoRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

		public List<AtfItfactorConsumoResult> GetAtfItfactorconsumoResults(long atffactorconsumoID )
        {
            // The inner join drops items whose factorconsumoID has no matching header. No order is
            // applied, so rows come back in whatever order the query yields.
            var query = from t in DC.atfitfactorconsumo 
                        join factorconsu in DC.atffactorconsumo on t.factorconsumoID equals factorconsu.id
                        where t.factorconsumoID == atffactorconsumoID
                        select new { t, factorconsu };

            var results = query.Select(q => new AtfItfactorConsumoResult
            {
                id = q.t.id, factorconsumoID = q.t.factorconsumoID, nomfactorconsumo = q.factorconsu.nombre, fechahasta = q.t.fechahasta, cantidad = q.t.cantidad, factor = q.t.factor});
            
            return results.ToList();
        }        
    }
}
