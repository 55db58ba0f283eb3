using HelperLib.Conversion;
using HelperLib.Data;
using HelperLib.Extensions;

namespace Erp.Base.Security
{
    public static class Util
    {
        /// <summary>The plain text of a secret stored encrypted (as C.Encrypt writes it).</summary>
        public static string GetSecureString(object value)
        {
            return C.Decrypt(value);
        }
    }

    /// <summary>Look-ups over the rows of tbl_SYS_PermissionList joined with tbl_SYS_PermissionData.</summary>
    public static class Settings
    {
        public static readonly PermissionLookup Permission = new PermissionLookup();
        public static readonly AppSettingLookup Appsettings = new AppSettingLookup();

        public sealed class PermissionLookup
        {
            /// <summary>The value of key for the user, else the highest of the user's roles, else the company's; null when none.</summary>
            public object this[string key, LiteTable rows]
            {
                get
                {
                    if (rows == null) return null;
                    foreach (var category in new[] { "User", "Role", "Company" })
                    {
                        object best = null;
                        for (int i = 0; i < rows.Rows.Count; i++)
                        {
                            var r = rows.Rows[i];
                            if (!r["PermissionKey"].C2Str().Eq(key) || !r["PermissionCategory"].C2Str().Eq(category)) continue;
                            if (best == null || (!best.C2Bool() && r["PermissionValue"].C2Bool())) best = r["PermissionValue"];
                        }
                        if (best != null) return best;
                    }
                    return null;
                }
            }
        }

        public sealed class AppSettingLookup
        {
            /// <summary>The value of key stored for recordId (a company, application or module id); null when none.</summary>
            public object this[string recordId, string key, LiteTable rows]
            {
                get
                {
                    if (rows == null) return null;
                    for (int i = 0; i < rows.Rows.Count; i++)
                        if (rows.Rows[i]["PermissionKey"].C2Str().Eq(key) && rows.Rows[i]["RecordID"].C2Str().Eq(recordId))
                            return rows.Rows[i]["PermissionValue"];
                    return null;
                }
            }
        }
    }
}

namespace Erp.Base
{
    internal static class ErpBaseInfo { }
}

// Imported by Erp.Common's decision activities without using any of its members.
namespace Erp.Workflow
{
    internal static class ErpWorkflowInfo { }
}
