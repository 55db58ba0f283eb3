// The maker's private framework (Binapps.Common, later renamed Fennetix.Common), not served:
// the string, date, numeric, clone, serialization, expression, resource and SQL helpers the data layer calls.
using System.Collections;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.Linq.Expressions;
using System.Reflection;
using System.Xml.Serialization;
using Binapps.Common.Data.Core.Repositories;
using Microsoft.EntityFrameworkCore;
using Microsoft.EntityFrameworkCore.Storage;

namespace Binapps.Common
{
    public static class ExpressionHelper
    {
        /// <summary>Rewrites a predicate over TEntity as a predicate over TEntityOrigin (TEntityOrigin is, or derives from, TEntity).</summary>
        public static Expression<Func<TEntityOrigin, bool>> CastPredicateExpression<TEntity, TEntityOrigin>(Expression<Func<TEntity, bool>> predicate)
        {
            if (predicate == null)
                return null;
            var parameter = Expression.Parameter(typeof(TEntityOrigin), predicate.Parameters[0].Name);
            Expression replacement = typeof(TEntity).IsAssignableFrom(typeof(TEntityOrigin)) ? parameter : Expression.Convert(parameter, typeof(TEntity));
            var body = new ParameterReplacer(predicate.Parameters[0], replacement).Visit(predicate.Body);
            return Expression.Lambda<Func<TEntityOrigin, bool>>(body, parameter);
        }

        private sealed class ParameterReplacer(ParameterExpression from, Expression to) : ExpressionVisitor
        {
            protected override Expression VisitParameter(ParameterExpression node) => node == from ? to : base.VisitParameter(node);
        }
    }
}

namespace Binapps.Common.Core
{
    public static class StringHelper
    {
        /// <summary>The first <paramref name="length"/> characters of the text (all of it when shorter).</summary>
        public static string Left(string text, int length)
        {
            if (text == null)
                return null;
            return text.Length <= length ? text : text.Substring(0, length);
        }
    }

    public static class NumericHelper
    {
        public static bool IsNumeric(string text)
            => !string.IsNullOrWhiteSpace(text) && decimal.TryParse(text, NumberStyles.Any, CultureInfo.InvariantCulture, out _);
    }

    public static class DateHelper
    {
        public enum DateInterval
        {
            Day,
            Month,
            Year
        }

        /// <summary>Number of whole intervals between two dates (VB DateDiff semantics: calendar boundaries crossed).</summary>
        public static long DateDiff(DateInterval interval, DateTime date1, DateTime date2)
        {
            switch (interval)
            {
                case DateInterval.Year:
                    return date2.Year - date1.Year;
                case DateInterval.Month:
                    return (date2.Year - date1.Year) * 12 + date2.Month - date1.Month;
                default:
                    return (long)(date2.Date - date1.Date).TotalDays;
            }
        }
    }

    public static class ResourceHelper
    {
        /// <summary>Reads an embedded text resource of the assembly that holds <paramref name="type"/>.</summary>
        public static string GetDocumentAsString(string resourceName, Type type)
        {
            using var stream = type.Assembly.GetManifestResourceStream(resourceName)
                ?? throw new FileNotFoundException($"Embedded resource '{resourceName}' not found in {type.Assembly.GetName().Name}.");
            using var reader = new StreamReader(stream);
            return reader.ReadToEnd();
        }
    }
}

namespace Binapps.Common.Core.Extensions
{
    public static class DateExtensions
    {
        public static DateTime FechaUltimoDia(this DateTime date) => new DateTime(date.Year, date.Month, DateTime.DaysInMonth(date.Year, date.Month));

        public static DateTime FechaConPrimerDia(this DateTime date) => new DateTime(date.Year, date.Month, 1);

        public static DateTime FechaPrimerDiaDelAño(this DateTime date) => new DateTime(date.Year, 1, 1);

        public static DateTime FechaMesesAtras(this DateTime date, int months) => date.AddMonths(-months);

        public static DateTime EndOfMonth(this DateTime date) => FechaUltimoDia(date);
    }

    public static class NumericExtensions
    {
        /// <summary>A percentage (e.g. 19) as the multiplier of the total (1.19).</summary>
        public static decimal PorcAsMultiploDelTotal(this decimal percentage) => 1 + percentage / 100m;

        public static double PorcAsMultiploDelTotal(this double percentage) => 1 + percentage / 100d;
    }

    public static class StringExtensions
    {
        public static string Left(this string text, int length) => StringHelper.Left(text, length);
    }

    public static class EnumerableExtensions
    {
        public static List<T> ToListDynamic<T>(this IEnumerable<T> source) => source.ToList();
    }
}

namespace Binapps.Common.Serialization
{
    public static class CloneHelper
    {
        /// <summary>
        /// Copies the scalar properties (value types and strings) of an entity into a new instance; navigations are not copied.
        /// The key ("id") is copied unless <paramref name="ignorarPK"/> is true (RutaVenDet adds such a copy as a new row);
        /// <paramref name="excluir"/> names properties left at their default.
        /// </summary>
        public static T Clone<T>(T source, IEnumerable<string> excluir = null, IEnumerable<string> incluir = null, bool ignorarPK = false) where T : class
        {
            if (source == null)
                return null;
            var type = source.GetType();
            var copy = Activator.CreateInstance(type);
            foreach (var p in type.GetProperties(BindingFlags.Public | BindingFlags.Instance))
            {
                if (!p.CanRead || !p.CanWrite || p.GetIndexParameters().Length > 0)
                    continue;
                if (ignorarPK && string.Equals(p.Name, "id", StringComparison.OrdinalIgnoreCase))
                    continue;
                if (excluir != null && excluir.Contains(p.Name))
                    continue;
                var pt = Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
                bool scalar = pt.IsValueType || pt == typeof(string) || pt == typeof(byte[]);
                if (scalar || incluir != null && incluir.Contains(p.Name))
                    p.SetValue(copy, p.GetValue(source));
            }
            return (T)copy;
        }

        public static IEnumerable<T> Clone<T>(IEnumerable<T> source, bool clonarPK = true) where T : class
            => source?.Select(s => Clone(s, ignorarPK: !clonarPK)).ToList();
    }

    /// <summary>Maps each item (of any type, anonymous too) to a new T by AutoMapper's conventions: same names, or flattened names.</summary>
    public static class MappingHelper<T>
    {
        public static List<T> TransformMappingList<TSource>(IEnumerable<TSource> items)
        {
            var mapper = new AutoMapper.MapperConfiguration(cfg => cfg.CreateMap(typeof(TSource), typeof(T))).CreateMapper();
            return items.Select(i => (T)mapper.Map(i, typeof(TSource), typeof(T))).ToList();
        }
    }

    public static class CloneExtensions
    {
        public static T Clone<T>(this T source, bool clonarPK = false) where T : class => CloneHelper.Clone(source, ignorarPK: !clonarPK);

        public static IEnumerable<T> Clone<T>(this ICollection<T> source, bool clonarPK = false) where T : class => CloneHelper.Clone(source, clonarPK);
    }

    public static class XmlSerialization
    {
        /// <summary>Reads a value written by XmlSerializer; text that is not XML is returned as it is when T is string.</summary>
        public static T Deserialize<T>(string xml)
        {
            if (string.IsNullOrEmpty(xml))
                return default;
            if (!xml.TrimStart().StartsWith("<"))
                return typeof(T) == typeof(string) ? (T)(object)xml : default;
            var serializer = new XmlSerializer(typeof(T));
            using var reader = new StringReader(xml);
            return (T)serializer.Deserialize(reader);
        }

        public static string Serialize<T>(T value)
        {
            var serializer = new XmlSerializer(typeof(T));
            using var writer = new StringWriter();
            serializer.Serialize(writer, value);
            return writer.ToString();
        }
    }
}

namespace Binapps.Common.Data.Core
{
    public static class DbContextCommandExtensions
    {
        /// <summary>Runs a command and returns the first column of the first row converted to T (default when there is none).</summary>
        public static T ExecuteDbCommandScalar<T>(this DbContext context, string sql, params object[] parameters)
        {
            var connection = context.Database.GetDbConnection();
            bool opened = OpenIfClosed(connection);
            try
            {
                using var command = CreateCommand(context, connection, sql, parameters);
                return ConvertScalar<T>(command.ExecuteScalar());
            }
            finally
            {
                if (opened) connection.Close();
            }
        }

        public static async Task<T> ExecuteDbCommandScalarAsync<T>(this DbContext context, string sql, params object[] parameters)
        {
            var connection = context.Database.GetDbConnection();
            bool opened = false;
            if (connection.State != ConnectionState.Open)
            {
                await connection.OpenAsync();
                opened = true;
            }
            try
            {
                using var command = CreateCommand(context, connection, sql, parameters);
                return ConvertScalar<T>(await command.ExecuteScalarAsync());
            }
            finally
            {
                if (opened) await connection.CloseAsync();
            }
        }

        /// <summary>Runs a query and returns its reader; the caller reads and closes it.</summary>
        public static DbDataReader ExecSqlCmd(this DbContext context, string sql, params object[] parameters)
        {
            var connection = context.Database.GetDbConnection();
            bool opened = OpenIfClosed(connection);
            var command = CreateCommand(context, connection, sql, parameters);
            return command.ExecuteReader(opened ? CommandBehavior.CloseConnection : CommandBehavior.Default);
        }

        private static bool OpenIfClosed(DbConnection connection)
        {
            if (connection.State == ConnectionState.Open)
                return false;
            connection.Open();
            return true;
        }

        /// <summary>Builds the command; {0}, {1}... placeholders take the parameters as @p0, @p1... (DbParameters are passed as they are).</summary>
        private static DbCommand CreateCommand(DbContext context, DbConnection connection, string sql, object[] parameters)
        {
            var command = connection.CreateCommand();
            command.Transaction = context.Database.CurrentTransaction?.GetDbTransaction();
            var timeout = context.Database.GetCommandTimeout();
            if (timeout.HasValue) command.CommandTimeout = timeout.Value;
            var names = new List<object>();
            for (int i = 0; i < (parameters?.Length ?? 0); i++)
            {
                if (parameters[i] is DbParameter dbParameter)
                {
                    command.Parameters.Add(dbParameter);
                    names.Add(dbParameter.ParameterName.StartsWith("@") ? dbParameter.ParameterName : "@" + dbParameter.ParameterName);
                    continue;
                }
                var p = command.CreateParameter();
                p.ParameterName = "@p" + i;
                p.Value = parameters[i] ?? DBNull.Value;
                command.Parameters.Add(p);
                names.Add(p.ParameterName);
            }
            command.CommandText = names.Count > 0 ? string.Format(CultureInfo.InvariantCulture, sql, names.ToArray()) : sql;
            return command;
        }

        private static T ConvertScalar<T>(object value)
        {
            if (value == null || value == DBNull.Value)
                return default;
            var target = Nullable.GetUnderlyingType(typeof(T)) ?? typeof(T);
            return (T)Convert.ChangeType(value, target, CultureInfo.InvariantCulture);
        }
    }

    /// <summary>Tells whether a #temporary table exists in the unit of work's connection.</summary>
    public class SqlTemporaryTableHelper
    {
        public static SqlTemporaryTableHelper Instance { get; } = new SqlTemporaryTableHelper();

        public bool Exist(string tableName, IUnitOfWork unitOfWork)
        {
            var context = (DbContext)unitOfWork.GetType().GetProperty("DC")?.GetValue(unitOfWork);
            var name = tableName.StartsWith("#") ? "tempdb.." + tableName : tableName;
            return context.ExecuteDbCommandScalar<int?>("SELECT CASE WHEN OBJECT_ID({0}) IS NULL THEN 0 ELSE 1 END", name) == 1;
        }
    }
}

namespace Binapps.Common.Data.Core.Exceptions { }
namespace Binapps.Common.Data.Core.Expressions { }
namespace Binapps.Common.Data.Core.DbContextExtensions { }
namespace Binapps.Common.Data.Core.DbContextExtensions.WhereLamdaExpressions { }
namespace Binapps.Common.DynamicLinq.OrderBy { }
namespace Binapps.Common.Helpers { }

// The later name of the same framework: the namespaces exist, the types are the ones above (global usings in ERPDAL.csproj).
namespace Fennetix.Common.Core { }
namespace Fennetix.Common.Core.Extensions { }
namespace Fennetix.Common.Core.FormatStrings { }
namespace Fennetix.Common.Core.Query { }
namespace Fennetix.Common.Data.Core { }
namespace Fennetix.Common.Data.Core.Contexts { }
namespace Fennetix.Common.Data.Core.Interfaces { }
namespace Fennetix.Common.Data.Core.Repositories { }
namespace Fennetix.Common.Serialization { }
namespace Fennetix.Tratamientos { }
namespace Fennetix.Tratamientos.Constantes { }
