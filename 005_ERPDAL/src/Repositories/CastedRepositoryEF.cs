using Binapps.Common;
using Binapps.Common.Data.Core.Repositories;

using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;

namespace ERP.DAL.Repositories
{

    public class CastedRepositoryEF<TEntity, TEntityOrigin> : ICastedRepository<TEntity, TEntityOrigin>
    {
        private IRepositoryBase<TEntityOrigin> _innerRepository;
        public CastedRepositoryEF(IRepositoryBase<TEntityOrigin> innerRepository)
        {
            _innerRepository = innerRepository;
        }
        public IRepositoryBase<TEntityOrigin> InnerRepository => _innerRepository;
        public bool IsCastedRepository => true;

        /// <summary>
        /// Retorna el elemento cuyo id es el pasado como parámetro
        /// </summary>
        /// <param name="id">ID del registro buscado</param>
        /// <returns>Registro buscado</returns>
        public TEntity GetById<TPk>(TPk id)
        {
            return (TEntity)(object)InnerRepository.GetById<TPk>(id);
        }

        /// <summary>
        /// Retorna asincronamente el elemento cuyo id es el pasado como parámetro
        /// </summary>
        /// <param name="id">ID del registro buscado</param>
        /// <returns>Registro buscado</returns>
        public async Task<TEntity> GetByIdAsync<TPk>(TPk id)
        {
            return (TEntity)(object)await InnerRepository.GetByIdAsync(id);
        }

        /// <summary>
        /// Retorna el primer registro que cumple con la proposición lógica
        /// </summary>
        /// <param name="whereExpr">Expresión Lambda</param>
        /// <returns>Registro buscado</returns>
        public TEntity Get(Expression<Func<TEntity, bool>> whereExpr)
        {
            var castedPredicate = ExpressionHelper.CastPredicateExpression<TEntity, TEntityOrigin>(whereExpr);
            return (TEntity)(object)InnerRepository.Get(castedPredicate);
        }

        /// <summary>
        /// Retorna asincronamente el primer registro que cumple con la proposición lógica
        /// </summary>
        /// <param name="whereExpr">Expresión Lambda</param>
        /// <returns>Registro buscado</returns>
        public async Task<TEntity> GetAsync(Expression<Func<TEntity, bool>> whereExpr)
        {
            var castedPredicate = ExpressionHelper.CastPredicateExpression<TEntity, TEntityOrigin>(whereExpr);

            return (TEntity)(object)await InnerRepository.GetAsync(castedPredicate);
        }


        /// <summary>
        /// Crea una entidad nueva
        /// </summary>
        public TEntity GetNew()
        {
            return (TEntity)(object)InnerRepository.GetNew();
        }


        /// <summary>
        /// Retorna al Query de datos.
        /// </summary>
        /// <returns>Query de datos</returns>
        public IQueryable<TEntity> GetQuery()
        {
            return (IQueryable<TEntity>)InnerRepository.GetQuery();
        }



        /// <summary>
        /// Retorna al Query de datos filtrado
        /// </summary>
        /// <param name="whereExpr">Expresión Lambda</param>
        /// <returns>Query de datos filtrado</returns>
        public IQueryable<TEntity> GetQuery(Expression<Func<TEntity, bool>> whereExpr)
        {
            var castedPredicate = ExpressionHelper.CastPredicateExpression<TEntity, TEntityOrigin>(whereExpr);

            return (IQueryable<TEntity>)InnerRepository.GetQuery(castedPredicate);
        }

        /// <summary>
        /// Cuenta la cantidad de registros que cumplen con la proposición lógica pasado como parámetro
        /// </summary>
        /// <param name="whereExpr">Expresión Lambda</param>
        /// <returns>Cantidad de registros</returns>
        public int Count(Expression<Func<TEntity, bool>> whereExpr = null)
        {
            var castedPredicate = ExpressionHelper.CastPredicateExpression<TEntity, TEntityOrigin>(whereExpr);

            return InnerRepository.Count(castedPredicate);
        }


        /// <summary>
        /// Cuenta la cantidad de registros que cumplen con la proposición lógica pasado como parámetro asincronamente
        /// </summary>
        /// <param name="whereExpr">Expresión Lambda</param>
        /// <returns>Cantidad de registros</returns>
        public Task<int> CountAsync(Expression<Func<TEntity, bool>> whereExpr = null)
        {
            var castedPredicate = ExpressionHelper.CastPredicateExpression<TEntity, TEntityOrigin>(whereExpr);

            return InnerRepository.CountAsync(castedPredicate);
        }


        /// <summary>
        /// Agrega la entidad pasada por parámetro
        /// </summary>
        /// <param name="item">Entidad a agregar</param>
        public void Add(TEntity item)
        {
            InnerRepository.Add((TEntityOrigin)(object)item);
        }



        /// <summary>
        /// Agrega las entidades pasadas por parámetro
        /// </summary>
        /// <param name="items">Entidades a agregar</param>
        public void Add(IEnumerable<TEntity> items)
        {
            InnerRepository.Add(items.Cast<TEntityOrigin>());
        }

        /// <summary>
        /// Elimina la entidad pasada por parámetro
        /// </summary>
        /// <param name="item">Entidad que se eliminará</param>
        public void Remove(TEntity item)
        {
            InnerRepository.Remove((TEntityOrigin)(object)item);
        }


        /// <summary>
        /// Elimina las entidades pasadas por parámetro
        /// </summary>
        /// <param name="items">Entidades a eliminar</param>
        public void Remove(IEnumerable<TEntity> items)
        {
            InnerRepository.Remove(items.Cast<TEntityOrigin>());
        }


        /// <summary>
        /// Ejecuta un delete directo con el query generado por el parámetro whereEx.
        /// No se cachea en memoria!
        /// </summary>
        public Task<int> DeleteAsync(Expression<Func<TEntity, bool>> whereEx = null)
        {
            var castedPredicate = ExpressionHelper.CastPredicateExpression<TEntity, TEntityOrigin>(whereEx);

            return InnerRepository.DeleteAsync(castedPredicate);
        }

        /// <summary>
        /// Marca la entidad como modificada
        /// </summary>
        /// <param name="item">Entidad que se desea modificar en el contexto</param>
        public void Update(TEntity item)
        {
            InnerRepository.Update((TEntityOrigin)(object)item);
        }

        /// <summary>
        /// Marca las entidades como modificadas
        /// </summary>
        /// <param name="items">Entidades que se desea modificar en el contexto</param>
        public void Update(IEnumerable<TEntity> items)
        {
            InnerRepository.Update(items.Cast<TEntityOrigin>());
        }

        public void Attach(TEntity item, RepositoryEntityState state)
        {
            InnerRepository.Attach((TEntityOrigin)(object)item, state);
        }

        public void Attach(TEntity item)
        {
            InnerRepository.Attach((TEntityOrigin)(object)item);
        }

        public void Detach(TEntity item)
        {
            InnerRepository.Detach((TEntityOrigin)(object)item);
        }

        public IEnumerable<TEntity> GetEntities(RepositoryEntityState state)
        {
            return (IEnumerable<TEntity>)InnerRepository.GetEntities(state);
        }

        public RepositoryEntityState GetRepositoryEntityState(TEntity item)
        {
            return InnerRepository.GetRepositoryEntityState((TEntityOrigin)(object)item);
        }

        public IRepositoryBase<TResult> Cast<TResult>()
        {
            if (typeof(TResult) == typeof(TEntity))
                return (IRepositoryBase<TResult>)this;
            if (typeof(TResult) == typeof(TEntityOrigin))
                return (IRepositoryBase<TResult>)InnerRepository;

            return new CastedRepositoryEF<TResult, TEntity>(this);
        }

        public ICastedRepository<TEntity, T0> AsCastedRepository<T0>()
        {
            return (ICastedRepository<TEntity, T0>)this;
        }

    }
}
