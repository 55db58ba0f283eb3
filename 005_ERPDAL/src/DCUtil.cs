 /*
  * Builds Entity Framework Core ERPContext instances for SQL Server from a connection string, a
  * SqlConnectionStringBuilder, a licencia record, or separate server, database, user and password
  * values. Every string-based path goes through GetDbContextOptions, which sets batching, the
  * command timeout, ignored lazy-load warnings and the model cache key factory. It then reaches
  * the options overload of CrearOC, which turns off lazy loading and defers cascade and orphan
  * deletes to SaveChanges. The Async variants run the same synchronous builders on a thread-pool
  * task.
  */
 using ERP.DAL.Core;
using ERP.Entities;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;
using Microsoft.EntityFrameworkCore.Diagnostics;
using Microsoft.EntityFrameworkCore.Infrastructure;
using Microsoft.Extensions.Logging;
using System;
using System.Threading.Tasks;

namespace ERP.DAL
{
    public class DCUtil
    {
        /// <summary>
        /// Logger factories that send Information-level and higher messages to the debugger output
        /// and to the console.
        /// </summary>
        public static readonly ILoggerFactory MyLoggerFactory = LoggerFactory.Create(builder => { builder.AddDebug().AddFilter("", LogLevel.Information); });
        public static readonly ILoggerFactory MyLoggerConsoleFactory = LoggerFactory.Create(builder => { builder.AddConsole().AddFilter("", LogLevel.Information); });


        /// <summary>
        /// Batches between 1 and 100 statements per round trip, and commandTimeout is in seconds,
        /// so the default 600 means ten minutes. The model cache key factory is replaced with
        /// ERPModelCacheKeyFactory, which decides when an already built model can be reused by
        /// another context.
        /// </summary>
        public static DbContextOptions<ERPContext> GetDbContextOptions(string connectionString, int commandTimeout=600, bool useLogger=false)
        {
            DbContextOptionsBuilder<ERPContext> optionsBuilder = new DbContextOptionsBuilder<ERPContext>();
            optionsBuilder.UseSqlServer(connectionString, sqlServerDbContextOptionsBuilder => 
            {
                sqlServerDbContextOptionsBuilder.MinBatchSize(1);
                sqlServerDbContextOptionsBuilder.MaxBatchSize(100);
                sqlServerDbContextOptionsBuilder.CommandTimeout(commandTimeout);
            }).ConfigureWarnings(wg => 
            {
                wg.Ignore(CoreEventId.DetachedLazyLoadingWarning);
                wg.Ignore(CoreEventId.LazyLoadOnDisposedContextWarning);
            });
                        
            optionsBuilder.ReplaceService<IModelCacheKeyFactory, ERPModelCacheKeyFactory>();
            
            return optionsBuilder.Options;
        }

        /// <summary>
        /// Uses a 1800-second (30-minute) timeout and sets ModelForAX after construction, so
        /// ModelForLocalPOS is always false here.
        /// </summary>
        public static ERPContext CreateOC2(string connectionstring, bool IntegrationWithAX= false, bool useLogger = false)
        {
            ERPContext OC = CrearOC(GetDbContextOptions(connectionstring, 1800, useLogger), false);
            OC.ModelForAX = IntegrationWithAX;
            return OC;
        }

        /// <summary>
        /// The context is assigned inside the Task.Run lambda and read after the await, so the
        /// caller gets it once construction finishes, and any exception from CreateOC2 surfaces at
        /// the await.
        /// </summary>
        public static async Task<ERPContext> CreateOC2Async(string connectionstring, bool IntegrationWithAX = false, bool useLogger = false)
        {
            ERPContext OC = null;
            await Task.Run(() => { OC = CreateOC2(connectionstring, IntegrationWithAX, useLogger); });
            return OC;
        }


        public static ERPContext CrearOC(licrecursoempresa regEmp)
        {
            return null;            
        }


        /// <summary>
        /// Maps the licencia's servidorbd, bdmovil, usumovil and pwdmovil to server, database, user
        /// and password.
        /// </summary>
        public static ERPContext CrearOC(licencia lic)
        {
            return CrearOC(lic.servidorbd, lic.bdmovil, lic.usumovil, lic.pwdmovil);
        }

        public static async Task<ERPContext> CrearOCAsync(string servidor, string bd, string usuario, string clave)
        {
            ERPContext OC = null;
            await Task.Run(() => { OC =  CrearOC(servidor, bd, usuario, clave); });
            return OC;
        }


        public static ERPContext CrearOC(string servidor, string bd, string usuario, string clave)
        {
            return CrearOC(CrearStringBuilder(servidor, bd, usuario, clave).ToString());
        }

        /// <summary>
        /// With lazy loading off, navigations must be loaded explicitly or with Include. With
        /// OnSaveChanges timing, deleting a principal or orphaning a dependent marks related
        /// entities as deleted only when SaveChanges runs, not at once in the change tracker.
        /// </summary>
        public static ERPContext CrearOC(DbContextOptions<ERPContext> dbContextOptions, bool isModelForIndependentPOS= false)
        {
            ERPContext OC = new (dbContextOptions) { ModelForLocalPOS = isModelForIndependentPOS };

            OC.ChangeTracker.LazyLoadingEnabled = false;
            OC.ChangeTracker.CascadeDeleteTiming = Microsoft.EntityFrameworkCore.ChangeTracking.CascadeTiming.OnSaveChanges;
            OC.ChangeTracker.DeleteOrphansTiming = Microsoft.EntityFrameworkCore.ChangeTracking.CascadeTiming.OnSaveChanges;

            return OC;
        }

        /// <summary>
        /// Passing isModelForIndependentPOS as true builds a context flagged for the local POS
        /// model, with a 600-second timeout.
        /// </summary>
        public static ERPContext CrearOC(string connectionString, bool useLogger = false, bool isModelForIndependentPOS = false)
        {
            return CrearOC(GetDbContextOptions(connectionString, commandTimeout: 600, useLogger: useLogger), isModelForIndependentPOS);
        }


        /// <summary>
        /// MultipleActiveResultSets is set on the caller's own builder object, so that object is
        /// changed too, and this overload always uses the non-POS model.
        /// </summary>
        public static ERPContext CrearOC(SqlConnectionStringBuilder ProviderConnectionBuilder)
        {
            ProviderConnectionBuilder.MultipleActiveResultSets = true;
            return CrearOC(GetDbContextOptions(ProviderConnectionBuilder.ToString(), commandTimeout: 600, useLogger: false));
        }

        public static string CrearString(string servidor, string bd, string usuario, string clave)
        {
            return CrearStringBuilder(servidor, bd, usuario, clave).ToString();
        }

        /// <summary>
        /// Sets only these four keys and leaves the rest at their defaults, e.g. server db1,
        /// database erp, user u and password p give Data Source=db1;Initial Catalog=erp;User
        /// ID=u;Password=p.
        /// </summary>
        public static SqlConnectionStringBuilder CrearStringBuilder(string servidor, string bd, string usuario, string clave)
        {
            return new SqlConnectionStringBuilder { DataSource = servidor, InitialCatalog = bd, UserID = usuario, Password = clave };
        }
        
    }
}
