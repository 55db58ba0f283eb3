/*
 * Configures an Entity Framework Core options builder for SQL Server: it resolves a connection
 * string, applies a command timeout, suppresses two lazy-loading warnings and replaces the model
 * cache key factory with ERPModelCacheKeyFactory.
 */
using ERP.DAL.Core;
using ERP.DAL.Core.Abstractions;
using Microsoft.EntityFrameworkCore;
using Microsoft.EntityFrameworkCore.Diagnostics;
using Microsoft.EntityFrameworkCore.Infrastructure;
using Microsoft.Extensions.Configuration;
using System;

namespace ERP.DAL.Extensions
{
    public static class DbContextOptionsExtensions
    {
        public static DbContextOptionsBuilder UseConfiguredERPContextSQLServer(this DbContextOptionsBuilder dbContextOptions, ITenantProvider tenantProvider, IConfiguration configurationRoot)
        {
            // The tenant's connection string wins; the DefaultConnection entry from configuration
            // is read only when the tenant returns null or an empty string.
            var connectionString = tenantProvider.GetConnectionString();

            if (string.IsNullOrEmpty(connectionString))
            {
                connectionString = configurationRoot.GetConnectionString("DefaultConnection");
            }

            if (string.IsNullOrEmpty(connectionString))
            {
                // Reached when neither source yields a non-empty string, so the context is never
                // configured without a connection.
                throw new ArgumentNullException(nameof(connectionString));
            }

            // CommandTimeout takes seconds, so 1200 lets each command run for up to 20 minutes.
            int commandTimeout = 1200;

            bool bLog = true;
            bLog = false;

            // Ignoring both events means lazy loading on a detached entity or after the context is
            // disposed is neither logged as a warning nor raised as an error through these events.
            dbContextOptions.UseSqlServer(connectionString, sqlServerDbContextOptionsBuilder =>
            {
                sqlServerDbContextOptionsBuilder.CommandTimeout(commandTimeout);
            }).ConfigureWarnings(wg =>
                                                            wg.Ignore(CoreEventId.DetachedLazyLoadingWarning).
                                                            Ignore(CoreEventId.LazyLoadOnDisposedContextWarning)
                                                            );

            //El Proxy de LazyLoading lanza un error al usar caché de modelos, porque el modelo se construye previamente, sin los cambios en los proxies de EntityFramework
            dbContextOptions.ReplaceService<IModelCacheKeyFactory, ERPModelCacheKeyFactory>();

            if (bLog)
            {
                dbContextOptions = dbContextOptions.UseLoggerFactory(DCUtil.MyLoggerFactory);//Log de Debug
                dbContextOptions.EnableDetailedErrors(true);
                dbContextOptions.EnableSensitiveDataLogging(true);
            }

            // Returns the same builder instance so calls can be chained.
            return dbContextOptions;
        }
    }
}
