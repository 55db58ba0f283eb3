/*
 * Decides whether a multi-user decision is complete and what its outcome is, from a rule config, a
 * count of votes per decision key and the number of expected users. Rule1 chooses between taking
 * the last action at once and waiting until enough votes are counted. Rule2 then picks the
 * outcome, with DecisionPriority[0] as the fallback when the result stays "N/A". Once a decision
 * is taken, it marks the matching row in tbl_CORE_WorkflowDecisions for this workflow instance.
 */
using System.Activities;
using System.Collections.Generic;

namespace Erp.Common.Workflow.Actions.UserDecision
{
    public sealed class CheckRules : NativeActivity
    {
        public CheckRules() { }
        [RequiredArgument]
        public InArgument<UserActionRuleConfig> URC { get; set; }

        [RequiredArgument]
        public InArgument<Dictionary<string, int>> DC { get; set; }

        [RequiredArgument]
        public InArgument<int> UserCount { get; set; }
        [RequiredArgument]
        public InArgument<string> DecisionGUID { get; set; }
        public InArgument<string> LastAction { get; set; }

        public OutArgument<bool> DecisionTaken { get; set; }
        public OutArgument<string> DecisionResult { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            var urc = URC.Get(context);
            var DC = this.DC.Get(context);
            var userCount = UserCount.Get(context);
            // AnyUser ignores DC and UserCount: the first response ends the decision with
            // LastAction as its result, and a null LastAction is stored as is.
            if (urc.Rule1 == UserActionRule1.AnyUser)
            {
                DecisionTaken.Set(context, true);
                DecisionResult.Set(context, LastAction.Get(context));
            }
            else
            {
                // Votes from every key are summed, so with UserCount 3 and DC {Approve:2,
                // Reject:1} the total 3 ends voting; an empty DC and UserCount 0 also pass, since
                // 0 >= 0.
                int totalCount = 0;
                foreach (var itm in DC)
                {
                    totalCount += itm.Value;
                }
                if (totalCount >= userCount)
                {
                    DecisionTaken.Set(context, true);
                    // "N/A" is the placeholder result that the fallback after these branches can
                    // replace.
                    DecisionResult.Set(context, "N/A");

                    if (urc.Rule2 == UserActionRule2.All_Decision_Should_Be_Same)
                    {

                        // Only a key holding every vote wins: {Approve:3} with UserCount 3 gives
                        // Approve, while {Approve:2, Reject:1} leaves "N/A".
                        foreach (var itm in DC)
                        {
                            if (itm.Value == userCount)
                            {
                                DecisionResult.Set(context, itm.Key);
                            }
                        }
                    }
                    else if (urc.Rule2 == UserActionRule2.Majority_Of_Any_Decision)
                    {

                        string FD = "";
                        int count = 0;
                        if (urc.DecisionPriority != null && urc.DecisionPriority.Length > 0)
                        {
                            // Walking the priority array backwards with <= lets earlier entries
                            // win ties: with priority [Approve, Reject] and 2 votes each, Reject
                            // is taken first, then Approve replaces it.
                            for (int i = urc.DecisionPriority.Length - 1; i >= 0; i--)
                            {
                                var key = urc.DecisionPriority[i];
                                if (DC.ContainsKey(key) && count <= DC[key])
                                {
                                    count = DC[key];
                                    FD = key;
                                }
                            }
                        }
                        else
                        {
                            // Without a priority list, strict < keeps the first key met in
                            // enumeration order when counts tie.
                            foreach (var itm in DC)
                            {
                                if (count < itm.Value)
                                {
                                    count = itm.Value;
                                    FD = itm.Key;
                                }
                            }
                        }
                        DecisionResult.Set(context, FD);
                    }
                    else if (urc.Rule2 == UserActionRule2.Specific_Decision_Occurs)
                    {
                        // The result becomes the first priority key only if someone voted for it;
                        // otherwise it stays "N/A", and the fallback below sets that same key
                        // anyway.
                        if (urc.DecisionPriority != null && urc.DecisionPriority.Length > 0 && DC.ContainsKey(urc.DecisionPriority[0]))
                        {
                            DecisionResult.Set(context, urc.DecisionPriority[0]);
                        }
                    }

                }

            }
            {
                if (DecisionTaken.Get(context))
                {
                    // This fallback applies after any Rule2 branch leaves "N/A", but not after
                    // AnyUser, whose result is LastAction.
                    if (DecisionResult.Get(context) == "N/A" && urc.DecisionPriority != null && urc.DecisionPriority.Length > 0)
                    {
                        DecisionResult.Set(context, urc.DecisionPriority[0]);
                    }
                    var db = Erp.Common.Workflow.Core.Util.GetDataConnection(context);
                    var cols = new Dictionary<string, object>();
                    // The row is matched on both DecisionGUID and this workflow instance id, so
                    // the same decision id in another instance is left untouched.
                    var cmd = "update tbl_CORE_WorkflowDecisions set DecisionTaken =1,DecisionResult=@DecisionResult where  DecisionGUID=@DecisionGUID and WFID=@WFID";

                    cols["@WFID"] = context.WorkflowInstanceId;
                    cols["@DecisionGUID"] = DecisionGUID.Get(context);
                    cols["@DecisionResult"] = DecisionResult.Get(context);
                    db.Execute(cmd, cols);
                }
            }
        }

    }
}
