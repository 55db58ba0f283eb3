/*
 * Gives workflow code access to request arguments, dialog links, permissions and application
 * settings. QueryString, App and Cfg are set by the caller and excluded from serialization. The
 * same goes for the MSDataTier built from Cfg on first database use. Permission and setting
 * lookups read App's cached tables and pass Cfg as the database configuration.
 */
using System;
using System.Collections.Generic;
using ErpModel;
using System.Web;
using HelperLib.Data;
using HelperLib.Extensions;
using HelperLib.DAL;
using HelperLib.Conversion;
using System.Xml.Serialization;
using System.Collections;
using System.Web.Caching;
using Erp.Base.Security;
using System.Collections.Specialized;
namespace Erp.Common
{
    [Serializable]
    public class WFHelper
    {
      [NonSerialized]
        public Hashtable QueryString;

        [NonSerialized]
        public ApplicationInfo App;

      [NonSerialized]
        public DBConfiguration Cfg;

        [NonSerialized]
        private MSDataTier _dtr=null;
        /// <summary>
        /// Created from Cfg on first use and then reused, so assigning a new Cfg later doesn't
        /// replace it.
        /// </summary>
        private MSDataTier dtr
        {
            get
            {
                if (_dtr == null)
                {
                    _dtr = new MSDataTier(Cfg);
                }
                return _dtr;
            }
        }

        /// <summary>
        /// QueryString must be set, since the foreach throws on null; Args creates it. Null values
        /// become empty strings, and DateTime values are written as yyyy-MM-dd, dropping any time
        /// part.
        /// </summary>
        public NameValueCollection GetQueryStringCollection()
        {
            NameValueCollection nv = new NameValueCollection();
            string s;
            foreach (DictionaryEntry d in QueryString)
            {
                s = "";
                if (d.Value == null)
                    s = "";
                else if (d.Value is DateTime)
                {
                    s = d.Value.C2Date().ToString("yyyy-MM-dd");
                }
                else
                    s = d.Value.C2Str();
                nv.Add(d.Key.C2Str(), s);
            }
            return nv;
        }

        /// <summary>
        /// Looks first for the key passed through C.Encrypt and, if found, returns that value
        /// passed through C.Decrypt; otherwise returns the value under the plain key. With no
        /// QueryString it returns an empty string.
        /// </summary>
        public string QS(string key)
        {

            if (QueryString == null)
              return "";
            if (QueryString.ContainsKey(C.Encrypt(key)))
            {
                return C.Decrypt(QueryString[C.Encrypt(key)]);
            }
            return QueryString[key].C2Str();
            
        }

        public Hashtable Args
        {
            get
            {
                if (QueryString == null)
                    QueryString = new Hashtable();
                return QueryString;
            }
        }

        #region NavigationLinks

        /// <summary>
        /// Retrieved by WFCode on WF Parent Window.
        /// </summary>
        public String GetDialogUrl(String wfCode, params String[] querystring)
        {
          // Returns an empty string when App or Cfg is missing. It does the same when no active
          // dialog workflow with this code, not bound to an entity, exists for App.CompanyID.
          if (App == null || Cfg==null)
            return "";
          Dictionary<string, object> _params = new Dictionary<string, object>();
          _params["@workflowCode"] = C.StrDBSafe(wfCode);
          var row = dtr.GetRecord(@"select Workflow_Pid from tbl_CORE_Workflows where isnull(IsDeactivated,0)=0 and isnull(IsDeleted,0)=0 and isnull(DialogWFBoundToEntity,0)=0  and WorkflowType='DIALOG' and company_fid=" + App.CompanyID +" and WorkflowCode=@workflowCode ", _params);
          if(row==null)
            return "";
          
            // The workflow ID, connection string and company ID go into the w, cs and c
            // parameters, each passed through C.Encrypt and then URL-encoded.
            String u = App.AbsoluteUrl.Trim(new char[]{'/',' '})+"/page.aspx?w=" + HttpUtility.UrlEncode(C.Encrypt(row["Workflow_Pid"].C2Str()))+"&cs=" + HttpUtility.UrlEncode(C.Encrypt(Cfg.ConnString));
            u +="&c="+ HttpUtility.UrlEncode(C.Encrypt(App.CompanyID.ToString()));
            // Extra arguments are read as key/value pairs, each passed through C.Encrypt; an
            // unpaired last element is ignored, so ('a','1','b') adds only a=1.
            if (querystring.Length>1)
                for (int i = 0; i < querystring.Length-1; i+=2)
                    if (i <= querystring.Length - 2)
                        u += "&" + HttpUtility.UrlEncode(C.Encrypt(querystring[i])) + "=" + HttpUtility.UrlEncode(C.Encrypt(querystring[i + 1]));
            return u;
        }

        public bool GetPermission(string key)
        {
          return  GetPermission(key, App.CurrentUserID);
        }

        /// <summary>
        /// App caches the settings table only for App.CurrentUserID, so any other userId is queried
        /// on every call.
        /// </summary>
        public bool GetPermission(string key,string userId)
        {
          var ltDtUserSetting=App.DtUserSettings(Cfg,userId);
          return  Erp.Base.Security.Settings.Permission[key, ltDtUserSetting ].C2Bool();
        }



        /// <summary>
        /// GetAppSetting
        /// </summary>
        /// <param name="recordid">recordid: Company ID: RecordID of tbl_meta_application: Module ID</param>
        public object GetAppSetting(String recordid,String key)
        {
          // App loads the settings table once and reuses it.
          var ltDtUserSetting = App.GetAppSettings(Cfg);
          return Settings.Appsettings[recordid, key, ltDtUserSetting];
        }

        public WFHelper()
        {
          
        }
        #endregion

    }
}
