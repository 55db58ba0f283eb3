/*
 * Reads coddian rows ordered by codigo, optionally narrowed to a single codigo, and returns them
 * as a materialized list.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class CoddianRepositoryEF : RepositoryEF<coddian>
    {
        public CoddianRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<coddian> GetCodigosResults(string iD = null)
        {
            IQueryable<coddian> query = DC.coddian.OrderBy(t => t.codigo);

            // A null iD returns every row, while an empty string still filters on equality.
            if (iD != null)
            {
                query = query.Where(q => q.codigo == iD);
            }
            return query.Select(q => q).ToList();
        }
    }
}
