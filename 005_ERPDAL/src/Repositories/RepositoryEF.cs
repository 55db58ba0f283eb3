using Binapps.Common;
using Binapps.Common.Data.Core.Exceptions;
using Binapps.Common.Data.Core.Repositories;

using ERP.DAL.Core;

using Microsoft.EntityFrameworkCore;
using Microsoft.EntityFrameworkCore.ChangeTracking;
using Microsoft.VisualBasic;

using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;

using Z.EntityFramework.Extensions;
using Z.EntityFramework.Plus;
using Z.BulkOperations;

namespace ERP.DAL.Repositories
{
    public class RepositoryEF<TEntity> : RepositoryEFBase, IRepositoryEF<TEntity>
        where TEntity : class, new()
    {

        #region Propiedades Globales

        /// <summary>
        /// DAO de la entidad
        /// </summary>
        protected DbSet<TEntity> DBSet;

        /// <summary>
        /// Contexto de datos EF
        /// </summary>
        protected ERPContext DC;

        protected UnitOfWorkEF UOW;
        #endregion Propiedades Globales

        #region Constructor

        /// <summary>
        /// Constructor de la clase DAL que encapsula la lógica para acceder a datos de la entidad asociada (Clase que extiende de RepositoryEF).
        /// Proporciona métodos para recuperar entidades por ID, realizar consultas y operaciones CRUD (Create, Read, Update, Delete).
        /// </summary>
        public RepositoryEF(UnitOfWorkEF UoW)
        {
            UOW = UoW;
            DC = UoW.DC;
            DBSet = DC.Set<TEntity>();
        }

        #endregion Constructor

        public bool IsCastedRepository => false;

        /// <summary>
        /// Retorna el elemento cuyo id es el pasado como parámetro
        /// </summary>
        /// <param name="id">ID del registro buscado</param>
        /// <returns>Registro buscado</returns>
        public TEntity GetById<TPk>(TPk id)
        {
            return DBSet.Find(id);
        }


        /// <summary>
        /// Retorna asincronamente el elemento cuyo id es el pasado como parámetro
        /// </summary>
        /// <param name="id">ID del registro buscado</param>
        /// <returns>Registro buscado</returns>
        public Task<TEntity> GetByIdAsync<TPk>(TPk id)
        {
            return DBSet.FindAsync(id).AsTask();
        }


        /// <summary>
        /// Retorna el primer registro que cumple con la proposición lógica
        /// </summary>
        /// <param name="whereExpr">Expresión Lambda</param>
        /// <returns>Registro buscado</returns>
        public TEntity Get(Expression<Func<TEntity, bool>> whereExpr)
        {
            return DBSet.Where(whereExpr).FirstOrDefault();
        }


        /// <summary>
        /// Retorna asincronamente el primer registro que cumple con la proposición lógica
        /// </summary>
        /// <param name="whereExpr">Expresión Lambda</param>
        /// <returns>Registro buscado</returns>
        public Task<TEntity> GetAsync(Expression<Func<TEntity, bool>> whereExpr)
        {
            return DBSet.Where(whereExpr).FirstOrDefaultAsync();
        }

        /// <summary>
        /// Crea una entidad nueva
        /// </summary>
        public TEntity GetNew()
        {
            return new TEntity();
        }

        /// <summary>
        /// Retorna al Query de datos.
        /// </summary>
        /// <returns>Query de datos</returns>
        public IQueryable<TEntity> GetQuery() => DBSet;

        /// <summary>
        /// Retorna al Query de datos filtrado
        /// </summary>
        /// <param name="whereExpr">Expresión Lambda</param>
        /// <returns>Query de datos filtrado</returns>
        public IQueryable<TEntity> GetQuery(Expression<Func<TEntity, bool>> whereExpr = null)
        {
            return whereExpr != null ? DBSet.Where(whereExpr) : DBSet;
        }

        /// <summary>
        /// Cuenta la cantidad de registros que cumplen con la proposición lógica pasado como parámetro
        /// </summary>
        /// <param name="whereEx">Expresión Lambda</param>
        /// <returns>Cantidad de registros</returns>
        public int Count(Expression<Func<TEntity, bool>> whereEx = null)
        {
            var query = whereEx != null ? DBSet.Where(whereEx) : DBSet;
            return query.Count();
        }

        /// <summary>
        /// Cuenta la cantidad de registros que cumplen con la proposición lógica pasado como parámetro asincronamente
        /// </summary>
        /// <param name="whereEx">Expresión Lambda</param>
        /// <returns>Cantidad de registros</returns>
        public Task<int> CountAsync(Expression<Func<TEntity, bool>> whereEx = null)
        {
            var query = whereEx != null ? DBSet.Where(whereEx) : DBSet.AsQueryable();

            return query.CountAsync();
        }

        /// <summary>
        /// Agrega la entidad pasada por parámetro
        /// </summary>
        /// <param name="item">Entidad a agregar</param>
        public void Add(TEntity item)
        {
            DBSet.Add(item);
        }

        /// <summary>
        /// Agrega las entidades pasadas por parámetro
        /// </summary>
        /// <param name="items">Entidades a agregar</param>
        public void Add(IEnumerable<TEntity> items)
        {
            DBSet.AddRange(items);
        }

        /// <summary>
        /// Elimina la entidad pasada por parámetro
        /// </summary>
        /// <param name="item">Entidad que se eliminará</param>
        public void Remove(TEntity item)
        {
            if (item is not null)
            {
                DBSet.Remove(item);
            }
        }

        /// <summary>
        /// Elimina las entidades pasadas por parámetro
        /// </summary>
        /// <param name="items">Entidades a eliminar</param>
        public void Remove(IEnumerable<TEntity> items)
        {
            DBSet.RemoveRange(items);
        }

        /// <summary>
        /// Ejecuta un delete directo con el query generado por el parámetro whereEx.
        /// No se cachea en memoria!
        /// </summary>
        public Task<int> DeleteAsync(Expression<Func<TEntity, bool>> whereExpr = null)
        {
            return (whereExpr != null ? DBSet.Where(whereExpr) : DBSet).DeleteAsync(t => t.BatchSize = 1000);
        }

        /// <summary>
        /// Marca la entidad como modificada
        /// </summary>
        /// <param name="item">Entidad que se desea modificar en el contexto</param>
        public void Update(TEntity item)
        {
            var dbEntityEntry = DC.Entry(item);
            if (dbEntityEntry == null)
            {
                DBSet.Attach(item);
                DC.Entry(item).State = EntityState.Modified;
                return;
            }

            if (dbEntityEntry.State == EntityState.Unchanged || dbEntityEntry.State == EntityState.Detached)
            {
                dbEntityEntry.State = EntityState.Modified;
            }
        }

        /// <summary>
        /// Marca las entidades como modificadas
        /// </summary>
        /// <param name="items">Entidades que se desea modificar en el contexto</param>
        public void Update(IEnumerable<TEntity> items)
        {
            foreach (var item in items)
                Update(item);
        }

        public void Attach(TEntity item)
        {
            DBSet.Attach(item);
        }

        /// <summary>
        /// Adjunta la entidad a esta instancia del contexto segun el estado
        /// </summary>
        /// <param name="item">Entidad para adjuntar al contexto</param>
        /// <param name="state">Estado a asignar a la instancia</param>
        public void Attach(TEntity item, RepositoryEntityState state)
        {
            switch (state)
            {
                case RepositoryEntityState.Added:
                    Add(item);
                    break;
                case RepositoryEntityState.Deleted:
                    Remove(item);
                    break;
                case RepositoryEntityState.Modified:
                    Update(item);
                    break;
                case RepositoryEntityState.Attached:
                    Attach(item);
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Desasocia la entidad de esta instancia del contexto.
        /// </summary>
        /// <param name="item">Entidad para desasociar del contexto</param>
        public void Detach(TEntity item)
        {
            var dbEntityEntry = DC.Entry(item);

            // Si da null es que la entidad no existe todavia
            if (dbEntityEntry != null)
            {
                dbEntityEntry.State = EntityState.Detached;
            }
        }

        /// <summary>
        /// Obtiene el estado de la entidad en esta instancia del contexto
        /// </summary>
        /// <param name="item">Entidad a buscar en el contexto</param>
        public RepositoryEntityState GetRepositoryEntityState(TEntity item)
        {
            var dbEntityEntry = item is not null ? DC.Entry(item) : null;
            if (dbEntityEntry == null)
                return RepositoryEntityState.Detached;

            switch (dbEntityEntry.State)
            {
                case EntityState.Unchanged:
                    return RepositoryEntityState.Attached;
                case EntityState.Modified:
                    return RepositoryEntityState.Modified;
                case EntityState.Deleted:
                    return RepositoryEntityState.Deleted;
                case EntityState.Added:
                    return RepositoryEntityState.Added;
                default:
                    return RepositoryEntityState.Detached;
            }
        }

        /// <summary>
        /// Obtiene los elementos asociados a esta instancia del contexto y que tengan el estado pasado como parámetro
        /// </summary>
        /// <param name="state">Estado que se usará como filtro para buscar</param>
        public IEnumerable<TEntity> GetEntities(RepositoryEntityState state)
        {
            if (state == RepositoryEntityState.Detached)
                return Enumerable.Empty<TEntity>();

            switch (state)
            {
                case RepositoryEntityState.Attached:
                    return DC.ChangeTracker.Entries<TEntity>().Where(e => e.State == EntityState.Unchanged).Select(e => e.Entity);
                case RepositoryEntityState.Modified:
                    return DC.ChangeTracker.Entries<TEntity>().Where(e => e.State == EntityState.Modified).Select(e => e.Entity);
                case RepositoryEntityState.Deleted:
                    return DC.ChangeTracker.Entries<TEntity>().Where(e => e.State == EntityState.Deleted).Select(e => e.Entity);
                case RepositoryEntityState.Added:
                    return DC.ChangeTracker.Entries<TEntity>().Where(e => e.State == EntityState.Added).Select(e => e.Entity);
                case RepositoryEntityState.Any:
                    return DC.ChangeTracker.Entries<TEntity>().Select(e => e.Entity);
                default:
                    return Enumerable.Empty<TEntity>();
            }
        }

        /// <summary>
        /// Retorna al repositorio casteado hacia el tipo pasado como parámetro.
        /// Esto puede ser el tipo de la entidad "TResult" (cuando el tipo de la entidad coincide con TEntity) o puede castear
        /// hacia un repositorio generico segun el parametro "TResult"
        /// </summary>
        /// <typeparam name="TResult">Tipo de entidad que al cual castear el repositorio</typeparam>
        /// <returns>Repositorio casteado</returns>
        public IRepositoryBase<TResult> Cast<TResult>()
        {
            if (typeof(TResult) == typeof(TEntity))
                return (IRepositoryBase<TResult>)(object)this;

            return new CastedRepositoryEF<TResult, TEntity>(this);
        }

        public ICastedRepository<TEntity, TEntityOrigin> AsCastedRepository<TEntityOrigin>()
        {
            throw new InvalidCastException("Este no es un repositorio de tipo 'CastedRepository'");
        }

        /// <summary>
        /// Guarda el listado de entidades en Batch (no soporta eventos de contexto)
        /// </summary>
        public Task BatchDirectInsert(IEnumerable<TEntity> entities)
        {
            return Task.Factory.StartNew(() => { UOW.DC.BulkInsert(entities, (op) => op.SqlBulkCopyOptions = (int)Microsoft.Data.SqlClient.SqlBulkCopyOptions.CheckConstraints); });
        }

        /// <summary>
        /// Realiza un guardado batch siempre y cuando el UnitOfWork lo permita (UnitOfWorkEF y UnitOfWorkEF deben soportarlo)
        /// </summary>
        public Task BulkSaveChangesAsync(bool ignoreCheckConstraint = false)
        {
            return UOW.BulkSaveChangesAsync(ignoreCheckConstraint);
        }

        /// <summary>
        /// Realiza un guardado batch siempre y cuando el UnitOfWork lo permita (UnitOfWorkEF y UnitOfWorkEF deben soportarlo)
        /// </summary>
        public void BulkSaveChanges(bool ignoreCheckConstraint = false)
        {
            UOW.BulkSaveChanges(ignoreCheckConstraint);
        }

        /// <summary>
        /// Inserta un listado de entidades
        /// </summary>
        public Task BatchInsertAsync(IEnumerable<TEntity> entities)
        {
            return UOW.DC.BulkInsertAsync(entities, op => { op.BatchSize = 500; op.SqlBulkCopyOptions = (int)Microsoft.Data.SqlClient.SqlBulkCopyOptions.Default; });
        }

        /// <summary>
        /// Realiza un UPDATE batch. No utiliza el Change Tracking
        /// </summary>
        public Task BulkUpdateAsync(IEnumerable<TEntity> entities)
        {
            return UOW.DC.BulkUpdateAsync(entities, op => { op.BatchSize = 500; });
        }

        /// <summary>
        /// Desasocia las entidades del Change tracking de EF filtradas segun el predicado pasado como parámetro
        /// </summary>
        /// <param name="whereExpr">Componente que filtrara aquellas entidades adjuntadas en el change tracking de EF</param>
        public void DetachEntries(Func<EntityEntry<TEntity>, bool> whereExpr = null)
        {
            var entries = DC.ChangeTracker.Entries<TEntity>();
            if (whereExpr != null)
                entries = entries.Where(whereExpr);

            foreach (var entry in entries.ToList())
            {
                if (entry.State != EntityState.Detached)
                    entry.State = EntityState.Detached;
            }
        }

        /// <summary>
        /// Determina si la entidad entity exite en la colección interna de instancias
        /// </summary>
        /// <param name="item">Entidad para verificar</param>
        public bool ContainsEntity(TEntity item)
        {
            var entityEntry = DC.Entry(item);
            return entityEntry != null && entityEntry.State != EntityState.Detached;
        }
    }
}
