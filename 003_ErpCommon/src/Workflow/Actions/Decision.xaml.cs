/*
 * Declares the typed input and output arguments of a Windows Workflow Foundation activity, with no
 * logic of its own. The workflow binds each InArgument before the activity runs and receives each
 * OutArgument value once it finishes.
 */
using System.Collections.Generic;
using System.Activities;
using ErpModel.WebContext;
using ErpModel.ErpFramework;
using System.Web;

namespace Erp.Common.Workflow.Actions
{
    public partial class Decision : Activity
    {
        /// <summary>
        /// Out arguments are set through the activity context during execution, so callers see
        /// their values only after the activity completes.
        /// </summary>
        public OutArgument<string> Result { get; set; }
        public InArgument<UserActionRuleConfig> URC { get; set; }
        public InArgument<string> DecisionGuid { get; set; }
        public InArgument<List<ErpEntity>> UserList { get; set; }
        public InArgument<bool> NotifyUsers { get; set; }
        public InArgument<MessageSettings> Message { get; set; }
        public InArgument<UserInterface> UI { get; set; }
        public OutArgument<UserInterface> LastUserData { get; set; }
        public InArgument<string> StageName { get; set; }
        public InArgument<string> StageID { get; set; }
        public InArgument<string> FailSafeUserID { get; set; }
        public OutArgument<ErpEntity> LastUser { get; set; }
        public OutArgument<ErpEntity> LastDecisionTaker { get; set; }
        public InArgument<List<string[]>> MessageList { get; set; }
    }
}
