using Erp.Common.Workflow.Core;
using ErpModel.Core;
using HelperLib.Extensions;
using HelperLib.DAL;
using System;
using System.Activities;
using System.Collections;

namespace Erp.Common.Workflow.Actions.Misc
{
    /// <summary>
    /// An activity to renew the workflow helper and record the current workflow stage and message.
    /// </summary>
    public sealed class _RenewWFHelper : NativeActivity<WFHelper>
    {
        /// <summary>
        /// The QueryString (as Hashtable Type).
        /// </summary>
		[RequiredArgument]
        public InArgument<Hashtable> QS { get; set; }
        [RequiredArgument]
        public InArgument<string> WFStage { get; set; }
        [RequiredArgument]
        public InArgument<string> WFMessage { get; set; }
        /// <summary>
		/// Performs the execution of the activity.
		/// </summary>
		/// <param name="context">The execution context under which the activity executes.</param>
        protected override void Execute(NativeActivityContext context)
        {
            // The renewed helper, with QS applied, is the activity result.
            var whp = Util.RenewWFHelper( context );
            whp.QueryString = QS.Get(context);
            this.Result.Set( context, whp );           
            var nfo = Util.GetApplicationInfo( context );
            nfo.WFMessage = WFMessage.Get( context );
            // WFStage is a comma-separated list, and the new stage is appended only if the list
            // does not already end with it, ignoring case. For example, "Draft,Review" plus
            // "review" stays unchanged, and plus "Draft" gives "Draft,Review,Draft". The trim
            // drops the leading comma when the list starts out empty.
            if (!("," + nfo.WFStage.C2Str()).ToLower().EndsWith("," +WFStage.Get( context ).C2Str().ToLower()))
            nfo.WFStage = (nfo.WFStage.C2Str() + "," + WFStage.Get( context )).C2Str().Trim( new [] { ',', ' ' } );
        }
        
    }
}
