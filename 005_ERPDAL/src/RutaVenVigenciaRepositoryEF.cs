/*
 * Exposes rutavenvigencia rows through the generic EF repository base without adding members of
 * its own.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using Microsoft.EntityFrameworkCore;
using System.Linq.Expressions;

namespace ERP.DAL
{
    public class RutaVenVigenciaRepositoryEF : RepositoryEF<rutavenvigencia>
    {
        public RutaVenVigenciaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }
    }
}
