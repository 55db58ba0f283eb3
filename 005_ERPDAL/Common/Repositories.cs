// The maker's private framework (Binapps.Common, later renamed Fennetix.Common), not served:
// the repository and unit-of-work contracts, cut from the classes of the data layer that implement them
// (RepositoryEF, CastedRepositoryEF, UnitOfWorkEF).
using System.Linq.Expressions;

namespace Binapps.Common.Data.Core.Repositories
{
    /// <summary>State of an entity in the unit of work.</summary>
    public enum RepositoryEntityState
    {
        /// <summary>
        /// Any is a member of the same enum as the concrete states, so it can be passed wherever a
        /// RepositoryEntityState is accepted, for example to GetEntities.
        /// </summary>
        Detached,
        Attached,
        Modified,
        Deleted,
        Added,
        Any
    }

    /// <summary>
    /// Unlike System.Data.IDbTransaction, this contract only exposes Commit and RollBack plus
    /// Dispose; IUnitOfWork.BeginTransaction hands one out.
    /// </summary>
    public interface IDbTransaction : IDisposable
    {
        void Commit();

        void RollBack();
    }

    /// <summary>
    /// Reads come in two forms: single entities (GetById, Get) and composable IQueryable queries
    /// (GetQuery). Writes (Add, Remove, Update, Attach) return nothing and take one item or a
    /// sequence. The example program adds through repositories and then calls IUnitOfWork.Save.
    /// </summary>
    public interface IRepositoryBase<TEntity>
    {
        bool IsCastedRepository { get; }

        TEntity GetById<TPk>(TPk id);

        Task<TEntity> GetByIdAsync<TPk>(TPk id);

        TEntity Get(Expression<Func<TEntity, bool>> whereExpr);

        Task<TEntity> GetAsync(Expression<Func<TEntity, bool>> whereExpr);

        TEntity GetNew();

        IQueryable<TEntity> GetQuery();

        IQueryable<TEntity> GetQuery(Expression<Func<TEntity, bool>> whereExpr);

        /// <summary>
        /// whereExpr defaults to null so callers can write Count() for the whole set, as the
        /// example program does with BodegaRepo.
        /// </summary>
        int Count(Expression<Func<TEntity, bool>> whereExpr = null);

        Task<int> CountAsync(Expression<Func<TEntity, bool>> whereExpr = null);

        void Add(TEntity item);

        void Add(IEnumerable<TEntity> items);

        void Remove(TEntity item);

        void Remove(IEnumerable<TEntity> items);

        /// <summary>
        /// Unlike Remove, this returns a Task&lt;int&gt; and takes a predicate instead of entities;
        /// whereExpr may be omitted.
        /// </summary>
        Task<int> DeleteAsync(Expression<Func<TEntity, bool>> whereExpr = null);

        void Update(TEntity item);

        void Update(IEnumerable<TEntity> items);

        void Attach(TEntity item);

        void Attach(TEntity item, RepositoryEntityState state);

        void Detach(TEntity item);

        IEnumerable<TEntity> GetEntities(RepositoryEntityState state);

        RepositoryEntityState GetRepositoryEntityState(TEntity item);

        /// <summary>
        /// Cast changes only the entity type parameter and returns a plain IRepositoryBase, while
        /// AsCastedRepository returns an ICastedRepository that also carries the origin type.
        /// </summary>
        IRepositoryBase<TResult> Cast<TResult>();

        ICastedRepository<TEntity, TEntityOrigin> AsCastedRepository<TEntityOrigin>();
    }

    public interface IRepository<TEntity> : IRepositoryBase<TEntity>
    {
    }

    /// <summary>A repository seen through another entity type (a base class or interface of the stored entity).</summary>
    public interface ICastedRepository<TEntity, TEntityOrigin> : IRepositoryBase<TEntity>
    {
        /// <summary>
        /// Exposes the repository typed with the origin entity that this casted view wraps.
        /// </summary>
        IRepositoryBase<TEntityOrigin> InnerRepository { get; }
    }

    public interface IUnitOfWork : IDisposable
    {
        int Save();

        Task<int> SaveAsync();

        IDbTransaction BeginTransaction();

        void Rollback();

        /// <summary>
        /// TResult must be a class with a parameterless constructor, so each raw result row can be
        /// materialized into a new instance.
        /// </summary>
        IQueryable<TResult> QueryFromSqlRaw<TResult>(string sql, params object[] parameters) where TResult : class, new();

        int ExecuteSqlRaw(string sqlCommand, params object[] parameters);

        Task<int> ExecuteSqlRawAsync(string sqlCommand, params object[] parameters);

        IRepository<TEntity> GetRepository<TEntity>() where TEntity : class, new();

        /// <summary>
        /// TCustomRepo must implement IRepository&lt;TEntity&gt;, so a specialised repository can
        /// be requested while keeping the base contract.
        /// </summary>
        TCustomRepo GetRepositoryAs<TEntity, TCustomRepo>()
            where TEntity : class, new()
            where TCustomRepo : IRepository<TEntity>;

        IRepositoryBase<TCastedEntity> GetCastedRepository<TCastedEntity>();
    }
}
