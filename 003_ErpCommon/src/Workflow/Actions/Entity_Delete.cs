/*
 * Deletes the incoming entity after stamping it with the company and the modifying user, and
 * returns the delete outcome as a bool. After a successful delete, when TriggerWorkflows is true,
 * it prepares a WorkflowManager with a DELETE trigger for the same entity name and record id. It
 * loads and filters the subscribed workflows synchronously. It then starts the applicable ones on
 * a background thread that this activity never waits for.
 */
using Erp.Common.Workflow.Core;
using ErpModel.Core;
using HelperLib.Conversion;
using HelperLib.DAL;
using System.Activities;
using System.ComponentModel;

namespace Erp.Common.Workflow.Actions
{
    /// <summary>
    /// An activity to delete a database Entity.
    /// </summary>
    public sealed class Entity_Delete : NativeActivity<bool>
    {
        /// <summary>
        /// The Entity To Delete
        /// </summary>
		[RequiredArgument]
        public InArgument<ErpEntity> ErpEntity { get; set; }
        /// <summary>
        /// Trigger Workflows Subscribed for Delete 
        /// </summary>
		[DefaultValue(true)]
        public InArgument<bool> TriggerWorkflows { get; set; }
        /// <summary>
        /// The Current User Performing the Workflow
        /// </summary>
		[DefaultValue("Util.GetUserEntity(context)")]
        public InArgument<ErpEntity> WfUser { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            ApplicationInfo nfo = Util.GetApplicationInfo(context);
            ErpEntity entity = this.ErpEntity.Get(context);
            // CompanyID and ModifiedBy are set before Delete, so the delete call sees the running
            // company and user rather than the values the entity arrived with.
            entity.CompanyID = nfo.CompanyID;
            entity.ModifiedBy = nfo.CurrentUserID;
            IDBConfiguration cfg = Util.GetDbCfg(context);
            bool res = entity.Delete(cfg, nfo.GetMetaData(context), context);
            // The result is Delete's own bool; false also suppresses the DELETE trigger below.
            this.Result.Set(context, res);

            if (res && TriggerWorkflows.Get(context) )
            {
                ApplicationInfo app = new ApplicationInfo();
                nfo.CopyTo(app);
                string conn = Util.GetDbCfg(context).ConnString;

                var CompanyID = nfo.CompanyID;
                var EntityID = entity.EntityName;
                // RecordID is read from the in-memory entity after the delete, so the triggered
                // workflows receive the id of the row just removed.
                var ItemID = entity.RecordID;
                // A null WfUser falls back to the context's user entity; the DefaultValue
                // attribute does not fill the argument.
                var UserID = (WfUser.Get(context) ?? Util.GetUserEntity(context)).RecordID;
                var ParentWFID = context.WorkflowInstanceId.ToString();
                WorkflowManager wfm = new WorkflowManager();
                wfm.EntityID = EntityID;
                wfm.ItemID = ItemID;
                wfm.UserID = UserID;
                wfm.CompanyID = CompanyID;
                wfm.TriggerCause = "DELETE";

                wfm.ParentWFID = ParentWFID;
                wfm.NotifyParent = false;
                wfm.Cfg = new DBConfiguration(conn);
                wfm.AppInfo = app;

                // Loading and CheckApplicability run on the workflow thread with this context's
                // metadata; only their table dt crosses to the background thread.
                HelperLib.Data.LiteSet wfList = wfm.LoadWFList();
                HelperLib.Data.LiteTable dt = wfm.CheckApplicability(wfList, app.GetMetaData(context));
                // The lambda assigns a new DBConfiguration from the same connection string and the
                // copied app again, then triggers the applicable workflows.
                System.Threading.ThreadStart ts = () =>
                {
                    wfm.Cfg = new DBConfiguration(conn);
                    wfm.AppInfo = app;
                    wfm.TriggerBackgroundWorkflows(dt);
                };
                System.Threading.Thread th = new System.Threading.Thread(ts);
                // The thread is not joined, so Execute returns at once; being a background thread,
                // it does not keep the process alive.
                th.IsBackground = true;
                th.Start();
            }
        }
    }
}
