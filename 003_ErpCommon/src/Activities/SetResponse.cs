/*
 * Defines a workflow activity that takes a required receiver ID and status name plus an optional
 * ErpEntity, and declares that it may induce idle.
 */
using System.Activities;
using System.Activities.Expressions;
using ErpModel;
using HelperLib.DAL;
using HelperLib;
using HelperLib.Conversion;
using Erp.Common.Workflow.Core;
namespace Erp.Common.Activities
{
    public sealed class SetResponse : NativeActivity
    {
        public SetResponse()
        {

        }

        /// <summary>
        /// These RequiredArgument markers make workflow validation fail unless both ReceiverID and
        /// StatusName are bound.
        /// </summary>
        [RequiredArgument]
        public InArgument<string> ReceiverID { get; set; }
        [RequiredArgument]
        public InArgument<string> StatusName { get; set; }
        public InArgument<ErpEntity> erpEntity { get; set; }

        protected override bool CanInduceIdle
        {
            get
            {
                return true;
            }
        }


        protected override void Execute(NativeActivityContext context)
        {
        }

    }
}
