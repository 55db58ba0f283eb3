/*
 * Lists tag definitions, optionally narrowed by a name fragment and by the principal flag.
 * Principal tags come first, then the rest in alphabetical order by name.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.CRM;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class TagDefRepositoryEF : DAL.Repositories.RepositoryEF<tagdef>
    {
        public TagDefRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        { }

        public List<TagDefResult> GetTagsResults(string palabrabusqueda = null, bool? principal = null)
        {
            var query = DC.tagdef
                        .Select(tdef => tdef);

            // A null or empty search word applies no name filter. Otherwise Contains matches the
            // fragment anywhere in nombre.
            if (!string.IsNullOrEmpty(palabrabusqueda))
                query = query.Where(q => q.nombre.Contains(palabrabusqueda));

            // When a value is given, only tags whose principal equals it are kept. Null keeps both
            // kinds.
            if (principal.HasValue)
                query = query.Where(q => q.principal == principal == true);

            // OrderByDescending on a bool puts true before false, so principal tags lead the list.
            var tagsResults = query
                                .OrderByDescending(q => q.principal)
                                .ThenBy(q => q.nombre)
                                .Select(q => new TagDefResult
                                {
                                    id = q.id,
                                    nombre = q.nombre,
                                    fupdate = q.fupdate,
                                    principal = q.principal,
                                }).ToList().ToList();

            return tagsResults;
        }
    }
}
