/*
 * Reads copropiedad rows and projects each into a CopropiedadResult, either all of them or only
 * those with a given id.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Errors;
using ERP.Entities.Results.BillingBatch;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    /// <summary>
    /// Repository para todo lo relacionado con la copropiedad
    /// </summary>
    public class CoPropiedadRepositoryEF : RepositoryEF<copropiedad>
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="uow">Unidad de trabajo</param>
        public CoPropiedadRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }




        /// <summary>
        /// Obtenner copropiedad segun id
        /// </summary>
        public List<CopropiedadResult> GetResBusquedaPor(int? id = null)
        {
            var copropiedad = from coprop in DC.copropiedad
                              select coprop;

            // With no id, every copropiedad is returned.
            if (id.HasValue)
            {
                copropiedad = copropiedad.Where(q => q.id == id);
            }

            // The projection runs inside the query, so only these eight columns are read, and
            // ToList executes it.
            var copropiedadresult = copropiedad.Select(q => new CopropiedadResult { area = q.area, coeficiente = q.coeficiente, direccion = q.direccion, id = q.id, nombre = q.nombre, nro = q.nro, observac = q.observac, telefono = q.telefono });
            return copropiedadresult.ToList();

        }






    }
}
