/*
 * Searches imptoimpuesto rows by a word and projects each match to a result that holds only id,
 * codigo and nombre.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class ImptoImpuestoRepositoryEF : RepositoryEF<imptoimpuesto>
    {
        public ImptoImpuestoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<ImptoimpuestoSearchResult> SearchImptoImpuesto(string palabrabusque)
        {
            var query = DC.imptoimpuesto.Select(i => i);
            // A null or empty word skips filtering; otherwise a row matches when nombre or codigo
            // contains the word, e.g. "IVA" matches codigo "IVA19".
            if (!string.IsNullOrEmpty(palabrabusque))
                query = query.Where(i => i.nombre.Contains(palabrabusque) | i.codigo.Contains(palabrabusque));

            return query.Select(q => new ImptoimpuestoSearchResult()
            {
                id = q.id,
                codigo = q.codigo,
                nombre = q.nombre
            }).ToList();
        }
    }
}
