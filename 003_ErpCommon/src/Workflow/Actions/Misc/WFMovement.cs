/*
 * Workflow activity that records a workflow action against an entity record and can stamp the new
 * action ID onto a field of that record. It inserts into the workflow action table with a fresh
 * GUID as key, along with the workflow instance ID, the acting user and the tags. It returns that
 * GUID as MovementID and the data tier's error text as ErrorMessage.
 */
using System;
using System.Activities;
using System.ComponentModel;
using ErpModel;
using System.Collections.Generic;
using HelperLib.Extensions;

namespace Erp.Common.Workflow.Actions.Misc
{
    public sealed class WFMovement : NativeActivity
    {

        [Category("Input")]
        [RequiredArgument]
        public InArgument<ErpEntity> ReferenceEntity
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> ReferenceField
        {
            get;
            set;
        }

        [Category("Input")]
        [RequiredArgument]
        public InArgument<string> UserID
        {
            get;
            set;
        }

        [Category("Input")]
        [RequiredArgument]
        public InArgument<string> Action
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> Remarks
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> Tag1
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> Tag2
        {
            get;
            set;
        }

        [Category("Output")]
        public OutArgument<string> MovementID
        {
            get;
            set;
        }

        [Category("Output")]
        public OutArgument<string> ErrorMessage
        {
            get;
            set;
        }

        protected override void Execute(NativeActivityContext context)
        {
            try
            {
                
                ApplicationInfo ai = Core.Util.GetApplicationInfo(context);

                Dictionary<string, object> parameters = new Dictionary<string, object>();
                parameters["@Company_fid"] = Core.Util.GetWFCompanyID(context);
                // The GUID is both the inserted row's key and the value written to ReferenceField,
                // which links the record to this movement.
                parameters["@workflowaction_pid"] = Guid.NewGuid().ToString();
                parameters["@Status"] = Action.Get(context).C2Str();
                // The acting user ID passes through GetRecordSelectorID, while createdBy is the
                // application's current user, so the two can differ.
                parameters["@actionby"] = Core.Util.GetRecordSelectorID(context,UserID.Get(context));
                parameters["@remarks"] = Remarks.Get(context).C2Str();
                parameters["@wfid"] = context.WorkflowInstanceId.ToString();
                parameters["@entityid"] = ReferenceEntity.Get(context).EntityName;
                parameters["@referenceid"] = ReferenceEntity.Get(context).RecordID;
                parameters["@tag1"] = Tag1.Get(context).C2Str();
                parameters["@tag2"] = Tag2.Get(context).C2Str();
                parameters["@createdBy_User_Fid"] = ai.CurrentUserID;
                HelperLib.DAL.IDataTier dal = Core.Util.GetDataConnection(context);
                // Action date and creation date use the same app date string embedded as text;
                // everything else is bound as a parameter.
                string sqlMovement = @"insert into tbl_CORE_workflowaction(company_fid,workflowaction_pid,Status,actionby,actiondate,remarks,wfid,entityid,referenceid,tag1,tag2,createdDate,createdBy_User_Fid) 
                           values(@Company_fid,@workflowaction_pid,@Status,@actionby,'" + ErpModel.Globals.AppManager.GetDateString() + @"',@remarks,@wfid,@entityid,@referenceid,@tag1,@tag2,'" + ErpModel.Globals.AppManager.GetDateString() + @"',@createdBy_User_Fid);";
                if (!ReferenceField.Get(context).IsBlank())
                {
                    // Closing brackets in the field name are doubled inside the bracketed
                    // identifier, so a]b becomes [a]]b]; the update targets the row whose key
                    // column equals the record ID.
                    sqlMovement += "\n update [" + ReferenceEntity.Get(context).EntityName + "] set [" + ReferenceField.Get(context).C2Str().Replace("]", "]]") + "]=@workflowaction_pid where [" + ReferenceEntity.Get(context).PkColumn + "]=@referenceid";

                }
                // Both statements go to the data tier in one Execute call, and its ErrorMessage is
                // passed on as the output.
                dal.Execute(sqlMovement, parameters);
                ErrorMessage.Set(context, dal.ErrorMessage);
                // MovementID is set even when the data tier reported an error.
                MovementID.Set(context,parameters["@workflowaction_pid"].C2Str());
            }
            catch (Exception e)
            {
                ErrorMessage.Set(context, e.Message);
            }
          
            
        }
    }
}
