/*
 * Extends the generic repository with batch and bulk operations for class entities that have a
 * parameterless constructor: direct and batch inserts, bulk updates, and bulk saving of pending
 * changes.
 */
using System.Threading.Tasks;
using Binapps.Common.Core;


using System.Collections.Generic;


using Binapps.Common.Data.Core.Repositories;



namespace ERP.DAL.Repositories
{
    /// <summary>
    /// Interfaz base para repositorios extendida EF.
    /// </summary>
    public interface IRepositoryEF<TEntity> : IRepository<TEntity> where TEntity : class, new()
    {
        Task BatchDirectInsert(IEnumerable<TEntity> entities);

        /// <summary>
        /// The synchronous and asynchronous bulk saves share a flag for ignoring check constraints,
        /// which defaults to false.
        /// </summary>
        Task BulkSaveChangesAsync(bool ignoreCheckConstraint = false);

        void BulkSaveChanges(bool ignoreCheckConstraint = false);

        Task BatchInsertAsync(IEnumerable<TEntity> entities);

        Task BulkUpdateAsync(IEnumerable<TEntity> entities);
    }
}
