/*
 * Gives tiempolaboral_personalizado entities the generic RepositoryEF operations on a
 * UnitOfWorkEF, with no queries of its own.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Payroll.Configuration;

namespace ERP.DAL
{
    public class Tiempolaboral_personalizadoRepositoryEF : RepositoryEF<tiempolaboral_personalizado>
    {
        public Tiempolaboral_personalizadoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }
    }
}
