// Stand-in for Microsoft SQL Server: runs parsed T-SQL batches on SQLite (one SQLite file per database, attached by name).
using System.Text;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using static SqlServerStandIn.Translator;

namespace SqlServerStandIn;

public class SqlError : Exception
{
    public int Number, Class;
    public bool Abort; // ends the batch even where the error alone would end only its statement
    [ThreadStatic] public static SqlError Last; // an error raised inside a SQLite function reaches the caller as a message only
    public SqlError(int number, string message, int cls = 16) : base(message) { Number = number; Class = cls; Last = this; }
}

interface IOut
{
    void Result(ResultSet rs);
    void Done(long count, bool hasCount, byte cmd);
    void Message(int number, int cls, string text);
    void ReturnValue(string name, object value, string type);
    void EnvDatabase(string newDb, string oldDb);
}

class ResultSet { public List<string> Names = new(), Types = new(); public List<object[]> Rows = new(); }

/// <summary>Collects result sets (INSERT .. EXEC).</summary>
class CollectOut : IOut
{
    public readonly List<ResultSet> Sets = new(); readonly IOut inner;
    public CollectOut(IOut inner) { this.inner = inner; }
    public void Result(ResultSet rs) => Sets.Add(rs);
    public void Done(long count, bool hasCount, byte cmd) { }
    public void Message(int number, int cls, string text) => inner.Message(number, cls, text);
    public void ReturnValue(string name, object value, string type) { }
    public void EnvDatabase(string n, string o) { }
}

class Session
{
    public readonly Engine Engine; public string Db, Host, AppName, LoginDb; public int Spid = 50;
    public object Identity, ScopeIdentity; public long RowCount; public int FetchStatus = -1, TranCount, Error, TriggerDepth;
    public bool NoCount, FmtOnly, XactAbort; public string BulkTarget;
    public readonly HashSet<string> ActiveTriggers = new(StringComparer.OrdinalIgnoreCase);
    public readonly Dictionary<string, Cursor> Cursors = new(StringComparer.OrdinalIgnoreCase);
    public readonly Dictionary<string, string> TableVars = new(StringComparer.OrdinalIgnoreCase);
    public Session(Engine e, string db, string host) { Engine = e; Db = db; Host = host; }
    public string TempName(string name) => name + "~" + Spid;
    public string TempAliasOf(string var) => var;
}

class Cursor { public QueryExpression Query; public List<object[]> Rows; public int Pos; }

class Var { public string Type; public object Value; }

enum Flow { Next, Break, Continue, Return, Goto }

/// <summary>Variables and output of one batch or procedure call.</summary>
class Scope
{
    public readonly Session Session; public readonly IOut Out;
    public readonly Dictionary<string, Var> Vars = new(StringComparer.OrdinalIgnoreCase);
    public int ReturnValue; public bool IsFunction; public object Result; public string Goto;
    public Dictionary<string, string> Pseudo; // a trigger's inserted and deleted: their temp tables
    public Scope(Session s, IOut o) { Session = s; Out = o; }
    Engine E => Session.Engine;

    public object Get(string name) => Vars.TryGetValue(name, out var v) ? v.Value : throw new SqlError(137, $"Must declare the scalar variable \"{name}\".", 15);
    public string TypeOf(string name) => Vars.TryGetValue(name, out var v) ? v.Type : null;
    public void Declare(string name, string type, object value) => Vars[name] = new Var { Type = type, Value = Values.Coerce(value, type) };
    public void Set(string name, object value)
    {
        if (!Vars.TryGetValue(name, out var v)) throw new SqlError(137, $"Must declare the scalar variable \"{name}\".", 15);
        v.Value = Values.Coerce(value, v.Type);
    }

    public object Global(string name) => name.ToUpperInvariant() switch
    {
        "@@IDENTITY" => Session.Identity,
        "@@ROWCOUNT" => Session.RowCount,
        "@@FETCH_STATUS" => Session.FetchStatus,
        "@@TRANCOUNT" => Session.TranCount,
        "@@ERROR" => Session.Error,
        "@@SPID" => Session.Spid,
        "@@SERVERNAME" => Environment.MachineName,
        "@@VERSION" => "Microsoft SQL Server stand-in 16.0 (SQLite)",
        "@@DATEFIRST" => 7,
        "@@LANGUAGE" => "us_english",
        "@@MAX_PRECISION" => 38,
        _ => throw new SqlError(137, $"Must declare the scalar variable \"{name}\".", 15)
    };

    public object Eval(ScalarExpression e)
    {
        switch (e)
        {
            case null: return null;
            case IntegerLiteral i: return long.Parse(i.Value);
            case StringLiteral s: return s.Value;
            case NullLiteral: return null;
            case VariableReference v: return Get(v.Name);
        }
        var t = new Translator(this);
        string sql = "SELECT " + t.Expr(e);
        var v2 = E.Scalar(sql, t.Pars);
        var type = t.TypeOf(e);
        return type != null ? Values.FromSqlite(v2, type) : v2;
    }

    public bool Test(BooleanExpression b)
    {
        var t = new Translator(this);
        return Values.ToLong(E.Scalar("SELECT CASE WHEN " + t.Bool(b) + " THEN 1 ELSE 0 END", t.Pars)) == 1;
    }
}

partial class Engine
{
    public readonly string DataDir;
    public readonly SqliteConnection Conn;
    public readonly object Gate = new();
    public Session Current;
    readonly HashSet<string> attached = new(StringComparer.OrdinalIgnoreCase);
    readonly Dictionary<string, Dictionary<string, string>> columnCache = new(StringComparer.OrdinalIgnoreCase);
    public readonly List<Session> Sessions = new();

    public Engine(string dir)
    {
        DataDir = dir; Directory.CreateDirectory(dir);
        foreach (var f in Directory.GetFiles(dir, "tempdb.sqlite*")) File.Delete(f);
        SQLitePCL.Batteries_V2.Init();
        // With foreign keys switched off for the whole connection, a child row whose key has no
        // parent is stored without complaint, where SQL Server rejects it with a FOREIGN KEY
        // constraint error.
        Conn = new SqliteConnection("Data Source=:memory:;Foreign Keys=False"); // foreign keys are listed in the catalogs, not enforced
        Conn.Open();
        Functions.Register(this);
        Exec("CREATE TEMP TABLE __trlog(seq INTEGER PRIMARY KEY AUTOINCREMENT, tbl TEXT, op TEXT, rid INTEGER)"); // rows changed in tables with triggers
        foreach (var db in new[] { "master", "tempdb" }) { CreateDatabaseFile(db); Attach(db); }
    }

    string FileOf(string db) => Path.Combine(DataDir, db.ToLowerInvariant() + ".sqlite");
    /// <summary>A backup file named as on the server's Windows disk (C:\temp1\x.bak): kept under the data folder.</summary>
    string DiskPath(object name)
    {
        var p = Values.ToStr(name);
        if (!p.Contains('\\') && !(p.Length > 1 && p[1] == ':')) return p;
        // A Windows-style name (a backslash or a drive colon) is rewritten under DataDir/disk with
        // the colon dropped, e.g. C:\temp1\x.bak becomes DataDir/disk/C/temp1/x.bak, where SQL
        // Server would use that path on its own disk; a name with neither is returned unchanged.
        p = Path.Combine(DataDir, "disk", p.Replace(":", "").Replace('\\', '/').TrimStart('/'));
        Directory.CreateDirectory(Path.GetDirectoryName(p));
        return p;
    }
    public bool DatabaseExists(string db) => attached.Contains(db) || File.Exists(FileOf(db));
    public IEnumerable<string> Databases() => Directory.GetFiles(DataDir, "*.sqlite").Select(f => Path.GetFileNameWithoutExtension(f)).OrderBy(x => x == "master" ? 0 : x == "tempdb" ? 1 : 2).ThenBy(x => x);

    void CreateDatabaseFile(string db)
    {
        using var c = new SqliteConnection("Data Source=" + FileOf(db)); c.Open();
        using var cmd = c.CreateCommand();
        cmd.CommandText = "PRAGMA journal_mode=WAL; CREATE TABLE IF NOT EXISTS __modules(name TEXT COLLATE NOCASE PRIMARY KEY, type TEXT, definition TEXT, created TEXT); CREATE TABLE IF NOT EXISTS __ident(tbl TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, type TEXT, PRIMARY KEY(tbl, col));";
        cmd.ExecuteNonQuery();
        c.Close(); SqliteConnection.ClearPool(c);
    }

    /// <summary>Attaches a database by name (on first use) and gives the SQLite schema name.</summary>
    public string Attach(string db)
    {
        db = db.ToLowerInvariant();
        if (db == "temp") return db;
        if (attached.Contains(db)) return db;
        if (!File.Exists(FileOf(db))) throw new SqlError(911, $"Database '{db}' does not exist. Make sure that the name is entered correctly.");
        try { Exec($"ATTACH DATABASE {Lit(FileOf(db))} AS {Q(db)}"); }
        catch (SqliteException e) when (e.Message.Contains("too many attached"))
        {
            // SQLite attaches at most 10 files: let go of one that this statement does not use
            var spare = attached.FirstOrDefault(x => x != "master" && x != "tempdb" && !Sessions.Any(s => s.Db.Equals(x, StringComparison.OrdinalIgnoreCase)));
            if (spare == null) throw;
            DropLogTriggers(spare);
            Exec($"DETACH DATABASE {Q(spare)}"); attached.Remove(spare);
            Exec($"ATTACH DATABASE {Lit(FileOf(db))} AS {Q(db)}");
        }
        attached.Add(db);
        InstallLogTriggers(db);
        return db;
    }

    public void CreateDatabase(string db)
    {
        if (DatabaseExists(db)) throw new SqlError(1801, $"Database '{db}' already exists. Choose a different database name.");
        CreateDatabaseFile(db); Attach(db);
    }

    public void DropDatabase(string db)
    {
        db = db.ToLowerInvariant();
        if (attached.Remove(db)) { DropLogTriggers(db); Exec($"DETACH DATABASE {Q(db)}"); }
        SqliteConnection.ClearAllPools();
        foreach (var f in Directory.GetFiles(DataDir, db + ".sqlite*")) File.Delete(f);
    }

    public void Exec(string sql, List<SqliteParameter> pars = null)
    {
        using var cmd = Command(sql, pars);
        cmd.ExecuteNonQuery();
    }

    public SqliteCommand Command(string sql, IEnumerable<SqliteParameter> pars)
    {
        var cmd = Conn.CreateCommand(); cmd.CommandText = sql;
        if (pars != null) foreach (var p in pars) cmd.Parameters.Add(new SqliteParameter(p.ParameterName, p.Value));
        return cmd;
    }

    public object Scalar(string sql, List<SqliteParameter> pars)
    {
        using var cmd = Command(sql, pars);
        try { var v = cmd.ExecuteScalar(); return v is DBNull ? null : v; }
        catch (SqliteException e) { throw Map(e); }
    }

    public ResultSet Query(string sql, IEnumerable<SqliteParameter> pars, List<string> names = null, List<string> types = null)
    {
        using var cmd = Command(sql, pars);
        var rs = new ResultSet();
        try
        {
            using var r = cmd.ExecuteReader();
            int n = r.FieldCount;
            var decl = new string[n];
            for (int i = 0; i < n; i++) { try { decl[i] = r.GetDataTypeName(i); } catch { } }
            if (decl.Any(d => d is "decimal" or "numeric" or "INTEGER"))
            {
                // SQLite hands on the declared type without its precision and scale: take it from the table, in the database the column
                // comes from (GetSchemaTable looks the table up by its name alone, which finds the first attached database that has one)
                var bases = BaseColumns(sql, n);
                for (int i = 0; i < n; i++)
                    if (decl[i] is "decimal" or "numeric" or "INTEGER" && bases[i].t != null && bases[i].db != null)
                        decl[i] = ColumnTypeOf(bases[i].db, bases[i].t, bases[i].c) ?? decl[i];
            }
            while (r.Read())
            {
                var row = new object[n];
                for (int i = 0; i < n; i++) { var v = r.GetValue(i); row[i] = v is DBNull ? null : v; }
                rs.Rows.Add(row);
            }
            for (int i = 0; i < n; i++)
            {
                string nm = names != null && names.Count == n ? names[i] : r.GetName(i);
                rs.Names.Add(Regex.IsMatch(nm, "^__e[0-9]*$") ? "" : nm);
                string t = types != null && types.Count == n ? types[i] : null;
                bool str = t is "varchar" or "nvarchar"; // a string whose length the values tell
                if (str) t = null;
                if (t == null && decl[i] != null && decl[i] != "INTEGER" && decl[i] != "REAL" && decl[i] != "TEXT" && decl[i] != "BLOB" && decl[i] != "") t = decl[i];
                // With no type passed in or declared, an empty result reports nvarchar(4000) and a
                // non-empty one a type inferred from its values, so the reported type can change
                // with the data, whereas SQL Server describes a column by the query's types
                // whatever rows come back.
                rs.Types.Add(t ?? (rs.Rows.Count == 0 ? "nvarchar(4000)" : Values.Infer(rs.Rows.Select(x => x[i]), str ? "nvarchar(4000)" : "int")));
            }
        }
        catch (SqliteException e) { throw Map(e); }
        return rs;
    }

    /// <summary>Database, table and column that each result column of the (first) statement comes from.</summary>
    (string db, string t, string c)[] BaseColumns(string sql, int n)
    {
        var res = new (string db, string t, string c)[n];
        if (SQLitePCL.raw.sqlite3_prepare_v2(Conn.Handle, sql, out SQLitePCL.sqlite3_stmt st) != SQLitePCL.raw.SQLITE_OK) { st?.Dispose(); return res; }
        using (st)
            for (int i = 0; i < n && i < SQLitePCL.raw.sqlite3_column_count(st); i++)
                res[i] = (SQLitePCL.raw.sqlite3_column_database_name(st, i).utf8_to_string(), SQLitePCL.raw.sqlite3_column_table_name(st, i).utf8_to_string(), SQLitePCL.raw.sqlite3_column_origin_name(st, i).utf8_to_string());
        return res;
    }

    public int NonQuery(string sql, IEnumerable<SqliteParameter> pars)
    {
        using var cmd = Command(sql, pars);
        try { return cmd.ExecuteNonQuery(); }
        catch (SqliteException e) { throw Map(e); }
    }

    public static SqlError Map(SqliteException e)
    {
        var mm = Regex.Match(e.Message, "^SQLite Error \\d+: '(.*)'\\.?$", RegexOptions.Singleline);
        string m = mm.Success ? mm.Groups[1].Value : e.Message;
        if (SqlError.Last != null && m == SqlError.Last.Message) return SqlError.Last;
        string Last(string prefix) { var s = m[(m.IndexOf(prefix) + prefix.Length)..].Trim(); var parts = s.Split('.'); return parts[^1].Split('~')[0]; }
        string Obj(string s) => s.Contains('.') ? s.Split('.')[^2].Split('~')[0] : s;
        if (m.Contains("no such table:")) return new SqlError(208, $"Invalid object name '{Last("no such table:")}'.");
        if (m.Contains("no such column:")) return new SqlError(207, $"Invalid column name '{Last("no such column:")}'.");
        // Every UNIQUE failure becomes error 2627 about a primary key named PK_<table>, the table
        // taken from the first column SQLite lists; SQL Server names the real constraint and
        // raises 2601 when a unique index rather than a constraint is violated.
        if (m.Contains("UNIQUE constraint failed:"))
        {
            var what = m[(m.IndexOf("failed:") + 7)..].Trim().Split(',')[0].Trim(); var t = Obj(what);
            return new SqlError(2627, $"Violation of PRIMARY KEY constraint 'PK_{t}'. Cannot insert duplicate key in object 'dbo.{t}'.", 14);
        }
        if (m.Contains("NOT NULL constraint failed:"))
        {
            var what = m[(m.IndexOf("failed:") + 7)..].Trim();
            return new SqlError(515, $"Cannot insert the value NULL into column '{what.Split('.')[^1]}', table '{Obj(what)}'; column does not allow nulls. INSERT fails.");
        }
        if (m.Contains("syntax error")) return new SqlError(102, "Incorrect syntax near '" + (m.Contains('"') ? m.Split('"')[1] : "") + "'.", 15);
        if (m.Contains("duplicate column name:")) return new SqlError(2705, $"Column names in each table must be unique. Column name '{Last("duplicate column name:")}' is specified more than once.");
        if (m.Contains("ambiguous column name:")) return new SqlError(209, $"Ambiguous column name '{Last("ambiguous column name:")}'.");
        if (m.Contains("already exists")) return new SqlError(2714, $"There is already an object named '{m.Split('`', ' ').Where(x => x.Length > 0).Reverse().Skip(2).FirstOrDefault()}' in the database.");
        if (e.InnerException is SqlError se) return se;
        return new SqlError(50000, m);
    }

    // ---------- schema ----------
    public bool TableExists(string db, string t) => Values.ToLong(Scalar($"SELECT count(*) FROM {Q(db)}.sqlite_master WHERE type='table' AND name={Lit(t)} COLLATE NOCASE", null)) > 0;

    public Dictionary<string, string> Columns(string db, string t)
    {
        var key = db + "." + t;
        if (columnCache.TryGetValue(key, out var c)) return c;
        c = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        // SQLite gives INT, INTEGER (identity), REAL and TEXT in capitals
        foreach (var row in Query($"SELECT name, type FROM pragma_table_info({Lit(t)}, {Lit(db)})", null).Rows) c[(string)row[0]] = (string)row[1] is "INTEGER" ? "int" : ((string)row[1]).ToLowerInvariant();
        if (c.Count > 0 && db != "temp")
            foreach (var row in Query($"SELECT col, type FROM {Q(db)}.__ident WHERE tbl={Lit(t)}", null).Rows) c[(string)row[0]] = (string)row[1];
        else if (c.Count > 0)
            foreach (var kv in TempIdent.Where(x => x.Key.t == t)) c[kv.Key.c] = kv.Value;
        if (c.Count > 0) columnCache[key] = c;
        return c;
    }
    public readonly Dictionary<(string t, string c), string> TempIdent = new();
    public string ColumnTypeOf(string db, string t, string col) => Columns(db, t).TryGetValue(col, out var ty) ? ty : null;
    public void SchemaChanged() { columnCache.Clear(); triggerCache.Clear(); }

    public string IdentityColumn(string db, string t)
    {
        if (db == "temp") return TempIdent.Keys.Where(k => k.t.Equals(t, StringComparison.OrdinalIgnoreCase)).Select(k => k.c).FirstOrDefault();
        return Scalar($"SELECT col FROM {Q(db)}.__ident WHERE tbl={Lit(t)}", null) as string;
    }

    public (string type, string def) Module(string db, string name)
    {
        var rs = Query($"SELECT type, definition FROM {Q(db)}.__modules WHERE name={Lit(name)}", null);
        return rs.Rows.Count == 0 ? (null, null) : ((string)rs.Rows[0][0], (string)rs.Rows[0][1]);
    }
    public bool FunctionExists(string db, string name) => Module(Attach(db), name).type is "FN" or "IF" or "TF";

    /// <summary>A view's query in SQLite and its column names and types (null: no such view).</summary>
    public (string sql, Dictionary<string, string> cols)? ViewSql(string db, string name)
    {
        var (type, def) = Module(db, name);
        if (type != "V") return null;
        var st = Parse(def).OfType<ViewStatementBody>().First();
        var t = new Translator(new Scope(Current, null));
        var old = Current.Db; Current.Db = db;
        try
        {
            var (dc, dt) = t.Shape(st.SelectStatement.QueryExpression);
            var cols = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i < dc.Count; i++) cols.TryAdd(st.Columns.Count > i ? st.Columns[i].Value : dc[i], dt[i]);
            string sql = t.Query(st.SelectStatement.QueryExpression, false, st.SelectStatement.WithCtesAndXmlNamespaces);
            if (st.Columns.Count > 0) sql = "WITH `__d`(" + string.Join(", ", st.Columns.Select(c => Q(c.Value))) + ") AS (" + sql + ") SELECT * FROM `__d`";
            return (sql, cols);
        }
        finally { Current.Db = old; }
    }

    // ---------- transactions ----------
    public void Begin(Session s) { if (s.TranCount++ == 0) Exec($"SAVEPOINT {Q("tran" + s.Spid)}"); }
    public void Commit(Session s, bool all = false)
    {
        if (s.TranCount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (all) s.TranCount = 1;
        if (--s.TranCount == 0) try { Exec($"RELEASE {Q("tran" + s.Spid)}"); } catch (SqliteException) { }
    }
    public void Rollback(Session s)
    {
        if (s.TranCount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        s.TranCount = 0;
        try { Exec($"ROLLBACK TO {Q("tran" + s.Spid)}"); Exec($"RELEASE {Q("tran" + s.Spid)}"); } catch (SqliteException) { }
        SchemaChanged();
    }

    public void Close(Session s) { Reset(s, true); lock (Gate) Sessions.Remove(s); }

    /// <summary>The session's state back to just after login: temp tables, cursors, settings, open transaction.</summary>
    public void Reset(Session s, bool rollback)
    {
        lock (Gate)
        {
            if (s.TranCount > 0 && rollback) try { Rollback(s); } catch (SqlError) { }
            s.Db = s.LoginDb ?? s.Db; s.NoCount = false; s.FmtOnly = false; s.XactAbort = false; s.Error = 0; s.Cursors.Clear(); s.TableVars.Clear();
            var suffix = "~" + s.Spid;
            foreach (var row in Query("SELECT name FROM temp.sqlite_master WHERE type='table'", null).Rows)
                if (((string)row[0]).EndsWith(suffix)) try { Exec($"DROP TABLE temp.{Q((string)row[0])}"); } catch (SqliteException) { }
            foreach (var k in TempIdent.Keys.Where(k => k.t.EndsWith(suffix)).ToList()) TempIdent.Remove(k);
            SchemaChanged();
        }
    }

    // ---------- batches ----------
    public static IList<TSqlStatement> Parse(string sql)
    {
        var parser = new TSql160Parser(true);
        var script = (TSqlScript)parser.Parse(new StringReader(sql), out var errors);
        if (errors.Count > 0)
        {
            var e = errors[0];
            var near = sql.Length > e.Offset ? new string(sql.Skip(e.Offset).TakeWhile(ch => !char.IsWhiteSpace(ch)).Take(30).ToArray()) : "";
            var m = Regex.Match(e.Message, "near (.*?)\\.?$");
            throw new SqlError(102, $"Incorrect syntax near '{(m.Success ? m.Groups[1].Value.Trim('\'') : near)}'.", 15);
        }
        return script.Batches.SelectMany(b => b.Statements).ToList();
    }

    public void RunBatch(Session s, string sql, Dictionary<string, (string, object)> pars, IOut o)
    {
        // One lock runs each session's batch on the single SQLite connection in turn and points
        // Current at the caller, so statements of two sessions never interleave through this entry
        // point, unlike SQL Server, where sessions run concurrently and can block each other.
        lock (Gate)
        {
            if (!Sessions.Contains(s)) Sessions.Add(s);
            Current = s;
            var bulk = Regex.Match(sql, @"^\s*insert\s+bulk\s+(.+?)\s*\(", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (bulk.Success) { s.BulkTarget = bulk.Groups[1].Value; return; }
            var parser = new TSql160Parser(true);
            var script = (TSqlScript)parser.Parse(new StringReader(sql), out var errors);
            if (errors.Count > 0) Parse(sql);
            foreach (var batch in script.Batches)
            {
                var sc = new Scope(s, o);
                if (pars != null) foreach (var (k, (t, v)) in pars) sc.Declare(k, t, v);
                Run(sc, batch.Statements);
            }
        }
    }

    /// <summary>An RPC call: sp_executesql, the prepare family, or a stored procedure by name.</summary>
    public int RunRpc(Session s, string name, List<RpcParam> pars, IOut o)
    {
        lock (Gate)
        {
            if (!Sessions.Contains(s)) Sessions.Add(s);
            Current = s;
            string lname = name.ToLowerInvariant();
            if (lname.EndsWith("sp_executesql"))
            {
                var sc = new Scope(s, o);
                var declared = pars.Count > 1 ? DeclaredTypes(pars[1].Value as string) : new();
                foreach (var p in pars.Skip(2)) sc.Declare(p.Name, declared.TryGetValue(p.Name, out var dt) ? dt : p.Type, p.Value);
                var parsed = Parse((string)pars[0].Value);
                bool noCount = s.NoCount;
                try { Run(sc, parsed); } finally { s.NoCount = noCount; }
                foreach (var p in pars.Skip(2).Where(p => p.Output)) p.Value = sc.Get(p.Name);
                return 0;
            }
            var scope = new Scope(s, o);
            var args = pars.Select(p => (p.Name, p.Value, p.Output)).ToList();
            var outs = new Dictionary<string, object>();
            int rc = CallProcedure(scope, name, args, outs);
            foreach (var p in pars.Where(p => p.Output)) if (outs.TryGetValue(p.Name, out var v)) p.Value = v;
            return rc;
        }
    }

    /// <summary>The rows of a bulk load (SqlBulkCopy) into the table named by the INSERT BULK before it.</summary>
    public long BulkInsert(Session s, List<string> cols, List<object[]> rows)
    {
        lock (Gate)
        {
            Current = s;
            var target = (SchemaObjectName)((NamedTableReference)((SelectStatement)Parse("SELECT * FROM " + s.BulkTarget)[0]).QueryExpression.As<QuerySpecification>().FromClause.TableReferences[0]).SchemaObject;
            var (db, table, _) = new Translator(new Scope(s, null)).Table(target);
            using var cmd = Command($"INSERT INTO {Q(db)}.{Q(table)} ({string.Join(", ", cols.Select(Q))}) VALUES ({string.Join(", ", cols.Select((_, i) => "$b" + i))})", null);
            for (int i = 0; i < cols.Count; i++) cmd.Parameters.Add(new SqliteParameter("$b" + i, DBNull.Value));
            try { foreach (var row in rows) { for (int i = 0; i < row.Length; i++) cmd.Parameters[i].Value = Values.ToSqlite(row[i]) ?? DBNull.Value; cmd.ExecuteNonQuery(); } }
            catch (SqliteException e) { throw Map(e); }
            return rows.Count;
        }
    }

    static Dictionary<string, string> DeclaredTypes(string decl)
    {
        var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        if (string.IsNullOrWhiteSpace(decl)) return d;
        foreach (Match m in Regex.Matches(decl, @"(@\w+)\s+(\w+(\s*\([^)]*\))?)"))
            d[m.Groups[1].Value] = m.Groups[2].Value.ToLowerInvariant().Replace(" ", "");
        return d;
    }
}
