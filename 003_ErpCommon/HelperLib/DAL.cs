/*
 * SQL Server data access that returns plain dictionaries and LiteSet or LiteTable objects. Every
 * query goes through Run, which clears ErrorMessage, opens a fresh connection, builds the command
 * with Command and passes it to a reader delegate supplied by each method. Any exception is
 * caught, stored in ErrorMessage and turned into a null result. Command chooses between a stored
 * procedure and text and binds only the '@' parameters that are used. Read copies one result set
 * into a LiteTable. BulkExecute keeps one connection and transaction for all rows. Each call
 * resets ErrorMessage, so read it before making the next call on the same instance.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using System.Text.RegularExpressions;
using HelperLib.Data;

namespace HelperLib.DAL
{
    /// <summary>
    /// Only SQL Server is listed, and the one-argument DBConfiguration constructor picks it.
    /// </summary>
    public enum DatabaseEngine
    {
        Microsoft_SQLServer
    }

    public interface IDBConfiguration
    {
        string ConnString { get; }
    }

    [Serializable]
    public class DBConfiguration : IDBConfiguration
    {
        public DBConfiguration(string connString) : this(connString, DatabaseEngine.Microsoft_SQLServer) { }
        public DBConfiguration(string connString, DatabaseEngine engine) { ConnString = connString; Engine = engine; }
        public string ConnString { get; set; }
        public DatabaseEngine Engine { get; set; }
    }

    /// <summary>
    /// Data tier. Every call opens its own connection; a failure does not throw but leaves its message in
    /// ErrorMessage and returns null. Parameters are the dictionary entries whose key starts with '@'.
    /// GetRecord and GetLiteTable take SQL text or a bare stored procedure name.
    /// </summary>
    public interface IDataTier
    {
        string ErrorMessage { get; }
        object Execute(string sql);
        object Execute(string sql, Dictionary<string, object> parameters);
        object GetValue(string sql, Dictionary<string, object> parameters);
        Dictionary<string, object> GetRecord(string sql, Dictionary<string, object> parameters);
        LiteSet GetLiteSet(string sql);
        LiteSet GetLiteSet(string sql, Dictionary<string, object> parameters);
        LiteTable GetLiteTable(string sql);
        LiteTable GetLiteTable(string sql, Dictionary<string, object> parameters);
        int BulkExecute(string sql, Dictionary<string, object> parameters, HelperLib.Collections.Func rowFeeder);
    }

    public class MSDataTier : IDataTier
    {
        readonly IDBConfiguration _cfg;
        /// <summary>
        /// ErrorMessage starts as "", so comparing it with "" works even before the first call.
        /// </summary>
        public MSDataTier(IDBConfiguration cfg) { _cfg = cfg; ErrorMessage = ""; }

        public string ErrorMessage { get; private set; }

        public object Execute(string sql) { return Execute(sql, null); }

        public object Execute(string sql, Dictionary<string, object> parameters)
        {
            // Returns the row count from ExecuteNonQuery as an object, or null when the call
            // failed.
            return Run(sql, parameters, cmd => cmd.ExecuteNonQuery());
        }

        public object GetValue(string sql, Dictionary<string, object> parameters)
        {
            // ExecuteScalar gives the first column of the first row. Null here means either an
            // error or no row, and ErrorMessage tells the two apart. A SQL NULL value comes back
            // as DBNull.
            return Run(sql, parameters, cmd => cmd.ExecuteScalar());
        }

        /// <summary>The first row as a dictionary (names ignore case), or null when there is none.</summary>
        public Dictionary<string, object> GetRecord(string sql, Dictionary<string, object> parameters)
        {
            return (Dictionary<string, object>)Run(sql, parameters, cmd =>
            {
                using (var r = cmd.ExecuteReader())
                {
                    // Only the first row is read; any further rows are left unread when the reader
                    // closes.
                    if (!r.Read()) return null;
                    var d = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                    // A SQL NULL is stored as null. If a column name repeats, ignoring case, the
                    // last value wins.
                    for (int i = 0; i < r.FieldCount; i++) d[r.GetName(i)] = r.IsDBNull(i) ? null : r.GetValue(i);
                    return d;
                }
            });
        }

        public LiteSet GetLiteSet(string sql) { return GetLiteSet(sql, null); }

        /// <summary>One table a result set; a line "--[name]" before a select names its table, others are Table, Table1, ...</summary>
        public LiteSet GetLiteSet(string sql, Dictionary<string, object> parameters)
        {
            var names = new List<string>();
            // Names come from '--[name]' lines in the order they appear, whatever selects follow
            // them. For example, '--[a]' select 1; '--[b]' select 2; select 3 gives the tables a,
            // b and Table2.
            foreach (Match m in Regex.Matches(sql ?? "", @"^\s*--\[(?<n>[^\]]+)\]", RegexOptions.Multiline))
                names.Add(m.Groups["n"].Value.Trim());
            return (LiteSet)Run(sql, parameters, cmd =>
            {
                var set = new LiteSet();
                using (var r = cmd.ExecuteReader())
                {
                    int i = 0;
                    do
                    {
                        // A result with no columns adds no table and does not advance i, so names
                        // pair only with results that have columns. In a do-while, continue still
                        // reaches NextResult.
                        if (r.FieldCount == 0) continue;
                        string name = i < names.Count ? names[i] : (i == 0 ? "Table" : "Table" + i);
                        set.Tables.Add(Read(r, name));
                        i++;
                    } while (r.NextResult());
                }
                return set;
            });
        }

        public LiteTable GetLiteTable(string sql) { return GetLiteTable(sql, null); }

        public LiteTable GetLiteTable(string sql, Dictionary<string, object> parameters)
        {
            return (LiteTable)Run(sql, parameters, cmd =>
            {
                using (var r = cmd.ExecuteReader())
                {
                    // Skips leading results that have no columns. Only the first result with
                    // columns is read, and later results are dropped.
                    while (r.FieldCount == 0 && r.NextResult()) { }
                    return Read(r, "Table");
                }
            });
        }

        /// <summary>Values of the first column joined by separator, each in single quotes when quote is true.</summary>
        public string GetCsvResult(string sql, Dictionary<string, object> parameters, bool quote, bool distinct, string separator)
        {
            var lt = GetLiteTable(sql, parameters);
            // A failed query gives "", the same as an empty result.
            if (lt == null) return "";
            var vals = new List<string>();
            for (int i = 0; i < lt.Rows.Count; i++)
            {
                // Convert.ToString turns a null value into "", so NULL values become empty
                // entries.
                string v = Convert.ToString(lt.Rows[i][0]);
                // For example, O'Brien becomes 'O''Brien'.
                if (quote) v = "'" + v.Replace("'", "''") + "'";
                // Duplicates are checked after quoting, with a case-sensitive comparison, and
                // values keep the order in which they first appear.
                if (!distinct || !vals.Contains(v)) vals.Add(v);
            }
            return string.Join(separator, vals);
        }

        /// <summary>Runs sql once a row while rowFeeder fills the parameters and returns true; all rows share one transaction.</summary>
        public int BulkExecute(string sql, Dictionary<string, object> parameters, HelperLib.Collections.Func rowFeeder)
        {
            ErrorMessage = "";
            int n = 0;
            try
            {
                using (var cn = new SqlConnection(_cfg.ConnString))
                {
                    cn.Open();
                    using (var tx = cn.BeginTransaction())
                    {
                        // rowFeeder gets the running row index and the same dictionary each time.
                        // A new command is built for each row from whatever the dictionary holds
                        // at that moment.
                        while (rowFeeder(n, parameters))
                        {
                            using (var cmd = Command(cn, sql, parameters))
                            {
                                cmd.Transaction = tx;
                                cmd.ExecuteNonQuery();
                            }
                            n++;
                        }
                        // Commit happens only after the feeder returns false. An exception skips
                        // it, and disposing the uncommitted transaction rolls back every row.
                        tx.Commit();
                    }
                }
            }
            catch (Exception e)
            {
                ErrorMessage = e.Message;
            }
            // After a failure, n counts the rows run before the error, even though none of them
            // stay committed. Test ErrorMessage, not the count.
            return n;
        }

        object Run(string sql, Dictionary<string, object> parameters, Func<SqlCommand, object> action)
        {
            ErrorMessage = "";
            try
            {
                using (var cn = new SqlConnection(_cfg.ConnString))
                {
                    cn.Open();
                    using (var cmd = Command(cn, sql, parameters))
                        return action(cmd);
                }
            }
            catch (Exception e)
            {
                ErrorMessage = e.Message;
                return null;
            }
        }

        static SqlCommand Command(SqlConnection cn, string sql, Dictionary<string, object> parameters)
        {
            var cmd = cn.CreateCommand();
            cmd.CommandText = sql;
            // A single token made of word characters, dots and brackets, such as dbo.GetItems or
            // [dbo].[GetItems], runs as a stored procedure. Anything containing a space, such as
            // 'select 1', runs as text.
            bool proc = Regex.IsMatch(sql.Trim(), @"^[\w\.\[\]]+$");
            cmd.CommandType = proc ? CommandType.StoredProcedure : CommandType.Text;
            if (parameters != null)
            {
                foreach (var kv in parameters)
                {
                    // Keys without '@' are skipped, so callers can keep other values in the same
                    // dictionary.
                    if (!kv.Key.StartsWith("@")) continue;
                    // For text, a parameter is bound only if its name occurs in the SQL, ignoring
                    // case, and is not followed by a word character, @, # or $. So @id is skipped
                    // when the text names only @idx. A stored procedure gets every '@' key.
                    if (!proc && !Regex.IsMatch(sql, Regex.Escape(kv.Key) + @"(?![\w@#$])", RegexOptions.IgnoreCase)) continue;
                    object v = kv.Value;
                    // Null is sent as DBNull, and a Guid is sent as its string form.
                    if (v == null) v = DBNull.Value;
                    else if (v is Guid) v = v.ToString();
                    cmd.Parameters.AddWithValue(kv.Key, v);
                }
            }
            return cmd;
        }

        static LiteTable Read(IDataReader r, string name)
        {
            var lt = new LiteTable(name);
            for (int i = 0; i < r.FieldCount; i++)
            {
                string col = r.GetName(i);
                // Names compare ignoring case. A repeated name gets its position appended, so a
                // second Id at position 2 becomes Id_2.
                if (lt.Columns.Contains(col)) col = col + "_" + i;
                lt.Columns.Add(col);
            }
            while (r.Read())
            {
                var row = lt.NewRow();
                // DBNull is stored as null, so blank checks on the table see null.
                for (int i = 0; i < r.FieldCount; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i);
                lt.Rows.Add(row);
            }
            return lt;
        }
    }
}
