using SQLite;

namespace Erp.Persistance
{
    /// <summary>
    /// The app's local database file. The platform registers the implementation in the
    /// DependencyService, since each platform keeps its files in its own folder.
    /// </summary>
    public interface ISQLiteDb
    {
        SQLiteAsyncConnection GetConnection();
    }
}
