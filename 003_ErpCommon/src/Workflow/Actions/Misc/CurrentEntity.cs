using ErpModel.Core;
using System.Activities;

namespace Erp.Common.Workflow.Actions.Misc
{
    /// <summary>
    /// Gets the current repository Entity.
    /// </summary>
    public sealed class CurrentEntity : NativeActivity<ErpEntity>
    {
        /// <summary>
		/// Performs the execution of the activity.
		/// </summary>
		/// <param name="context">The execution context under which the activity executes.</param>
        protected override void Execute(NativeActivityContext context)
        {
            // This is the same workflow entity that Entity_Lock and Entity_ChangeOwner use when
            // ModifyWfEntity is true.
            this.Result.Set(context, Erp.Common.Workflow.Core.Util.GetEntity(context));
        }
    }
}
