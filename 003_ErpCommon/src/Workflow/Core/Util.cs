using System;
using System.Activities;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Threading;
using HelperLib.DAL;
using HelperLib.Extensions;

namespace Erp.Common.Workflow.Core
{
    /// <summary>
    /// What an activity needs from the workflow host. The WorkflowManager that runs a workflow is added to it as an
    /// extension; everything here reads it (configuration, application info, the workflow's entity and query string).
    /// </summary>
    public static class Util
    {
        static WorkflowManager Host(ActivityContext context)
        {
            var m = context == null ? null : context.GetExtension<WorkflowManager>();
            if (m == null) throw new InvalidOperationException("The workflow is not run by a WorkflowManager.");
            return m;
        }

        public static DBConfiguration GetDbCfg(ActivityContext context) { return Host(context).Cfg; }

        public static IDataTier GetDataConnection(ActivityContext context) { return new MSDataTier(GetDbCfg(context)); }

        public static ApplicationInfo GetApplicationInfo(ActivityContext context) { return Host(context).AppInfo; }

        public static int GetWFCompanyID(ActivityContext context) { return Host(context).CompanyID; }

        public static string GetWFEntityID(ActivityContext context) { return Host(context).EntityID; }

        public static NameValueCollection GetQueryString(ActivityContext context) { return Host(context).QueryString; }

        /// <summary>The entity the workflow runs for (EntityID / ItemID of its manager), loaded on first use.</summary>
        public static ErpEntity GetEntity(ActivityContext context) { return Host(context).Entity; }

        /// <summary>The user the workflow runs for, as an entity of tbl_SYS_Users loaded on first use.</summary>
        public static ErpEntity GetUserEntity(ActivityContext context)
        {
            var m = Host(context);
            string id = m.UserID.IsBlank() ? m.AppInfo.CurrentUserID : m.UserID;
            var user = new ErpEntity("tbl_SYS_Users", id, m.Cfg);
            if (!id.IsBlank()) user.LazyLoadEntity();
            return user;
        }

        /// <summary>The user whose response resumed the workflow last, else the workflow's user.</summary>
        public static string GetCurrentDecisionTaker(ActivityContext context)
        {
            var m = Host(context);
            return m.CurrentDecisionTaker.IsBlank() ? m.AppInfo.CurrentUserID : m.CurrentDecisionTaker;
        }

        /// <summary>A record selector's value is "id" or "id|display text"; this is the id.</summary>
        public static string GetRecordSelectorID(ActivityContext context, string value)
        {
            if (value.IsBlank()) return "";
            int bar = value.IndexOf('|');
            return (bar >= 0 ? value.Substring(0, bar) : value).Trim();
        }

        public static ErpModel.Globals.AppInfo CreateAppInfo(ActivityContext context)
        {
            var m = context == null ? null : context.GetExtension<WorkflowManager>();
            if (m == null || m.AppInfo == null) return null;
            return new ErpModel.Globals.AppInfo { CompanyID = m.AppInfo.CompanyID, CurrentUserID = m.AppInfo.CurrentUserID };
        }

        public static WFHelper RenewWFHelper(ActivityContext context)
        {
            return new WFHelper { App = GetApplicationInfo(context), Cfg = GetDbCfg(context) };
        }

        /// <summary>Sets the variable or argument called name that is in scope of the activity.</summary>
        public static void SetPropValue(ActivityContext context, string name, object value)
        {
            PropertyDescriptor p = context.DataContext.GetProperties().Find(name, true);
            if (p == null) throw new ArgumentException("No variable named " + name + " is in scope.");
            p.SetValue(context.DataContext, value);
        }

        /// <summary>A finished IAsyncResult for an AsyncCodeActivity that completes without waiting; the callback is called.</summary>
        public static IAsyncResult AsyncResult(AsyncCodeActivityContext context, object state, AsyncCallback callback)
        {
            var r = new DoneResult(state);
            if (callback != null) callback(r);
            return r;
        }

        sealed class DoneResult : IAsyncResult
        {
            readonly ManualResetEvent _done = new ManualResetEvent(true);
            public DoneResult(object state) { AsyncState = state; }
            public object AsyncState { get; private set; }
            public WaitHandle AsyncWaitHandle { get { return _done; } }
            public bool CompletedSynchronously { get { return true; } }
            public bool IsCompleted { get { return true; } }
        }
    }
}
