/*
 * Maps accounting profiles into id, code and name results sorted by name. An optional id narrows
 * the list to one profile.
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
    public class AtfPerfilContabRepositoryEF : RepositoryEF<atfperfilcontab>
    {
        public AtfPerfilContabRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

		public List<AtfPerfilContabResult> GetAtfPerfilContabResults(string atfperfilcontabID  = null)
        {
            IQueryable<atfperfilcontab> query = from t in DC.atfperfilcontab orderby t.nombre select t;
            // Null gives all profiles. A value is converted to long and matched against id, so at
            // most the one matching profile is returned.
            if(atfperfilcontabID != null)
            {
               query = query.Where(q => q.id == Convert.ToInt64(atfperfilcontabID));
            }
            var results = query.Select(q => new AtfPerfilContabResult
            {
                id = q.id,
                codigo = q.codigo,
                nombre = q.nombre
            });

            return results.ToList();
        }        
    }
}
