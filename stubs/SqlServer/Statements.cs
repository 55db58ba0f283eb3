// Stand-in for Microsoft SQL Server: executes each kind of T-SQL statement (DML, DDL, procedural code, cursors, procedures).
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;
using static SqlServerStandIn.Translator;

namespace SqlServerStandIn;

partial class Engine
{
    public Flow Run(Scope sc, IEnumerable<TSqlStatement> list)
    {
        var sts = list.ToList();
        for (int i = 0; i < sts.Count; i++)
        {
            var f = Exec(sc, sts[i]);
            // GOTO: on after its label when the label is in this list, else out to the enclosing one
            if (f == Flow.Goto && sts.FindIndex(x => x is LabelStatement l && l.Value.TrimEnd(':').Equals(sc.Goto, StringComparison.OrdinalIgnoreCase)) is int at and >= 0) i = at;
            else if (f != Flow.Next) return f;
        }
        return Flow.Next;
    }

    void Done(Scope sc, long count, byte cmd = 0xC3) { sc.Session.RowCount = count; sc.Out.Done(count, !sc.Session.NoCount, cmd); }

    /// <summary>Errors that end only their statement (XACT_ABORT OFF): the client gets the error and the batch goes on.</summary>
    static readonly HashSet<int> StatementErrors = new() { 2627, 2601, 515, 547, 8152, 2628, 8134, 3902, 3903 };

    Flow Exec(Scope sc, TSqlStatement st)
    {
        var s = sc.Session;
        try
        {
            var f = ExecInner(sc, st);
            if (st is not (IfStatement or WhileStatement or BeginEndBlockStatement)) s.Error = 0; // a block leaves @@ERROR of its last statement
            return f;
        }
        catch (SqlError e)
        {
            s.Error = e.Number;
            if (s.XactAbort && !sc.IsFunction) { e.Abort = true; if (s.TranCount > 0) Rollback(s); }
            if (e.Abort || !StatementErrors.Contains(e.Number) || sc.IsFunction || sc.Out is NullOut) throw;
            s.RowCount = 0;
            sc.Out.Message(e.Number, e.Class, e.Message);
            return Flow.Next;
        }
    }

    Flow ExecInner(Scope sc, TSqlStatement st)
    {
        var s = sc.Session;
        if (s.FmtOnly && st is not (SelectStatement or PredicateSetStatement)) return Flow.Next;
        switch (st)
        {
            case SelectStatement sel: Select(sc, sel); break;
            case InsertStatement ins: Insert(sc, ins.InsertSpecification); break;
            case UpdateStatement up: Update(sc, up.UpdateSpecification); break;
            case DeleteStatement del: Delete(sc, del.DeleteSpecification); break;
            case MergeStatement m: Merge(sc, m.MergeSpecification); break;
            case CreateTableStatement ct: CreateTable(sc, ct); break;
            case DropTableStatement dt:
                foreach (var o in dt.Objects)
                {
                    var (db, t, _) = new Translator(sc).Table(o);
                    if (!TableExists(db, t)) { if (dt.IsIfExists) continue; throw new SqlError(3701, $"Cannot drop the table '{o.BaseIdentifier.Value}', because it does not exist or you do not have permission.", 11); }
                    Exec($"DROP TABLE {Q(db)}.{Q(t)}");
                    if (db != "temp") Exec($"DELETE FROM {Q(db)}.__ident WHERE tbl={Lit(t)}; DELETE FROM {Q(db)}.__modules WHERE type = 'TR' AND t_trigtable(definition) = {Lit(t)} COLLATE NOCASE");
                    SchemaChanged();
                }
                break;
            case TruncateTableStatement tt:
                {
                    var (db, t, _) = new Translator(sc).Table(tt.TableName); NonQuery($"DELETE FROM {Q(db)}.{Q(t)}", null);
                    // Setting seq to 0 makes the identity restart at 1 whatever the column's seed.
                    // SQL Server restarts at the seed, so IDENTITY(100, 1) gives 100 again there
                    // but 1 here.
                    if (IdentityColumn(db, t) != null) Exec($"UPDATE {Q(db)}.sqlite_sequence SET seq = 0 WHERE name = {Lit(t)}");
                    break;
                }
            case AlterTableAddTableElementStatement at: AlterAdd(sc, at); break;
            case AlterTableAlterColumnStatement ac when ac.DataType != null: AlterColumn(sc, ac); break;
            // An ALTER COLUMN that has no data type (ROWGUIDCOL, PERSISTED and the like) changes
            // nothing in this stub, whereas SQL Server applies it.
            case AlterTableAlterColumnStatement: break;
            case AlterTableDropTableElementStatement ad:
                {
                    var (db, t, _) = new Translator(sc).Table(ad.SchemaObjectName);
                    Exec($"DROP TRIGGER IF EXISTS {Q(db)}.{Q(t + ".normi")}; DROP TRIGGER IF EXISTS {Q(db)}.{Q(t + ".normu")}"); // they name the column
                    DropLogTriggers(db, t);
                    try
                    {
                        foreach (var el in ad.AlterTableDropTableElements.Where(x => x.TableElementType == TableElementType.Column))
                            NonQuery($"ALTER TABLE {Q(db)}.{Q(t)} DROP COLUMN {Q(el.Name.Value)}", null);
                    }
                    finally { NormTriggers(db, t); }
                    break;
                }
            // CHECK or NOCHECK CONSTRAINT, ALTER TABLE SET and ALTER INDEX are accepted and do
            // nothing here, whereas SQL Server applies each of them.
            case AlterTableConstraintModificationStatement or AlterTableSetStatement or AlterIndexStatement: break;
            case CreateIndexStatement ci:
                {
                    var (db, t, _) = new Translator(sc).Table(ci.OnName);
                    // An index on a view is not made at all here, where SQL Server builds an
                    // indexed view.
                    if (!TableExists(db, t)) { if (Module(db, t).type == "V") break; throw new SqlError(1088, $"Cannot find the object \"{ci.OnName.BaseIdentifier.Value}\" because it does not exist or you do not have permissions."); }
                    // Only the key columns are carried over. INCLUDE columns, a WHERE filter, sort
                    // direction and CLUSTERED are not applied here, unlike SQL Server.
                    NonQuery($"CREATE {(ci.Unique ? "UNIQUE " : "")}INDEX IF NOT EXISTS {Q(db)}.{Q(t + "." + ci.Name.Value)} ON {Q(t)} ({string.Join(", ", ci.Columns.Select(c => Q(c.Column.MultiPartIdentifier.Identifiers[^1].Value)))})", null);
                    break;
                }
            case DropIndexStatement di:
                foreach (var c in di.DropIndexClauses.OfType<DropIndexClause>())
                {
                    var (db, t, _) = new Translator(sc).Table(c.Object);
                    // A missing index is passed over here even without IF EXISTS, where SQL Server
                    // raises an error.
                    NonQuery($"DROP INDEX IF EXISTS {Q(db)}.{Q(t + "." + c.Index.Value)}", null);
                }
                break;
            case DeclareVariableStatement dv:
                foreach (var d in dv.Declarations)
                {
                    if (d is DeclareVariableElement el) sc.Declare(el.VariableName.Value, TypeName(el.DataType), el.Value == null ? null : sc.Eval(el.Value));
                }
                break;
            case DeclareTableVariableStatement tv:
                {
                    var name = tv.Body.VariableName.Value; s.TableVars[name] = name;
                    var tmp = s.TempName(name);
                    Exec($"DROP TABLE IF EXISTS temp.{Q(tmp)}");
                    CreateTableFrom(sc, "temp", tmp, tv.Body.Definition);
                    break;
                }
            case SetVariableStatement sv:
                {
                    object v = sc.Eval(sv.Expression);
                    if (sv.AssignmentKind != AssignmentKind.Equals) v = Compound(sv.AssignmentKind, sc.Get(sv.Variable.Name), v);
                    sc.Set(sv.Variable.Name, v); break;
                }
            case IfStatement ifs:
                return sc.Test(ifs.Predicate) ? Exec(sc, ifs.ThenStatement) : ifs.ElseStatement != null ? Exec(sc, ifs.ElseStatement) : Flow.Next;
            case WhileStatement ws:
                while (sc.Test(ws.Predicate))
                {
                    var f = Exec(sc, ws.Statement);
                    if (f == Flow.Break) break;
                    if (f is Flow.Return or Flow.Goto) return f;
                }
                break;
            case BeginEndBlockStatement be: return Run(sc, be.StatementList.Statements);
            case BreakStatement: return Flow.Break;
            case GoToStatement g: sc.Goto = g.LabelName.Value; return Flow.Goto;
            case ContinueStatement: return Flow.Continue;
            case ReturnStatement rs: if (sc.IsFunction) sc.Result = sc.Eval(rs.Expression); else if (rs.Expression != null) sc.ReturnValue = (int)Values.ToLong(sc.Eval(rs.Expression)); return Flow.Return;
            case PrintStatement ps: sc.Out.Message(0, 0, Values.ToStr(sc.Eval(ps.Expression)) ?? ""); break;
            case ExecuteStatement ex: Execute(sc, ex.ExecuteSpecification, null); break;
            case BeginTransactionStatement: Begin(s); break;
            case CommitTransactionStatement: Commit(s); break;
            case RollbackTransactionStatement: Rollback(s); break;
            // SAVE TRANSACTION sets no savepoint here, and ROLLBACK TRANSACTION goes through
            // Rollback whatever name it carries. In SQL Server a rollback to a savepoint name
            // undoes only the work done since that savepoint.
            case SaveTransactionStatement: break;
            case UseStatement us:
                {
                    var old = s.Db; var db = us.DatabaseName.Value;
                    if (!DatabaseExists(db)) throw new SqlError(911, $"Database '{db}' does not exist. Make sure that the name is entered correctly.");
                    Attach(db); s.Db = db; sc.Out.EnvDatabase(db, old); sc.Out.Message(5701, 0, $"Changed database context to '{db}'.");
                    break;
                }
            case PredicateSetStatement ps:
                if ((ps.Options & SetOptions.NoCount) != 0) s.NoCount = ps.IsOn;
                if ((ps.Options & SetOptions.FmtOnly) != 0) s.FmtOnly = ps.IsOn;
                if ((ps.Options & SetOptions.XactAbort) != 0) s.XactAbort = ps.IsOn;
                break;
            // These SET options are accepted and ignored. IDENTITY_INSERT does not gate explicit
            // identity values, ROWCOUNT caps no rows and the isolation level stays as it was,
            // whereas SQL Server honours each of them.
            case SetTransactionIsolationLevelStatement or SetIdentityInsertStatement or SetCommandStatement or SetRowCountStatement or SetStatisticsStatement or SetOnOffStatement or SetTextSizeStatement or SetErrorLevelStatement: break;
            // The cursor's options (STATIC, KEYSET, DYNAMIC, FORWARD_ONLY, SCROLL) are not read.
            // OPEN reads every row at once, so later changes to the tables are not seen whatever
            // the options say.
            case DeclareCursorStatement dc: s.Cursors[dc.Name.Value] = new Cursor { Query = dc.CursorDefinition.Select.QueryExpression }; break;
            case OpenCursorStatement oc:
                {
                    var c = CursorOf(s, oc.Cursor);
                    var t = new Translator(sc); var sql = t.Query(c.Query);
                    c.Rows = Query(sql, t.Pars, t.Names, t.Types).Rows; c.Pos = 0; break;
                }
            case FetchCursorStatement fc:
                {
                    var c = CursorOf(s, fc.Cursor);
                    if (c.Rows == null) throw new SqlError(16917, "Cursor is not open.");
                    var kind = fc.FetchType?.Orientation ?? FetchOrientation.Next;
                    // ABSOLUTE and RELATIVE fall to the last arm and fetch the next row, where SQL
                    // Server moves to the given position. PRIOR and LAST also work on any cursor
                    // here, whereas SQL Server refuses them on a FORWARD_ONLY cursor.
                    int pos = kind switch { FetchOrientation.First => 0, FetchOrientation.Last => c.Rows.Count - 1, FetchOrientation.Prior => c.Pos - 2, _ => c.Pos };
                    if (pos < 0 || pos >= c.Rows.Count) { s.FetchStatus = -1; c.Pos = Math.Clamp(pos + 1, 0, c.Rows.Count); break; }
                    var row = c.Rows[pos]; c.Pos = pos + 1; s.FetchStatus = 0;
                    for (int i = 0; i < fc.IntoVariables.Count && i < row.Length; i++) sc.Set(fc.IntoVariables[i].Name, row[i]);
                    break;
                }
            case CloseCursorStatement cc: CursorOf(s, cc.Cursor).Rows = null; break;
            // Deallocating a cursor that was never declared passes here without an error, where
            // SQL Server raises error 16916.
            case DeallocateCursorStatement dc: s.Cursors.Remove(dc.Cursor.Name.Value); break;
            case TriggerStatementBody { TriggerObject.TriggerScope: not TriggerScope.Normal }: break; // DDL triggers: taken as made
            case ProcedureStatementBodyBase or ViewStatementBody or FunctionStatementBody or CreateOrAlterProcedureStatement or TriggerStatementBody: CreateModule(sc, st); break;
            // Dropping a database or server trigger does nothing here and raises no error, even
            // for a name that does not exist.
            case DropTriggerStatement { TriggerScope: not TriggerScope.Normal }: break;
            case EnableDisableTriggerStatement ed when ed.TriggerObject.TriggerScope == TriggerScope.Normal: EnableTriggers(sc, ed); break;
            case DropProcedureStatement or DropViewStatement or DropFunctionStatement or DropTriggerStatement:
                foreach (var o in ((DropObjectsStatement)st).Objects)
                {
                    var db = Attach(o.DatabaseIdentifier?.Value ?? s.Db);
                    // The module row is removed by name whatever its kind, so DROP VIEW can remove
                    // a procedure of that name. SQL Server refuses a DROP statement that names an
                    // object of another kind.
                    if (NonQuery($"DELETE FROM {Q(db)}.__modules WHERE name={Lit(o.BaseIdentifier.Value)}", null) == 0 && !((DropObjectsStatement)st).IsIfExists)
                        throw new SqlError(3701, $"Cannot drop the object '{o.BaseIdentifier.Value}', because it does not exist or you do not have permission.", 11);
                    if (st is DropTriggerStatement) InstallLogTriggers(db);
                }
                break;
            case CreateDatabaseStatement cd: CreateDatabase(cd.DatabaseName.Value); break;
            case DropDatabaseStatement dd: foreach (var d in dd.Databases) DropDatabase(d.Value); break;
            // ALTER DATABASE is accepted and ignored, so settings such as the recovery model or
            // compatibility level never change here.
            case AlterDatabaseStatement: break;
            case BackupDatabaseStatement bd:
                {
                    var db = Attach(bd.DatabaseName.Value); var file = DiskPath(sc.Eval(bd.Devices[0].PhysicalDevice));
                    if (File.Exists(file)) File.Delete(file);
                    // An existing backup file is replaced here, whereas SQL Server by default
                    // appends the new backup set to the media. The message below also leaves out
                    // the page count and timing that SQL Server reports.
                    Exec($"VACUUM {Q(db)} INTO {Lit(file)}");
                    sc.Out.Message(3014, 0, $"BACKUP DATABASE successfully processed.");
                    break;
                }
            case RestoreStatement rs2:
                {
                    var dev = sc.Eval(rs2.Devices[0].PhysicalDevice); var file = DiskPath(dev);
                    if (!File.Exists(file)) throw new SqlError(3201, $"Cannot open backup device '{dev}'. Operating system error 2(The system cannot find the file specified.).");
                    // Every RESTORE other than RESTORE DATABASE gets this same three-column list
                    // here. SQL Server returns many more columns for FILELISTONLY and a different
                    // result for HEADERONLY, VERIFYONLY and the others.
                    if (rs2.Kind != RestoreStatementKind.Database)
                    {
                        // FILELISTONLY / HEADERONLY: the files that the backup holds
                        string logical = Path.GetFileNameWithoutExtension(file);
                        var list = new ResultSet { Names = { "LogicalName", "PhysicalName", "Type" }, Types = { "nvarchar(128)", "nvarchar(260)", "char(1)" } };
                        list.Rows.Add(new object[] { logical, file, "D" }); list.Rows.Add(new object[] { logical + "_log", file, "L" });
                        sc.Out.Result(list); break;
                    }
                    var db = rs2.DatabaseName.Value;
                    // WITH options such as MOVE, REPLACE or NORECOVERY are not read. An existing
                    // database of that name is dropped and the backup file copied in as it is.
                    if (DatabaseExists(db)) DropDatabase(db);
                    File.Copy(file, FileOf(db)); Attach(db); SchemaChanged();
                    sc.Out.Message(3014, 0, $"RESTORE DATABASE successfully processed.");
                    break;
                }
            // These statements do nothing here. WAITFOR returns at once, GRANT, DENY and REVOKE
            // change no permissions, and DBCC, CHECKPOINT and the statistics statements give no
            // output, unlike SQL Server.
            case LabelStatement or WaitForStatement or CheckpointStatement or DbccStatement or GrantStatement or DenyStatement or RevokeStatement or CreateStatisticsStatement or UpdateStatisticsStatement: break;
            // CREATE SCHEMA, CREATE LOGIN and CREATE USER make nothing here, so a second CREATE of
            // the same name raises no error as it would in SQL Server.
            case EnableDisableTriggerStatement or CreateSchemaStatement or CreateLoginStatement or CreateUserStatement: break;
            default: throw Unsupported(st);
        }
        return Flow.Next;
    }

    /// <summary>
    /// %=, &amp;=, |= and ^= fall to the last arm and assign the right-hand value unchanged, where
    /// SQL Server computes the modulo or bitwise result. -=, *= and /= are worked out in double
    /// here.
    /// </summary>
    static object Compound(AssignmentKind k, object cur, object v) => k switch
    {
        AssignmentKind.AddEquals => cur is string || v is string ? Values.ToStr(cur) + Values.ToStr(v) : Values.Add(cur, v),
        AssignmentKind.SubtractEquals => Values.ToDouble(cur) - Values.ToDouble(v),
        AssignmentKind.MultiplyEquals => Values.ToDouble(cur) * Values.ToDouble(v),
        AssignmentKind.DivideEquals => Values.ToDouble(cur) / Values.ToDouble(v),
        _ => v
    };

    static Cursor CursorOf(Session s, CursorId id) => s.Cursors.TryGetValue(id.Name.Value, out var c) ? c : throw new SqlError(16916, $"A cursor with the name '{id.Name.Value}' does not exist.");

    // ---------- SELECT ----------
    void Select(Scope sc, SelectStatement sel)
    {
        var t = new Translator(sc);
        var qs = sel.QueryExpression as QuerySpecification;
        if (qs != null && qs.SelectElements.Count > 0 && qs.SelectElements.All(e => e is SelectSetVariable))
        {
            var sql = t.Select(sel);
            var rs = Query(sql, t.Pars, null, t.Types);
            if (rs.Rows.Count > 0)
            {
                // Only the last row is assigned, and a compound assignment is applied once. SQL
                // Server assigns row by row, so SELECT @s += name FROM t gathers every row's value
                // there but only the last one here.
                var last = rs.Rows[^1];
                for (int i = 0; i < qs.SelectElements.Count; i++)
                {
                    var sv = (SelectSetVariable)qs.SelectElements[i];
                    var v = Values.FromSqlite(last[i], rs.Types[i]);
                    sc.Set(sv.Variable.Name, sv.AssignmentKind == AssignmentKind.Equals ? v : Compound(sv.AssignmentKind, sc.Get(sv.Variable.Name), v));
                }
            }
            sc.Session.RowCount = rs.Rows.Count;
            return;
        }
        if (sel.Into != null)
        {
            var sql = t.Select(sel);
            var rs = Query(sql, t.Pars, t.Names, t.Types);
            var (db, table, _) = t.Table(sel.Into);
            if (TableExists(db, table)) throw new SqlError(2714, $"There is already an object named '{sel.Into.BaseIdentifier.Value}' in the database.");
            // A result column with no name becomes ColumnN here (the third unnamed one becomes
            // Column3). SQL Server refuses SELECT INTO when a column has no name.
            var cols = rs.Names.Select((nm, i) => ColumnDef(nm == "" ? "Column" + (i + 1) : nm, rs.Types[i])).ToList();
            Exec($"CREATE TABLE {Q(db)}.{Q(table)} ({string.Join(", ", cols)})");
            NormTriggers(db, table);
            if (rs.Rows.Count > 0)
            {
                using var tx = Command($"INSERT INTO {Q(db)}.{Q(table)} VALUES ({string.Join(", ", rs.Names.Select((_, i) => "$v" + i))})", null);
                for (int i = 0; i < rs.Names.Count; i++) tx.Parameters.Add(new SqliteParameter("$v" + i, DBNull.Value));
                foreach (var row in rs.Rows) { for (int i = 0; i < row.Length; i++) tx.Parameters[i].Value = row[i] ?? DBNull.Value; tx.ExecuteNonQuery(); }
            }
            Done(sc, rs.Rows.Count);
            return;
        }
        {
            var sql = t.Select(sel);
            var rs = Query(sql, t.Pars, t.Names, t.Types);
            if (sc.Session.FmtOnly) rs.Rows.Clear();
            sc.Out.Result(rs);
            Done(sc, rs.Rows.Count, 0xC1);
        }
    }

    // ---------- INSERT / UPDATE / DELETE / MERGE ----------
    (string db, string table, string alias) Target(Translator t, TableReference target)
    {
        switch (target)
        {
            case NamedTableReference nt:
                {
                    var (db, table, alias) = t.Table(nt.SchemaObject);
                    if (!TableExists(db, table)) throw new SqlError(208, $"Invalid object name '{nt.SchemaObject.BaseIdentifier.Value}'.");
                    return (db, table, nt.Alias?.Value ?? alias);
                }
            case VariableTableReference vt: return ("temp", t.TempName(vt.Variable.Name), vt.Variable.Name);
            default: throw Unsupported(target);
        }
    }

    string Output(Translator t, OutputClause oc)
    {
        if (oc == null) return "";
        // Only the last part of a column name is kept, so the inserted and deleted prefixes are
        // lost and values come from SQLite's RETURNING. In an UPDATE, OUTPUT deleted.x therefore
        // gives the new value here, where SQL Server gives the old one.
        return " RETURNING " + string.Join(", ", oc.SelectColumns.Select(c => c switch
        {
            SelectScalarExpression se when se.Expression is ColumnReferenceExpression cr => (cr.ColumnType == ColumnType.Wildcard ? "*" : Q(cr.MultiPartIdentifier.Identifiers[^1].Value)) + (se.ColumnName != null ? " AS " + Q(se.ColumnName.Value) : ""),
            SelectScalarExpression se => t.Expr(se.Expression) + " AS " + Q(se.ColumnName?.Value ?? "__e"),
            SelectStarExpression => "*",
            _ => throw Unsupported(c)
        }));
    }

    /// <summary>Runs a DML statement on db.table (ev: I, U or D), then the table's triggers; the client gets the statement's own count.</summary>
    void RunDml(Scope sc, Translator t, string sql, OutputClause oc, OutputIntoClause into, string db, string table, char ev) =>
        Done(sc, Fired(sc, db, table, ev, () => DmlCount(sc, t, sql, oc, into, db, table, ev)));

    long DmlCount(Scope sc, Translator t, string sql, OutputClause oc, OutputIntoClause into, string db, string table, char ev)
    {
        long count;
        if (oc != null || into != null)
        {
            var rs = Query(sql, t.Pars);
            count = rs.Rows.Count;
            if (into != null)
            {
                var (idb, itable, _) = Target(t, into.IntoTable);
                foreach (var row in rs.Rows)
                    NonQuery($"INSERT INTO {Q(idb)}.{Q(itable)} {(into.IntoTableColumns.Count > 0 ? "(" + string.Join(",", into.IntoTableColumns.Select(c => Q(c.MultiPartIdentifier.Identifiers[^1].Value))) + ")" : "")} VALUES ({string.Join(",", row.Select((_, i) => "$o" + i))})",
                        row.Select((v, i) => new SqliteParameter("$o" + i, v ?? DBNull.Value)));
            }
            else { sc.Out.Result(rs); }
        }
        else count = NonQuery(sql, t.Pars);
        if (ev == 'I' && count > 0) SetIdentity(sc.Session, db, table);
        return count;
    }

    /// <summary>A column of a table made from a result or another table's columns: its type as SQLite is told it, strings compared as SQL Server does.</summary>
    static string ColumnDef(string name, string type) => Q(name) + " " + type.Replace("(max)", " max") + (Values.IsStringType(type) ? " COLLATE TSQL" : "");

    void SetIdentity(Session s, string db, string table)
    {
        if (IdentityColumn(db, table) != null) s.Identity = s.ScopeIdentity = Values.ToLong(Scalar("SELECT last_insert_rowid()", null));
    }

    void Insert(Scope sc, InsertSpecification ins)
    {
        var t = new Translator(sc);
        var (db, table, alias) = Target(t, ins.Target);
        var cols = ins.Columns.Select(c => c.MultiPartIdentifier.Identifiers[^1].Value).ToList();
        if (cols.Count == 0)
        {
            var ident = IdentityColumn(db, table);
            cols = Columns(db, table).Keys.Where(k => !k.Equals(ident, StringComparison.OrdinalIgnoreCase)).ToList();
        }
        string colList = "(" + string.Join(", ", cols.Select(Q)) + ")";
        string source;
        switch (ins.InsertSource)
        {
            case ValuesInsertSource vs when vs.IsDefaultValues: source = "DEFAULT VALUES"; colList = ""; break;
            case ValuesInsertSource vs:
                foreach (var row in vs.RowValues)
                    if (row.ColumnValues.Count != cols.Count)
                        throw new SqlError(row.ColumnValues.Count > cols.Count ? 110 : 109, "There are " + (row.ColumnValues.Count > cols.Count ? "more" : "fewer") + " columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.", 15);
                source = "VALUES " + string.Join(", ", vs.RowValues.Select(r => "(" + string.Join(", ", r.ColumnValues.Select(t.Expr)) + ")"));
                break;
            case SelectInsertSource ss: source = t.Query(ss.Select); break;
            case ExecuteInsertSource es:
                {
                    var co = new CollectOut(sc.Out);
                    Execute(new Scope(sc.Session, co), es.Execute, sc);
                    long n = Fired(sc, db, table, 'I', () => co.Sets.SelectMany(rs => rs.Rows).Sum(row => (long)NonQuery($"INSERT INTO {Q(db)}.{Q(table)} {colList} VALUES ({string.Join(",", row.Select((_, i) => "$r" + i))})", row.Select((v, i) => new SqliteParameter("$r" + i, Values.ToSqlite(v) ?? DBNull.Value)))));
                    Done(sc, n); return;
                }
            default: throw Unsupported(ins.InsertSource);
        }
        if (source.StartsWith("WITH")) source = "SELECT * FROM (" + source + ")";
        var sql = $"INSERT INTO {Q(db)}.{Q(table)} AS {Q(alias)} {colList} {source}{Output(t, ins.OutputClause ?? ins.OutputIntoClause?.ToOutput())}";
        RunDml(sc, t, sql, ins.OutputClause, ins.OutputIntoClause, db, table, 'I');
    }

    void Update(Scope sc, UpdateSpecification up)
    {
        var t = new Translator(sc);
        var scope = new List<ScopeTable>();
        string sql;
        string Sets() => string.Join(", ", up.SetClauses.Select(c => c is AssignmentSetClause a
            ? Q(a.Column.MultiPartIdentifier.Identifiers[^1].Value) + " = " + (a.AssignmentKind == AssignmentKind.Equals ? t.Expr(a.NewValue) : Compound(t, a))
            : throw Unsupported(c)));
        var targetName = (up.Target as NamedTableReference)?.SchemaObject;
        // TOP is read only on the path without a FROM clause, so UPDATE TOP (n) .. FROM changes
        // every matching row here, where SQL Server stops after n rows.
        if (up.FromClause != null)
        {
            t.PushScope(scope);
            if (targetName != null && targetName.SchemaIdentifier == null && Aliases(up.FromClause.TableReferences).Contains(targetName.BaseIdentifier.Value, StringComparer.OrdinalIgnoreCase))
                t.Qualify = targetName.BaseIdentifier.Value;
            string from = t.From(up.FromClause, scope);
            var hit = targetName != null && targetName.SchemaIdentifier == null ? scope.FirstOrDefault(x => x.Alias.Equals(targetName.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase)) : null;
            var (db, table, alias) = hit != null && hit.Table != null ? (hit.Db, hit.Table, hit.Alias) : Target(t, up.Target);
            if (hit == null) hit = scope.FirstOrDefault(x => x.Table != null && x.Db == db && x.Table.Equals(table, StringComparison.OrdinalIgnoreCase));
            if (hit == null)
            {
                // the target is not in the FROM list: SQLite's UPDATE .. FROM joins it the same way
                alias = up.Target is NamedTableReference { Alias: null } ? t.Unique(db, table, alias) : alias;
                scope.Insert(0, new ScopeTable(alias, db, table));
                string where0 = up.WhereClause != null ? " WHERE " + t.Bool(up.WhereClause.SearchCondition) : "";
                sql = $"UPDATE {Q(db)}.{Q(table)} AS {Q(alias)} SET {Sets()} FROM {from}{where0}";
            }
            else
            {
                t.Qualify = hit.Alias;
                string where = up.WhereClause != null ? " AND (" + t.Bool(up.WhereClause.SearchCondition) + ")" : "";
                sql = $"UPDATE {Q(db)}.{Q(table)} AS `__u` SET {Sets()} FROM {from} WHERE `__u`.rowid = {Q(hit.Alias)}.rowid{where}";
            }
            t.PopScope();
            RunDml(sc, t, sql + Output(t, up.OutputClause), up.OutputClause, up.OutputIntoClause, db, table, 'U');
        }
        else
        {
            var (db, table, alias) = Target(t, up.Target);
            scope.Add(new ScopeTable(alias, db, table)); t.PushScope(scope);
            string top = up.TopRowFilter != null ? $" WHERE rowid IN (SELECT rowid FROM {Q(db)}.{Q(table)} LIMIT {t.Expr(up.TopRowFilter.Expression)})" : "";
            sql = $"UPDATE {Q(db)}.{Q(table)} AS {Q(alias)} SET {Sets()}" + (up.WhereClause != null ? " WHERE " + t.Bool(up.WhereClause.SearchCondition) + top.Replace(" WHERE ", " AND ") : top);
            t.PopScope();
            RunDml(sc, t, sql + Output(t, up.OutputClause), up.OutputClause, up.OutputIntoClause, db, table, 'U');
        }
    }

    static IEnumerable<string> Aliases(IEnumerable<TableReference> refs) => refs.SelectMany(r => r switch
    {
        NamedTableReference n => new[] { n.Alias?.Value ?? n.SchemaObject.BaseIdentifier.Value },
        JoinTableReference j => Aliases(new[] { j.FirstTableReference, j.SecondTableReference }),
        JoinParenthesisTableReference p => Aliases(new[] { p.Join }),
        _ => Array.Empty<string>()
    });

    static string Compound(Translator t, AssignmentSetClause a)
    {
        string col = Q(a.Column.MultiPartIdentifier.Identifiers[^1].Value), v = t.Expr(a.NewValue);
        return a.AssignmentKind switch { AssignmentKind.AddEquals => $"t_add({col}, {v})", AssignmentKind.SubtractEquals => $"({col} - {v})", AssignmentKind.MultiplyEquals => $"({col} * {v})", _ => $"({col} / {v})" };
    }

    void Delete(Scope sc, DeleteSpecification del)
    {
        var t = new Translator(sc);
        var scope = new List<ScopeTable>(); t.PushScope(scope);
        var targetName = (del.Target as NamedTableReference)?.SchemaObject;
        string sql, db, table;
        // As with UPDATE, TOP is read only without a FROM clause, so DELETE TOP (n) .. FROM
        // removes every matching row here, where SQL Server removes at most n.
        if (del.FromClause != null)
        {
            string from = t.From(del.FromClause, scope);
            var hit = targetName != null && targetName.SchemaIdentifier == null ? scope.FirstOrDefault(x => x.Alias.Equals(targetName.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase) && x.Table != null) : null;
            string alias;
            (db, table, alias) = hit != null ? (hit.Db, hit.Table, hit.Alias) : Target(t, del.Target);
            hit ??= scope.FirstOrDefault(x => x.Table != null && x.Db == db && x.Table.Equals(table, StringComparison.OrdinalIgnoreCase));
            if (hit == null) { from = Q(db) + "." + Q(table) + " AS " + Q(alias) + ", " + from; hit = new ScopeTable(alias, db, table); }
            sql = $"DELETE FROM {Q(db)}.{Q(table)} WHERE rowid IN (SELECT {Q(hit.Alias)}.rowid FROM {from}{(del.WhereClause != null ? " WHERE " + t.Bool(del.WhereClause.SearchCondition) : "")})";
        }
        else
        {
            string alias; (db, table, alias) = Target(t, del.Target);
            scope.Add(new ScopeTable(alias, db, table));
            sql = $"DELETE FROM {Q(db)}.{Q(table)} AS {Q(alias)}" + (del.WhereClause != null ? " WHERE " + t.Bool(del.WhereClause.SearchCondition) : "");
            if (del.TopRowFilter != null) sql = $"DELETE FROM {Q(db)}.{Q(table)} WHERE rowid IN (SELECT rowid FROM {Q(db)}.{Q(table)} AS {Q(alias)}{(del.WhereClause != null ? " WHERE " + t.Bool(del.WhereClause.SearchCondition) : "")} LIMIT {t.Expr(del.TopRowFilter.Expression)})";
        }
        t.PopScope();
        RunDml(sc, t, sql + Output(t, del.OutputClause), del.OutputClause, del.OutputIntoClause, db, table, 'D');
    }

    /// <summary>MERGE as EF Core sends it for batched inserts: a source of rows, ON 1=0, WHEN NOT MATCHED THEN INSERT, OUTPUT.</summary>
    void Merge(Scope sc, MergeSpecification m)
    {
        var t = new Translator(sc);
        var (db, table, alias) = Target(t, m.Target);
        var scope = new List<ScopeTable>(); t.PushScope(scope);
        string src = t.TableRef(m.TableReference, scope);
        var srcAlias = scope[^1].Alias;
        var srcRows = Query("SELECT * FROM " + src, t.Pars);
        var outRs = new ResultSet();
        long count = Fired(sc, db, table, 'I', () =>
        {
            long n = 0;
            foreach (var row in srcRows.Rows)
            {
                var rowScope = new Scope(sc.Session, sc.Out);
                foreach (var kv in sc.Vars) rowScope.Vars[kv.Key] = kv.Value;
                var pars = new List<SqliteParameter>();
                string Src(string col) { int i = srcRows.Names.FindIndex(x => x.Equals(col, StringComparison.OrdinalIgnoreCase)); var nm = "$m" + pars.Count; pars.Add(new SqliteParameter(nm, row[i] ?? DBNull.Value)); return nm; }
                foreach (var action in m.ActionClauses)
                {
                    // The ON condition is never tested, and WHEN MATCHED and NOT MATCHED BY SOURCE
                    // clauses are skipped. Each source row is inserted once for each NOT MATCHED
                    // clause, whereas SQL Server matches rows by ON and runs the other clauses.
                    if (action.Condition != MergeCondition.NotMatched && action.Condition != MergeCondition.NotMatchedByTarget) continue;
                    var ia = (InsertMergeAction)action.Action;
                    var cols = ia.Columns.Select(c => Q(c.MultiPartIdentifier.Identifiers[^1].Value));
                    var vals = ia.Source.RowValues[0].ColumnValues.Select(v => v is ColumnReferenceExpression cr && cr.MultiPartIdentifier.Identifiers.Count == 2 && cr.MultiPartIdentifier.Identifiers[0].Value.Equals(srcAlias, StringComparison.OrdinalIgnoreCase) ? Src(cr.MultiPartIdentifier.Identifiers[1].Value) : t.Expr(v)).ToList();
                    string outCols = "";
                    if (m.OutputClause != null)
                        outCols = " RETURNING " + string.Join(", ", m.OutputClause.SelectColumns.Select(c => c is SelectScalarExpression se && se.Expression is ColumnReferenceExpression cr
                            ? (cr.MultiPartIdentifier.Identifiers[0].Value.Equals("inserted", StringComparison.OrdinalIgnoreCase) ? Q(cr.MultiPartIdentifier.Identifiers[^1].Value) : Src(cr.MultiPartIdentifier.Identifiers[^1].Value)) + " AS " + Q(se.ColumnName?.Value ?? cr.MultiPartIdentifier.Identifiers[^1].Value)
                            : throw Unsupported(c)));
                    var allPars = t.Pars.Concat(pars).ToList();
                    var sql = $"INSERT INTO {Q(db)}.{Q(table)} ({string.Join(", ", cols)}) VALUES ({string.Join(", ", vals)}){outCols}";
                    if (m.OutputClause != null)
                    {
                        var rs = Query(sql, allPars);
                        if (outRs.Names.Count == 0) { outRs.Names = rs.Names; outRs.Types = rs.Types; }
                        outRs.Rows.AddRange(rs.Rows);
                    }
                    else NonQuery(sql, allPars);
                    n++;
                }
            }
            if (n > 0) SetIdentity(sc.Session, db, table);
            return n;
        });
        t.PopScope();
        if (m.OutputClause != null)
        {
            if (outRs.Names.Count == 0) outRs = Query("SELECT * FROM (SELECT 1) WHERE 0", null);
            for (int i = 0; i < outRs.Types.Count; i++) if (outRs.Rows.Count > 0) outRs.Types[i] = ColumnTypeOf(db, table, outRs.Names[i]) ?? outRs.Types[i];
            sc.Out.Result(outRs);
        }
        Done(sc, count);
    }

    // ---------- DDL ----------
    void CreateTable(Scope sc, CreateTableStatement ct)
    {
        var (db, table, _) = new Translator(sc).Table(ct.SchemaObjectName);
        if (TableExists(db, table)) throw new SqlError(2714, $"There is already an object named '{ct.SchemaObjectName.BaseIdentifier.Value}' in the database.");
        CreateTableFrom(sc, db, table, ct.Definition);
    }

    string ColumnSql(Translator t, ColumnDefinition c, bool pkAllowed, out bool identity)
    {
        string type = c.DataType == null ? "sql_variant" : TypeName(c.DataType).Replace("(max)", " max");
        identity = c.IdentityOptions != null;
        if (identity) return Q(c.ColumnIdentifier.Value) + " INTEGER PRIMARY KEY AUTOINCREMENT";
        if (c.ComputedColumnExpression != null) return Q(c.ColumnIdentifier.Value) + " AS (" + t.Expr(c.ComputedColumnExpression) + ")"; // computed column: worked out when read
        var sb = new System.Text.StringBuilder(Q(c.ColumnIdentifier.Value) + " " + type);
        foreach (var k in c.Constraints)
        {
            // Only NOT NULL, PRIMARY KEY and UNIQUE constraints are kept here. CHECK constraints,
            // on columns or on the table, are dropped, so values that SQL Server would refuse are
            // stored.
            if (k is NullableConstraintDefinition nc && !nc.Nullable) sb.Append(" NOT NULL");
            if (k is UniqueConstraintDefinition uc) sb.Append(uc.IsPrimaryKey && pkAllowed ? " PRIMARY KEY" : " UNIQUE");
        }
        if (c.DefaultConstraint != null) sb.Append(" DEFAULT (" + t.Expr(c.DefaultConstraint.Expression) + ")");
        if (Values.IsStringType(type)) sb.Append(" COLLATE TSQL");
        return sb.ToString();
    }

    void CreateTableFrom(Scope sc, string db, string table, TableDefinition def)
    {
        var t = new Translator(sc);
        var idCol = def.ColumnDefinitions.FirstOrDefault(c => c.IdentityOptions != null);
        var parts = def.ColumnDefinitions.Select(c => ColumnSql(t, c, idCol == null, out _)).ToList();
        foreach (var k in def.TableConstraints.OfType<UniqueConstraintDefinition>())
            parts.Add((k.IsPrimaryKey && idCol == null ? "PRIMARY KEY (" : "UNIQUE (") + string.Join(", ", k.Columns.Select(c => Q(c.Column.MultiPartIdentifier.Identifiers[^1].Value))) + ")");
        // foreign keys are kept (not enforced: PRAGMA foreign_keys stays off) so that sys.foreign_keys lists them
        foreach (var k in def.TableConstraints.OfType<ForeignKeyConstraintDefinition>())
            parts.Add($"FOREIGN KEY ({string.Join(", ", k.Columns.Select(c => Q(c.Value)))}) REFERENCES {Q(t.Table(k.ReferenceTableName).table)} ({string.Join(", ", k.ReferencedTableColumns.Select(c => Q(c.Value)))})");
        if (t.Pars.Count > 0) throw new SqlError(102, "Variables are not allowed in the CREATE TABLE statement.", 15);
        NonQuery($"CREATE TABLE {Q(db)}.{Q(table)} ({string.Join(", ", parts)})", null);
        if (idCol != null)
        {
            string idType = TypeName(idCol.DataType);
            if (db == "temp") TempIdent[(table, idCol.ColumnIdentifier.Value)] = idType;
            else Exec($"INSERT OR REPLACE INTO {Q(db)}.__ident VALUES ({Lit(table)}, {Lit(idCol.ColumnIdentifier.Value)}, {Lit(idType)})");
            // Only the seed is read. With IDENTITY(100, 5) the rows here get 100, 101, 102,
            // whereas SQL Server adds the increment of 5 each time.
            long seed = idCol.IdentityOptions.IdentitySeed != null ? Values.ToLong(sc.Eval(idCol.IdentityOptions.IdentitySeed)) : 1;
            Exec($"INSERT INTO {Q(db)}.sqlite_sequence(name, seq) VALUES ({Lit(table)}, {seed - 1})");
        }
        NormTriggers(db, table);
    }

    /// <summary>Stores values as SQL Server would keep them in the column's type: dates in one sortable text form whatever literal
    /// form was given ('01-Apr-2024', '04/01/2024', ...), decimals rounded to their scale, integers and bits as integers.</summary>
    /// <summary>ALTER TABLE .. ALTER COLUMN: SQLite has none, so the table is made again with the column's new type and its rows copied over (which converts them).</summary>
    void AlterColumn(Scope sc, AlterTableAlterColumnStatement ac)
    {
        var (db, t, _) = new Translator(sc).Table(ac.SchemaObjectName);
        string col = ac.ColumnIdentifier.Value, type = TypeName(ac.DataType).Replace("(max)", " max");
        if (!Columns(db, t).ContainsKey(col)) throw new SqlError(4924, $"ALTER TABLE ALTER COLUMN failed because column '{col}' does not exist in table '{ac.SchemaObjectName.BaseIdentifier.Value}'.");
        var ident = IdentityColumn(db, t);
        if (col.Equals(ident, StringComparison.OrdinalIgnoreCase))
        {
            if (db == "temp") TempIdent[(t, col)] = type; else Exec($"UPDATE {Q(db)}.__ident SET type = {Lit(type)} WHERE tbl = {Lit(t)}");
            SchemaChanged(); return;
        }
        var objs = Query($"SELECT type, sql FROM {Q(db)}.sqlite_master WHERE tbl_name = {Lit(t)} COLLATE NOCASE AND type IN ('table', 'index') AND sql IS NOT NULL", null).Rows;
        string create = (string)objs.First(r => (string)r[0] == "table")[1];
        // the column's definition as ColumnSql wrote it: `name` type [NOT NULL] [PRIMARY KEY|UNIQUE] [DEFAULT (..)] [COLLATE TSQL]
        int at = Regex.Match(create, "[(,] *(`" + Regex.Escape(col) + "`) ", RegexOptions.IgnoreCase).Groups[1].Index, end = at, depth = 0;
        for (; end < create.Length; end++)
        {
            char ch = create[end];
            if (ch == '\'') end = create.IndexOf('\'', end + 1);
            else if (ch == '(') depth++;
            else if (ch == ')' && depth-- == 0 || ch == ',' && depth == 0) break;
        }
        string def = create[at..end], name = def[..(def.IndexOf('`', 1) + 1)];
        string rest = Regex.Replace(def[name.Length..], "^ [a-z0-9_]+(\\([^)]*\\)| max)?", "", RegexOptions.IgnoreCase).Replace(" NOT NULL", "").Replace(" COLLATE TSQL", "");
        def = name + " " + type + (ac.AlterTableAlterColumnOption == AlterTableAlterColumnOption.NotNull ? " NOT NULL" : "") + rest + (Values.IsStringType(type) ? " COLLATE TSQL" : "");
        var seq = ident == null ? null : Scalar($"SELECT seq FROM {Q(db)}.sqlite_sequence WHERE name = {Lit(t)}", null);
        Exec("SAVEPOINT `alter`");
        try
        {
            Exec($"PRAGMA legacy_alter_table = ON; ALTER TABLE {Q(db)}.{Q(t)} RENAME TO `__alter`; PRAGMA legacy_alter_table = OFF"); // other tables' foreign keys keep naming this table
            Exec($"CREATE TABLE {Q(db)}.{create["CREATE TABLE ".Length..at]}{def}{create[end..]}");
            string stored = string.Join(", ", Query($"SELECT name FROM pragma_table_info('__alter', {Lit(db)})", null).Rows.Select(r => Q((string)r[0]))); // computed columns aside
            Exec($"INSERT INTO {Q(db)}.{Q(t)} ({stored}) SELECT {stored} FROM {Q(db)}.`__alter`; DROP TABLE {Q(db)}.`__alter`");
            foreach (var r in objs.Where(r => (string)r[0] == "index")) Exec(((string)r[1]).Replace("INDEX `", $"INDEX {Q(db)}.`"));
            if (seq != null) Exec($"DELETE FROM {Q(db)}.sqlite_sequence WHERE name = {Lit(t)}; INSERT INTO {Q(db)}.sqlite_sequence VALUES ({Lit(t)}, max({seq}, (SELECT ifnull(max(rowid), 0) FROM {Q(db)}.{Q(t)})))");
            Exec("RELEASE `alter`");
        }
        catch { Exec("ROLLBACK TO `alter`"); Exec("RELEASE `alter`"); throw; }
        NormTriggers(db, t);
    }

    void NormTriggers(string db, string table)
    {
        SchemaChanged();
        var ident = IdentityColumn(db, table);
        var sets = new List<string>(); var cols = new List<string>();
        foreach (var (c, type) in Columns(db, table))
        {
            if (c.Equals(ident, StringComparison.OrdinalIgnoreCase)) continue;
            var t = TdsType.Of(type);
            string e = t.Kind switch { 'T' or 'd' => $"t_dt({Q(c)})", 'D' => $"t_num({Q(c)}, {t.Scale})", 'M' => $"t_num({Q(c)}, 4)", 'I' => $"t_num({Q(c)}, -1)", 'B' => $"t_num({Q(c)}, -2)", 'F' => $"t_num({Q(c)}, -3)", _ => null };
            if (e != null) { sets.Add($"{Q(c)} = {e}"); cols.Add(Q(c)); }
        }
        string name = table + ".norm";
        Exec($"DROP TRIGGER IF EXISTS {Q(db)}.{Q(name + "i")}; DROP TRIGGER IF EXISTS {Q(db)}.{Q(name + "u")}");
        LogTriggers(db, table);
        if (sets.Count == 0) return;
        Exec($"CREATE TRIGGER {Q(db)}.{Q(name + "i")} AFTER INSERT ON {Q(table)} BEGIN UPDATE {Q(table)} SET {string.Join(", ", sets)} WHERE rowid = NEW.rowid; END");
        Exec($"CREATE TRIGGER {Q(db)}.{Q(name + "u")} AFTER UPDATE OF {string.Join(", ", cols)} ON {Q(table)} BEGIN UPDATE {Q(table)} SET {string.Join(", ", sets)} WHERE rowid = NEW.rowid; END");
    }

    void AlterAdd(Scope sc, AlterTableAddTableElementStatement at)
    {
        var t = new Translator(sc);
        var (db, table, _) = t.Table(at.SchemaObjectName);
        if (!TableExists(db, table)) throw new SqlError(4902, $"Cannot find the object \"{at.SchemaObjectName.BaseIdentifier.Value}\" because it does not exist or you do not have permissions.");
        foreach (var c in at.Definition.ColumnDefinitions)
        {
            var colSql = ColumnSql(t, c, false, out bool ident);
            if (ident) colSql = Q(c.ColumnIdentifier.Value) + " " + TypeName(c.DataType).Replace("(max)", " max");
            // A NOT NULL column added without a default loses NOT NULL here, so later rows may
            // hold NULL in it. SQL Server keeps it NOT NULL and refuses the ALTER when the table
            // already has rows.
            if (colSql.Contains(" NOT NULL") && c.DefaultConstraint == null) colSql = colSql.Replace(" NOT NULL", "");
            NonQuery($"ALTER TABLE {Q(db)}.{Q(table)} ADD COLUMN {colSql}", null);
            if (ident) Exec($"UPDATE {Q(db)}.{Q(table)} SET {Q(c.ColumnIdentifier.Value)} = rowid");
        }
        NormTriggers(db, table);
        // Only UNIQUE and PRIMARY KEY table constraints are added, both as a unique index. A
        // FOREIGN KEY or CHECK added by ALTER TABLE is dropped here, where SQL Server creates it
        // and enforces it.
        foreach (var k in at.Definition.TableConstraints.OfType<UniqueConstraintDefinition>())
            NonQuery($"CREATE UNIQUE INDEX IF NOT EXISTS {Q(db)}.{Q(table + "." + (k.ConstraintIdentifier?.Value ?? "uq"))} ON {Q(table)} ({string.Join(", ", k.Columns.Select(c => Q(c.Column.MultiPartIdentifier.Identifiers[^1].Value)))})", null);
    }

    // ---------- procedures, views, functions ----------
    void CreateModule(Scope sc, TSqlStatement st)
    {
        SchemaObjectName name; string type; bool alter = false, orAlter = false;
        switch (st)
        {
            case ProcedureStatementBody p: name = p.ProcedureReference.Name; type = "P"; alter = st is AlterProcedureStatement; orAlter = st is CreateOrAlterProcedureStatement; break;
            case ViewStatementBody v: name = v.SchemaObjectName; type = "V"; alter = st is AlterViewStatement; orAlter = st is CreateOrAlterViewStatement; break;
            case FunctionStatementBody f:
                name = f.Name; alter = st is AlterFunctionStatement; orAlter = st is CreateOrAlterFunctionStatement;
                type = f.ReturnType is ScalarFunctionReturnType ? "FN" : f.ReturnType is SelectFunctionReturnType ? "IF" : "TF"; break;
            case TriggerStatementBody tr:
                name = tr.Name; type = "TR"; alter = st is AlterTriggerStatement; orAlter = st is CreateOrAlterTriggerStatement; break;
            default: throw Unsupported(st);
        }
        var db = Attach(name.DatabaseIdentifier?.Value ?? sc.Session.Db);
        if (st is TriggerStatementBody trig)
        {
            // a trigger lives in its table's database
            string table; (db, table, _) = new Translator(sc).Table(trig.TriggerObject.Name);
            if (!TableExists(db, table)) throw new SqlError(8197, $"The object '{NameOf(trig.TriggerObject.Name)}' does not exist or is invalid for this operation.");
            if (trig.TriggerType == TriggerType.InsteadOf) throw new SqlError(50000, "INSTEAD OF triggers are not run by this SQL Server stand-in.");
        }
        var text = string.Concat(st.ScriptTokenStream.Skip(st.FirstTokenIndex).Take(st.LastTokenIndex - st.FirstTokenIndex + 1).Select(x => x.Text));
        bool exists = Module(db, name.BaseIdentifier.Value).type != null;
        if (exists && !alter && !orAlter) throw new SqlError(2714, $"There is already an object named '{name.BaseIdentifier.Value}' in the database.");
        if (!exists && alter) throw new SqlError(208, $"Invalid object name '{name.BaseIdentifier.Value}'.");
        NonQuery($"INSERT OR REPLACE INTO {Q(db)}.__modules VALUES ($n, $t, $d, $c)", new[] { new SqliteParameter("$n", name.BaseIdentifier.Value), new SqliteParameter("$t", type), new SqliteParameter("$d", text), new SqliteParameter("$c", Values.Canon(DateTime.Now)) });
        if (type == "TR") InstallLogTriggers(db);
    }

    static string NameOf(SchemaObjectName o) => string.Join(".", o.Identifiers.Select(i => i.Value));

    // ---------- DML triggers ----------
    /// <summary>A stored trigger: its table, its events (I, U, D) and whether it is enabled.</summary>
    record Trigger(string Name, string Table, string Events, bool Enabled, string Definition, TriggerStatementBody Body);
    readonly Dictionary<string, List<Trigger>> triggerCache = new(StringComparer.OrdinalIgnoreCase);
    const string DisabledMark = "-- disabled\n"; // the definition of a disabled trigger starts with it

    public static string TriggerTable(string definition) => TriggerTable(Parse(definition).OfType<TriggerStatementBody>().First());
    static string TriggerTable(TriggerStatementBody body)
    {
        var o = body.TriggerObject.Name;
        return o.SchemaIdentifier == null || o.SchemaIdentifier.Value.Equals("dbo", StringComparison.OrdinalIgnoreCase) ? o.BaseIdentifier.Value : o.SchemaIdentifier.Value + "." + o.BaseIdentifier.Value;
    }

    /// <summary>The DML triggers stored in a database (modules of type TR), in the order they were made.</summary>
    List<Trigger> Triggers(string db)
    {
        if (db == "temp") return new();
        if (triggerCache.TryGetValue(db, out var list)) return list;
        list = Query($"SELECT name, definition FROM {Q(db)}.__modules WHERE type = 'TR' ORDER BY rowid", null).Rows.Select(r =>
        {
            string def = (string)r[1]; var body = Parse(def).OfType<TriggerStatementBody>().First();
            return new Trigger((string)r[0], TriggerTable(body), string.Concat(body.TriggerActions.Select(a => a.TriggerActionType.ToString()[0])), !def.StartsWith(DisabledMark), def, body);
        }).ToList();
        return triggerCache[db] = list;
    }

    bool Logged(string db, string table) => Triggers(db).Any(x => x.Enabled && x.Table.Equals(table, StringComparison.OrdinalIgnoreCase));

    /// <summary>TEMP SQLite triggers (kept per connection, so made again whenever a database is attached or its triggers or the table's
    /// columns change) that log what each statement does to a table with enabled triggers: the rowid of each inserted row, and the
    /// old values of each updated or deleted row. The first old values logged for a row are the row before the statement (BEFORE
    /// triggers, so the normalising update that NormTriggers runs after an insert or update logs later).</summary>
    void LogTriggers(string db, string table)
    {
        DropLogTriggers(db, table);
        if (!Logged(db, table) || !TableExists(db, table)) return;
        string key = db + "." + table, old = Q("__old~" + key), n = "__tr~" + key;
        var cols = Columns(db, table).Keys.Select(Q).ToList();
        Exec($"CREATE TABLE temp.{old} (`__seq` INTEGER, {string.Join(", ", cols)})");
        string Log(string op, string row) => $"INSERT INTO __trlog(tbl, op, rid) VALUES ({Lit(key)}, '{op}', {row}.rowid);";
        string keep = $"INSERT INTO {old} VALUES (last_insert_rowid(), {string.Join(", ", cols.Select(c => "OLD." + c))});";
        Exec($"CREATE TEMP TRIGGER {Q(n + "~i")} AFTER INSERT ON {Q(db)}.{Q(table)} BEGIN {Log("I", "NEW")} END");
        Exec($"CREATE TEMP TRIGGER {Q(n + "~u")} BEFORE UPDATE ON {Q(db)}.{Q(table)} BEGIN {Log("U", "OLD")} {keep} END");
        Exec($"CREATE TEMP TRIGGER {Q(n + "~d")} BEFORE DELETE ON {Q(db)}.{Q(table)} BEGIN {Log("D", "OLD")} {keep} END");
    }

    void InstallLogTriggers(string db)
    {
        triggerCache.Remove(db);
        DropLogTriggers(db);
        foreach (var table in Triggers(db).Where(x => x.Enabled).Select(x => x.Table).Distinct(StringComparer.OrdinalIgnoreCase)) LogTriggers(db, table);
    }

    void DropLogTriggers(string db, string table = null)
    {
        foreach (var r in Query("SELECT type, name FROM temp.sqlite_master WHERE name LIKE '\\_\\_tr~%' ESCAPE '\\' OR name LIKE '\\_\\_old~%' ESCAPE '\\'", null).Rows)
        {
            var key = ((string)r[1]).Split('~')[1];
            if (table == null ? key.StartsWith(db + ".", StringComparison.OrdinalIgnoreCase) : key.Equals(db + "." + table, StringComparison.OrdinalIgnoreCase))
                Exec($"DROP {r[0]} IF EXISTS temp.{Q((string)r[1])}");
        }
    }

    /// <summary>Runs a DML statement (it gives its row count) and then its table's triggers, once for the statement; the two stand or fall together.</summary>
    long Fired(Scope sc, string db, string table, char ev, Func<long> run)
    {
        if (!Logged(db, table)) return run();
        long start = Values.ToLong(Scalar("SELECT ifnull(max(seq), 0) FROM temp.__trlog", null));
        Exec("SAVEPOINT `trigger`");
        try
        {
            long n = run();
            FireTriggers(sc, db, table, ev, start);
            try { Exec("RELEASE `trigger`"); } catch (SqliteException) { } // gone when the trigger rolled the transaction back
            return n;
        }
        catch
        {
            try { Exec("ROLLBACK TO `trigger`"); Exec("RELEASE `trigger`"); } catch (SqliteException) { }
            throw;
        }
    }

    /// <summary>The enabled AFTER triggers on db.table for the event, with inserted (the changed rows as stored now) and deleted (the rows before the statement).</summary>
    void FireTriggers(Scope sc, string db, string table, char ev, long start)
    {
        var s = sc.Session; string key = db + "." + table, old = "temp." + Q("__old~" + key);
        var fire = Triggers(db).Where(x => x.Enabled && x.Events.Contains(ev) && x.Table.Equals(table, StringComparison.OrdinalIgnoreCase) && !s.ActiveTriggers.Contains(db + "." + x.Name)).ToList();
        string ti = s.TempName("inserted" + (s.TriggerDepth + 1)), td = s.TempName("deleted" + (s.TriggerDepth + 1));
        if (fire.Count > 0)
        {
            var cols = Columns(db, table);
            string defs = string.Join(", ", cols.Select(c => ColumnDef(c.Key, c.Value))), list = string.Join(", ", cols.Keys.Select(Q));
            string logged = $"SELECT rid FROM temp.__trlog WHERE seq > {start} AND tbl = {Lit(key)} AND op";
            Exec($"DROP TABLE IF EXISTS temp.{Q(ti)}; DROP TABLE IF EXISTS temp.{Q(td)}; CREATE TABLE temp.{Q(ti)} ({defs}); CREATE TABLE temp.{Q(td)} ({defs})");
            Exec($"INSERT INTO temp.{Q(ti)} SELECT {list} FROM {Q(db)}.{Q(table)} WHERE rowid IN ({logged} IN ('I', 'U')) ORDER BY rowid");
            Exec($"INSERT INTO temp.{Q(td)} SELECT {list} FROM {old} WHERE `__seq` IN (SELECT min(seq) FROM temp.__trlog WHERE seq > {start} AND tbl = {Lit(key)} AND op IN ('U', 'D') AND rid NOT IN ({logged} = 'I') GROUP BY rid) ORDER BY `__seq`");
        }
        // outside any trigger the whole log goes (with what bulk loads and TRUNCATE left), inside only this statement's part
        Exec(s.TriggerDepth == 0 ? $"DELETE FROM temp.__trlog; DELETE FROM {old}" : $"DELETE FROM temp.__trlog WHERE seq > {start}; DELETE FROM {old} WHERE `__seq` > {start}");
        if (fire.Count == 0) return;
        bool noCount = s.NoCount, xactAbort = s.XactAbort; object scopeIdentity = s.ScopeIdentity; string oldDb = s.Db;
        s.TriggerDepth++;
        try
        {
            foreach (var tr in fire)
            {
                // SET options last as long as the trigger; an error in it ends the batch and rolls the transaction back (XACT_ABORT ON)
                var tsc = new Scope(s, sc.Out) { Pseudo = new(StringComparer.OrdinalIgnoreCase) { ["inserted"] = ti, ["deleted"] = td } };
                s.Db = db; s.XactAbort = true; s.ActiveTriggers.Add(db + "." + tr.Name);
                try { Run(tsc, tr.Body.StatementList?.Statements ?? new List<TSqlStatement>()); }
                finally { s.ActiveTriggers.Remove(db + "." + tr.Name); s.NoCount = noCount; }
            }
        }
        finally
        {
            s.TriggerDepth--; s.XactAbort = xactAbort; s.ScopeIdentity = scopeIdentity; s.Db = oldDb;
            try { Exec($"DROP TABLE IF EXISTS temp.{Q(ti)}; DROP TABLE IF EXISTS temp.{Q(td)}"); } catch (SqliteException) { }
        }
    }

    void EnableTriggers(Scope sc, EnableDisableTriggerStatement ed)
    {
        var (db, table, _) = new Translator(sc).Table(ed.TriggerObject.Name);
        var on = Triggers(db).Where(x => x.Table.Equals(table, StringComparison.OrdinalIgnoreCase)).ToList();
        foreach (var n in ed.TriggerNames.Where(n => !on.Any(x => x.Name.Equals(n.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase))))
            throw new SqlError(1088, $"Cannot find the object \"{n.BaseIdentifier.Value}\" because it does not exist or you do not have permissions.");
        foreach (var x in on.Where(x => ed.All || ed.TriggerNames.Any(n => x.Name.Equals(n.BaseIdentifier.Value, StringComparison.OrdinalIgnoreCase))))
        {
            var def = x.Enabled ? x.Definition : x.Definition[DisabledMark.Length..];
            NonQuery($"UPDATE {Q(db)}.__modules SET definition = $d WHERE name = $n", new[] { new SqliteParameter("$d", ed.TriggerEnforcement == TriggerEnforcement.Enable ? def : DisabledMark + def), new SqliteParameter("$n", x.Name) });
        }
        InstallLogTriggers(db);
    }

    /// <summary>EXEC: results go to sc; variables are those of vars (the caller's, for INSERT .. EXEC) or of sc.</summary>
    void Execute(Scope sc, ExecuteSpecification spec, Scope vars)
    {
        vars ??= sc;
        if (spec.ExecutableEntity is ExecutableStringList sl)
        {
            var sql = string.Concat(sl.Strings.Select(x => Values.ToStr(vars.Eval(x))));
            var inner = new Scope(sc.Session, sc.Out);
            Run(inner, Parse(sql));
            return;
        }
        var pe = (ExecutableProcedureReference)spec.ExecutableEntity;
        string name = pe.ProcedureReference.ProcedureReference?.Name is SchemaObjectName on
            ? (on.DatabaseIdentifier != null ? on.DatabaseIdentifier.Value + ".." : "") + on.BaseIdentifier.Value
            : Values.ToStr(vars.Get(pe.ProcedureReference.ProcedureVariable.Name));
        var args = pe.Parameters.Select(p => (p.Variable?.Name, p.ParameterValue is ColumnReferenceExpression cr && cr.MultiPartIdentifier.Identifiers.Count == 1 ? cr.MultiPartIdentifier.Identifiers[0].Value : vars.Eval(p.ParameterValue), p.IsOutput)).ToList();
        var outs = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        int rc = CallProcedure(sc, name, args, outs);
        for (int i = 0; i < pe.Parameters.Count; i++)
            if (pe.Parameters[i].IsOutput && pe.Parameters[i].ParameterValue is VariableReference vr)
                vars.Set(vr.Name, outs.TryGetValue(pe.Parameters[i].Variable?.Name ?? "#" + i, out var v) ? v : null);
        if (spec.Variable != null) vars.Set(spec.Variable.Name, rc);
    }

    public int CallProcedure(Scope caller, string name, List<(string name, object value, bool output)> args, Dictionary<string, object> outs)
    {
        var s = caller.Session;
        string db = s.Db; string nm = name.Replace("[", "").Replace("]", "");
        var parts = nm.Split('.'); nm = parts[^1];
        if (parts.Length >= 3 && parts[0] != "") db = parts[0];
        if (nm.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
        {
            var inner = new Scope(s, caller.Out);
            var decl = DeclaredTypes(args.Count > 1 ? Values.ToStr(args[1].value) : null);
            for (int i = 2; i < args.Count; i++) inner.Declare(args[i].name, decl.TryGetValue(args[i].name ?? "", out var t) ? t : Values.GuessType(args[i].value), args[i].value);
            Run(inner, Parse(Values.ToStr(args[0].value)));
            for (int i = 2; i < args.Count; i++) if (args[i].output) outs[args[i].name] = inner.Get(args[i].name);
            return 0;
        }
        if (nm.StartsWith("sp_tablecollations", StringComparison.OrdinalIgnoreCase))
        {
            var o = Parse("SELECT * FROM " + Values.ToStr(args[0].value)).OfType<SelectStatement>().First().QueryExpression.As<QuerySpecification>().FromClause.TableReferences[0] as NamedTableReference;
            var (tdb, tt, _) = new Translator(caller).Table(o.SchemaObject);
            var rs = new ResultSet { Names = { "colid", "name", "tds_collation", "collation_name" }, Types = { "int", "nvarchar(128)", "varbinary(5)", "nvarchar(128)" } };
            int i = 0;
            foreach (var (col, ctype) in Columns(tdb, tt))
                rs.Rows.Add(new object[] { ++i, col, Values.IsStringType(ctype) ? new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 } : null, Values.IsStringType(ctype) ? "SQL_Latin1_General_CP1_CI_AS" : null });
            caller.Out.Result(rs); caller.Out.Done(rs.Rows.Count, true, 0xC1);
            return 0;
        }
        var (type, def) = Module(Attach(db), nm);
        // Any procedure missing from the current database is looked for in master here. SQL Server
        // does that only for names that start with sp_.
        if (type == null && !db.Equals("master", StringComparison.OrdinalIgnoreCase)) { (type, def) = Module("master", nm); }
        if (type != "P") throw new SqlError(2812, $"Could not find stored procedure '{name}'.");
        var proc = Parse(def).OfType<ProcedureStatementBody>().First();
        var sc = new Scope(s, caller.Out);
        // Arguments that match no parameter are passed over here, where SQL Server raises an error
        // for too many arguments or an unknown parameter name.
        for (int i = 0; i < proc.Parameters.Count; i++)
        {
            var p = proc.Parameters[i];
            int ai = args.FindIndex(a => a.name != null && a.name.Equals(p.VariableName.Value, StringComparison.OrdinalIgnoreCase));
            if (ai < 0 && i < args.Count && args[i].name == null) ai = i;
            object v = ai >= 0 ? args[ai].value : p.Value != null ? sc.Eval(p.Value) : throw new SqlError(201, $"Procedure or function '{nm}' expects parameter '{p.VariableName.Value}', which was not supplied.");
            sc.Declare(p.VariableName.Value, TypeName(p.DataType), v);
        }
        string oldDb = s.Db; bool noCount = s.NoCount; s.Db = db;
        try { Run(sc, proc.StatementList?.Statements ?? new List<TSqlStatement>()); }
        finally { s.Db = oldDb; s.NoCount = noCount; }
        for (int i = 0; i < proc.Parameters.Count; i++)
        {
            var p = proc.Parameters[i];
            int ai = args.FindIndex(a => a.name != null && a.name.Equals(p.VariableName.Value, StringComparison.OrdinalIgnoreCase));
            if (ai < 0 && i < args.Count && args[i].name == null) ai = i;
            if (ai >= 0 && args[ai].output) outs[args[ai].name ?? "#" + ai] = sc.Get(p.VariableName.Value);
        }
        return sc.ReturnValue;
    }

    /// <summary>Calls a scalar function from a query (t_udf).</summary>
    public object CallFunction(string qualified, object[] args)
    {
        int dot = qualified.IndexOf('.');
        string db = qualified[..dot], nm = qualified[(dot + 1)..];
        var (type, def) = Module(db, nm);
        if (type == null) throw new SqlError(4121, $"Cannot find either column \"dbo\" or the user-defined function or aggregate \"dbo.{nm}\", or the name is ambiguous.");
        var f = Parse(def).OfType<FunctionStatementBody>().First();
        var sc = new Scope(Current, new NullOut()) { IsFunction = true };
        // An argument that is not passed and has no default becomes NULL here. SQL Server requires
        // every argument of a scalar function, written as DEFAULT where a default is wanted, and
        // raises an error otherwise.
        for (int i = 0; i < f.Parameters.Count; i++)
            sc.Declare(f.Parameters[i].VariableName.Value, TypeName(f.Parameters[i].DataType), i < args.Length ? args[i] : f.Parameters[i].Value != null ? sc.Eval(f.Parameters[i].Value) : null);
        Run(sc, f.StatementList.Statements);
        var rt = TypeName(((ScalarFunctionReturnType)f.ReturnType).DataType);
        return Values.ToSqlite(Values.Coerce(sc.Result, rt));
    }

    /// <summary>An inline table-valued function (RETURNS TABLE AS RETURN SELECT ...), null if the name is another kind of object.</summary>
    public FunctionStatementBody InlineFunction(Session s, SchemaObjectName name)
    {
        var (type, def) = Module(Attach(name.DatabaseIdentifier?.Value ?? s.Db), name.BaseIdentifier.Value);
        return type == "IF" ? Parse(def).OfType<FunctionStatementBody>().FirstOrDefault(f => f.ReturnType is SelectFunctionReturnType) : null;
    }

    /// <summary>Materialises a table-valued function call into a temp table and gives its SQL name.</summary>
    public string TableFunction(Scope caller, SchemaObjectName name, object[] args)
    {
        var db = Attach(name.DatabaseIdentifier?.Value ?? caller.Session.Db);
        var (type, def) = Module(db, name.BaseIdentifier.Value);
        if (type is not ("IF" or "TF")) throw new SqlError(208, $"Invalid object name '{name.BaseIdentifier.Value}'.");
        var f = Parse(def).OfType<FunctionStatementBody>().First();
        var sc = new Scope(caller.Session, new NullOut());
        // A missing argument becomes NULL even when the parameter has a default. SQL Server
        // requires every argument of a table-valued function and raises an error when one is left
        // out.
        for (int i = 0; i < f.Parameters.Count; i++)
            sc.Declare(f.Parameters[i].VariableName.Value, TypeName(f.Parameters[i].DataType), i < args.Length ? args[i] : null);
        string tmp = caller.Session.TempName("tvf" + (++tvfCount));
        if (f.ReturnType is SelectFunctionReturnType sr)
        {
            var t = new Translator(sc);
            var sql = t.Query(sr.SelectStatement.QueryExpression, true);
            var rs = Query(sql, t.Pars, t.Names, t.Types);
            Exec($"CREATE TABLE temp.{Q(tmp)} ({string.Join(", ", rs.Names.Select((n, i) => Q(n == "" ? "Column" + (i + 1) : n) + " " + rs.Types[i].Replace("(max)", " max")))})");
            foreach (var row in rs.Rows) NonQuery($"INSERT INTO temp.{Q(tmp)} VALUES ({string.Join(",", row.Select((_, i) => "$r" + i))})", row.Select((v, i) => new SqliteParameter("$r" + i, v ?? DBNull.Value)));
        }
        else
        {
            var tr = (TableValuedFunctionReturnType)f.ReturnType;
            var varName = tr.DeclareTableVariableBody.VariableName.Value;
            CreateTableFrom(sc, "temp", sc.Session.TempName(varName), tr.DeclareTableVariableBody.Definition);
            Run(sc, f.StatementList.Statements);
            Exec($"ALTER TABLE temp.{Q(sc.Session.TempName(varName))} RENAME TO {Q(tmp)}");
        }
        return "temp." + Q(tmp);
    }
    int tvfCount;
}

static class OutputExt
{
    public static OutputClause ToOutput(this OutputIntoClause oi)
    {
        if (oi == null) return null;
        var oc = new OutputClause();
        foreach (var c in oi.SelectColumns) oc.SelectColumns.Add(c);
        return oc;
    }
}
