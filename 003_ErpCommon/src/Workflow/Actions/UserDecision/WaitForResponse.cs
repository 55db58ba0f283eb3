/*
 * Parks a workflow until a user answers a decision, then checks and records that answer. Execute
 * creates a bookmark keyed by the decision GUID. For a GUID that has no decision row yet, it
 * stores the serialized UI and stage in tbl_CORE_WorkflowDecisions and moves the workflow instance
 * to that stage. When the host resumes the bookmark with a UserAction, ReceivedResponse accepts it
 * only if the acting user is a listed receiver and neither that receiver row nor the decision is
 * already taken. It then marks the receiver row, returns the UI with the action attached and sets
 * ValidUser.
 */
using System.Collections.Generic;
using System.Activities;
using HelperLib.DAL;
using HelperLib.Conversion;
using HelperLib.Collections;
using HelperLib.Data;
using Erp.Common.Workflow.Core;
using Erp.Workflow;
using ErpModel;
using HelperLib.Extensions;
namespace Erp.Common.Workflow.Actions.UserDecision
{
    /// <summary>
    /// Waits for a user's response to a decision request and records the decision taken.
    /// </summary>
    public sealed class WaitForResponse : NativeActivity<UserInterface>
    {
        /// <summary>
        /// Used Internally.
        /// </summary>
        public WaitForResponse()
        {
        }
        /// <summary>
        /// Identifies the decision being waited on.
        /// </summary>
        public InArgument<string> DecisionGUID { get; set; }
        
        /// <summary>
        /// Captures the current stage which will be stored for the request's status
        /// </summary>
        public InArgument<string> StageName { get; set; }        
        /// <summary>
        /// Captures the current stage ID which will be stored for the request's status
        /// </summary>
        public InArgument<string> StageID { get; set; }
        /// <summary>
        /// This is output from the Activity 'Display User interface'.
        /// </summary>
        public InArgument<UserInterface> UI { get; set; }

        /// <summary>
        /// Property to set if the reply from user is valid.
        /// </summary>
        public OutArgument<bool> ValidUser { get; set; }        

        /// <summary>
        /// Used Internally.
        /// </summary>
        protected override bool CanInduceIdle
        {
            // Returning true is required because Execute creates a bookmark; the runtime refuses
            // bookmark creation from activities that cannot induce idle.
            get
            {
                return true;
            }
        }
        /// <summary>
        /// Used Internally.
        /// </summary>
        /// <param name="context"></param>
        protected override void Execute(NativeActivityContext context)
        {
            // The host must resume this exact name; for example, GUID abc gives Decision<abc>.
            string bmark = "Decision<" + DecisionGUID.Get(context) + ">";
            // With default bookmark options the bookmark is removed after one resumption, so the
            // activity completes after the first resume, whether or not the reply proves valid.
            context.CreateBookmark(bmark, ReceivedResponse);
            var dt = Util.GetDataConnection(context);
            var parameters = new Dictionary<string, object>();
            // The @@rowcount check lets the insert and the instance stage update run only when no
            // decision row exists for this GUID, so executing again with the same GUID adds no
            // duplicate.
            string SQL =
            @"select WorkflowDecisions_PID from tbl_CORE_WorkflowDecisions where DecisionGUID=@DecisionGUID    
                            if @@rowcount <=0
                            begin
                                insert into tbl_CORE_WorkflowDecisions(WFID,CreationDate,DecisionGUID,DecisionData,CurrentStage,StageID)
                                values(@WFID,'" + ErpModel.Globals.AppManager.GetDateString() +
                        @"',@DecisionGUID,@DecisionData,@CurrentStage,@StageID);
                                update tbl_CORE_WorkflowInstances set CurrentStage=@CurrentStage,StageID=@StageID,CurrentDecisionGUID=@DecisionGUID where WFID=@WFID;
                            end
            ";
            parameters["@WFID"] = context.WorkflowInstanceId;
            parameters["@DecisionGUID"] = DecisionGUID.Get(context);
            parameters["@CurrentStage"] = StageName.Get(context);
            parameters["@StageID"] = StageID.Get(context);
            // The UI is stored as a byte array in DecisionData.
            parameters["@DecisionData"] = C.ToByteArray(UI.Get(context));
            dt.Execute(SQL, parameters);
            
        }

        private void ReceivedResponse(NativeActivityContext context, Bookmark bookmark, object obj)
        {
            var userAction = obj as UserAction;
            // Any payload other than a UserAction leaves both Result and ValidUser unset.
            if (userAction != null)
            {
                var dt = Util.GetDataConnection(context);
                // isnull counts a null DecisionTaken as not taken, so the query returns 1 only for
                // this user's open receiver row under an open decision.
                string SQL = "select 1 from  tbl_CORE_Workflow_Receivers t1 join tbl_CORE_WorkflowDecisions t2 on t1.DecisionGUID=t2.DecisionGUID "+
                " where isnull(t1.DecisionTaken,0)=0 and isnull(t2.DecisionTaken,0)=0 and t1.DecisionGUID=@DecisionGUID and User_Fid=@UserID";
                var param = new Dictionary<string, object>();
                param["@DecisionGUID"] = DecisionGUID.Get(context);
                param["@UserID"] = userAction.ActionTakenBy;
                // The result values go into the same dictionary now, so the later update can reuse
                // it; the select ignores them.
                param["@DecisionResult"] = userAction.ActionName;
                param["@DecisionResultText"] = userAction.DisplayName;
                bool valid = dt.GetValue(SQL, param).C2Bool();
                if (valid)
                {
                    SQL = "update tbl_CORE_Workflow_Receivers set DecisionResult=@DecisionResult,DecisionResultText=@DecisionResultText, "+
                            "DecisionTaken=1, DecisionDate='" + ErpModel.Globals.AppManager.GetDateString() +
                            "' where DecisionGUID=@DecisionGUID and User_Fid=@UserID";
                    // Only this user's receiver row is marked as taken; the decision row's own
                    // DecisionTaken flag is not changed here.
                    dt.Execute(SQL, param);
                    // The UI received as input is returned as the activity result, now carrying
                    // the user's action.
                    var ret = UI.Get(context);
                    ret.ActionTaken = userAction;
                    Result.Set(context, ret);
                    ValidUser.Set(context, true);
                }
                else
                    ValidUser.Set(context, false);

            }
        }
    }
}
