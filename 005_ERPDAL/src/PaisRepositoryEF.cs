/*
 * Lists countries ordered by name, optionally narrowed to one country code, and projects them to
 * PaisResult with code, name and empresaID.
 */
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Locale;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class PaisRepositoryEF : RepositoryEF<pais>
    {
        public PaisRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<PaisResult> GetPaisResults(string paisID = null)
        {
            IQueryable<pais> query = DC.pais.OrderBy(t => t.nombre);

            // A null paisID returns every country, and a code with no match gives an empty list.
            if (paisID != null) { query = query.Where(q => q.codigo == paisID); }

            return query.Select(q => new PaisResult()
            {
                codigo = q.codigo,
                nombre = q.nombre,
                empresaID = q.empresaID,
            }).ToList();
        }
    }
}
