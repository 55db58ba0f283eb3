/*
 * Stamps the incoming entity with the company, the creating user and the current time, saves it,
 * and returns it as the activity result. When the save succeeds and TriggerWorkflows is true, it
 * builds a WorkflowManager for an ADD trigger. It loads the subscribed workflows and filters them
 * for this record on the workflow thread. Only the final triggering of the applicable ones runs on
 * a background thread, so Execute returns without waiting for them.
 */
using Erp.Common.Workflow.Core;
using ErpModel.Core;
using System;
using System.Activities;
using System.ComponentModel;
using HelperLib.DAL;
using HelperLib.Conversion;
using HelperLib.Data;

namespace Erp.Common.Workflow.Actions
{
    /// <summary>
    /// An activity to Create a database Entity.
    /// </summary>
    public sealed class Entity_Create : NativeActivity<ErpEntity>
    {
        /// <summary>
        /// The Entity To Save
        /// </summary>
		[RequiredArgument]
        public InArgument<ErpEntity> ErpEntity { get; set; }

        /// <summary>
        /// The Current User Performing the Workflow
        /// </summary>
        [DefaultValue("Util.GetUserEntity(context)")]
        public InArgument<ErpEntity> WfUser { get; set; }

        /// <summary>
        /// The Entity as xml
        /// </summary>
        public InArgument<string> EntityXML { get; set; }
        /// <summary>
        /// Trigger Workflows Subscribed for Create 
        /// </summary>
		[DefaultValue(true)]
        public InArgument<bool> TriggerWorkflows { get; set; }


         protected override void Execute(NativeActivityContext context)
        {
            ApplicationInfo nfo = Util.GetApplicationInfo(context);
            ErpEntity entity = this.ErpEntity.Get(context);
            // These stamps overwrite whatever the incoming entity carried, so the company, creator
            // and creation date always come from the running application info; DateTime.Now gives
            // local server time.
            entity.CompanyID = nfo.CompanyID;
            entity.CreatedBy = nfo.CurrentUserID;
            entity.CreationDate = DateTime.Now;
            IDBConfiguration cfg = Util.GetDbCfg(context);
            bool res = entity.Save(cfg, nfo.GetMetaData(context), context);
            // The result is set whether or not Save succeeded, so a failed save still returns the
            // entity; only res decides below whether subscribed workflows are triggered.
            this.Result.Set(context, entity);

            if (res && TriggerWorkflows.Get(context) )
            {
                // The manager and the background thread get their own ApplicationInfo, filled by
                // CopyTo, instead of nfo itself.
                ApplicationInfo app = new ApplicationInfo();
                nfo.CopyTo(app);
                string conn = Util.GetDbCfg(context).ConnString;

                var CompanyID = nfo.CompanyID;
                var EntityID = entity.EntityName;
                var ItemID = entity.RecordID;
                // When WfUser is null, the context's user entity is used; the DefaultValue
                // attribute on WfUser is only a string and supplies no value at run time.
                var UserID = (WfUser.Get(context) ?? Util.GetUserEntity(context)).RecordID;
                var ParentWFID = context.WorkflowInstanceId.ToString();
                WorkflowManager wfm = new WorkflowManager();
                wfm.EntityID = EntityID;
                wfm.ItemID = ItemID;
                wfm.UserID = UserID;
                wfm.CompanyID = CompanyID;
                wfm.TriggerCause = "ADD";

                wfm.ParentWFID = ParentWFID;
                wfm.NotifyParent = false;
                wfm.Cfg = new DBConfiguration(conn);
                wfm.AppInfo = app;

                // Loading and filtering happen synchronously here, against the metadata from this
                // workflow's context, so only the resulting table dt is handed to the new thread.
                LiteSet wfList = wfm.LoadWFList();
                LiteTable dt = wfm.CheckApplicability(wfList, app.GetMetaData(context));
                // The lambda captures wfm, conn, app and dt, and assigns a new DBConfiguration
                // from the same connection string, and the same app, again before triggering.
                System.Threading.ThreadStart ts = () =>
                   {
                       wfm.Cfg = new DBConfiguration(conn);
                       wfm.AppInfo = app;
                       wfm.TriggerBackgroundWorkflows(dt);
                   };
                System.Threading.Thread th = new System.Threading.Thread(ts);
                // The thread is never joined, so this activity completes while triggering may
                // still run; as a background thread it does not keep the process alive.
                th.IsBackground = true;
                th.Start();
            }
        }
    }
}
