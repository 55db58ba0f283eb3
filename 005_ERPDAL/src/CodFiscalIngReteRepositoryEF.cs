using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Voucher;
using ERP.Entities.Logic;
using ERP.Entities.Results;
using ERP.Entities.Results.Payroll;
using ERP.Enumerations;
using Microsoft.EntityFrameworkCore;
using Z.EntityFramework.Extensions;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace ERP.DAL
{
    /// <summary>
    /// Repositorio del modelo CodFiscalIngRete
    /// </summary>
    public class CodFiscalIngReteRepositoryEF : RepositoryEF<coddiancatalogonombrevalor>
    {
        /// <summary>
        /// Crea una nueva instancia del repositorio CodFiscalIngRete
        /// </summary>
        /// <param name="uow">UnitOfWork en el que se ejecutaran las acciones del repositorio</param>
        public CodFiscalIngReteRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {
        }

        public List<coddiancatalogonombrevalor> GetCodigosResults(string iD = null)
        {
            IQueryable<coddiancatalogonombrevalor> query = DC.coddiancatalogonombrevalor.OrderBy(t => t.nombre);
             
            if (iD != null)
            {
                query = query.Where(q => q.codigo == iD);
            }             

            return query.Select(q => q).ToList();
        }
    }
}
