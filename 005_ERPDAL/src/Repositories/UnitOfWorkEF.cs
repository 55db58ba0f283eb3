/*
 * Wraps one Entity Framework Core context behind a unit-of-work interface, offering saves,
 * transactions, raw SQL, scalar queries and change-tracker operations that all run against that
 * single context. Construction fills a dictionary of repositories by reflection: each public
 * instance property whose type derives from RepositoryEFBase gets a new instance built with this
 * unit of work, which is stored both in the property and under the entity type found in its
 * generic ancestry. The typed lookup methods read that dictionary, so a property and its lookup
 * return the same object. Save and its variants work on the whole context, writing whatever it
 * tracks regardless of which repository produced it, and Dispose disposes that context.
 */
using Binapps.Common.Data.Core.Repositories;
using ERP.DAL.Core;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using Microsoft.EntityFrameworkCore.Storage;
using System.Reflection;

namespace ERP.DAL.Repositories
{
    /// <summary>
    /// The context passed to the constructor becomes owned by this object, since Dispose(true)
    /// disposes it, so the caller should not keep using that context after the unit of work is
    /// disposed.
    /// </summary>
    public class UnitOfWorkEF : IUnitOfWorkEF
    {
        /// <summary>
        /// Set once by the constructor and never reassigned; both DC and DbContext read it.
        /// </summary>
        private ERPContext _DC;
        /// <summary>
        /// Read-only accessor used by every method below, so all saves, queries and transactions go
        /// through this one context instance.
        /// </summary>
        public ERPContext DC
        {
            get => _DC;
        }
        /// <summary>
        /// Returns the same context as DC under a second name.
        /// </summary>
        public ERPContext DbContext => _DC;

        /// <summary>
        /// Order matters here: the context and the dictionary are set first, then
        /// CreateRepositories fills both the dictionary and the repository properties, so lookups
        /// work as soon as the constructor returns.
        /// </summary>
        public UnitOfWorkEF(ERPContext dc)
        {
            _DC = dc;
            // Created before CreateRepositories because that method adds to it; without it the
            // first Add would throw a NullReferenceException.
            Repositories = new Dictionary<Type, RepositoryEFBase>();

            // Reflection runs on every construction, with one Activator call per repository
            // property; a repository type lacking a public constructor that accepts this unit of
            // work makes construction throw.
            CreateRepositories();
        }        

        /// <summary>
        /// Keyed by entity type; the values are the same instances assigned to the repository
        /// properties. Only CreateRepositories adds to it, so later reassignments of a property do
        /// not change what the lookup methods return.
        /// </summary>
        private Dictionary<Type, RepositoryEFBase> Repositories;

        /// <summary>
        /// Returns the count EF reports for entries written to the database; zero when nothing
        /// tracked was changed.
        /// </summary>
        public int Save()
        {
            int c = DC.SaveChanges();
            return c;
        }
        /// <summary>
        /// Returns EF's task directly without awaiting it, so any failure surfaces when the caller
        /// awaits the result.
        /// </summary>
        public Task<int> SaveAsync()
        {
            return DC.SaveChangesAsync();
        }
        /// <summary>
        /// Explicit IUnitOfWork implementation: callers holding the IUnitOfWork interface get the
        /// DbTransaction wrapper around a transaction opened without naming an isolation level,
        /// while callers holding this class get the public overloads below, which return EF's own
        /// transaction and default to ReadCommitted.
        /// </summary>
        Binapps.Common.Data.Core.Repositories.IDbTransaction IUnitOfWork.BeginTransaction()
            => new DbTransaction(DC.Database.BeginTransaction());
        /// <summary>
        /// Commits whatever transaction the context currently has open, however it was started; the
        /// null-conditional makes this a no-op when none is open.
        /// </summary>
        public void CommitTransaction() => DC.Database.CurrentTransaction?.Commit();
        /// <summary>
        /// Same rule as CommitTransaction: rolls back the current transaction if there is one,
        /// otherwise does nothing.
        /// </summary>
        public void RollbackTransaction() => DC.Database.CurrentTransaction?.Rollback();   
        /// <summary>
        /// TResult must be an entity type mapped in the context, because the query starts from
        /// DC.Set&lt;TResult&gt;(). The result is an IQueryable, so the SQL runs only when it is
        /// enumerated and further LINQ operators compose on top of it; the parameters go to
        /// FromSqlRaw, which binds them to {0}, {1} placeholders as database parameters.
        /// </summary>
        public IQueryable<TResult> QueryFromSqlRaw<TResult>(string sql, params object[] parameters) where TResult : class, new()
            => DC.Set<TResult>().FromSqlRaw(sql, parameters);
        /// <summary>
        /// Runs a non-query command at once, outside change tracking, and returns the affected row
        /// count the database reports; tracked entities are not updated by it.
        /// </summary>
        public int ExecuteSqlRaw(string sqlCommand, params object[] parameters)
            => DC.Database.ExecuteSqlRaw(sqlCommand, parameters);
        public Task<int> ExecuteSqlRawAsync(string sqlCommand, params object[] parameters)
            => DC.Database.ExecuteSqlRawAsync(sqlCommand, parameters);
        /// <summary>
        /// Delegates to a BulkSaveChanges extension on the context, passing ignoreCheckConstraint
        /// through unchanged; its behaviour comes from that extension, not from this class.
        /// </summary>
        public void BulkSaveChanges(bool ignoreCheckConstraint = false)
        {
            DC.BulkSaveChanges(ignoreCheckConstraint);
        }
        
        /// <summary>
        /// Async form of BulkSaveChanges; awaiting here means the returned task completes only
        /// after the extension's task does.
        /// </summary>
        public async Task BulkSaveChangesAsync(bool ignoreCheckConstraint = false)
        {
            await DC.BulkSaveChangesAsync(ignoreCheckConstraint);
        }
        
        /// <summary>
        /// Same wrapper shape for the V2 bulk save extension; nothing in this class chooses between
        /// the two variants, the caller does.
        /// </summary>
        public async Task BulkSaveChangesV2Async(bool ignoreCheckConstraint = false)
        {
            await DC.BulkSaveChangesV2Async(ignoreCheckConstraint);
        }
        /// <summary>
        /// Undoes pending changes only as far as the next save is concerned; no database call is
        /// made.
        /// </summary>
        public void Rollback()
        {
            // Each tracked entry is forced to Unchanged, so the next SaveChanges writes nothing
            // for them. Property values edited in memory stay as they are, Added entities are
            // afterwards treated as existing rows, and Deleted ones as kept; ToList gives ForEach
            // a list to run over.
            DC.ChangeTracker
               .Entries()
               .ToList()
               .ForEach(entry => entry.State = EntityState.Unchanged);
            
        }
        /// <summary>
        /// Looks up by the exact entity type: a type with no repository property throws
        /// KeyNotFoundException, and the cast succeeds only if the stored repository implements
        /// IRepository&lt;TEntity&gt;.
        /// </summary>
        public IRepository<TEntity> GetRepository<TEntity>() where TEntity : class, new()
            => (IRepository<TEntity>)Repositories[typeof(TEntity)];
        /// <summary>
        /// TCustomRepo is the concrete repository class registered for TEntity. Casting through
        /// object is required because C# has no direct conversion from RepositoryEFBase to a type
        /// parameter constrained only by an interface; a mismatched TCustomRepo throws
        /// InvalidCastException at run time.
        /// </summary>
        public TCustomRepo GetRepositoryAs<TEntity, TCustomRepo>()
            where TEntity : class, new()
            where TCustomRepo : IRepository<TEntity>
                => (TCustomRepo)(object)Repositories[typeof(TEntity)];
        /// <summary>
        /// Finds a repository by a base class or interface instead of the exact entity type,
        /// returning it only when exactly one registered entity type matches.
        /// </summary>
        public virtual IRepositoryBase<TCastedEntity> GetCastedRepository<TCastedEntity>()
        {
            var tBase = typeof(TCastedEntity);
            // IsAssignableFrom is true when a key equals TCastedEntity, derives from it or
            // implements it, so passing an exact entity type also matches that type's own entry.
            var concreteTypes = Repositories.Keys.Where(t => tBase.IsAssignableFrom(t)).ToList();
            // Example: if exactly one entity key implements the requested interface, that key's
            // repository is returned after a cast through object to IRepository<TCastedEntity>.
            if (concreteTypes.Count == 1)
                return (IRepository<TCastedEntity>)(object)Repositories[concreteTypes[0]];
            // No entity is assignable to the requested type, so there is nothing to return; the
            // Spanish message names the requested type.
            if (concreteTypes.Count == 0)
            {
                var m = $"El tipo '{tBase.Name}' no es heredado o implementado por ninguna entidad. ";
                m = m + $"No ddddse puede determinar qué repositorio se debe retornar.";
                throw new ArgumentOutOfRangeException(nameof(TCastedEntity), m);
            }
            // Example: if two entity keys, A and B, both derive from the requested type, the
            // message lists 'A', 'B' in dictionary enumeration order and an ArgumentException is
            // thrown instead of picking one.
            if (concreteTypes.Count >= 2)
            {
                var m = $"El tipo '{tBase.Name}' es heredado o implementado por más de una entidad: ";
                m = m + $"{string.Join(", ", concreteTypes.Select(t => $"'{t.Name}'"))}. ";
                m = m + $"No se puede determinar qué repositorio se debe retornar.";
                throw new ArgumentException(m, nameof(TCastedEntity));
            }
            throw new NotSupportedException("No se pudo definir un repositorio para retornar");

        }
        /// <summary>
        /// Like GetRepository but returns the concrete RepositoryEF&lt;TEntity&gt; class; a
        /// registered repository that does not derive from RepositoryEF&lt;TEntity&gt; fails the
        /// cast, and an unregistered entity type throws KeyNotFoundException.
        /// </summary>
        public RepositoryEF<TEntity> GetRepositoryEF<TEntity>()
            where TEntity : class, new()
            => (RepositoryEF<TEntity>)Repositories[typeof(TEntity)];

        /// <summary>
        /// Synchronous wrapper that blocks the calling thread until the async version finishes;
        /// Task.Wait wraps any failure in an AggregateException, so callers catching
        /// DbUpdateException directly will not see it unwrapped.
        /// </summary>
        public void SaveAndRefreshChanges()
        {
            SaveAndRefreshChangesAsync().Wait();
        }
        /// <summary>
        /// Saves and resolves optimistic-concurrency conflicts in favour of the values held in
        /// memory, retrying until a save succeeds.
        /// </summary>
        public async Task SaveAndRefreshChangesAsync()
        {
            bool saveFailed;

            // The loop has no retry limit: it repeats for as long as each save raises
            // DbUpdateConcurrencyException, and any other exception leaves the method at once.
            do
            {
                try
                {
                    // On success the flag is cleared and the loop ends after this attempt.
                    await DC.SaveChangesAsync();
                    saveFailed = false;
                }
                catch (DbUpdateConcurrencyException ex)
                {
                    // Set before refreshing so that the loop tries the save again once the
                    // conflicting entries are updated.
                    saveFailed = true;

                    // Update the values of the entity that failed to save from the store 
                    ex.Entries.ToList()
                        .ForEach(entry =>
                        {
                            // Copies the row as it now stands in the database into each
                            // conflicting entry's original values, leaving current values alone.
                            // Example: an entity read with concurrency token 1 is changed
                            // elsewhere to token 2; the first save fails, the original token
                            // becomes 2, and the retry's check matches, so this context's values
                            // overwrite the other change. If the row was deleted,
                            // GetDatabaseValues returns null and SetValues throws, ending the loop
                            // with that exception.
                            entry.OriginalValues.SetValues(entry.GetDatabaseValues());
                        });
                }
            } while (saveFailed);
        }
        /// <summary>
        /// Starts tracking item as Unchanged only when the context is not tracking it yet, so
        /// calling this twice with the same instance is harmless; attaching a different instance
        /// whose key is already tracked still makes EF throw InvalidOperationException.
        /// </summary>
        public void Attach<TEntity>(TEntity item) where TEntity : class
        {

            //attach item if not exist
            if (DC.Entry(item).State == EntityState.Detached)
                DC.Set<TEntity>().Attach(item);
        }
        /// <summary>
        /// Performs the same call as ExecuteSqlRawAsync; both return the affected row count.
        /// </summary>
        public Task<int> ExecuteSqlCommandAsync(string sqlCommand, params object[] parameters)
        {
            return DC.Database.ExecuteSqlRawAsync(sqlCommand, parameters);
        }
        /// <summary>
        /// Delegates to an ExecuteDbCommandScalar extension on the context; running the command and
        /// converting the result to T happen there.
        /// </summary>
        public T ExecuteScalar<T>(string sqlCommand, params object[] parameters)
        {
            return DC.ExecuteDbCommandScalar<T>(sqlCommand, parameters);
        }
        /// <summary>
        /// Awaits the async scalar extension and returns its value unchanged.
        /// </summary>
        public async Task<T> ExecuteScalarAsync<T>(string sqlCommand, params object[] parameters)
        {
            return await DC.ExecuteDbCommandScalarAsync<T>(sqlCommand, parameters);
        }
        /// <summary>
        /// Re-reads the entity's row and overwrites both its current and original values,
        /// discarding any unsaved edits to that entity.
        /// </summary>
        public Task ReloadEntity(object entity)
        {
            return DC.Entry(entity).ReloadAsync();
        }
        /// <summary>
        /// Unlike the explicit IUnitOfWork.BeginTransaction, this overload fixes ReadCommitted and
        /// hands back EF's own transaction object, which the caller must commit or roll back and
        /// dispose; CommitTransaction and RollbackTransaction can also reach it through
        /// CurrentTransaction.
        /// </summary>
        public IDbContextTransaction BeginTransaction()
        {
            return DC.Database.BeginTransaction(IsolationLevel.ReadCommitted);
        }
        /// <summary>
        /// Lets the caller pick the isolation level; EF throws if a transaction is already open on
        /// this context, so transactions cannot be nested through these overloads.
        /// </summary>
        public IDbContextTransaction BeginTransaction(IsolationLevel isolationLevel)
        {
            return DC.Database.BeginTransaction(isolationLevel);
        }
        #region Creacion de repositorios automáticos
        /// <summary>
        /// Discovers repositories from the class's own properties instead of a hand-written list,
        /// so adding a repository means only declaring a public property of a type derived from
        /// RepositoryEFBase.
        /// </summary>
        void CreateRepositories()
        {
            Type tRepo = typeof(RepositoryEFBase);
            // GetType() is the runtime type, so public repository properties declared by a
            // subclass are found too; IsSubclassOf excludes a property typed exactly as
            // RepositoryEFBase.
            var propertyRepos = GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance)
                                        .Where(p => p.PropertyType.IsSubclassOf(tRepo))
                                        .ToList();
            foreach (var rProp in propertyRepos)
            {
                // Each repository is built with this unit of work as its only constructor
                // argument.
                var rObject = Activator.CreateInstance(rProp.PropertyType, new object[] { this });
                // Finds the first generic type in the repository type's chain:
                // RepositoryEF<enumeracion> itself for a plain property, or the generic ancestor
                // of a specialized class.
                Type gType = GetGenericType(rProp.PropertyType);
                // The first type argument of that generic type becomes the dictionary key. Two
                // properties resolving to the same entity type make Add throw ArgumentException,
                // so construction fails instead of one repository replacing the other.
                Repositories.Add(gType.GenericTypeArguments[0], (RepositoryEFBase)rObject);
                // The property and the dictionary entry end up holding the same instance.
                rProp.SetValue(this, rObject);
            }
        }
        /// <summary>
        /// Walks up BaseType until a generic type is found; the recursion needs a generic ancestor
        /// to exist, because reaching object's null base makes the next IsGenericType call throw
        /// NullReferenceException.
        /// </summary>
        private Type GetGenericType(Type t)
        {
            // A constructed generic such as RepositoryEF<cliente> returns at the first call.
            if (t.IsGenericType) return t;
            // Example: for a specialized class whose base is RepositoryEF<X>, the second call
            // returns RepositoryEF<X>, and its first type argument X becomes the key.
            return GetGenericType(t.BaseType);
        }
        /// <summary>
        /// Properties in this region are discovered by type alone: each one whose type derives from
        /// RepositoryEFBase is filled during construction, and names play no part, so names ending
        /// in RepoRepo are registered the same way. The public setters can replace an instance
        /// later, but the dictionary keeps the one created at construction.
        /// </summary>
        public virtual RepositoryEF<ERP.Entities.enumeracion> enumeracionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.actiecon> actieconRepoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.amordif> amordifRepoRepo { get; set; }
        /// <summary>
        /// Specialized repository types like this one are not generic themselves, so their key
        /// comes from the generic base that GetGenericType finds.
        /// </summary>
        public virtual ArticuloRepositoryEF ArticuloRepo { get; set; }
        public virtual ArticuloArtTagRepositoryEF ArticuloArtTagRepo { get; set; }
        public virtual ArtTagRepositoryEF ArtTagRepo { get; set; }
        public virtual ArtTipoCaducidadRepositoryEF ArtTipoCaducidadRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.articulotiporelacion> ArticuloTipoRelacionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.articulorelacion> ArticuloRelacionRepo { get; set; }
        public virtual ArticulobaseRepositoryEF ArticuloBaseRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artcostoarticulo> ArtCostoArticuloRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimarticulo> artgrupodimarticuloRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimarticuloconfig> artgrupodimarticuloconfigRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimarticuloarticulo> artgrupodimarticuloarticuloRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimalmacenamiento> artgrupodimalmacenamientoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimalmacenamientoconfig> artgrupodimalmacenamientoconfigRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimalmacenamientoarticulo> artgrupodimalmacenamientoarticuloRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimseguimiento> artgrupodimseguimientoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimseguimientoconfig> artgrupodimseguimientoconfigRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupodimseguimientoarticulo> artgrupodimseguimientoarticuloRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artdimvariantearticulo> artdimvariantearticuloRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artcolor> artcolorRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artestilo> artestiloRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.arttamano> arttamanoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artconfiguracion> artconfiguracionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artvalor> artvalorRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artvalortexto> ArtValorTextoRepo { get; set; }
        public virtual ArtTipoAtributoRepositoryEF ArtTipoAtributoRepo { get; set; }
        public virtual ArtOpcionesValorTipoAtributoRepositoryEF ArtOpcionesValorTipoAtributoRepo { get; set; }
        public virtual ArtAtributoRepositoryEF ArtAtributoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artvaloratributoarticulobase> ArtValorAtributoArticuloBaseRepo { get; set; }
        public virtual ArtValorAtributoArticuloMaestroRepositoryEF ArtValorAtributoArticuloMaestroRepo { get; set; }
        public virtual ArtVarianteCombinacionRepositoryEF ArtVarianteCombinacionRepo { get; set; }
        public virtual ProvArtRepositoryEF ProvArtRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.provartdetalle> ProvArtDetalleRepo { get; set; }
        public virtual CodBarRepositoryEF CodbarRepo { get; set; }
        public virtual InventdimRepositoryEF InventDimRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.inventdimcombinacion> inventdimcombinacionRepo { get; set; }
        public virtual CiudadRepositoryEF CiudadRepo { get; set; }
        public virtual BarrioRepositoryEF BarrioRepo { get; set; }
        public virtual DptoRepositoryEF DptoRepo { get; set; }
        public virtual PaisRepositoryEF PaisRepo { get; set; }
        public virtual ZonaRepositoryEF ZonaRepo { get; set; }
        public virtual BodegaRepositoryEF BodegaRepo { get; set; }
        public virtual CuentaRepositoryEF CuentaRepo { get; set; }
        public virtual CCostoRepositoryEF CCostoRepo { get; set; }
        public virtual GrupoCtasRepositoryEF GrupoCtasRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artgrupoctasvigencia> ArtGrupoCtasVigenciaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.grupoctasfideprograma> GrupoCtasFideProgramaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.cliente> clienteRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.codeudor> codeudorRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.ctasflu> ctasfluRepo { get; set; }
        public virtual GrupoRepositoryEF GrupoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.grupoter> grupoterRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tmpartsustituto> tmpArtSustitutoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tmpinventario> tmpInventarioRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tmptercero> tmpTerceroRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tmpcartera> tmpCarteraRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tmpcodbar> tmpcodbarRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tmprecio> tmprecioRepo { get; set; }
        public virtual LineaRepositoryEF LineaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.ventasDw> ventasDwRepo { get; set; }
        public virtual LicCuentaUsuarioRepositoryEF LicCuentaUsuarioRepo { get; set; }
        /// <summary>
        /// Properties without a Repo suffix, like this one, are registered too because discovery
        /// looks only at the property type.
        /// </summary>
        public virtual RepositoryEF<ERP.Entities.licrecurso> LicRecurso { get; set; }
        public virtual RepositoryEF<ERP.Entities.licrecursoempresa> LicRecursoEmpresa { get; set; }
        public virtual RepositoryEF<ERP.Entities.licmoduloempresa> LicModuloEmpresa { get; set; }
        public virtual RepositoryEF<ERP.Entities.licusuariomodulo> LicUsuarioModulo { get; set; }
        public virtual LicenciaRepositoryEF licenciaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.licenciamovil> licenciamovil { get; set; }
        public virtual SolicitudAprobacionOperacionRepositoryEF solicitudaprobacionoperacionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.solicitudaprobacionconfiguracion> solicitudaprobacionconfiguracionRepo { get; set; }
        public virtual ScriptCambiosDbRepositoryEF scriptcambiosdbRepo { get; set; }
        public virtual ListPrecioRepositoryEF ListPrecioRepo { get; set; }
        public virtual ModeloPrecioRepositoryEF ModeloPrecioRepo { get; set; }
        public virtual ArtsModeloPreRepositoryEF ArtsModeloPreRepo { get; set; }
        public virtual PrecioRepositoryEF PrecioRepo { get; set; }
        public virtual MarcaRepositoryEF MarcaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tercerobase> tercerobaseRepo { get; set; }
        public virtual TerceroRepositoryEF TerceroRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tercob> tercobRepo { get; set; }
        public virtual TerGrupoRepositoryEF TerGrupoRepo { get; set; }
        public virtual TerVendRepositoryEF TerVendRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.dircontactbase> dircontactbaseRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.direccionpostal> direccionpostalRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.infocontacto> infocontactoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.terdircontactrela> terdircontactrelaRepo { get; set; }
        public virtual ImptoImpuestoRepositoryEF ImptoImpuestoRepo { get; set; }
        public virtual TareteRepositoryEF TaReteRepo { get; set; }
        public virtual TarivaRepositoryEF TarIvaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tarbomb> TarBombRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.ctaimpuesto> CtaImpuestoRepo { get; set; }
        public virtual TaricaRepositoryEF TaricaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itartimpto> ItartImptoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itimptoresu> ItImptoResuRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.grupoimpto> GrupoImptoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.grupoimptodetalle> GrupoImptoDetalleRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.imptovalorimpuesto> ImptoValorImpuestoRepo { get; set; }
        public virtual PresentacionRepositoryEF PresentacionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.presentacionpredef> presentacionpredefRepo { get; set; }
        public virtual CondiPagoRepositoryEF CondiPagoRepo { get; set; }
        public virtual FPagoRepositoryEF FPagoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.ctasingredev> ctasingredevRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.canalventa> canalventaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.razonventa> razonventaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.ctas> CtasRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.artkit> artkitRepo { get; set; }
        public virtual ConceptoRepositoryEF ConceptoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.logprecio> logprecioRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.presupuestom> presupuestomRepo { get; set; }
        public virtual MetaItemRepositoryEF MetaItemRepo { get; set; }
        public virtual MetaRepositoryEF MetaRepo { get; set; }
        public virtual ObjVenResultadoRepositoryEF ObjVenResultadoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.presupuesto> PresupuestoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.cajapos> CajaPosRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.logoempresa> LogoEmpresaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.planfideliza> PlanFidelizaRepo { get; set; }
        public virtual FideProgramaRepositoryEF FideProgramaRepo { get; set; }
        public virtual NovePuntosRepositoryEF NovePuntosRepo { get; set; }
        public virtual InvenfisRepositoryEF InvenFisRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.invenfisdet> InvenFisDetRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.grupoinvenfis> GrupoInvenFisRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.imagenarticulo> imagenarticuloRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.reglapuntos> reglapuntosRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.logpreciopendiente> logpreciopendienteRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.usuariopos> usuarioposRepo { get; set; }
        public virtual DepreciaAccountRepositoryEF DepreciaAccountRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.etiquetabar> EtiquetaBarRepo { get; set; }
        public virtual ReglaRepositoryEF ReglaRepo { get; set; }
        public virtual GrupoReglaRepositoryEF GrupoReglaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.pediprov> PediProvRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.pediprovdet> PediProvDetRepo { get; set; }
        public virtual PromocionRepositoryEF PromocionRepo { get; set; }
        public virtual ArtsPromoRepositoryEF ArtsPromoRepo { get; set; }
        public virtual CondicionPromoRepositoryEF CondicionPromoRepo { get; set; }
        public virtual GrupoPromoRepositoryEF GrupoPromoRepo { get; set; }
        public virtual LimitePromoRepositoryEF LimitePromoRepo { get; set; }
        public virtual ChequeRepositoryEF ChequeRepo { get; set; }
        public virtual FlujoChequeRepositoryEF FlujoChequeRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.chequecausaldev> ChequeCausalDevRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.riesgo> riesgoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.cargo> cargoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.fototercero> FotoTerceroRepo { get; set; }
        public virtual PdaRepositoryEF pdaRepo { get; set; }
        public virtual DocnomicontratoRepositoryEF DocnomicontratoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.pdasincrosaldosart> pdasincrosaldosartRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.pdasaldoscxc> pdasaldoscxcRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.unidadorganizativa> unidadorganizativaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.logerror> logerrorRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.pdatipodocgrupo> PdaTipoDocGrupoRepo { get; set; }
        public virtual FormulaRepositoryEF FormulaRepo { get; set; }
        public virtual Tiempolaboral_personalizadoRepositoryEF Tiempolaboral_personalizadoRepositoryRepo { get; set; }
        public virtual ItFormulaRepositoryEF ItFormulaRepo { get; set; }
        public virtual ConceptoNominaRepositoryEF ConceptoNominaRepo { get; set; }
        public virtual ConceptoFijoRepositoryEF ConceptoFijoRepo { get; set; }
        public virtual ConceptoNovRepositoryEF ConceptoNovRepo { get; set; }
        public virtual PeriocidadNominaRepositoryEF PeriocidadNominaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.periocidadesnomina> PeriocidadesNominaRepo { get; set; }
        public virtual PeriodoNomiRepositoryEF PeriodoNomiRepo { get; set; }
        public virtual NominaRepositoryEF NominaRepo { get; set; }
        public virtual ContratoRepositoryEF ContratoRepo { get; set; }
        public virtual HorasLabRepositoryEF HorasLabRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.areacosto> areacostoRepo { get; set; }
        public virtual CtasConceptoNomiRepositoryEF CtasConceptoNomiRepo { get; set; }
        public virtual FondoEmpleadoRepositoryEF FondoEmpleadoRepo { get; set; }
        public virtual ConceptosPorAusentismoRepositoryEF ConceptosPorAusentismoRepo { get; set; }
        public virtual CoddianRepositoryEF CodDianRepo { get; set; }
        public virtual CodFiscalIngReteRepositoryEF CodFiscalIngReteRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.coddianvalor> CodDianValorRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itnovedad> itnovedadRepo { get; set; }
        public virtual NovedadRepositoryEF NovedadRepo { get; set; }
        public virtual DiaNoLaboralRepositoryEF DiaNoLaboralRepo { get; set; }
        public virtual HistoSalarioRepositoryEF HistoSalarioRepo { get; set; }
        public virtual ItNomiRepositoryEF ItNomiRepo { get; set; }
        public virtual ItnomiresolformulaRepositoryEF ItnomiresolformulaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.proyeccionvacacion> ProyeccionVacacionRepo { get; set; }
        public virtual ItprestacionsocialRepositoryEF ItprestacionsocialRepo { get; set; }
        public virtual ResulComiRepositoryEF ResulComiRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.resulcomidet> resulcomidetRepo { get; set; }
        public virtual EmpleadoRepositoryEF EmpleadoRepo { get; set; }
        public virtual ConceptoReteCodRepositoryEF ConceptoReteCodRepo { get; set; }
        public virtual ReteCodigoRepositoryEF ReteCodigoRepo { get; set; }
        public virtual ReteDeducMensualRepositoryEF ReteDeducMensualRepo { get; set; }
        public virtual RetencionMinimaRepositoryEF RetencionMinimaRepo { get; set; }
        public virtual RetePorceFijoRepositoryEF RetePorceFijoRepo { get; set; }
        public virtual RetePoliticaAplicaRepositoryEF RetePoliticaAplicaRepo { get; set; }
        public virtual ReteResultadoRepositoryEF ReteResultadoRepo { get; set; }
        public virtual UvtRepositoryEF UvtRepo { get; set; }
        public virtual LimiteRepositoryEF LimiteRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.amortiza> AmortizaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.permisoapp> PermisoAppRepo { get; set; }
        public virtual InfoRiesgoRepositoryEF InfoRiesgoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.reglaart> ReglaArtRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.inforiesgodet> InfoRiesgoDetRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.estadofludoc> EstadoFludocRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.flujodoc> FlujoDocRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.infousuario> InfoUsuarioRepo { get; set; }
        public virtual LogTransacRepositoryEF LogTransacRepo { get; set; }
        public virtual ParamconfigRepositoryEF paramconfigRepo { get; set; }
        public virtual RutavenRepositoryEF RutaVenRepo { get; set; }
        public virtual RutaVenVigenciaRepositoryEF RutaVenVigenciaRepo { get; set; }
        public virtual RutaVenDetRepositoryEF RutaVenDetRepo { get; set; }
        public virtual RutaVenProgramacionRepositoryEF RutaVenProgramacionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.seguimientoruta> SeguimientoRutaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.devolcausal> devolcausalRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.distriactividad> distriactividadRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.distrisepara> distriseparaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.rutaentrega> RutaEntregaRepo { get; set; }
        public virtual PlaniEntregaRepositoryEF PlaniEntregaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.planientregadt> planientregadtRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.vehiculo> vehiculoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tipovehiculo> tipovehiculoRepo { get; set; }
        public virtual ConsServicioRepositoryEF ConsServicioRepo { get; set; }
        public virtual ContratoCopRepositoryEF ContratoCopRepo { get; set; }
        public virtual CoPropiedadRepositoryEF CoPropiedadRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.formatodian> formatodianRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.formdiandet> FormDianDetRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.informebinx> informebinxRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.separado> separadoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.saldos> saldosRepo { get; set; }
        public virtual ParamMediosRepositoryEF ParamMediosRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.cajamenor> CajaMenorRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itcajamenor> ItCajaMenorRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gruporestricvend> GrupoRestricVendRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.origencontacto> origencontactoRepo { get; set; }
        public virtual SegIncidenciaRepositoryEF SegIncidenciaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.causperdioportu> causperdioportuRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.estadocontacto> estadocontactoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.cntactivirel> cntactivirelRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.crmactivirel> CrmActiviRelRepo { get; set; }
        public virtual ContactoRepositoryEF ContactoRepo { get; set; }
        public virtual IncidenciaRepositoryEF IncidenciaRepo { get; set; }
        public virtual ProspectoRepositoryEF ProspectoRepo { get; set; }
        public virtual FaqRepositoryEF FaqRepo { get; set; }
        public virtual TagDefRepositoryEF TagDefRepo { get; set; }
        public virtual UsuarioRepositoryEF UsuarioRepo { get; set; }
        public virtual PermisoRepositoryEF PermisoRepo { get; set; }
        public virtual DocumentRepositoryEF DocumentoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itart> ItartRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itimptorete> ItImptoReteRepo { get; set; }
        public virtual ItInventRepositoryEF ItInventRepo { get; set; }
        public virtual ItContabRepositoryEF ItContabRepo { get; set; }
        public virtual ItContabRelaRepoRepositoryEF ItContabRelaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itemscambio> itemscambioRepo { get; set; }
        public virtual ItFpagoRepositoryEF ItFpagoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itestadofe> ItEstadoFE { get; set; }
        public virtual ItPedRelaFactuProgRepositoryEF ItPedRelaFactuProgRepo { get; set; }
        public virtual ItPedRelaDocCediRepositoryEF ItPedRelaDocCediRepo { get; set; }
        /// <summary>
        /// Registered only if this type derives from RepositoryEFBase, whatever its name ends with.
        /// </summary>
        public virtual ItOrdCompraRelaItPedidoRepository ItOrdCompraRelaItPedidoRepo { get; set; }
        public virtual FavRecurrPlantillaRepository FavRecurrPlantillaRepo { get; set; }
        public virtual FavRecurrPlantillaDetalleRepository FavRecurrPlantillaDetalleRepo { get; set; }
        public virtual FavRecurrConfigProgramacionRepository FavRecurrConfigProgramacionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.favrecurrprogramacion> FavRecurrProgramacionRepo { get; set; }
        public virtual PeriodoRepositoryEF PeriodosRepo { get; set; }
        public virtual TipodocRepositoryEF TipoDocRepo { get; set; }
        public virtual TipoDocGrupoRepositoryEF TipoDocGrupoRepo { get; set; }
        public virtual ProcesoRepositoryEF ProcesoRepo { get; set; }
        public virtual EmpresaRepositoryEF EmpresaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.jornadafis> jornadafisRepo { get; set; }
        public virtual TurnoCajaRepositoryEF TurnoCajaRepo { get; set; }
        public virtual ConciliaBancoRepositoryEF ConciliaBancoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tarjeta> tarjetaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tarjetabonocliente> tarjetabonoclienteRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.tarjetapuntocliente> tarjetapuntoclienteRepo { get; set; }
        public virtual AreaDatosRepositoryEF AreaDatosRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.varformula> VarFormulaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itcheque> ItChequeRepo { get; set; }
        public virtual CambiosAppRepositoryEF CambiosAppRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.licmoduloaplicacion> LicModulosAplicacionRepo { get; set; }
        public virtual LicversionaplicacionRepositoryEF LicVersionAplicacionRepo { get; set; }
        public virtual TasaCambioParRepositoryEF TasaCambioParRepo { get; set; }
        public virtual ArchivoRepositoryEF ArchivoRepo { get; set; }
        public virtual ClasifiDocRepositoryEF ClasifiDocRepo { get; set; }
        public virtual ProceNegocioRepositoryEF ProceNegocioRepo { get; set; }
        public virtual TmpFacturasRepositoryEF TmpFacturasRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.itconcilia> itconciliaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.extractob> ExtractoBRepo { get; set; }
        public virtual RptDefRepositoryEF RptDefRepo { get; set; }
        public virtual NiifTaxoComponenteRepositoryEF NiifTaxoComponenteRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.niifxbrlc> NiifXBRLcRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.niifcuentamapxbrl> NiifCuentaMapXBRLRepo { get; set; }
        public virtual NiifTaxonomiaRepositoryEF NiifTaxonomiaRepo { get; set; }
        public virtual RevelacionRepositoryEF RevelacionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.versionsincro> versionsincroRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.categoriagasto> categoriagastoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.categoriaproyecto> categoriaproyectoRepo { get; set; }
        public virtual ProyectoRepositoryEF ProyectoRepo { get; set; }
        public virtual ActividadRepositoryEF ActividadRepo { get; set; }
        public virtual AtfActivoRepositoryEF AtfActivoRepo { get; set; }
        public virtual AtfPerfilContabRepositoryEF AtfPerfilContabRepo { get; set; }
        public virtual AtfCtasPerfilContabRepositoryEF AtfCtasPerfilContabRepo { get; set; }
        public virtual AtfGrupoActivoRepositoryEF AtfGrupoActivoRepo { get; set; }
        public virtual AtfUbicacionActivoRepositoryEF AtfUbicacionActivoRepo { get; set; }
        public virtual AtfLibroDepreciaRepositoryEF AtfLibroDepreciaRepo { get; set; }
        /// <summary>
        /// Not virtual, unlike its neighbours; reflection with Public and Instance still finds it,
        /// so it is handled like the others.
        /// </summary>
        public AtfLibroDepreciaActivoRepositoryEF AtfLibroDepreciaActivoRepo { get; set; }
        public virtual AtfFactorConsumoRepositoryEF AtfFactorConsumoRepo { get; set; }
        public virtual AtfItFactorConsumoRepositoryEF AtfItFactorConsumoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.ittran> ItTranRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.ittranactivo> ItTranActivoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsareadiagnostico> gsareadiagnosticoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsareasintoma> gsareasintomaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gscondicion> gscondicionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsdiagnostico> gsdiagnosticoRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsetapareparacion> gsetapareparacionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsgrupoobjetoservicio> gsgrupoobjetoservicioRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsobjetoservicio> gsobjetoservicioRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsresolucion> gsresolucionRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gssintoma> gssintomaRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gstareaservicio> gstareaservicioRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.docuref> docurefRepo { get; set; }
        public virtual GsPedidoservicioRepositoryEF gspedidoservicioRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsitpedidoservicio> gsitpedidoservicioRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsitreparapedidoservicio> gsitreparapedidoservicioRepo { get; set; }
        public virtual RepositoryEF<ERP.Entities.gsrelacionobjetoservicio> gsrelacionobjetoservicioRepo { get; set; }
        public virtual RefArchivoRepoRepositoryEF RefArchivoRepo { get; set; }
        public virtual RefArchivoAdjuntoRepoRepositoryEF RefArchivoAdjuntoRepo { get; set; }
        
        #endregion
        #region IDisposable Support
        /// <summary>
        /// Guards Dispose so the context is disposed at most once.
        /// </summary>
        private bool disposedValue = false;

        /// <summary>
        /// Only the managed context is released, and only when disposing is true; a call with false
        /// just marks the object disposed.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!disposedValue)
            {
                if (disposing)
                    DC.Dispose();
            }
            // Set outside the disposing check, so even a Dispose(false) call stops a later
            // Dispose(true) from disposing the context.
            disposedValue = true;
        }

        /// <summary>
        /// Public entry point of the dispose pattern; afterwards DC refers to a disposed context,
        /// and further saves or queries through this unit of work fail with ObjectDisposedException
        /// from EF.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            // Tells the garbage collector not to run a finalizer for this object, the usual last
            // step of the dispose pattern.
            GC.SuppressFinalize(this);
        }
        #endregion IDisposable Support



    }
}
