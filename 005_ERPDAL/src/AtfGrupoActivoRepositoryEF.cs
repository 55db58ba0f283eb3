/*
 * Maps asset groups into result objects sorted by name, with tipoactivo copied through. An
 * optional id narrows the list to one group, and the query runs when it is turned into a list.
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
    public class AtfGrupoActivoRepositoryEF : RepositoryEF<atfgrupoactivo>
    {
        public AtfGrupoActivoRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

		public List<AtfGrupoActivoResult> GetAtfGrupoActivoResults(string atfgrupoactivoID  = null)
        {
            IQueryable<atfgrupoactivo> query = from t in DC.atfgrupoactivo orderby t.nombre select t;
            // Null returns every group. A value is converted to long and matched against id, so
            // the result has at most the one matching group.
            if(atfgrupoactivoID != null)
            {
               query = query.Where(q => q.id == Convert.ToInt64(atfgrupoactivoID));
            }
            var results = query.Select(q => new AtfGrupoActivoResult
            {
                id = q.id,
                codigo = q.codigo,
                nombre = q.nombre,
                tipoactivo = q.tipoactivo
            });

            return results.ToList();
        }        
    }
}
