using System.Activities;
using System.Collections.Generic;

namespace Erp.Common.Workflow.Activities
{
    /// <summary>
    /// Adds one vote for Decision to the tally DC (decision to vote count) that CheckRules judges; a missing tally is
    /// started. Used by the XAML half of Decision between WaitForResponse and CheckRules.
    /// </summary>
    public sealed class CountDecision : NativeActivity<Dictionary<string, int>>
    {
        public InArgument<Dictionary<string, int>> DC { get; set; }
        public InArgument<string> Decision { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            var dc = DC.Get(context) ?? new Dictionary<string, int>();
            string key = Decision.Get(context) ?? "";
            int n;
            dc.TryGetValue(key, out n);
            dc[key] = n + 1;
            Result.Set(context, dc);
        }
    }
}
