/*
 * Lists every taxonomy component as a lightweight result holding id, code and name, sorted by
 * code.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Filters.dal;
using ERP.Entities.Mappers.dal;
using ERP.Entities.PageFilter;
using ERP.Entities.Results.Business;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class NiifTaxoComponenteRepositoryEF : RepositoryEF<niiftaxocomponente>
    {
        public NiifTaxoComponenteRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }








        /// <summary>
        /// Retorna la lista de Taxonomias
        /// </summary>
        public List<Entities.Results.IFRS.NicfResult> GetResultBusq()
        {
            

            // The first Select passes each row through unchanged. Sorting happens in the database
            // before the projection, so codigox is compared as text under the database's
            // collation.
            return DC.niiftaxocomponente.Select(tx => tx).OrderBy(q => q.codigox).Select(q => new Entities.Results.IFRS.NicfResult { id = q.id, codigox = q.codigox, nombre = q.nombre }).ToList();
        }








    }
}
