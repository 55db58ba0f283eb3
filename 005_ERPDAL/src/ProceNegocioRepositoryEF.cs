/*
 * Reads business processes for the document management screens, either as full entities sorted by
 * name or projected to results holding id, name and code. The projection methods leave row order
 * to the database, and the search variant narrows the rows by one keyword before projecting.
 */
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Repositories;
using Entities = ERP.Entities;

namespace ERP.DAL
{
    public class ProceNegocioRepositoryEF : RepositoryEF<Entities.procenegocio>
    {
        public ProceNegocioRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<Entities.procenegocio> GetProceNegocios()
        {
            return DC.procenegocio.OrderBy(clasi => clasi.nombre)
                .Select(q => q).ToList();
        }

        public List<Entities.Results.DocumentManagament.ProceNegocioResult> GetProcenegocioResults()
        {
            var results = from procn in DC.procenegocio
                          select procn;

            var res = results.Select(q => new Entities.Results.DocumentManagament.ProceNegocioResult()
            {
                id = q.id,
                nombre = q.nombre,
                codigo = q.codigo,
                
            }).ToList();


            
            return res;

        }

        /// <summary>
        /// A null or empty palabrabusqueda skips filtering and returns every process.
        /// </summary>
        public List<Entities.Results.DocumentManagament.ProceNegocioResult> GetResBusquedaPor(string palabrabusqueda)
        {
            var results = from procn in DC.procenegocio
                          select procn;

            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                // A row matches when its code equals the keyword exactly or its name contains it;
                // for example, keyword 01 matches code 01 and a name such as Area 01.
                results = results.Where(q => q.codigo == palabrabusqueda | q.nombre.Contains(palabrabusqueda));
            }

            


            var res = results.Select(q => new Entities.Results.DocumentManagament.ProceNegocioResult()
            {
                id = q.id,
                nombre = q.nombre,
                codigo = q.codigo,

            }).ToList();

            return res;

        }
    }
}
