// Stand-in for Microsoft SQL Server: turns parsed T-SQL expressions and queries (ScriptDom) into SQLite SQL.
using System.Text;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

/// <summary>A table in scope of a query: its alias and the real table, for typing column references.</summary>
record ScopeTable(string Alias, string Db, string Table, Dictionary<string, string> Cols = null);

class Translator
{
    readonly Engine E; readonly Session S; readonly Scope Sc;
    public readonly List<SqliteParameter> Pars = new();
    readonly List<List<ScopeTable>> scopes = new();
    int n;
    public Translator(Scope sc) { Sc = sc; S = sc.Session; E = S.Engine; }

    public string Param(object v)
    {
        var name = "$p" + Pars.Count;
        Pars.Add(new SqliteParameter(name, Values.ToSqlite(v) ?? DBNull.Value));
        return name;
    }

    public static string Q(string id) => "`" + id.Replace("`", "``") + "`";
    public static string Lit(string s) => "'" + s.Replace("'", "''") + "'";

    // ---------- names ----------
    /// <summary>Resolves a table name to (sqlite schema, table name, default alias); null db = catalog view.</summary>
    public (string db, string table, string alias) Table(SchemaObjectName o)
    {
        string baseName = o.BaseIdentifier.Value, schema = o.SchemaIdentifier?.Value, db = o.DatabaseIdentifier?.Value;
        if (baseName.StartsWith("#")) return ("temp", S.TempName(baseName), baseName);
        if (schema == null && db == null && Sc.Pseudo != null && Sc.Pseudo.TryGetValue(baseName, out var pseudo)) return ("temp", pseudo, baseName);
        db = E.Attach(db ?? S.Db);
        string t = string.IsNullOrEmpty(schema) || schema.Equals("dbo", StringComparison.OrdinalIgnoreCase) ? baseName : schema + "." + baseName;
        return (db, t, baseName);
    }

    string TableSql(SchemaObjectName o, string alias, List<ScopeTable> scope)
    {
        var (db, t, a) = Table(o);
        alias ??= Unique(db, t, a, scope);
        var cat = Catalog.View(E, S, o, db);
        if (cat != null) { scope?.Add(new ScopeTable(alias, null, null)); return "(" + cat + " LIMIT -1) AS " + Q(alias); } // LIMIT: built once, not per row of a join
        if (!E.TableExists(db, t) && E.ViewSql(db, t) is (string view, var cols)) { scope?.Add(new ScopeTable(alias, null, null, cols)); return "(" + view + ") AS " + Q(alias); }
        scope?.Add(new ScopeTable(alias, db, t));
        return Q(db) + "." + Q(t) + " AS " + Q(alias);
    }

    /// <summary>A table's default alias, made distinct when a table of that name from another database is already in scope (Inventory.dbo.X beside tempdb.dbo.X).</summary>
    public string Unique(string db, string t, string alias, List<ScopeTable> scope = null) =>
        scopes.Append(scope ?? new()).SelectMany(x => x).Any(x => x.Alias.Equals(alias, StringComparison.OrdinalIgnoreCase) && !(x.Db == db && x.Table == t)) ? db + "." + alias : alias;

    // ---------- queries ----------
    public List<string> Names; // column names of the outermost select (null for *)
    public List<string> Types;

    public string Select(SelectStatement s) => Query(s.QueryExpression, true, s.WithCtesAndXmlNamespaces);

    public string Query(QueryExpression q, bool top = false, WithCtesAndXmlNamespaces with = null)
    {
        var sb = new StringBuilder();
        if (with != null && with.CommonTableExpressions.Count > 0)
        {
            sb.Append("WITH ");
            sb.Append(string.Join(", ", with.CommonTableExpressions.Select(c => Q(c.ExpressionName.Value) + (c.Columns.Count > 0 ? "(" + string.Join(",", c.Columns.Select(x => Q(x.Value))) + ")" : "") + " AS (" + Query(c.QueryExpression) + ")")));
            sb.Append(' ');
        }
        sb.Append(QueryBody(q, top));
        return sb.ToString();
    }

    string QueryBody(QueryExpression q, bool top)
    {
        string body; QuerySpecification spec = q as QuerySpecification;
        switch (q)
        {
            case QuerySpecification qs: body = Spec(qs, top); break;
            case BinaryQueryExpression b:
                {
                    string op = b.BinaryQueryExpressionType switch { BinaryQueryExpressionType.Union => b.All ? "UNION ALL" : "UNION", BinaryQueryExpressionType.Except => "EXCEPT", _ => "INTERSECT" };
                    body = Operand(b.FirstQueryExpression, top) + " " + op + " " + Operand(b.SecondQueryExpression, false);
                    break;
                }
            case QueryParenthesisExpression p: body = "SELECT * FROM (" + Query(p.QueryExpression, top) + ")"; break;
            default: throw Unsupported(q);
        }
        var sb = new StringBuilder(body);
        if (q.OrderByClause != null)
        {
            if (spec != null) scopes.Add(specScope);
            sb.Append(" ORDER BY ").Append(string.Join(", ", q.OrderByClause.OrderByElements.Select(o => OrderItem(o, spec))));
            if (spec != null) scopes.RemoveAt(scopes.Count - 1);
        }
        var topf = spec?.TopRowFilter;
        if (q.OffsetClause != null)
            sb.Append(" LIMIT ").Append(Expr(q.OffsetClause.FetchExpression)).Append(" OFFSET ").Append(Expr(q.OffsetClause.OffsetExpression));
        else if (topf != null)
        {
            string nexpr = Expr(topf.Expression);
            if (topf.Percent)
                return "SELECT * FROM (" + sb + ") LIMIT (SELECT CAST((COUNT(*) * (" + nexpr + ") + 99.999) / 100 AS INTEGER) FROM (" + body + "))";
            sb.Append(" LIMIT ").Append(nexpr);
        }
        return sb.ToString();
    }

    string Operand(QueryExpression q, bool top)
    {
        var s = QueryBody(q, top);
        return q.OrderByClause != null || (q is QuerySpecification qs && qs.TopRowFilter != null) || q is QueryParenthesisExpression ? "SELECT * FROM (" + s + ")" : s;
    }

    List<ScopeTable> specScope = new();

    string OrderItem(ExpressionWithSortOrder o, QuerySpecification spec)
    {
        string e;
        if (o.Expression is IntegerLiteral il) e = il.Value;
        else e = Expr(o.Expression);
        return e + (o.SortOrder == SortOrder.Descending ? " DESC" : "");
    }

    public string Spec(QuerySpecification qs, bool top)
    {
        var scope = new List<ScopeTable>();
        scopes.Add(scope);
        var sb = new StringBuilder("SELECT ");
        if (qs.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
        string from = qs.FromClause != null ? From(qs.FromClause, scope) : null;
        var names = new List<string>(); var types = new List<string>(); var items = new List<string>();
        foreach (var el in qs.SelectElements)
        {
            switch (el)
            {
                case SelectScalarExpression se:
                    {
                        string name = se.ColumnName?.Value ?? (se.Expression is ColumnReferenceExpression cr && cr.ColumnType == ColumnType.Regular ? cr.MultiPartIdentifier.Identifiers.Last().Value : "");
                        items.Add(Expr(se.Expression) + " AS " + Q(name == "" ? "__e" + (n++) : name));
                        names?.Add(name); types.Add(TypeOf(se.Expression));
                        break;
                    }
                case SelectStarExpression star:
                    {
                        var q = star.Qualifier?.Identifiers.Last().Value;
                        var tabs = scope.Where(x => q == null || x.Alias.Equals(q, StringComparison.OrdinalIgnoreCase)).ToList();
                        Dictionary<string, string> Cols(ScopeTable x) => x.Table != null ? E.Columns(x.Db, x.Table) : x.Cols?.ContainsKey("") == false ? x.Cols : null;
                        if (names == null || tabs.Count == 0 || tabs.Any(x => !(Cols(x)?.Count > 0))) { items.Add(q != null ? Q(q) + ".*" : "*"); names = null; break; }
                        foreach (var x in tabs)
                            foreach (var (col, type) in Cols(x))
                            { items.Add(Q(x.Alias) + "." + Q(col) + " AS " + Q(col)); names.Add(col); types.Add(type); }
                        break;
                    }
                case SelectSetVariable sv:
                    items.Add(Expr(sv.Expression) + " AS " + Q(sv.Variable.Name));
                    names?.Add(sv.Variable.Name); types.Add(TypeOf(sv.Expression)); break;
                default: throw Unsupported(el);
            }
        }
        sb.Append(string.Join(", ", items));
        if (from != null) sb.Append(" FROM ").Append(from);
        if (qs.WhereClause != null) sb.Append(" WHERE ").Append(Bool(qs.WhereClause.SearchCondition));
        if (qs.GroupByClause != null)
            sb.Append(" GROUP BY ").Append(string.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(g => g is ExpressionGroupingSpecification eg ? Expr(eg.Expression) : throw Unsupported(g))));
        if (qs.HavingClause != null) sb.Append(" HAVING ").Append(Bool(qs.HavingClause.SearchCondition));
        scopes.RemoveAt(scopes.Count - 1);
        specScope = scope;
        if (top && Names == null) { Names = names; Types = names == null ? null : types; }
        return sb.ToString();
    }

    public string From(FromClause f, List<ScopeTable> scope) => string.Join(", ", f.TableReferences.Select(t => TableRef(t, scope)));

    public string TableRef(TableReference t, List<ScopeTable> scope)
    {
        switch (t)
        {
            case NamedTableReference nt: return TableSql(nt.SchemaObject, nt.Alias?.Value, scope);
            case QualifiedJoin j:
                {
                    string kind = j.QualifiedJoinType switch { QualifiedJoinType.Inner => "JOIN", QualifiedJoinType.LeftOuter => "LEFT JOIN", QualifiedJoinType.RightOuter => "RIGHT JOIN", _ => "FULL JOIN" };
                    string l = TableRef(j.FirstTableReference, scope), r = TableRef(j.SecondTableReference, scope);
                    if (j.SecondTableReference is JoinTableReference) r = "(" + r + ")";
                    return l + " " + kind + " " + r + " ON " + Bool(j.SearchCondition);
                }
            case UnqualifiedJoin u when u.UnqualifiedJoinType is UnqualifiedJoinType.CrossApply or UnqualifiedJoinType.OuterApply && u.SecondTableReference is QueryDerivedTable qd:
                {
                    // SQLite has no LATERAL: the correlated rows travel as a JSON array that json_each may take from the tables on its left
                    string l = TableRef(u.FirstTableReference, scope), alias = qd.Alias.Value;
                    var qs = qd.QueryExpression as QuerySpecification ?? throw Unsupported(qd);
                    var (cols, types) = Shape(qs);
                    string sql = Query(qd.QueryExpression);
                    scope.Add(new ScopeTable(alias, null, null)); Applied[alias] = (cols, types);
                    string r = "json_each((SELECT json_group_array(json_array(" + string.Join(", ", cols.Select((c, i) => "`__a`.`" + (c == "" ? "__e" : c) + "`")) + ")) FROM (" + sql + ") AS `__a`)) AS " + Q(alias);
                    return l + (u.UnqualifiedJoinType == UnqualifiedJoinType.OuterApply ? " LEFT JOIN " + r + " ON 1" : " CROSS JOIN " + r);
                }
            case UnqualifiedJoin u:
                {
                    string l = TableRef(u.FirstTableReference, scope), r = TableRef(u.SecondTableReference, scope);
                    if (u.SecondTableReference is JoinTableReference) r = "(" + r + ")";
                    return l + (u.UnqualifiedJoinType == UnqualifiedJoinType.OuterApply ? " LEFT JOIN " + r + " ON 1" : " CROSS JOIN " + r);
                }
            case JoinParenthesisTableReference jp: return "(" + TableRef(jp.Join, scope) + ")";
            case QueryDerivedTable qd:
                {
                    var (dc, dt) = Shape(qd.QueryExpression);
                    var shape = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    for (int i = 0; i < dc.Count; i++) shape.TryAdd(qd.Columns.Count > i ? qd.Columns[i].Value : dc[i], dt[i]);
                    scope.Add(new ScopeTable(qd.Alias.Value, null, null, shape));
                    string sql = Query(qd.QueryExpression);
                    if (qd.Columns.Count > 0)
                        return "(WITH `__d`(" + string.Join(", ", qd.Columns.Select(c => Q(c.Value))) + ") AS (" + sql + ") SELECT * FROM `__d`) AS " + Q(qd.Alias.Value);
                    return "(" + sql + ") AS " + Q(qd.Alias.Value);
                }
            case InlineDerivedTable id:
                {
                    scope.Add(new ScopeTable(id.Alias.Value, null, null));
                    var rows = id.RowValues.Select(r => "(" + string.Join(", ", r.ColumnValues.Select(Expr)) + ")");
                    var cols = id.Columns.Select((c, i) => "column" + (i + 1) + " AS " + Q(c.Value));
                    return "(SELECT " + string.Join(", ", cols) + " FROM (VALUES " + string.Join(", ", rows) + ")) AS " + Q(id.Alias.Value);
                }
            case GlobalFunctionTableReference g when g.Name.Value.Equals("string_split", StringComparison.OrdinalIgnoreCase):
                {
                    string alias = g.Alias?.Value ?? "string_split"; scope.Add(new ScopeTable(alias, null, null));
                    return "(SELECT value FROM json_each(t_splitjson(" + Expr(g.Parameters[0]) + ", " + Expr(g.Parameters[1]) + "))) AS " + Q(alias);
                }
            case SchemaObjectFunctionTableReference sf when sf.Parameters.Any(Correlated) && E.InlineFunction(S, sf.SchemaObject) is FunctionStatementBody f:
                {
                    // arguments that name columns of the query (dbo.fnSplitTable(td.usucrea, ',')): the inline function's query takes the
                    // place of the call, its parameters standing for the arguments
                    string alias = sf.Alias?.Value ?? sf.SchemaObject.BaseIdentifier.Value;
                    var args = sf.Parameters.Select(p => "(" + Expr(p) + ")").ToList();
                    var saved = new Dictionary<string, (string sql, string type)>(inlined, StringComparer.OrdinalIgnoreCase);
                    for (int i = 0; i < f.Parameters.Count; i++) inlined[f.Parameters[i].VariableName.Value] = (i < args.Count ? args[i] : "NULL", TypeName(f.Parameters[i].DataType));
                    var body = ((SelectFunctionReturnType)f.ReturnType).SelectStatement.QueryExpression;
                    var (fc, ft) = Shape(body);
                    string sql = Query(body);
                    inlined.Clear(); foreach (var kv in saved) inlined[kv.Key] = kv.Value;
                    var shape = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    for (int i = 0; i < fc.Count; i++) shape.TryAdd(fc[i], ft[i]);
                    scope.Add(new ScopeTable(alias, null, null, shape));
                    return "(" + sql + ") AS " + Q(alias);
                }
            case SchemaObjectFunctionTableReference sf:
                {
                    string alias = sf.Alias?.Value ?? sf.SchemaObject.BaseIdentifier.Value;
                    var args = sf.Parameters.Select(p => Sc.Eval(p)).ToArray();
                    string tmp = E.TableFunction(Sc, sf.SchemaObject, args);
                    scope.Add(new ScopeTable(alias, "temp", tmp["temp.`".Length..^1])); // its columns keep the function's types
                    return tmp + " AS " + Q(alias);
                }
            case VariableTableReference vt:
                {
                    string alias = vt.Alias?.Value ?? vt.Variable.Name; scope.Add(new ScopeTable(alias, "temp", S.TempName(vt.Variable.Name)));
                    return "temp." + Q(S.TempName(vt.Variable.Name)) + " AS " + Q(alias);
                }
            default: throw Unsupported(t);
        }
    }

    // ---------- boolean ----------
    public string Bool(BooleanExpression b)
    {
        switch (b)
        {
            case BooleanBinaryExpression bb: return "(" + Bool(bb.FirstExpression) + (bb.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + Bool(bb.SecondExpression) + ")";
            case BooleanNotExpression nb: return "NOT (" + Bool(nb.Expression) + ")";
            case BooleanParenthesisExpression pb: return "(" + Bool(pb.Expression) + ")";
            case BooleanIsNullExpression isn: return Expr(isn.Expression) + (isn.IsNot ? " IS NOT NULL" : " IS NULL");
            case BooleanComparisonExpression c:
                {
                    string op = c.ComparisonType switch
                    {
                        BooleanComparisonType.Equals => "=", BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<",
                        BooleanComparisonType.GreaterThanOrEqualTo or BooleanComparisonType.NotLessThan => ">=",
                        BooleanComparisonType.LessThanOrEqualTo or BooleanComparisonType.NotGreaterThan => "<=", _ => "<>"
                    };
                    var (l, r) = Pair(c.FirstExpression, c.SecondExpression);
                    return l + " " + op + " " + r;
                }
            case BooleanTernaryExpression t:
                {
                    string ta = TypeOf(t.FirstExpression), a = Expr(t.FirstExpression), lo = As(t.SecondExpression, ta), hi = As(t.ThirdExpression, ta);
                    return a + (t.TernaryExpressionType == BooleanTernaryExpressionType.NotBetween ? " NOT" : "") + " BETWEEN " + lo + " AND " + hi;
                }
            case InPredicate ip:
                {
                    string ta = TypeOf(ip.Expression);
                    string list = ip.Subquery != null ? Query(ip.Subquery.QueryExpression) : string.Join(", ", ip.Values.Select(v => As(v, ta)));
                    return Expr(ip.Expression) + (ip.NotDefined ? " NOT IN (" : " IN (") + list + ")";
                }
            case LikePredicate lp:
                return Expr(lp.FirstExpression) + (lp.NotDefined ? " NOT LIKE " : " LIKE ") + Expr(lp.SecondExpression) + (lp.EscapeExpression != null ? " ESCAPE " + Expr(lp.EscapeExpression) : "");
            case ExistsPredicate ep: return "EXISTS (" + Query(ep.Subquery.QueryExpression) + ")";
            case SubqueryComparisonPredicate sq:
                {
                    // x op ANY (q): some row of q holds; x op ALL (q): no row of q fails
                    string op = sq.ComparisonType switch { BooleanComparisonType.Equals => "=", BooleanComparisonType.GreaterThan => ">", BooleanComparisonType.LessThan => "<", BooleanComparisonType.GreaterThanOrEqualTo => ">=", BooleanComparisonType.LessThanOrEqualTo => "<=", _ => "<>" };
                    bool all = sq.SubqueryComparisonPredicateType == SubqueryComparisonPredicateType.All;
                    return (all ? "NOT " : "") + "EXISTS (WITH `__q`(`__v`) AS (" + Query(sq.Subquery.QueryExpression) + ") SELECT 1 FROM `__q` WHERE " + (all ? "NOT " : "") + "(" + Expr(sq.Expression) + " " + op + " `__v`))";
                }
            default: throw Unsupported(b);
        }
    }

    (string, string) Pair(ScalarExpression a, ScalarExpression b) => (As(a, TypeOf(b)), As(b, TypeOf(a)));
    /// <summary>e, converted where SQL Server's type precedence converts it to the other side's type (a string to a date or a number).</summary>
    string As(ScalarExpression e, string other)
    {
        string t = TypeOf(e);
        if (Values.IsDateType(other) && !Values.IsDateType(t)) return "t_dt(" + Expr(e) + ")";
        return Values.IsNumericType(other) && Values.IsStringType(t) ? "CAST(" + Expr(e) + " AS NUMERIC)" : Expr(e);
    }

    // ---------- scalar ----------
    public string Expr(ScalarExpression e)
    {
        switch (e)
        {
            case null: return "NULL";
            case IntegerLiteral i: return i.Value;
            case NumericLiteral nl: return nl.Value;
            case RealLiteral rl: return rl.Value;
            case MoneyLiteral ml: return ml.Value.TrimStart('$');
            case StringLiteral s: return Lit(s.Value);
            case NullLiteral: return "NULL";
            case BinaryLiteral bl: return "X'" + bl.Value[2..] + (bl.Value.Length % 2 == 1 ? "0" : "") + "'";
            case DefaultLiteral: return "DEFAULT";
            case VariableReference v: return inlined.TryGetValue(v.Name, out var iv) ? iv.sql : Param(Sc.Get(v.Name));
            case GlobalVariableExpression g: return Param(Sc.Global(g.Name));
            case ParenthesisExpression p: return "(" + Expr(p.Expression) + ")";
            case UnaryExpression u when u.UnaryExpressionType == UnaryExpressionType.BitwiseNot && TypeOf(u.Expression) == "bit": return "(NOT (" + Expr(u.Expression) + "))"; // ~ of a bit flips it (EF: ~CAST(x ^ 1 AS bit))
            case UnaryExpression u: return (u.UnaryExpressionType == UnaryExpressionType.Negative ? "-" : u.UnaryExpressionType == UnaryExpressionType.BitwiseNot ? "~" : "") + Expr(u.Expression);
            case ColumnReferenceExpression c: return Column(c);
            case BinaryExpression b: return Binary(b);
            case ScalarSubquery sq: return "(" + Query(sq.QueryExpression) + ")";
            case SearchedCaseExpression sc:
                return "CASE " + string.Join(" ", sc.WhenClauses.Select(w => "WHEN " + Bool(w.WhenExpression) + " THEN " + Expr(w.ThenExpression))) + (sc.ElseExpression != null ? " ELSE " + Expr(sc.ElseExpression) : "") + " END";
            case SimpleCaseExpression sc:
                return "CASE " + Expr(sc.InputExpression) + " " + string.Join(" ", sc.WhenClauses.Select(w => "WHEN " + Expr(w.WhenExpression) + " THEN " + Expr(w.ThenExpression))) + (sc.ElseExpression != null ? " ELSE " + Expr(sc.ElseExpression) : "") + " END";
            case CoalesceExpression co: return "coalesce(" + string.Join(", ", co.Expressions.Select(Expr)) + ")";
            case NullIfExpression ni: return "nullif(" + Expr(ni.FirstExpression) + ", " + Expr(ni.SecondExpression) + ")";
            case IIfCall ii: return "CASE WHEN " + Bool(ii.Predicate) + " THEN " + Expr(ii.ThenExpression) + " ELSE " + Expr(ii.ElseExpression) + " END";
            case CastCall cc: return Convert(cc.DataType, cc.Parameter, null, false);
            case TryCastCall tc: return Convert(tc.DataType, tc.Parameter, null, true);
            case ConvertCall cv: return Convert(cv.DataType, cv.Parameter, cv.Style, false);
            case TryConvertCall tv: return Convert(tv.DataType, tv.Parameter, tv.Style, true);
            // A negative length gives an empty string here through SQLite's substr, whereas SQL
            // Server's LEFT raises an invalid length error.
            case LeftFunctionCall lf: return "substr(" + Expr(lf.Parameters[0]) + ", 1, " + Expr(lf.Parameters[1]) + ")";
            case RightFunctionCall rf: return "t_right(" + Expr(rf.Parameters[0]) + ", " + Expr(rf.Parameters[1]) + ")";
            // Every parameterless call other than CURRENT_TIMESTAMP gives the fixed 'dbo' in this
            // stub, whereas SQL Server's USER, SESSION_USER, CURRENT_USER and SYSTEM_USER report
            // the caller's actual user or login name.
            case ParameterlessCall pc: return pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp ? "t_getdate()" : "'dbo'";
            case FunctionCall f: return Function(f);
            default: throw Unsupported(e);
        }
    }

    string Column(ColumnReferenceExpression c)
    {
        if (c.ColumnType == ColumnType.Wildcard) return c.MultiPartIdentifier == null ? "*" : Q(c.MultiPartIdentifier.Identifiers.Last().Value) + ".*";
        // ROWGUIDCOL is read as SQLite's integer rowid here, unlike SQL Server, which gives the
        // value of the table's uniqueidentifier column marked ROWGUIDCOL.
        if (c.ColumnType == ColumnType.IdentityCol || c.ColumnType == ColumnType.RowGuidCol) return "rowid";
        var ids = c.MultiPartIdentifier.Identifiers;
        if (Applied.Count > 0 && AppliedColumn(ids) is (string ap, int ai) && ap != null) return "json_extract(" + Q(ap) + ".value, '$[" + ai + "]')";
        if (ids.Count == 1 && Qualify != null)
            for (int i = scopes.Count - 1; i >= 0; i--)
            {
                var owner = scopes[i].FirstOrDefault(x => x.Table == null || E.ColumnTypeOf(x.Db, x.Table, ids[0].Value) != null);
                if (owner == null) continue;
                if (owner.Table != null && owner.Alias.Equals(Qualify, StringComparison.OrdinalIgnoreCase)) return Q(owner.Alias) + "." + Q(ids[0].Value);
                break;
            }
        if (ids.Count == 1) return Q(ids[0].Value);
        string tab = ids[ids.Count - 2].Value;
        if (ids.Count == 3 || ids.Count == 4 && E.DatabaseExists(ids[0].Value))
        {
            // db.schema.table.column: the table in scope with that name in that database
            var (db, t, _) = Table(new SchemaObjectName { Identifiers = { ids.Count > 3 ? ids[^4] : new Identifier { Value = S.Db }, ids[^3], ids[^2] } });
            tab = scopes.SelectMany(x => x).FirstOrDefault(x => x.Db == db && t.Equals(x.Table, StringComparison.OrdinalIgnoreCase))?.Alias ?? tab;
        }
        if (tab.StartsWith("@")) tab = S.TempAliasOf(tab);
        return Q(tab) + "." + Q(ids[^1].Value);
    }

    string Binary(BinaryExpression b)
    {
        string l = Expr(b.FirstExpression), r = Expr(b.SecondExpression);
        switch (b.BinaryExpressionType)
        {
            case BinaryExpressionType.Add:
                {
                    string tl = TypeOf(b.FirstExpression), tr = TypeOf(b.SecondExpression);
                    if (Values.IsDateType(tl) && Values.IsNumericType(tr)) return "t_dateadd('day', " + r + ", " + l + ")";
                    if (Values.IsStringType(tl) && Values.IsStringType(tr)) return "(" + l + " || " + r + ")";
                    if (Values.IsNumericType(tl) && Values.IsNumericType(tr)) return "(" + l + " + " + r + ")";
                    return "t_add(" + l + ", " + r + ")";
                }
            case BinaryExpressionType.Subtract:
                if (Values.IsDateType(TypeOf(b.FirstExpression)) && Values.IsNumericType(TypeOf(b.SecondExpression))) return "t_dateadd('day', -(" + r + "), " + l + ")";
                return "(" + l + " - " + r + ")";
            case BinaryExpressionType.Multiply: return "(" + l + " * " + r + ")";
            case BinaryExpressionType.Divide: return "t_div(" + l + ", " + r + ")";
            case BinaryExpressionType.Modulo: return "(" + l + " % " + r + ")";
            case BinaryExpressionType.BitwiseAnd: return "(" + l + " & " + r + ")";
            case BinaryExpressionType.BitwiseOr: return "(" + l + " | " + r + ")";
            default: return "((" + l + " | " + r + ") - (" + l + " & " + r + "))";
        }
    }

    public static string TypeName(DataTypeReference dt)
    {
        string name = dt.Name.BaseIdentifier.Value.ToLowerInvariant();
        if (dt is ParameterizedDataTypeReference p && p.Parameters.Count > 0) name += "(" + string.Join(",", p.Parameters.Select(x => x.Value.ToLowerInvariant())) + ")";
        return name;
    }

    string Convert(DataTypeReference dt, ScalarExpression v, ScalarExpression style, bool tryConv)
        => "t_convert(" + Lit(TypeName(dt)) + ", " + Expr(v) + ", " + (style != null ? Expr(style) : "NULL") + ", " + Lit(TypeOf(v) ?? "") + ", " + (tryConv ? 1 : 0) + ")";

    static readonly HashSet<string> DateParts = new(StringComparer.OrdinalIgnoreCase) { "year", "yy", "yyyy", "quarter", "qq", "q", "month", "mm", "m", "dayofyear", "dy", "y", "day", "dd", "d", "week", "wk", "ww", "weekday", "dw", "w", "hour", "hh", "minute", "mi", "n", "second", "ss", "s", "millisecond", "ms" };
    string Part(ScalarExpression e) => e is ColumnReferenceExpression c && c.MultiPartIdentifier.Identifiers.Count == 1 ? Lit(c.MultiPartIdentifier.Identifiers[0].Value.ToLowerInvariant()) : e is IdentifierLiteral il ? Lit(il.Value.ToLowerInvariant()) : Expr(e);

    string Function(FunctionCall f)
    {
        string name = f.FunctionName.Value.ToLowerInvariant();
        var a = f.Parameters;
        string A(int i) => Expr(a[i]);
        string All() => string.Join(", ", a.Select(Expr));
        if (f.CallTarget != null)
        {
            var target = ((MultiPartIdentifierCallTarget)f.CallTarget).MultiPartIdentifier.Identifiers;
            string db = target.Count >= 2 ? target[^2].Value : S.Db;
            return "t_udf(" + Lit(E.Attach(db) + "." + f.FunctionName.Value) + (a.Count > 0 ? ", " + All() : "") + ")";
        }
        string over = f.OverClause != null ? " OVER (" + (f.OverClause.Partitions.Count > 0 ? "PARTITION BY " + string.Join(", ", f.OverClause.Partitions.Select(Expr)) : "") + (f.OverClause.OrderByClause != null ? " ORDER BY " + string.Join(", ", f.OverClause.OrderByClause.OrderByElements.Select(o => OrderItem(o, null))) : "") + ")" : "";
        string distinct = f.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "";
        switch (name)
        {
            case "isnull": return "ifnull(" + A(0) + ", " + As(a[1], TypeOf(a[0])) + ")";
            case "getdate": case "sysdatetime": case "current_timestamp": return "t_getdate()";
            case "getutcdate": case "sysutcdatetime": return "t_getutcdate()";
            case "datediff": case "datediff_big": return "t_datediff(" + Part(a[0]) + ", " + A(1) + ", " + A(2) + ")";
            case "dateadd": return "t_dateadd(" + Part(a[0]) + ", " + A(1) + ", " + A(2) + ")";
            case "datepart": return "t_datepart(" + Part(a[0]) + ", " + A(1) + ")";
            case "datename": return "t_datename(" + Part(a[0]) + ", " + A(1) + ")";
            case "year": case "month": case "day": return "t_datepart('" + name + "', " + A(0) + ")";
            case "len": return "t_len(" + A(0) + ")";
            // Counts the bytes of the value's SQLite text or blob form, so in a UTF-8 database
            // N'abc' gives 3 where SQL Server gives 6, and the int 123 gives 3 where SQL Server
            // gives 4.
            case "datalength": return "length(CAST(" + A(0) + " AS BLOB))";
            case "ltrim": return "ltrim(" + A(0) + ", ' ')";
            case "rtrim": return "rtrim(" + A(0) + ", ' ')";
            case "trim": return "trim(" + A(0) + ", ' ')";
            case "substring": return "substr(" + All() + ")";
            case "charindex": return "t_charindex(" + All() + ")";
            case "upper": case "lower": case "abs": case "coalesce": case "nullif": case "reverse": case "sign": case "sqrt": case "exp": case "pi":
                return name + "(" + All() + ")";
            case "replace": case "replicate": case "space": case "str": case "round": case "ceiling": case "floor": case "power": case "isnumeric": case "isdate": case "format": case "newid": case "object_id": case "db_id": case "ident_current": case "quotename":
                return "t_" + name + "(" + All() + ")";
            // Only the last argument is passed on, so DATABASEPROPERTYEX ignores the database it
            // names here, unlike SQL Server, which reads the property of that database.
            case "serverproperty": case "databasepropertyex": return "t_property(" + A(a.Count - 1) + ")";
            case "concat": return "(" + string.Join(" || ", a.Select(x => "ifnull(" + Expr(x) + ", '')")) + ")";
            case "host_name": return Lit(S.Host);
            case "db_name": return a.Count == 0 ? Lit(S.Db) : "t_db_name(" + A(0) + ")";
            // Membership checks always give 1 in this stub, whereas SQL Server returns 1, 0 or
            // NULL according to the caller's actual role or group membership.
            case "is_member": case "is_srvrolemember": return "1";
            // Any argument is ignored and 'dbo' is returned, whereas SQL Server gives the real
            // schema of the object or schema id passed.
            case "object_schema_name": case "schema_name": return "'dbo'";
            case "schema_id": return a.Count == 0 ? "1" : "CASE lower(" + A(0) + ") WHEN 'dbo' THEN 1 WHEN 'sys' THEN 4 END"; // other schemas: CREATE SCHEMA is taken as done
            // OBJECT_NAME's optional database id argument is ignored, and the id is looked up only
            // in the session's current database, unlike SQL Server, which searches the database
            // given as the second argument.
            case "object_name": return "(SELECT name FROM (" + Catalog.View(E, S, new SchemaObjectName { Identifiers = { new Identifier { Value = "sysobjects" } } }, E.Attach(S.Db)) + ") WHERE id = " + A(0) + ")";
            // All of these give the fixed name 'sa' here, whereas SQL Server returns the current
            // login or database user name.
            case "suser_sname": case "suser_name": case "user_name": case "current_user": case "system_user": return "'sa'";
            case "app_name": return Lit(S.AppName ?? "");
            case "scope_identity": return Param(S.ScopeIdentity);
            case "@@identity": return Param(S.Identity);
            case "count": return "count(" + distinct + (a.Count == 0 || a[0] is ColumnReferenceExpression { ColumnType: ColumnType.Wildcard } ? "*" : A(0)) + ")" + over;
            case "count_big": return "count(" + distinct + (a[0] is ColumnReferenceExpression { ColumnType: ColumnType.Wildcard } ? "*" : A(0)) + ")" + over;
            case "sum": case "max": case "min": case "avg": return name + "(" + distinct + A(0) + ")" + over;
            case "row_number": case "rank": case "dense_rank": case "ntile": case "lag": case "lead": case "first_value": case "last_value": return name + "(" + All() + ")" + over;
            case "string_agg": return "group_concat(" + A(0) + ", " + A(1) + ")";
            default:
                if (E.FunctionExists(S.Db, f.FunctionName.Value)) return "t_udf(" + Lit(E.Attach(S.Db) + "." + f.FunctionName.Value) + (a.Count > 0 ? ", " + All() : "") + ")";
                throw new SqlError(195, $"'{f.FunctionName.Value}' is not a recognized built-in function name.");
        }
    }

    // ---------- types ----------
    /// <summary>The SQL Server type of an expression where it can be told without running it (null: decided from the values).</summary>
    public string TypeOf(ScalarExpression e)
    {
        switch (e)
        {
            // Every integer literal is typed int here, while SQL Server types a literal outside
            // the int range, such as 3000000000, as numeric.
            case IntegerLiteral: return "int";
            // The dot is counted among the digits, so 1.50 is typed numeric(4,2) here where SQL
            // Server types it numeric(3,2).
            case NumericLiteral nl: { int dot = nl.Value.IndexOf('.'); return $"numeric({nl.Value.Length},{(dot < 0 ? 0 : nl.Value.Length - dot - 1)})"; }
            case RealLiteral: return "float";
            case MoneyLiteral: return "money";
            case StringLiteral s: return s.IsNational ? "nvarchar" : "varchar";
            case ParenthesisExpression p: return TypeOf(p.Expression);
            case UnaryExpression u: return TypeOf(u.Expression);
            case VariableReference v: return inlined.TryGetValue(v.Name, out var iv) ? iv.type : Sc.TypeOf(v.Name);
            case GlobalVariableExpression g: return g.Name.ToLowerInvariant() is "@@identity" or "@@version" or "@@servername" ? (g.Name.Length > 10 ? "nvarchar" : "numeric(38,0)") : "int";
            case CastCall c: return TypeName(c.DataType);
            case ConvertCall c: return TypeName(c.DataType);
            case TryCastCall c: return TypeName(c.DataType);
            case TryConvertCall c: return TypeName(c.DataType);
            case ColumnReferenceExpression c when Applied.Count > 0 && AppliedColumn(c.MultiPartIdentifier.Identifiers) is (string ap, int ai) && ap != null: return Applied[ap].types[ai];
            case ColumnReferenceExpression c: return ColumnTypeOfRef(c);
            case ScalarSubquery sq when sq.QueryExpression is QuerySpecification qs && qs.SelectElements.Count == 1 && qs.SelectElements[0] is SelectScalarExpression se:
                {
                    var scope = new List<ScopeTable>(); scopes.Add(scope);
                    try { if (qs.FromClause != null) new Translator(Sc).From(qs.FromClause, scope); return TypeOf(se.Expression); }
                    catch { return null; } finally { scopes.Remove(scope); }
                }
            case SearchedCaseExpression sc: return Highest(sc.WhenClauses.Select(w => w.ThenExpression).Append(sc.ElseExpression));
            case SimpleCaseExpression sc: return Highest(sc.WhenClauses.Select(w => w.ThenExpression).Append(sc.ElseExpression));
            case CoalesceExpression co: return Highest(co.Expressions);
            case NullIfExpression ni: return TypeOf(ni.FirstExpression);
            case IIfCall ii: return Highest(new[] { ii.ThenExpression, ii.ElseExpression });
            case LeftFunctionCall or RightFunctionCall: return "varchar";
            case BinaryExpression b:
                {
                    string l = TypeOf(b.FirstExpression), r = TypeOf(b.SecondExpression);
                    if (b.BinaryExpressionType == BinaryExpressionType.Add && (Values.IsStringType(l) && (Values.IsStringType(r) || r == null) || l == null && Values.IsStringType(r))) return "varchar";
                    if (Values.IsDateType(l) && (b.BinaryExpressionType == BinaryExpressionType.Add || b.BinaryExpressionType == BinaryExpressionType.Subtract) && !Values.IsDateType(r)) return l;
                    if (l == null || r == null || !Values.IsNumericType(l) || !Values.IsNumericType(r)) return null;
                    return Values.Wider(l, r);
                }
            case FunctionCall f:
                {
                    string name = f.FunctionName.Value.ToLowerInvariant(); var a = f.Parameters;
                    switch (name)
                    {
                        case "count": case "len": case "charindex": case "datediff": case "datepart": case "year": case "month": case "day": case "row_number": case "rank": case "dense_rank": case "object_id": case "db_id": case "schema_id": case "isnumeric": case "isdate": case "sign" when a.Count > 0 && Values.IsIntType(TypeOf(a[0])): return "int";
                        case "count_big": return "bigint";
                        // SYSDATETIME is typed datetime here, where SQL Server gives datetime2(7),
                        // and SYSUTCDATETIME is not listed, so its type stays unknown.
                        case "getdate": case "sysdatetime": case "getutcdate": return "datetime";
                        case "dateadd": return Values.IsDateType(TypeOf(a[2])) ? TypeOf(a[2]) : "datetime";
                        case "isnull": case "max": case "min": case "abs": case "round": case "ceiling": case "floor": return a.Count > 0 ? TypeOf(a[0]) : null;
                        case "sum": { var t = a.Count > 0 ? TypeOf(a[0]) : null; return t == null ? null : Values.IsIntType(t) ? (t == "bigint" ? "bigint" : "int") : t.StartsWith("decimal") || t.StartsWith("numeric") ? "decimal(38," + TdsType.Of(t).Scale + ")" : t; }
                        // A decimal or numeric argument always gives scale 6 here, whereas SQL
                        // Server's AVG keeps the larger of the argument's scale and 6, so
                        // decimal(18,8) averages to decimal(38,8) there but to decimal(38,6) here.
                        case "avg": { var t = a.Count > 0 ? TypeOf(a[0]) : null; return t == null ? null : t.StartsWith("decimal") || t.StartsWith("numeric") ? "decimal(38,6)" : t; }
                        // These are typed varchar even for nvarchar input, unlike SQL Server,
                        // where UPPER(N'x'), REPLACE and similar functions keep the nvarchar type
                        // of their argument.
                        case "str": case "ltrim": case "rtrim": case "trim": case "substring": case "upper": case "lower": case "replace": case "replicate": case "space": case "datename": case "host_name": case "db_name": case "format": case "concat": case "reverse": case "quotename": return "varchar";
                        case "newid": return "uniqueidentifier";
                        case "scope_identity": case "ident_current": return "numeric(38,0)";
                        case "power": case "sqrt": case "exp": return "float";
                    }
                    return null;
                }
        }
        return null;
    }

    /// <summary>The type of CASE, COALESCE and IIF: the highest of the branches' types when they are all numbers, else the first known.</summary>
    string Highest(IEnumerable<ScalarExpression> es)
    {
        var ts = es.Where(x => x != null && x is not NullLiteral).Select(TypeOf).ToList();
        return ts.Count > 0 && ts.All(Values.IsNumericType) ? ts.Aggregate(Values.Wider) : ts.FirstOrDefault(t => t != null);
    }

    string ColumnTypeOfRef(ColumnReferenceExpression c)
    {
        if (c.ColumnType != ColumnType.Regular) return null;
        var ids = c.MultiPartIdentifier.Identifiers; string col = ids[^1].Value;
        for (int i = scopes.Count - 1; i >= 0; i--)
            foreach (var t in scopes[i])
            {
                if (ids.Count > 1 && !t.Alias.Equals(ids[^2].Value, StringComparison.OrdinalIgnoreCase) && !(ids.Count > 2 && ids[^2].Value.Equals(t.Table, StringComparison.OrdinalIgnoreCase))) continue;
                if (t.Table == null) { if (t.Cols != null && t.Cols.TryGetValue(col, out var dtype)) return dtype; if (ids.Count > 1) return null; continue; }
                var type = E.ColumnTypeOf(t.Db, t.Table, col);
                if (type != null) return type;
            }
        return null;
    }

    public string TempName(string n) => S.TempName(n);
    /// <summary>CROSS/OUTER APPLY derived tables: their column names and types, read from json_each's value.</summary>
    readonly Dictionary<string, (List<string> cols, List<string> types)> Applied = new(StringComparer.OrdinalIgnoreCase);
    readonly Dictionary<string, (string sql, string type)> inlined = new(StringComparer.OrdinalIgnoreCase); // parameters of an inline function put in place
    static bool Correlated(ScalarExpression e) { var v = new ColumnFinder(); e.Accept(v); return v.Found; }
    class ColumnFinder : TSqlFragmentVisitor { public bool Found; public override void Visit(ColumnReferenceExpression node) => Found = true; }
    (string alias, int i) AppliedColumn(IList<Identifier> ids)
    {
        if (ids == null) return (null, -1);
        foreach (var (alias, (cols, _)) in Applied)
            if (ids.Count == 1 || ids[^2].Value.Equals(alias, StringComparison.OrdinalIgnoreCase))
            {
                int i = cols.FindIndex(c => c.Equals(ids[^1].Value, StringComparison.OrdinalIgnoreCase));
                if (i >= 0) return (alias, i);
            }
        return (null, -1);
    }
    /// <summary>UPDATE .. FROM: the target's row in the FROM list, to which unqualified columns of the target are tied.</summary>
    public string Qualify;
    /// <summary>Column names and types of a derived table's select list.</summary>
    public (List<string>, List<string>) Shape(QueryExpression q)
    {
        while (q is BinaryQueryExpression b) q = b.FirstQueryExpression;
        if (q is QueryParenthesisExpression p) return Shape(p.QueryExpression);
        var cols = new List<string>(); var types = new List<string>();
        if (q is not QuerySpecification qs) return (cols, types);
        var inner = new List<ScopeTable>();
        try { if (qs.FromClause != null) new Translator(Sc).From(qs.FromClause, inner); } catch (SqlError) { }
        scopes.Add(inner);
        foreach (var e in qs.SelectElements)
            if (e is SelectScalarExpression se) { cols.Add(se.ColumnName?.Value ?? (se.Expression as ColumnReferenceExpression)?.MultiPartIdentifier?.Identifiers[^1].Value ?? ""); types.Add(TypeOf(se.Expression)); }
            else if (e is SelectStarExpression)
                foreach (var t in inner.Where(t => t.Table != null)) foreach (var (c, ty) in E.Columns(t.Db, t.Table)) { cols.Add(c); types.Add(ty); }
        scopes.Remove(inner);
        return (cols, types);
    }

    public void PushScope(List<ScopeTable> s) => scopes.Add(s);
    public void PopScope() => scopes.RemoveAt(scopes.Count - 1);

    public static SqlError Unsupported(TSqlFragment f) => new(102, $"Incorrect syntax near '{(f.FirstTokenIndex >= 0 ? f.ScriptTokenStream[f.FirstTokenIndex].Text : f.GetType().Name)}' (not supported by this server: {f.GetType().Name}).");
}

static class FragmentExt { public static T As<T>(this TSqlFragment f) where T : TSqlFragment => (T)f; }
