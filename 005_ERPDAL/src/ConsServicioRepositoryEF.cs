/*
 * Exposes consservicio entities through RepositoryEF with no members of its own, so every query
 * comes from the base class.
 */
using ERP.DAL.Extensions;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Reports;
using Microsoft.EntityFrameworkCore.ChangeTracking;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    public class ConsServicioRepositoryEF : RepositoryEF<consservicio>
    {
        public ConsServicioRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

    }
}
