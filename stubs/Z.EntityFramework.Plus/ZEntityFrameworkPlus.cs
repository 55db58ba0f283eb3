// Stand-in for the commercial Z.EntityFramework.Plus / Z.EntityFramework.Extensions / Z.BulkOperations
// libraries (not served). Only the members the data layer calls; each hands the work on to EF Core itself:
// Future -> deferred query, IncludeOptimized -> Include, DeleteAsync -> ExecuteDeleteAsync,
// Bulk* -> AddRange/UpdateRange + SaveChanges.
using System.Collections;
using System.Linq.Expressions;
using Microsoft.EntityFrameworkCore;
using Z.BulkOperations;

namespace Z.BulkOperations
{
    /// <summary>Options of a bulk operation (only the ones the callers set).</summary>
    public class BulkOperation
    {
        public int BatchSize { get; set; }
        public int SqlBulkCopyOptions { get; set; }
    }

    public class BulkOperation<T> : BulkOperation
    {
    }
}

namespace Z.EntityFramework.Plus
{
    public class BatchDelete
    {
        public int BatchSize { get; set; }
    }

    /// <summary>A query whose results are read the first time they are asked for.</summary>
    public class QueryFutureEnumerable<T> : IEnumerable<T>
    {
        private readonly IQueryable<T> _query;
        private List<T> _result;

        public QueryFutureEnumerable(IQueryable<T> query)
        {
            _query = query;
        }

        public List<T> ToList() => _result ??= _query.ToList();

        public async Task<List<T>> ToListAsync(CancellationToken cancellationToken = default)
        {
            if (_result == null)
                _result = _query is IAsyncEnumerable<T> ? await _query.ToListAsync(cancellationToken) : _query.ToList();
            return _result;
        }

        public T[] ToArray() => ToList().ToArray();

        public IEnumerator<T> GetEnumerator() => ToList().GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    /// <summary>A single value read the first time it is asked for.</summary>
    public class QueryFutureValue<T>
    {
        private readonly IQueryable<T> _query;
        private bool _loaded;
        private T _value;

        public QueryFutureValue(IQueryable<T> query)
        {
            _query = query;
        }

        public T Value
        {
            get
            {
                if (!_loaded)
                {
                    _value = _query.FirstOrDefault();
                    _loaded = true;
                }
                return _value;
            }
        }
    }

    public static class QueryExtensions
    {
        /// <summary>
        /// Each future here runs its own query the first time it is read; Z.EntityFramework.Plus
        /// instead sends all the pending futures of a context to the database together.
        /// </summary>
        public static QueryFutureEnumerable<T> Future<T>(this IQueryable<T> query) => new(query);

        public static QueryFutureValue<T> FutureValue<T>(this IQueryable<T> query) => new(query);

        /// <summary>Includes the navigation the expression names; a path through collections may use Select.</summary>
        public static IQueryable<T> IncludeOptimized<T, TProperty>(this IQueryable<T> query, Expression<Func<T, TProperty>> navigationPath)
            where T : class
            => query.Include(NavigationPath(navigationPath.Body));

        public static IQueryable<T> IncludeOptimizedByPath<T>(this IQueryable<T> query, string navigationPath)
            where T : class
            => query.Include(navigationPath);

        /// <summary>Deletes the rows of the query in the database, without loading them.</summary>
        public static Task<int> DeleteAsync<T>(this IQueryable<T> query, Action<BatchDelete> batchDeleteBuilder = null, CancellationToken cancellationToken = default)
            where T : class
        {
            // The builder is run on an object that is then dropped, so a BatchSize the caller sets
            // has no effect.
            batchDeleteBuilder?.Invoke(new BatchDelete());
            return query.ExecuteDeleteAsync(cancellationToken);
        }

        private static string NavigationPath(Expression expression)
        {
            switch (expression)
            {
                case MemberExpression member when member.Expression is ParameterExpression:
                    return member.Member.Name;
                case MemberExpression member:
                    return NavigationPath(member.Expression) + "." + member.Member.Name;
                case MethodCallExpression call when call.Method.Name == "Select" && call.Arguments.Count == 2:
                    var lambda = (LambdaExpression)StripQuotes(call.Arguments[1]);
                    return NavigationPath(call.Arguments[0]) + "." + NavigationPath(lambda.Body);
                case UnaryExpression unary when unary.NodeType == ExpressionType.Convert:
                    return NavigationPath(unary.Operand);
                default:
                    throw new ArgumentException($"Expression '{expression}' is not a navigation path.");
            }
        }

        private static Expression StripQuotes(Expression e) => e is UnaryExpression { NodeType: ExpressionType.Quote } u ? u.Operand : e;
    }
}

namespace Z.EntityFramework.Extensions
{
    public static class DbContextBulkExtensions
    {
        public static void BulkInsert<T>(this DbContext context, IEnumerable<T> entities, Action<BulkOperation<T>> options = null) where T : class
        {
            options?.Invoke(new BulkOperation<T>());
            // AddRange goes through the change tracker, and SaveChanges writes every pending
            // change of the context, not just these entities; the library's bulk insert bypasses
            // the change tracker.
            context.Set<T>().AddRange(entities);
            context.SaveChanges();
        }

        public static Task BulkInsertAsync<T>(this DbContext context, IEnumerable<T> entities, Action<BulkOperation<T>> options = null) where T : class
        {
            // As in BulkInsert, the options have no effect here, and the save covers every tracked
            // change.
            options?.Invoke(new BulkOperation<T>());
            context.Set<T>().AddRange(entities);
            return context.SaveChangesAsync();
        }

        public static Task BulkUpdateAsync<T>(this DbContext context, IEnumerable<T> entities, Action<BulkOperation<T>> options = null) where T : class
        {
            options?.Invoke(new BulkOperation<T>());
            context.Set<T>().UpdateRange(entities);
            return context.SaveChangesAsync();
        }

        /// <summary>Saves the tracked changes; the check-constraint switch has no EF Core counterpart and is ignored.</summary>
        public static void BulkSaveChanges(this DbContext context, bool ignoreCheckConstraint = false) => context.SaveChanges();

        public static Task BulkSaveChangesAsync(this DbContext context, bool ignoreCheckConstraint = false) => context.SaveChangesAsync();
    }
}
