/*
 * Saves changes to the incoming entity after stamping the modifying user and time, and returns the
 * entity as the result. Once the save succeeds and TriggerWorkflows is true, it sets up a
 * WorkflowManager with an EDIT trigger, the record's entity name and id, the acting user and this
 * instance as parent. The subscribed workflows are loaded and filtered synchronously. Only their
 * triggering is handed to a background thread, so this activity does not wait for them.
 */
using Erp.Common.Workflow.Core;
using HelperLib.Conversion;
using HelperLib.DAL;
using ErpModel.Core;
using System;
using System.Activities;
using System.ComponentModel;
using HelperLib.Data;
namespace Erp.Common.Workflow.Actions
{
    /// <summary>
    /// An activity to save/Update a database Entity.
    /// </summary>
    public sealed class Entity_Update : NativeActivity<ErpEntity>
    {
        /// <summary>
        /// The Entity To Save
        /// </summary>
		[RequiredArgument]
        public InArgument<ErpEntity> ErpEntity { get; set; }

        /// <summary>
        /// The Entity as xml
        /// </summary>
        public InArgument<string> EntityXML { get; set; }
        /// <summary>
        /// Trigger Workflows Subscribed for Update 
        /// </summary>
        [DefaultValue(true)]
        public InArgument<bool> TriggerWorkflows { get; set; }

        /// <summary>
        /// The Current User Performing the Workflow
        /// </summary>
        [DefaultValue("Erp.Common.Workflow.Core.Util.GetUserEntity(context)")]
        public InArgument<ErpEntity> WfUser { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            ApplicationInfo nfo = Util.GetApplicationInfo(context); 
            ErpEntity entity = this.ErpEntity.Get(context);
            // Only the modifier and modification time are stamped; unlike the create and delete
            // activities, CompanyID is left as the entity already holds it.
            entity.ModifiedBy = nfo.CurrentUserID;
            entity.ModifyDate = DateTime.Now;

            IDBConfiguration cfg = Util.GetDbCfg(context);
            bool res = entity.Save(cfg, nfo.GetMetaData(context), context);
            // The entity is returned even when Save reports failure; res only gates the EDIT
            // trigger.
            this.Result.Set(context, entity);
            if (res && TriggerWorkflows.Get(context) )
            {
                ApplicationInfo app = new ApplicationInfo();
                nfo.CopyTo(app);
                string conn = Util.GetDbCfg(context).ConnString;

                var CompanyID = nfo.CompanyID;
                var EntityID = entity.EntityName;
                var ItemID = entity.RecordID;
                // With WfUser null, the user entity from the context supplies the RecordID; the
                // DefaultValue string on the argument is not evaluated.
                var UserID = (WfUser.Get(context) ?? Util.GetUserEntity(context)).RecordID;
                var ParentWFID = context.WorkflowInstanceId.ToString();
            
                WorkflowManager wfm = new WorkflowManager();
            
                wfm.EntityID = EntityID;
                wfm.ItemID = ItemID;
                wfm.UserID = UserID;
                wfm.CompanyID = CompanyID;
                wfm.TriggerCause = "EDIT";

                // Cfg is built from the connection string, not the cfg used for Save, so the
                // manager holds its own DBConfiguration instance.
                wfm.Cfg = new DBConfiguration(conn);
                wfm.AppInfo = app;
                wfm.ParentWFID = ParentWFID;
                wfm.NotifyParent = false;

                // The workflow list is loaded and filtered here, on the calling thread, with this
                // context's metadata.
                LiteSet wfList = wfm.LoadWFList();
                LiteTable dt = wfm.CheckApplicability(wfList, app.GetMetaData(context));
                
                // The closure captures wfm, conn, app and dt, and sets Cfg and AppInfo again from
                // the same connection string and copy before triggering.
                System.Threading.ThreadStart ts = () =>
                {
                    wfm.Cfg = new DBConfiguration(conn);
                    wfm.AppInfo = app;
                    wfm.TriggerBackgroundWorkflows(dt);
                };
                System.Threading.Thread th = new System.Threading.Thread(ts);
                // No join follows, so Execute completes while triggering may still run, and as a
                // background thread it will not hold the process open.
                th.IsBackground = true;
                th.Start();
            }
        }
    }
}
