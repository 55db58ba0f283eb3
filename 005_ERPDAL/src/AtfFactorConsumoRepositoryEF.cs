/*
 * Looks up consumption-factor headers and their dated item rows. One query matches an item by
 * header and exact end date, another lists a header's items in date order, and a third maps
 * headers into result objects sorted by name.
 */
using ERP.Entities;
using System;
using System.Collections.Generic;
using System.Linq;
using AMS.DTO.Core;
using ERP.Entities.Results.FixedAssets;
using ERP.DAL.Repositories;
using ERP.Constants;
using Z.EntityFramework.Plus;


namespace ERP.DAL
{
    public class AtfFactorConsumoRepositoryEF : RepositoryEF<atffactorconsumo>
    {
        public AtfFactorConsumoRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

        /// <summary>
        /// The end date must match exactly, time part included. Null comes back when no item
        /// matches.
        /// </summary>
        public atfitfactorconsumo GetItFactorConsumoPeriodo(long factorconsumoID, DateTime fechahasta)
        {
            return DC.atfitfactorconsumo.Where(it => it.factorconsumoID == factorconsumoID &&
                                                    it.fechahasta == fechahasta).ToList().FirstOrDefault();
        }

        public List<atfitfactorconsumo> GetItsFactorConsumo(long factorconsumoID)
        {
            return DC.atfitfactorconsumo.Where(it => it.factorconsumoID == factorconsumoID).
                                        OrderBy(it => it.fechahasta).
                                        ToList();
        }

        public List<AtfFactorConsumoResult> GetAtffactorconsumoResults(string atffactorconsumoID = null)
        {
            IQueryable<atffactorconsumo> query = from t in DC.atffactorconsumo orderby t.nombre select t;
            // A null argument returns every header. Otherwise the string is converted to long and
            // compared with id, and the name order still holds.
            if (atffactorconsumoID != null)
            {
                query = query.Where(q => q.id == Convert.ToInt64(atffactorconsumoID));
            }
            var results = query.Select(q => new AtfFactorConsumoResult
            {
                id = q.id,
                codigo = q.codigo,
                nombre = q.nombre
            });

            return results.ToList();
        }
    }
}
