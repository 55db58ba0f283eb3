/*
 * Extends the unit of work with saving followed by refreshing, attaching entities of any class
 * type, and reloading a single entity asynchronously.
 */
using Binapps.Common.Data.Core.Repositories;

using System;

using System.Threading.Tasks;

namespace ERP.DAL.Repositories
{
    /// <summary>
    /// Unidad de trabajo extendida para EF.
    /// </summary>
    public interface IUnitOfWorkEF : IUnitOfWork
    {
        void SaveAndRefreshChanges();

        Task SaveAndRefreshChangesAsync();


        void Attach<TEntity>(TEntity item) where TEntity : class;

        /// <summary>
        /// Takes an untyped object, unlike the generic Attach.
        /// </summary>
        Task ReloadEntity(Object entity);
    }
}
