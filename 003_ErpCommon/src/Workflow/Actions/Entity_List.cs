using System;
using System.Collections.Generic;
using System.Activities;
using Erp.Common.Workflow.Core;
using ErpModel;
using HelperLib;
using HelperLib.Data;
using HelperLib.Conversion;
using HelperLib.Extensions;
namespace Erp.Common.Workflow.Actions
{
    /// <summary>
    /// Provides a method to query an Entity and returns <see cref="ErpEntity"/> as output.
    /// </summary>
    public sealed class Entity_List : NativeActivity<List<ErpEntity>>
    {
        /// <summary>
        /// Specify filter XML as 
        /// <xml><![CDATA[
        /// <filter>
        /// <column caption="Filter Group">
        /// <or>
        /// <and>
        /// <frcolumn name="costcentergroupname" column="costcentergroupname" value="Head" type="nvarchar"></frcolumn>
        /// <frcolumn name="costcentergroupname" column="costcentergroupname" value="Close" type="nvarchar"></frcolumn>
        /// </and>
        /// <and>
        /// <frcolumn name="costcenterdesc" column="costcenterdesc" value="Head" type="nvarchar"></frcolumn>
        /// <frcolumn name="costcentergroupcode" column="costcentergroupcode" value="Close" type="nvarchar"></frcolumn>
        /// </and>
        /// </or>
        /// </column>
        /// <column caption="General">
        /// <or>
        /// <frcolumn name="customercode" column="customercode" value="%15%" type="nvarchar"></frcolumn>
        /// <frcolumn name="customername" column="customername" value="dssd" type="datetime"></frcolumn>
        /// </or>
        /// </column>
        /// </filter>
        /// ]]></xml>
        /// </summary>
        public InArgument<String> FilterXML { get; set; }
        /// <summary>
        /// Specify ID of entity such as CUSTOMER, VENDOR, ARRECEIPT, etc.
        /// </summary>
        public InArgument<string> EntityID { get; set; }
        /// <summary>
        /// Provides the first record from the result if it exists or else NULL is provided.
        /// </summary>
        public OutArgument<ErpEntity> First { get; set; }
        /// <summary>
        /// Specify the result of 'View Records' saved on workflow action. It will be object of type string if it is a single occurance
        /// or else it will be array of string. If first text in the string contains qualifier 'GRIDRESULT:', the stored query is
        /// run against that entity. If it contains qualifier 'ENTITY:', the remaining values are the record IDs of that entity.
        /// </summary>
        public InArgument<object> GridResult { get; set; }
        /// <summary>
        /// Used internally.
        /// </summary>
        /// <param name="context"></param>
        protected override void Execute(NativeActivityContext context)
        {
            try
            {
                ApplicationInfo info = Util.GetApplicationInfo(context);
                List<ErpEntity> results = new List<ErpEntity>();
                LiteTable table = null;
                if (GridResult.Get(context) != null)
                {
                    string SQL = "";
                    var parameters = new Dictionary<string, object>()
                        { { "@CompanyID", info.CompanyID }, { "@UserID", info.CurrentUserID } };
                    object[] entities = GridResult.Get(context) as object[];
                    if (entities == null)
                        entities = new object[] { GridResult.Get(context).C2Str() };
                    string[] ids = new string[entities.Length];
                    for (int i = 0; i < ids.Length; i++)
                        ids[i] = entities[i].C2Str();
                    if (ids[0].C2Str().StartsWith("GRIDRESULT:"))
                    {
                        string[] ss = ids[0].Split(':');
                        SQL = C.Decrypt(ss[1].C2Str(), "<QUERY_ENCRYPTION_KEY>");
                        string defPart = SQL.Substring(0, SQL.IndexOf("--QUERY BEGIN--"));
                        SQL = SQL.Substring(SQL.IndexOf("--QUERY BEGIN--"));
                        string entityID = ss[2].ToLower();
                        ErpEntity erpEntity = new ErpEntity(entityID, "", Util.GetDbCfg(context));
                        string entityPidColumn = erpEntity.PkColumn;
                        SQL = SQL.Substring(SQL.IndexOf(" from ")).Trim();
                        SQL = "select distinct *," + SqlLiteral(entityPidColumn) + " as __pidColumn," + SqlLiteral(entityID) + " as __entityName from " + SQL.Substring(7);
                        if (SQL.Contains("#" + entityID))
                        {
                            SQL = C.ReplaceWord(SQL, entityID, "#" + entityID);
                            SQL = SQL.Replace("##" + entityID, "#" + entityID);
                        }
                        SQL = defPart + "\r\n--QUERY BEGIN--\r\n" + SQL;
                    }
                    else if (ids[0].C2Str().StartsWith("ENTITY:"))
                    {
                        string entityID = ids[0].Split(':')[1];
                        ErpEntity erpEntity = new ErpEntity(entityID, "", Util.GetDbCfg(context));
                        string entityPidColumn = erpEntity.PkColumn;
                        string entities_ = "";
                        for (int i = 1; i < ids.Length; i++)
                        {
                            entities_ += "@id" + i + ",";
                            parameters["@id" + i] = ids[i];
                        }
                        entities_ = entities_.Trim(new char[] { ',', ' ' });
                        SQL = "select *," + SqlLiteral(entityPidColumn) + " as __pidColumn," + SqlLiteral(entityID) + " as __entityName from " +
                               SqlName(entityID) + " where " + SqlName(entityPidColumn) + " in (" + entities_ + ")";
                    }
                    else
                    {
                        ErpEntity erpEntity = new ErpEntity(EntityID.Get(context), "", Util.GetDbCfg(context));
                        string entityPidColumn = erpEntity.PkColumn;
                        string entities_ = "";
                        for (int i = 0; i < ids.Length; i++)
                        {
                            entities_ += "@id" + i + ",";
                            parameters["@id" + i] = ids[i];
                        }
                        entities_ = entities_.Trim(new char[] { ',', ' ' });
                        SQL = "select *," + SqlLiteral(entityPidColumn) + " as __pidColumn," + SqlLiteral(EntityID.Get(context)) + " as __entityName from " +
                            SqlName(EntityID.Get(context)) + " where " + SqlName(entityPidColumn) + " in (" + entities_ + ")";
                    }
                    SQL = SQL.Replace("@Users.CompanyID", "@CompanyID").Replace("@Users.UserID", "@UserID");
                    var dt = Util.GetDataConnection(context);
                    table = dt.GetLiteTable(SQL, parameters);
                }
                else
                    table = ErpModel.Core.Entity.GetFilterResult<LiteTable>(EntityID.Get(context), "", FilterXML.Get(context), info.CompanyID,
                        info.CurrentUserID, true, info.GetMetaData(context), Util.GetDbCfg(context), context);
                for (int i = 0; i < table.Rows.Count; i++)
                {
                    LiteRow row = table.Rows[i];
                    ErpEntity entity = new ErpEntity(EntityID.Get(context), row[row["__pidColumn"].ToString()].ToString(),
                        Util.GetDbCfg(context));
                    entity.FillValues(table.Rows[i]);
                    results.Add(entity);
                }
                Result.Set(context, results);
                if (results.Count > 0)
                    First.Set(context, results[0]);
            }
            catch
            {
            }

        }

        private static string SqlLiteral(string value)
        {
            return "'" + (value ?? "").Replace("'", "''") + "'";
        }

        private static string SqlName(string value)
        {
            return "[" + (value ?? "").Replace("]", "]]") + "]";
        }
    }

}
