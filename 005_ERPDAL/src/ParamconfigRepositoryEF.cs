/*
 * Returns configuration parameters as an id-to-value dictionary, leaving out the ids passed in for
 * exclusion.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.General;
using System;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class ParamconfigRepositoryEF : RepositoryEF<paramconfig>
    {
        public ParamconfigRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public Dictionary<string, string> GetParamconfigResult(string[] IdsParamConfigToExclude)
        {
            // Every row is loaded first; the exclusion filter then runs in memory rather than in
            // the query.
            var r = UOW.DC.paramconfig
                    .Select(q => new ParamconfigResult { Id = q.id, Valor = q.valor }).ToList();

            Dictionary<string, string> dictionary = new Dictionary<string, string>();
            foreach (var i in r.Where(t => IdsParamConfigToExclude.Contains(t.Id) == false))
            {
                // Dictionary.Add throws if the same id appears twice.
                dictionary.Add(i.Id, i.Valor);
            }

            return dictionary;
        }
    }
}
