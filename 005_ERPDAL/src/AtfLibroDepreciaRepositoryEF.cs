/*
 * Maps depreciation books into result objects sorted by name, copying metododeprecia into metodo.
 * An optional id narrows the list to a single book.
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
    public class AtfLibroDepreciaRepositoryEF : RepositoryEF<atflibrodeprecia>
    {
        public AtfLibroDepreciaRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

		public List<AtfLibroDepreciaResult> GetAtfLibroDepreciaResults(string atflibrodepreciaID  = null)
        {
            IQueryable<atflibrodeprecia> query = from t in DC.atflibrodeprecia orderby t.nombre select t;
            // Null returns every book. Otherwise the string is converted to long and compared with
            // id, and the name ordering is kept.
            if(atflibrodepreciaID != null)
            {
               query = query.Where(q => q.id == Convert.ToInt64(atflibrodepreciaID));
            }
            var results = query.Select(q => new AtfLibroDepreciaResult
            {
                id = q.id,
                codigo = q.codigo,
                nombre = q.nombre,
                metodo = q.metododeprecia
            });

            return results.ToList();
        }        
    }
}
