using System;
using HelperLib.Data;
using HelperLib.Extensions;

namespace ErpModel.Model
{
    public static class M_Ui
    {
        /// <summary>The system fields every entity table carries (company, audit, owner, lock).</summary>
        static readonly string[][] SystemFields =
        {
            new[] { "Company_Fid", "int" }, new[] { "createdBy_User_Fid", "nvarchar" }, new[] { "createdDate", "datetime" },
            new[] { "modifiedBy_User_Fid", "nvarchar" }, new[] { "modifiedDate", "datetime" }, new[] { "OwnerUser_Fid", "nvarchar" },
            new[] { "IsLocked", "int" }
        };

        /// <summary>Adds the system field rows of entityId to the metadata's field table where the metadata does not list them.</summary>
        public static void AddDefaultRecords(string entityId, LiteSet metaData)
        {
            if (metaData == null || entityId.IsBlank()) return;
            var fi = metaData.Tables["tbl_meta_fieldinfo"];
            if (fi == null) return;
            foreach (var f in SystemFields)
            {
                bool found = false;
                for (int i = 0; i < fi.Rows.Count && !found; i++)
                    found = fi.Rows[i]["TableName"].C2Str().Eq(entityId) && fi.Rows[i]["FieldName"].C2Str().Eq(f[0]);
                if (found) continue;
                var r = fi.NewRow();
                r["FieldInfo_Pid"] = entityId + "." + f[0];
                r["TableName"] = entityId;
                r["FieldName"] = f[0];
                r["FieldType"] = "System";
                r["DataType"] = f[1];
                fi.Rows.Add(r);
            }
        }
    }
}
