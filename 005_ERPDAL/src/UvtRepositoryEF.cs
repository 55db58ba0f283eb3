/*
 * Searches uvt rows with one keyword, compared as a whole number against both the year and the
 * value, and wraps each row in a UvtResult.
 */
using ERP.DAL.Repositories;
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.Entities;
using ERP.Entities.Results.Payroll.Taxes;
using ERP.Entities.Results.SalesForce;

namespace ERP.DAL
{
    public class UvtRepositoryEF : RepositoryEF<uvt>
    {
        public UvtRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<UvtResult> GetUvtResults(string Palabrabusqueda)
        {
            var query = DC.uvt.Select(t => t);

            // A null or empty keyword skips the filter and returns every row.
            if (Palabrabusqueda != null && !string.IsNullOrEmpty(Palabrabusqueda))
            {
                var item = 0;
                // A non-numeric keyword leaves item at 0, so only rows with year or value 0 match;
                // "15.6" rounds to 16.
                if (NumericHelper.IsNumeric(Palabrabusqueda))
                {
                    item = Convert.ToInt32(decimal.Parse(Palabrabusqueda));
                }

                query = query.Where(t => (t.año == item) || (t.valor == item));
            }

            return query.Select(t => new UvtResult
            {
                uvt = t
            }).ToList();
        }
    }
}
