/*
 * Async contract for a keyed item store: changes and the pull and sync operations report success
 * as a bool, and items are fetched one by string id or all together.
 */
using System.Collections.Generic;
using System.Threading.Tasks;

namespace ERP.Services
{
    /// <summary>
    /// Item store resolved through DependencyService (App registers MockDataStore).
    /// </summary>
    public interface IDataStore<T>
    {
        Task<bool> AddItemAsync(T item);
        Task<bool> UpdateItemAsync(T item);
        Task<bool> DeleteItemAsync(T item);
        Task<T> GetItemAsync(string id);
        Task<IEnumerable<T>> GetItemsAsync(bool forceRefresh = false);
        Task<bool> PullLatestAsync();
        Task<bool> SyncAsync();
        Task InitializeAsync();
    }
}
