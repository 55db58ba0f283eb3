/*
 * Wraps an Entity Framework Core context transaction behind the IDbTransaction interface,
 * forwarding commit, rollback and dispose to it; each call silently does nothing when the
 * constructor was given null.
 */
using Binapps.Common.Data.Core.Repositories;

using Microsoft.EntityFrameworkCore.Storage;

namespace ERP.DAL.Repositories
{
    public class DbTransaction(IDbContextTransaction dbContextTransaction) : IDbTransaction
    {
        private IDbContextTransaction DbContextTransaction = dbContextTransaction;

        public void Commit()
        {
            DbContextTransaction?.Commit();
        }

        public void Dispose()
        {
            DbContextTransaction?.Dispose();
        }

        public void RollBack()
        {
            DbContextTransaction?.Rollback();
        }
    }
}
