using System.Activities;
using HelperLib.Conversion;

namespace Erp.Common.Workflow.Actions
{
    /// <summary>
    /// Causes the Workflow to wait till the condition is set to true.
    /// </summary>
    public sealed class WaitActivity : NativeActivity
    {
        public WaitActivity() { }

        /// <summary>
				/// The condition to wait for.
				/// </summary>
        [RequiredArgument  ]
        public InArgument<bool> Condition { get; set; }


        /// <summary>
        /// Workflow Foundation only lets an activity create a bookmark when CanInduceIdle is true.
        /// </summary>
        protected override bool CanInduceIdle
        {
            get
            {
                return true;
            }
        }



        protected override void Execute(NativeActivityContext context)
        {
			// If the condition is already true, the activity completes at once. Otherwise it waits
			// on the bookmark "Wait" until the host resumes it by that name.
			if (!this.Condition.Get( context ))
			{
                string bookmarkName = "Wait";
                context.CreateBookmark( bookmarkName, new BookmarkCallback( this.ReceivedResponse ) );
            }
        }

       
        /// <summary>
        /// The resumed value is ignored and the condition is not checked again, so resuming always
        /// ends the wait.
        /// </summary>
        private void ReceivedResponse(NativeActivityContext context, Bookmark bookmark, object obj)
        {
        }
    }
}
