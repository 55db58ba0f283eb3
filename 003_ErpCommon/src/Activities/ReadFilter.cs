/*
 * Defines a workflow activity whose ResponseName is a plain property rather than an argument, so
 * its value is fixed at design time; it also declares that it may induce idle.
 */
using System.Activities;
using System.Activities.Expressions;
using ErpModel;
using Erp.Common.Workflow.Core;
using HelperLib.Conversion;
using HelperLib.DAL;
using Erp.Common.Workflow.Actions.UserDecision;
using HelperLib.Collections;
namespace Erp.Common.Activities
{
    public sealed class ReadFilter : NativeActivity
    {
        public ReadFilter()
        {
        }        
        public string ResponseName { get; set; }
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
