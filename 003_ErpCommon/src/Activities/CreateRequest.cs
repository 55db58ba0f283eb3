/*
 * Defines a workflow activity that takes a required authorization ID and an optional ErpEntity,
 * and reports that it can induce idle, which the runtime requires of any activity that creates
 * bookmarks.
 */
using System.Activities;
using System.Activities.Expressions;
using ErpModel;
using HelperLib.DAL;
using HelperLib;
using HelperLib.Conversion;
using Erp.Common.Workflow.Core;
using System.Xml.Serialization;

namespace Erp.Common.Activities
{
    public sealed class CreateRequest: NativeActivity
    {
        public CreateRequest()
        {

        }
        
        /// <summary>
        /// RequiredArgument makes workflow validation fail when AuthID is left unbound.
        /// </summary>
        [RequiredArgument]
        public InArgument<string> AuthID { get; set; }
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
