/*
 * Stores and reads records of tables described by field metadata. The rows of tbl_meta_fieldinfo,
 * taken from MetaData or loaded by Meta, decide which posted values become columns, which field is
 * the key and which lookups can be joined. SaveEntity and DeleteEntity run parameterized insert,
 * update and delete statements through MSDataTier after a lock check, and draw auto codes from
 * tbl_CORE_AutoCodes for new records. GetSelectSql and GetFilterResult build reads from a field
 * list or a filter XML tree. The token methods load single records by key and put their values
 * into letter text; callers set MetaData through their metaData argument first.
 */
using System;
using System.Activities;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Security;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using ErpModel.Globals;
using HelperLib.DAL;
using HelperLib.Data;
using HelperLib.Extensions;

namespace ErpModel.Core
{
    public enum LayoutTypes { Undefined, Entity, Entry, Normal, DynamicPage }

    /// <summary>Remembers an alias whose letter tokens wait for a record (several receivers: one a mail).</summary>
    public class DbDataRetriever
    {
        /// <summary>
        /// Alias is the token prefix still to fill; EntityName is the table whose record later
        /// fills it, passed on as entity to ReplaceLetterUserTokens.
        /// </summary>
        public string Alias { get; set; }
        public string EntityName { get; set; }
    }

    /// <summary>
    /// The entity engine: saves and deletes records of the entity tables described in the metadata
    /// (tbl_META_FieldInfo), builds selects and filters over them and fills letter tokens.
    /// Letter tokens are [alias.Field] (a given record), [entity.Field] (this entity's record) and [QS.key].
    /// </summary>
    public class Entity
    {
        readonly IDBConfiguration _cfg;
        readonly string _entityId, _recordId;

        public Entity(IDBConfiguration cfg, string layoutId, LayoutTypes layoutType, string entityId, string recordId, string parentId)
        {
            _cfg = cfg; _entityId = entityId; _recordId = recordId;
            LayoutType = layoutType;
        }

        public LayoutTypes LayoutType { get; private set; }
        public AppInfo AppInfo { get; set; }
        public string ExecutionContext { get; set; }
        public ActivityContext WfContext { get; set; }
        public bool FromWorkflow { get; set; }
        public bool FromErpEntity { get; set; }
        public LiteSet MetaData { get; set; }
        public LiteSet LayoutData { get; set; }
        public NameValueCollection QS { get; set; }

        // ---------- metadata ----------

        static List<LiteRow> Fields(LiteSet meta, string entity)
        {
            var l = new List<LiteRow>();
            // A missing metadata set or field table yields an empty list, which callers report as
            // an undefined entity because PkField then finds no key.
            var fi = meta == null ? null : meta.Tables["tbl_meta_fieldinfo"];
            if (fi == null) return l;
            for (int i = 0; i < fi.Rows.Count; i++)
                if (fi.Rows[i]["TableName"].C2Str().Eq(entity)) l.Add(fi.Rows[i]);
            return l;
        }

        static LiteRow Field(List<LiteRow> fields, string name)
        {
            // List.Find returns the first matching row or null, and callers treat null as no such
            // field.
            return fields.Find(r => r["FieldName"].C2Str().Eq(name));
        }

        static LiteRow PkField(List<LiteRow> fields)
        {
            return fields.Find(r => r["FieldType"].C2Str().Eq("PrimaryKey"));
        }

        /// <summary>
        /// Brackets an identifier and doubles any closing bracket inside it, e.g. a]b becomes
        /// [a]]b]; null gives [].
        /// </summary>
        static string Q(string name) { return "[" + (name ?? "").Replace("]", "]]") + "]"; }

        LiteSet Meta()
        {
            // The caller's metadata is used when it carries the field table; otherwise active
            // field rows are queried, under the same table name that Fields looks up.
            if (MetaData != null && MetaData.Tables["tbl_meta_fieldinfo"] != null) return MetaData;
            var ls = new MSDataTier(_cfg).GetLiteSet("--[tbl_meta_fieldinfo]\nselect * from tbl_META_FieldInfo where isnull(IsDeleted,0)=0 and isnull(IsDeactivated,0)=0");
            // The loaded set is not stored back into MetaData, so each call without metadata runs
            // the query again.
            Model.M_Ui.AddDefaultRecords(_entityId, ls);
            return ls;
        }

        // ---------- save / delete ----------

        /// <summary>
        /// Inserts (@ID blank or -1) or updates the record of @EID from the "@entity_field" entries. Answers in the same
        /// dictionary: Success, ErrorMessage, @ID and "#REFRESH:@entity_field" for values the engine set (key, auto codes).
        /// </summary>
        public void SaveEntity(Dictionary<string, object> xp)
        {
            // Failure is preset, so every early return leaves Success false beside its message.
            xp["Success"] = false;
            xp["ErrorMessage"] = "";
            string eid = xp.ContainsKey("@EID") ? xp["@EID"].C2Str() : _entityId;
            string id = xp.ContainsKey("@ID") ? xp["@ID"].C2Str() : "";
            bool isNew = id.IsBlank() || id == "-1";
            var meta = Meta();
            Model.M_Ui.AddDefaultRecords(eid, meta);
            var fields = Fields(meta, eid);
            var pk = PkField(fields);
            if (pk == null) { xp["ErrorMessage"] = "Entity " + eid + " is not defined"; return; }
            string pkName = pk["FieldName"].C2Str();

            // Posted keys match by a lower-cased prefix, e.g. entity Orders gives @orders_, so
            // @ORDERS_Total maps to the field Total when the metadata has it; keys for unknown
            // fields are dropped.
            string prefix = ("@" + eid + "_").ToLower();
            // Keyed case-insensitively, so one field posted under two spellings keeps only one
            // value.
            var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            foreach (var kv in xp)
            {
                if (!kv.Key.ToLower().StartsWith(prefix)) continue;
                var f = Field(fields, kv.Key.Substring(prefix.Length));
                if (f != null) values[f["FieldName"].C2Str()] = kv.Value;
            }

            var dal = new MSDataTier(_cfg);
            // Locks are checked only for updates, since a new record has no stored row to lock.
            if (!isNew)
            {
                string err = LockError(dal, eid, pkName, id, fields, xp);
                if (err != null) { xp["ErrorMessage"] = err; return; }
            }

            var autoCodes = meta.Tables["tbl_CORE_AutoCodes"];
            foreach (var f in fields)
            {
                string name = f["FieldName"].C2Str();
                if (name.Eq(pkName)) continue;
                bool required = f.Table.Columns.Contains("IsRequired") && f["IsRequired"].C2Bool();
                bool given = values.ContainsKey(name);
                // On insert, a field with an auto-code definition that is missing or blank gets
                // the next code, which is echoed back under #REFRESH; the required check is then
                // skipped for it.
                if (isNew && !(given && values[name].IsNotBlank()) && HasAutoCode(dal, autoCodes, eid, name))
                {
                    values[name] = NextAutoCode(dal, eid, name);
                    xp["#REFRESH:@" + eid.ToLower() + "_" + name.ToLower()] = values[name];
                    continue;
                }
                // Required fails when a new record omits the field or any save sends it blank; an
                // update that omits it keeps the stored value.
                if (required && ((isNew && !given) || (given && values[name].IsBlank())))
                {
                    xp["ErrorMessage"] = name + " is required";
                    return;
                }
            }

            var prms = new Dictionary<string, object>();
            int n = 0;
            string sql;
            // An int key counts as identity: the insert leaves it out and reads the generated
            // value back. Any other key type uses the posted key or else a new GUID.
            bool identity = pk.Table.Columns.Contains("DataType") && pk["DataType"].C2Str().Eq("int");
            if (isNew)
            {
                if (!identity)
                {
                    id = values.ContainsKey(pkName) && values[pkName].IsNotBlank() ? values[pkName].C2Str() : Guid.NewGuid().ToString();
                    values[pkName] = id;
                }
                else values.Remove(pkName);
                var cols = new StringBuilder(); var vals = new StringBuilder();
                foreach (var kv in values)
                {
                    // Columns and parameters follow the same enumeration, e.g. two fields give
                    // (@p0,@p1) paired with their values.
                    cols.Append(cols.Length > 0 ? "," : "").Append(Q(kv.Key));
                    vals.Append(vals.Length > 0 ? "," : "").Append("@p" + n);
                    prms["@p" + n++] = kv.Value;
                }
                sql = "insert into " + Q(eid) + " (" + cols + ") values (" + vals + ");";
                if (identity)
                {
                    // select @@identity runs in the same batch as the insert and supplies the new
                    // key.
                    object newId = dal.GetValue(sql + " select @@identity;", prms);
                    if (!dal.ErrorMessage.IsBlank()) { xp["ErrorMessage"] = dal.ErrorMessage; return; }
                    id = newId.C2Int().ToString();
                }
                else
                {
                    dal.Execute(sql, prms);
                    if (!dal.ErrorMessage.IsBlank()) { xp["ErrorMessage"] = dal.ErrorMessage; return; }
                }
            }
            else
            {
                // The key is never written, only matched in the where clause; with no other posted
                // fields no statement runs and the save still succeeds.
                values.Remove(pkName);
                if (values.Count > 0)
                {
                    var set = new StringBuilder();
                    foreach (var kv in values)
                    {
                        set.Append(set.Length > 0 ? "," : "").Append(Q(kv.Key) + "=@p" + n);
                        prms["@p" + n++] = kv.Value;
                    }
                    prms["@ID"] = id;
                    object count = dal.Execute("update " + Q(eid) + " set " + set + " where " + Q(pkName) + "=@ID", prms);
                    if (!dal.ErrorMessage.IsBlank()) { xp["ErrorMessage"] = dal.ErrorMessage; return; }
                    // The result of Execute is read as the affected row count, so zero means no
                    // row has this key.
                    if (count.C2Int() == 0) { xp["ErrorMessage"] = "Record " + id + " of " + eid + " is not found"; return; }
                }
            }
            // A new identity or GUID key reaches the caller both in @ID and as the #REFRESH entry
            // for the key field.
            xp["@ID"] = id;
            xp["#REFRESH:@" + eid.ToLower() + "_" + pkName.ToLower()] = id;
            xp["Success"] = true;
        }

        /// <summary>Deletes the record @ID of @EID; answers Result (Success or Error) and Message.</summary>
        public Dictionary<string, object> DeleteEntity(Dictionary<string, object> xp, LiteSet metaData)
        {
            // Given metadata replaces MetaData and is what Meta then returns.
            if (metaData != null) MetaData = metaData;
            // Both @EID and @ID must be present, because the dictionary indexer throws when either
            // key is missing.
            string eid = xp["@EID"].C2Str(), id = xp["@ID"].C2Str();
            var res = new Dictionary<string, object>();
            var meta = Meta();
            Model.M_Ui.AddDefaultRecords(eid, meta);
            var fields = Fields(meta, eid);
            var pk = PkField(fields);
            var dal = new MSDataTier(_cfg);
            // Checks run in order: undefined entity, blank id, then lock; the delete runs only
            // when all pass.
            string err = pk == null ? "Entity " + eid + " is not defined" : id.IsBlank() ? "No record to delete" : LockError(dal, eid, pk["FieldName"].C2Str(), id, fields, xp);
            if (err == null)
            {
                object count = dal.Execute("delete from " + Q(eid) + " where " + Q(pk["FieldName"].C2Str()) + "=@ID", new Dictionary<string, object> { { "@ID", id } });
                // A database error wins over the not-found message.
                err = !dal.ErrorMessage.IsBlank() ? dal.ErrorMessage : count.C2Int() == 0 ? "Record " + id + " of " + eid + " is not found" : null;
            }
            res["Result"] = err == null ? "Success" : "Error";
            res["Message"] = err ?? "";
            return res;
        }

        /// <summary>IsLocked 2 locks the record for everyone, 1 for everyone but its owner.</summary>
        static string LockError(MSDataTier dal, string eid, string pkName, string id, List<LiteRow> fields, Dictionary<string, object> xp)
        {
            // Entities without an IsLocked field, and ids with no row, never report a lock; a
            // missing row then shows up as not found in the update or delete.
            if (Field(fields, "IsLocked") == null) return null;
            var rec = dal.GetRecord("select IsLocked, OwnerUser_Fid from " + Q(eid) + " where " + Q(pkName) + "=@ID", new Dictionary<string, object> { { "@ID", id } });
            if (rec == null) return null;
            int locked = rec["IsLocked"].C2Int();
            string user = xp.ContainsKey("@Users_UserID") ? xp["@Users_UserID"].C2Str() : "";
            // E.g. IsLocked 1 with owner u7 blocks user u8 but lets u7 through; 0 or any value
            // other than 1 and 2 never blocks.
            if (locked == 2 || (locked == 1 && !rec["OwnerUser_Fid"].C2Str().Eq(user)))
                return "Record " + id + " of " + eid + " is locked";
            return null;
        }

        static bool HasAutoCode(MSDataTier dal, LiteTable autoCodes, string eid, string field)
        {
            // Without a preloaded auto-code table the database is asked per field, so one insert
            // can run a count query for each field.
            if (autoCodes == null)
                return dal.GetValue("select count(*) from tbl_CORE_AutoCodes where Entity_Fid=@E and FieldName=@F", new Dictionary<string, object> { { "@E", eid }, { "@F", field } }).C2Int() > 0;
            for (int i = 0; i < autoCodes.Rows.Count; i++)
                if (autoCodes.Rows[i]["Entity_Fid"].C2Str().Eq(eid) && autoCodes.Rows[i]["FieldName"].C2Str().Eq(field)) return true;
            return false;
        }

        static string NextAutoCode(MSDataTier dal, string eid, string field)
        {
            var p = new Dictionary<string, object> { { "@E", eid }, { "@F", field } };
            var r = dal.GetRecord("select Prefix, NextNumber, Digits from tbl_CORE_AutoCodes where Entity_Fid=@E and FieldName=@F", p);
            if (r == null) return "";
            // The counter is raised in the database before the code is built from the value read,
            // e.g. Prefix INV, NextNumber 42, Digits 5 give INV00042 and store 43; a number or
            // digit count below 1 is used as 1.
            dal.Execute("update tbl_CORE_AutoCodes set NextNumber=isnull(NextNumber,1)+1 where Entity_Fid=@E and FieldName=@F", p);
            int no = Math.Max(1, r["NextNumber"].C2Int());
            return r["Prefix"].C2Str() + no.ToString().PadLeft(Math.Max(1, r["Digits"].C2Int()), '0');
        }

        // ---------- select / filter ----------

        /// <summary>
        /// "select ... from [entity] ..." for a list of fields: "field.X" or "X" is a column of the entity, "a.X" column X
        /// of the table the lookup field a points to (returned as a_X). The caller appends the where clause.
        /// </summary>
        public static string GetSelectSql(string fieldList, string entity, LiteSet metaData)
        {
            var fields = Fields(metaData, entity);
            var select = new List<string>();
            var joins = new StringBuilder();
            var joined = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            // E.g. "Total,Customer.Name" on Orders, where Customer looks up Customers keyed by
            // CustomerID, gives select [Orders].[Total] as [Total],[Customer].[Name] as
            // [Customer_Name] from [Orders] left join [Customers] as [Customer] on
            // [Customer].[CustomerID]=[Orders].[Customer].
            foreach (var raw in (fieldList ?? "").Split(','))
            {
                string f = raw.Trim();
                if (f.IsBlank()) continue;
                // The field. prefix is stripped first, so field.Customer.Name still resolves as a
                // lookup column.
                if (f.StartsWith("field.", StringComparison.OrdinalIgnoreCase)) f = f.Substring(6);
                int dot = f.IndexOf('.');
                // Plain names are not checked against the metadata; only the lookup part of a
                // dotted name is.
                if (dot < 0) { select.Add(Q(entity) + "." + Q(f) + " as " + Q(f)); continue; }
                string rel = f.Substring(0, dot), col = f.Substring(dot + 1);
                var lf = Field(fields, rel);
                string target = lf == null || !lf.Table.Columns.Contains("LookupTable") ? "" : lf["LookupTable"].C2Str();
                if (target.IsBlank()) throw new ArgumentException(rel + " is not a lookup field of " + entity);
                var tpk = PkField(Fields(metaData, target));
                if (tpk == null) throw new ArgumentException("Entity " + target + " is not defined");
                // HashSet.Add returns false for an alias already joined, so several columns from
                // one lookup share a single join.
                if (joined.Add(rel))
                    joins.Append(" left join " + Q(target) + " as " + Q(rel) + " on " + Q(rel) + "." + Q(tpk["FieldName"].C2Str()) + "=" + Q(entity) + "." + Q(lf["FieldName"].C2Str()));
                select.Add(Q(rel) + "." + Q(col) + " as " + Q(rel + "_" + col));
            }
            return "select " + string.Join(",", select) + " from " + Q(entity) + joins;
        }

        /// <summary>
        /// The records of entity that pass filterXml (&lt;filter&gt;&lt;column&gt;&lt;or|and&gt;&lt;frcolumn column value/&gt;...),
        /// with __pidColumn and __entityName; values with % compare with like. companyOnly keeps the records of companyId.
        /// </summary>
        public static T GetFilterResult<T>(string entity, string layoutId, string filterXml, int companyId, string userId, bool companyOnly,
            LiteSet metaData, IDBConfiguration cfg, ActivityContext context)
        {
            var fields = Fields(metaData, entity);
            var pk = PkField(fields);
            if (pk == null) throw new ArgumentException("Entity " + entity + " is not defined");
            var prms = new Dictionary<string, object>();
            string where = "";
            if (!filterXml.IsBlank())
            {
                // With no resolver the parser does not fetch external resources named in the
                // filter text.
                var xd = new XmlDocument { XmlResolver = null };
                xd.LoadXml(filterXml);
                where = FilterNode(xd.DocumentElement, fields, prms);
            }
            // The company test applies only when the entity has a Company_Fid field; the filter is
            // parenthesised so its or terms stay inside the and.
            if (companyOnly && Field(fields, "Company_Fid") != null)
            {
                prms["@CompanyID"] = companyId;
                where = (where.IsBlank() ? "" : "(" + where + ") and ") + "Company_Fid=@CompanyID";
            }
            // The key name and entity go in as string literals with quotes doubled, e.g. O'Hara
            // becomes 'O''Hara', and every row carries them as __pidColumn and __entityName.
            string sql = "select *,'" + pk["FieldName"].C2Str().Replace("'", "''") + "' as __pidColumn,'" + entity.Replace("'", "''") + "' as __entityName from " + Q(entity)
                + (where.IsBlank() ? "" : " where " + where);
            var dal = new MSDataTier(cfg);
            var lt = dal.GetLiteTable(sql, prms);
            if (lt == null) throw new InvalidOperationException(dal.ErrorMessage);
            // T must be LiteTable or one of its base types or interfaces; any other T makes the
            // cast throw.
            return (T)(object)lt;
        }

        static string FilterNode(XmlElement e, List<LiteRow> fields, Dictionary<string, object> prms)
        {
            if (e.Name == "frcolumn")
            {
                string col = e.GetAttribute("column");
                if (Field(fields, col) == null) throw new ArgumentException(col + " is not a field");
                // Parameter names come from the running count, so conditions get @f0, @f1 and so
                // on in document order; the company parameter is added only after the filter is
                // built.
                string p = "@f" + prms.Count;
                string v = e.GetAttribute("value");
                prms[p] = v;
                // A value containing % switches to like, e.g. value AB% gives [Code] like @f0;
                // without it the test is equality.
                return Q(col) + (v.Contains("%") ? " like " : "=") + p;
            }
            var parts = new List<string>();
            foreach (XmlNode c in e.ChildNodes)
            {
                var ce = c as XmlElement;
                if (ce == null) continue;
                string s = FilterNode(ce, fields, prms);
                if (!s.IsBlank()) parts.Add("(" + s + ")");
            }
            // Any element other than or, filter and column included, joins its children with and;
            // an empty group gives an empty string that its parent leaves out, and an empty root
            // means no where clause.
            return string.Join(e.Name == "or" ? " or " : " and ", parts);
        }

        // ---------- letter tokens ----------

        static readonly Regex Token = new Regex(@"\[(?<a>[\w@]+)\.(?<f>\w+)\]");

        /// <summary>
        /// Replaces the tokens of subject and body: [QS.key], [entity.Field] of this entity's record (its ids, else
        /// @EID/@ID of runTimeParams, else EID/ID of QS) and [alias.Field] of record recordId of aliasEntity.
        /// With no recordId the alias tokens stay, and the retriever returned lets ReplaceLetterUserTokens fill them later.
        /// </summary>
        public List<DbDataRetriever> ReplaceLetterTokens(ref string subject, ref string body, bool xmlEncode, string recordId, string aliasEntity, string alias,
            ActivityContext context, LiteSet metaData, Dictionary<string, object> runTimeParams)
        {
            // The metadata given here is kept in MetaData, where Record reads it through Meta.
            if (metaData != null) MetaData = metaData;
            var list = new List<DbDataRetriever>();
            // Precedence is the constructor ids, then nonblank @EID and @ID from runTimeParams,
            // then EID and ID from QS; e.g. with no constructor entity and @EID Orders,
            // [Orders.Total] tokens are filled.
            string eid = !_entityId.IsBlank() ? _entityId : Param(runTimeParams, "@EID") ?? (QS == null ? null : QS["EID"]);
            string id = !_recordId.IsBlank() ? _recordId : Param(runTimeParams, "@ID") ?? (QS == null ? null : QS["ID"]);
            var qs = QS;
            // known is passed as true here, so [QS.key] tokens are replaced even when QS is null.
            subject = Replace(subject, "QS", xmlEncode, f => qs == null ? null : (object)qs[f], true);
            body = Replace(body, "QS", xmlEncode, f => qs == null ? null : (object)qs[f], true);
            if (!eid.IsBlank() && !id.IsBlank())
            {
                // When no record is found, known is false and the entity tokens stay as written.
                var rec = Record(eid, id);
                subject = Replace(subject, eid, xmlEncode, f => Value(rec, f), rec != null);
                body = Replace(body, eid, xmlEncode, f => Value(rec, f), rec != null);
            }
            if (!alias.IsBlank() && !aliasEntity.IsBlank())
            {
                // With no record id the alias is queued in the returned list instead of being
                // replaced now.
                if (recordId.IsBlank()) list.Add(new DbDataRetriever { Alias = alias, EntityName = aliasEntity });
                else ReplaceLetterUserTokens(ref subject, ref body, xmlEncode, recordId, aliasEntity, alias, list, context, metaData, runTimeParams);
            }
            return list;
        }

        /// <summary>Fills the [alias.Field] tokens from record recordId of entity.</summary>
        public List<DbDataRetriever> ReplaceLetterUserTokens(ref string subject, ref string body, bool xmlEncode, string recordId, string entity, string alias,
            List<DbDataRetriever> retrievers, ActivityContext context, LiteSet metaData, Dictionary<string, object> runTimeParams)
        {
            if (metaData != null) MetaData = metaData;
            var rec = recordId.IsBlank() ? null : Record(entity, recordId);
            // A missing record leaves the alias tokens untouched; retrievers is returned as passed
            // in.
            subject = Replace(subject, alias, xmlEncode, f => Value(rec, f), rec != null);
            body = Replace(body, alias, xmlEncode, f => Value(rec, f), rec != null);
            return retrievers;
        }

        static string Param(Dictionary<string, object> p, string key)
        {
            // Blank values count as absent, so the next source in the precedence chain is tried.
            return p != null && p.ContainsKey(key) && p[key].IsNotBlank() ? p[key].C2Str() : null;
        }

        static object Value(Dictionary<string, object> rec, string field)
        {
            return rec != null && rec.ContainsKey(field) ? rec[field] : null;
        }

        static string Replace(string text, string alias, bool xmlEncode, Func<string, object> value, bool known)
        {
            if (text.IsBlank() || !known) return text;
            // The pattern takes word characters and @ before the dot and word characters after it,
            // e.g. [Orders.Total] or [@x.Name]; tokens for other aliases come back unchanged.
            return Token.Replace(text, m =>
            {
                if (!m.Groups["a"].Value.Eq(alias)) return m.Value;
                object v = value(m.Groups["f"].Value);
                // Dates are written as year-month-day without the time; with xmlEncode,
                // SecurityElement.Escape replaces <, >, &, and both quote marks.
                string s = v is DateTime ? ((DateTime)v).ToString("yyyy-MM-dd") : v.C2Str();
                return xmlEncode ? SecurityElement.Escape(s) : s;
            });
        }

        Dictionary<string, object> Record(string entity, string id)
        {
            // An undefined entity or a missing row gives null, which the token methods pass on as
            // known false.
            var pk = PkField(Fields(Meta(), entity));
            if (pk == null) return null;
            return new MSDataTier(_cfg).GetRecord("select * from " + Q(entity) + " where " + Q(pk["FieldName"].C2Str()) + "=@ID", new Dictionary<string, object> { { "@ID", id } });
        }
    }
}
