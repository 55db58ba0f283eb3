/*
 * Holds one database record as case-insensitive column values, records which columns were
 * assigned, and persists them through Entity.SaveEntity and Entity.DeleteEntity. Values can be
 * loaded at once with FillValues or deferred with LazyLoadEntity: the first indexer access or
 * HasField call then runs LoadEntity, which fetches by RecordID. Rel, Multi and Ch query linked
 * records once per field name and cache the result. FillValues suspends change tracking, so loaded
 * values are not counted as edits, and Save sends only tracked columns. After deserialization the
 * values are empty and the deferred-load flag is set, so the first access reloads from the
 * database.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Activities;

using System.Web;
using System.Runtime.Serialization;
using HelperLib.DAL;
using HelperLib.Data;
using HelperLib.Extensions;
using HelperLib.Conversion;
using ErpModel.Model;
using System.Collections.Specialized;
using ErpModel.Core;
using Erp.Common.Workflow.Core;

namespace Erp.Common
{
    /// <summary>
    /// The entity name, record id, key column, DbCfg and change list survive serialization; values,
    /// caches and flags are [NonSerialized] and rebuilt in OnDeserialized.
    /// </summary>
    [Serializable]
    public class ErpEntity
    {
        private string _entityName;
        private string _recordID {get;set;}
        private string _pidColumn;
        /// <summary>
        /// Message from the last Save or Delete; both reset it to "" at the start.
        /// </summary>
        [NonSerialized]
        public string Errors = "";
        /// <summary>
        /// When true, Save adds "SaveSelectedFields" = true to the parameters it passes to
        /// SaveEntity.
        /// </summary>
        [NonSerialized]
        public bool SkipCalculations = false;
        [NonSerialized]
        public bool TriggerWorkflows = false;
        /// <summary>
        /// Copied to the ExecutionContext of the Entity that Save builds.
        /// </summary>
        [NonSerialized]
        public String ExecutionMode = "WORKFLOW";


        
        /// <summary>
        /// When false, indexer writes are not added to the change list; FillValues turns it off
        /// while filling.
        /// </summary>
        [NonSerialized]
        private bool TrackChanges = true;
        /// <summary>
        /// True means values are not yet fetched; the first read, write or HasField call runs
        /// LoadEntity, which clears it.
        /// </summary>
        [NonSerialized]
        private bool LoadedFromPersistence = false;

        /// <summary>
        /// Column values; keys starting with "__" are metadata such as "__pidColumn" and are never
        /// sent by Save.
        /// </summary>
        [NonSerialized]
        private Dictionary<string, object> _data;
        /// <summary>
        /// Cache for Rel, keyed by field name; like the two below it is filled once per name and
        /// reused until OnDeserialized replaces it.
        /// </summary>
        [NonSerialized]
        private Dictionary<string, ErpEntity> _rel;
        [NonSerialized]
        Dictionary<string, List<ErpEntity>> _children;
        [NonSerialized]
        Dictionary<string, List<ErpEntity>> _multi;

        /// <summary>
        /// Connection settings handed to MSDataTier; the Save and Delete overloads that take a
        /// dbCfg use that one instead.
        /// </summary>
        public IDBConfiguration DbCfg;
        /// <summary>
        /// Lower-cased names of columns assigned while tracking was on; Save sends only these, and
        /// this class only adds to it.
        /// </summary>
        List<string> _changes;

        /// <summary>
        /// These properties all go through the indexer, so reads can trigger the deferred load and
        /// writes are recorded as changes.
        /// </summary>
        public string CreatedBy
        {
            get { return this["createdBy_User_Fid"].C2Str(); }
            set { this["createdBy_User_Fid"] = value; }
        }

        public DateTime CreationDate
        {
            get { return this["createdDate"].C2Date(); }
            set { this["createdDate"] = value; }
        }

        public string ModifiedBy
        {
            get { return this["modifiedBy_User_Fid"].C2Str(); }
            set { this["modifiedBy_User_Fid"] = value; }
        }

        public DateTime ModifyDate
        {
            get { return this["modifiedDate"].C2Date(); }
            set { this["modifiedDate"] = value; }
        }

        public string Owner
        {
            get { return this["OwnerUser_Fid"].C2Str(); }
            set { this["OwnerUser_Fid"] = value; }
        }

        public bool IsLocked
        {
            get { return this["IsLocked"].C2Bool(); }
            set { this["IsLocked"] = value; }
        }

        public int CompanyID
        {
            get { return this["Company_Fid"].C2Int(); }
            set { this["Company_Fid"] = value; }
        }

        public string RecordID
        {
            get { return _recordID; }
            set
            {
                _recordID = value;
            }
        }

        /// <summary>
        /// When blank and a configuration is set, asks dbo.GetPrimaryKeyName for the entity's key
        /// column and caches it; LoadEntity(string) relies on it.
        /// </summary>
        public string PkColumn
        {
            get
            {
                if (_pidColumn.IsBlank() && DbCfg !=null)
                {
                    MSDataTier dal = new MSDataTier(DbCfg);
                    _pidColumn = dal.GetValue("select dbo.GetPrimaryKeyName(@EntityName)",
                        new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { { "@EntityName", this.EntityName } }).C2Str(); 
                }

                return _pidColumn;
            }
            set
            {
                _pidColumn = value;
            }
        }

        public string EntityName { get { return _entityName;  } }

        /// <summary>
        /// Created on first access, so callers need no null check even when _changes was never set.
        /// </summary>
        List<String> changes
        {
            get
            {
                _changes = (_changes == null) ? new List<string>() : _changes;
                return _changes;
            }
        }

        bool FromSession { get { return (HttpContext.Current != null && HttpContext.Current.Session != null); } }

        /// <summary>
        /// Dictionaries ignore case, so "Name" and "name" address the same value; the key column
        /// stays blank until filled or looked up.
        /// </summary>
        public ErpEntity(string entityName, string recId, IDBConfiguration dbCfg)
        {
            _data = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            _rel = new Dictionary<string, ErpEntity>(StringComparer.OrdinalIgnoreCase);
            _children = new Dictionary<string, List<ErpEntity>>(StringComparer.OrdinalIgnoreCase);
            _multi = new Dictionary<string, List<ErpEntity>>(StringComparer.OrdinalIgnoreCase);

            _recordID = recId;
            _entityName = entityName;
            DbCfg = dbCfg;
        }

        /// <summary>
        /// Creates an entity with no name or id; Rel, Multi and Ch use it and then set identity
        /// from query results.
        /// </summary>
        public ErpEntity(IDBConfiguration dbCfg)
        {
            _data = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            _rel = new Dictionary<string, ErpEntity>(StringComparer.OrdinalIgnoreCase);
            _children = new Dictionary<string, List<ErpEntity>>(StringComparer.OrdinalIgnoreCase);
            _multi = new Dictionary<string, List<ErpEntity>>(StringComparer.OrdinalIgnoreCase);

            this.DbCfg = dbCfg;
        }

        public void SetConfig(IDBConfiguration dbCfg)
        {
            DbCfg = dbCfg;
        }

        [OnDeserializing]
        private void OnDeserialize(StreamingContext sc)
        {
        }

        /// <summary>
        /// Values and caches come back empty, so LoadedFromPersistence is set to reload them by
        /// RecordID on first access.
        /// </summary>
        [OnDeserialized]
        private void OnDeserialized(StreamingContext sc)
        {
            LoadedFromPersistence = true;
            TrackChanges = true;
            _data = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            _rel = new Dictionary<string, ErpEntity>(StringComparer.OrdinalIgnoreCase);
            _children = new Dictionary<string, List<ErpEntity>>(StringComparer.OrdinalIgnoreCase);
            _multi = new Dictionary<string, List<ErpEntity>>(StringComparer.OrdinalIgnoreCase);
        }

        public object this[string columName]
        {   
            // The key column returns RecordID without loading; a column that is absent reads as ""
            // rather than null.
            get
            {
                if (RecordID.IsNotBlank() && columName.Eq(this._pidColumn))
                    return RecordID;

                if (LoadedFromPersistence)
                    LoadEntity();

                if (!_data.ContainsKey(columName))
                    return "";

                return _data[columName];
            }

            set
            {
                // enforce all small casing, as we will not insert / update the data using this property
                // we will then worry about storing the field name, as we need to do update using the sql statement
                columName = columName.ToLower();

                // Loading before the write keeps a later deferred load from overwriting the
                // assigned value.
                if (LoadedFromPersistence)
                    LoadEntity();

                if (TrackChanges)
                    addToChanges(columName);

                _data[columName] = value;
            }
        }

        /// <summary>
        /// Each name is kept once; Eq is used to skip a name that is already listed.
        /// </summary>
        void addToChanges(string col)
        {
            col = col.ToLower();
            if (!changes.Exists(c => c.Eq(col)))
                changes.Add(col);
        }

        /// <summary>
        /// True for columns filled by a load or assigned through the indexer.
        /// </summary>
        public bool HasField(string field)
        {
            if (LoadedFromPersistence)
                LoadEntity();

            return _data.ContainsKey(field);
        }

        public void EnableTracking()
        {
            TrackChanges = true;
        }

        public void DisableTracking()
        {
            TrackChanges = false;
        }

        /// <summary>
        /// Fetches the record linked through fieldName with GetRelatedEntityData and caches it
        /// under that field name.
        /// </summary>
        public ErpEntity Rel(string fieldName)
        {
            if (_rel.ContainsKey(fieldName))
                return _rel[fieldName];

            MSDataTier dal = new MSDataTier(DbCfg);

            Dictionary<string, object> relData = dal.GetRecord("GetRelatedEntityData",
                new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { { "@EntityName", this.EntityName }, { "@FieldName", fieldName }, { "@RecordID", this.RecordID }
            }
            );

            ErpEntity entity = new ErpEntity(this.DbCfg);
            entity.FillValues(relData);
            // The row names its key column in "__pidColumn"; for example, if it holds
            // "CustomerID", the record id becomes relData["CustomerID"].
            entity._recordID = relData[relData["__pidColumn"].C2Str()].C2Str();

            _rel[fieldName] = entity;

            return entity;
        }

        /// <summary>
        /// Each row of GetEntityMultiSelect supplies entity_key, child_key and pk, so the entities
        /// are built without loading and fetch their values only when first used.
        /// </summary>
        public List<ErpEntity> Multi(string fieldName)
        {
            if (_multi.ContainsKey(fieldName))
                return _multi[fieldName];

            MSDataTier dal = new MSDataTier(DbCfg);

            LiteTable lt = dal.GetLiteTable("GetEntityMultiSelect",
                new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { { "@EntityName", this.EntityName }, { "@FieldName", fieldName }, { "@RecordID", this.RecordID } }
            );

            List<ErpEntity> LEntity = new List<ErpEntity>();

            for (int i = 0; i < lt.Rows.Count; i++)
            {
                LiteRow lr = lt.Rows[i];
                ErpEntity entity = new ErpEntity(this.DbCfg);
                entity._entityName = lr["entity_key"].C2Str();
                entity._recordID = lr["child_key"].C2Str();
                entity._pidColumn = lr["pk"].C2Str();


                // The key column is already set, so this only sets the deferred-load flag and
                // makes no database call.
                entity.LazyLoadEntity();

                LEntity.Add(entity);
            }

            _multi[fieldName] = LEntity;
            return LEntity;

        }

        /// <summary>
        /// Loads every child row of childEntityId from GetChildEntityData in full (not deferred)
        /// and caches the list under that id.
        /// </summary>
        public List<ErpEntity> Ch(string childEntityId)
        {
            if (_children.ContainsKey(childEntityId))
                return _children[childEntityId];


            MSDataTier dal = new MSDataTier(DbCfg);

            LiteTable entityData = dal.GetLiteTable("GetChildEntityData",
                new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { { "@EntityName", this.EntityName }, { "@ChildEntity", childEntityId }, { "@RecordID", this.RecordID }
            }
            );

            List<ErpEntity> LEntity = new List<ErpEntity>();

            for (int i = 0; i < entityData.Rows.Count; i++)
            {
                LiteRow lr = entityData.Rows[i];
                ErpEntity entity = new ErpEntity(this.DbCfg);
                entity.FillValues(entityData.Rows[i]);
                entity._recordID = entityData.Rows[i][entityData.Rows[i]["__pidColumn"].C2Str()].C2Str();

                LEntity.Add(entity);
            }

            _children[childEntityId] = LEntity;
            return LEntity;
        }

        public bool Save()
        {
            return Save(this.DbCfg, null, null);
        }

        public bool Save(LiteSet _metaData, ActivityContext context)
        {
            return Save(this.DbCfg, _metaData, context);
        }

        /// <summary>
        /// Returning before validation means an entity with no changes succeeds even without a
        /// company or user set.
        /// </summary>
        public bool Save(IDBConfiguration dbCfg, LiteSet _metaData, ActivityContext context)
        {
            Errors = "";
            if (changes.Count <= 0)
                return true;

            MSDataTier dal = new MSDataTier(dbCfg);

            if (CompanyID <= 0)
                throw new Exception("Company ID Is Mandatory");

            // A new record (blank RecordID) needs a creator; an existing one needs a modifier.
            if (CreatedBy.IsBlank() && this.RecordID.IsBlank())
                throw new Exception("Created By User ID Is Mandatory");

            if (ModifiedBy.IsBlank() && !this.RecordID.IsBlank())
                throw new Exception("Modified By User ID Is Mandatory");


            M_Ui.AddDefaultRecords(this.EntityName, _metaData);
            // "-1" is passed as the record id when the record has none yet.
            Entity e = new Entity(dbCfg, "", LayoutTypes.Entity, this.EntityName, this._recordID.IsBlank() ? "-1" : this._recordID, "");
            e.AppInfo = Util.CreateAppInfo(context);
            e.ExecutionContext = ExecutionMode;
            e.WfContext = context; //may be Null
            // Treated as a workflow call when an activity context is given or there is no HTTP
            // request.
            e.FromWorkflow = context != null || System.Web.HttpContext.Current == null;
            e.FromErpEntity = true;

            e.MetaData = _metaData;
            e.QS = new NameValueCollection();
            e.QS["_pt"] = "WF";
            e.QS["ID"] = this._recordID;
            e.QS["EID"] = this.EntityName;
            e.QS["PID"] = "";

            Dictionary<string, object> xp = new Dictionary<string, object>();
            xp["@EID"] = this.EntityName;
            xp["@ID"] = this._recordID;
            xp["@PID"] = "";

            // Only changed, non-metadata columns are sent, each as "@" + entity + "_" + column in
            // lower case, e.g. entity "Invoice", column "Total" gives "@invoice_total".
            foreach (KeyValuePair<string, object> kv in _data)
            {
                if (!kv.Key.StartsWith("__") && changes.Exists(ch => ch.Eq(kv.Key)))
                {
                    string tmp = "@" + EntityName + "_" + kv.Key;
                    tmp = tmp.ToLower();
                    xp[tmp] = kv.Value;
                }
            }


            //Other params are sent by Entity individually
            if (SkipCalculations)
                xp["SaveSelectedFields"] = true;

            xp["@Users_CompanyID"] = CompanyID;
            xp["@Users_CreatedByID"] = CreatedBy;
            xp["@Users_ModifiedByID"] = ModifiedBy;
            // The acting user is the creator when set, otherwise the modifier.
            xp["@Users_UserID"] = CreatedBy.IsBlank() ? ModifiedBy : CreatedBy;

            e.MetaData = _metaData;
            // SaveEntity reports back through xp: Success, ErrorMessage, the record id in "@ID"
            // and refreshed values under "#REFRESH:@" keys.
            e.SaveEntity(xp);

            bool success = xp["Success"].C2Bool();
            string err = xp["ErrorMessage"].C2Str();
            Errors = err;
            // A non-blank error message throws even though it is also kept in Errors.
            if (!err.IsBlank())
                throw new Exception(err);
             
            // After an insert this picks up the id assigned to the new record.
            _recordID = xp["@ID"].C2Str();
            copyFromData(xp);
 
            return success;
        }

        private void copyFromData(Dictionary<string, object> data)
        {
            string c;
            foreach (KeyValuePair<string, object> kv in data)
            {
                if (kv.Key.StartsWith("#REFRESH:@"))
                {
                    c = kv.Key.ToLower().Replace("#refresh:@" + EntityName.ToLower() + "_", "");
                    this._data[c] = kv.Value;
                }
            }
        }

        public bool Delete()
        {
            return Delete(this.DbCfg, null, null);
        }

        public bool Delete(LiteSet _metaData, ActivityContext context)
        {
            return Delete(this.DbCfg, _metaData, context);
        }

        /// <summary>
        /// Validation failures throw, but failures from DeleteEntity return false and leave the
        /// message in Errors.
        /// </summary>
        public bool Delete(IDBConfiguration dbCfg, LiteSet _metaData, ActivityContext context)
        {
            this.Errors = "";

            if (CompanyID <= 0)
                this.Errors = "Company ID Is Mandatory";
            else if (ModifiedBy.IsBlank() && !this.RecordID.IsBlank())
                this.Errors = "Modified By User ID Is Mandatory";

            if (!this.Errors.IsBlank())
                throw new Exception(Errors);

            Entity e = new Entity(dbCfg, "", LayoutTypes.Entity, this.EntityName, this._recordID.IsBlank() ? "-1" : this._recordID, "");
            e.WfContext = context;
            e.FromWorkflow = (context != null);
            e.LayoutData = new LiteSet();

            e.QS = new NameValueCollection();
            e.QS["_pt"] = "WF";
            e.QS["ID"] = this._recordID;
            e.QS["EID"] = this.EntityName;
            e.QS["PID"] = "";

            Dictionary<string, object> xp = new Dictionary<string, object>();
            xp["@EID"] = this.EntityName;
            xp["@ID"] = this._recordID;
            xp["@PID"] = "";
            xp["Type"] = "EntityDelete";

            //Other params are sent by Entity individually
            xp["@Users_CompanyID"] = CompanyID;
            xp["@Users_CreatedByID"] = CreatedBy;
            xp["@Users_ModifiedByID"] = ModifiedBy;
            xp["@Users_UserID"] = CreatedBy.IsBlank() ? ModifiedBy : CreatedBy;


            e.MetaData = _metaData;
            try
            {
                Dictionary<string, object> d = e.DeleteEntity(xp, _metaData);

                // A missing "Result" or "Message" key throws inside the try and is caught,
                // returning false.
                if (d != null && d["Result"].C2Str() == "Success")
                    return true;
                else
                {
                    this.Errors = d == null ? "Error Occured" : d["Message"].C2Str();
                    return false;
                }
            }
            catch (Exception err)
            {
                Errors = err.Message;
                return false;
            }

        }

        /// <summary>
        /// Resolves the key column now if blank, then defers loading values until they are first
        /// used.
        /// </summary>
        public void LazyLoadEntity()
        {
            if (_pidColumn.IsBlank())
            {
                MSDataTier dal = new MSDataTier(DbCfg);
                _pidColumn = dal.GetValue("select dbo.GetPrimaryKeyName(@EntityName)",
                    new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { { "@EntityName", this.EntityName } }).C2Str();
            }

            LoadedFromPersistence = true;
        }

        /// <summary>
        /// The flag is cleared first so the indexer calls that follow do not start another load;
        /// with a blank RecordID, values stay as they are.
        /// </summary>
        public void LoadEntity()
        {
            LoadedFromPersistence = false;
            if (this.RecordID.IsBlank())
                return;

            MSDataTier dal = new MSDataTier(DbCfg);

            Dictionary<string, object> xp = dal.GetRecord("GetEntityData",
                new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { { "@EntityName", this.EntityName }, { "@RecordID", this.RecordID } }
            );


            FillValues(xp);

        }

        /// <summary>
        /// Loads only the named columns; e.g. " name, total, " becomes "name, total" after trimming
        /// spaces and commas and lower-casing.
        /// </summary>
        public void LoadEntity(string fieldList)
        {
            fieldList = fieldList.Trim(new Char[] { ' ', ',' }).ToLower();
            
            if (fieldList.Contains("--") || fieldList.Contains(";") || fieldList.Contains("/*"))
                return;
            
            LoadedFromPersistence = false;
            if (this.RecordID.IsBlank() || fieldList.IsBlank())
                return;

            MSDataTier dal = new MSDataTier(DbCfg);

            // The table and key column names are bracket-quoted, and the record id is passed as a
            // parameter.
            Dictionary<string, object> xp = dal.GetRecord(
                "select " + fieldList + " from " + QuoteName(EntityName) + " where " + QuoteName(PkColumn) + "=@RecordID",
                new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { { "@RecordID", this.RecordID } }
            );

            FillValues(xp);

        }

        /// <summary>
        /// Doubles closing brackets, e.g. "a]b" becomes "[a]]b]"; null becomes "[]".
        /// </summary>
        static string QuoteName(string name)
        {
            return "[" + (name ?? "").Replace("]", "]]") + "]";
        }

        /// <summary>
        /// Copies every column by name, then takes the key column and entity name from
        /// "__pidColumn" and "__entityName" when present.
        /// </summary>
        public void FillValues(LiteRow lr)
        {
            if (lr == null)
                return;

            // When filling values, we dont set them as changed and disable the tracking.
            LoadedFromPersistence = false;
            DisableTracking();
            for (int f = 0; f < lr.Table.Columns.Count; f++)
                _data[lr.Table.Columns[f].ColumnName] = lr[f];

            if (lr.Table.Columns.Contains("__pidColumn"))
                _pidColumn = lr["__pidColumn"].C2Str();

            if (lr.Table.Columns.Contains("__entityName"))
                _entityName = lr["__entityName"].C2Str();

            // Tracking ends enabled even if it was disabled before the call.
            this.EnableTracking();
        }

        /// <summary>
        /// Same as the LiteRow overload, but LoadedFromPersistence is left as it was.
        /// </summary>
        public void FillValues(DataRow dr)
        {
            if (dr == null)
                return;

            DisableTracking();
            for (int f = 0; f < dr.Table.Columns.Count; f++)
                _data[dr.Table.Columns[f].ColumnName] = dr[f];

            if (dr.Table.Columns.Contains("__pidColumn"))
                _pidColumn = dr["__pidColumn"].C2Str();

            if (dr.Table.Columns.Contains("__entityName"))
                _entityName = dr["__entityName"].C2Str();

            this.EnableTracking();

        }

        /// <summary>
        /// Keys are copied as given; the dictionary's case handling on "__pidColumn" lookups
        /// depends on the passed dictionary.
        /// </summary>
        public void FillValues(Dictionary<string, object> dict)
        {
            if (dict == null)
                return;

            DisableTracking();
            foreach (KeyValuePair<string, object> kv in dict)
                _data[kv.Key] = kv.Value;

            if (dict.ContainsKey("__pidColumn"))
                _pidColumn = dict["__pidColumn"].C2Str();

            if (dict.ContainsKey("__entityName"))
                _entityName = dict["__entityName"].C2Str();

            this.EnableTracking();
        }



    }
}
