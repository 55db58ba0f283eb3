/*
 * Maps asset locations into id, code and name results sorted by name. A nullable long id can
 * narrow the list to one location.
 */
using ERP.Entities;
using System.Collections.Generic;
using System.Linq;
using AMS.DTO.Core;
using ERP.Entities.Results.FixedAssets;
using ERP.DAL.Repositories;
using ERP.Constants;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    public class AtfUbicacionActivoRepositoryEF : RepositoryEF<atfubicacionactivo>
    {
        public AtfUbicacionActivoRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

		public List<AtfUbicacionActivoResult> GetAtfUbicacionActivoResults(long? atfubicacionactivoID = null)
        {
            IQueryable<atfubicacionactivo> query = from t in DC.atfubicacionactivo  orderby t.nombre select t;
            // Without a value every location is listed. With one, only the row whose id equals it
            // remains, still in name order.
            if(atfubicacionactivoID.HasValue)
            {
               query = query.Where(q => q.id == atfubicacionactivoID);
            }
            var results = query.Select(q => new AtfUbicacionActivoResult
            {
                id = q.id, 
                codigo = q.codigo,
                nombre = q.nombre});

            return results.ToList();
        }        
    }
}
