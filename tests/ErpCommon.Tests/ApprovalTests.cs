/*
 * Starts approval workflows through the shared ErpHost, each with a fresh decision GUID, and
 * answers them with WorkflowManager.ResumeWorkflow. This checks which users are asked, which
 * answers count and what result the workflow returns. Approval builds the workflow text, Users
 * builds the escaped user filter, and Answer resumes the Decision bookmark. The assertions read
 * the workflow tables filtered by that GUID, and the mails received by the host's SMTP server.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Erp.Common;
using Erp.Common.Workflow.Core;
using Xunit;

namespace ErpCommon.Tests
{
    /// <summary>
    /// The erp collection shares one ErpHost with the other classes in it, and xUnit does not run
    /// tests of one collection in parallel.
    /// </summary>
    [Collection("erp")]
    public class ApprovalTests
    {
        readonly ErpHost _h;
        public ApprovalTests(ErpHost h) { _h = h; }

        /// <summary>
        /// Declares the out arguments Result and Comment, which come back in the Outputs of the
        /// resume result.
        /// </summary>
        const string Members = "<x:Property Name=\"Result\" Type=\"OutArgument(x:String)\" /><x:Property Name=\"Comment\" Type=\"OutArgument(x:Object)\" />";
        const string Vars = "<Variable x:TypeArguments=\"scg:List(c:ErpEntity)\" Name=\"users\" /><Variable x:TypeArguments=\"c:UserInterface\" Name=\"last\" />";

        /// <summary>
        /// Builds a filter on Users_Pid that ORs one frcolumn per id, escaped with &amp;lt; and
        /// &amp;gt; because it goes inside an XML attribute; Users("U1", "U2") gives two frcolumn
        /// elements.
        /// </summary>
        static string Users(params string[] ids)
        {
            return "&lt;filter&gt;&lt;column&gt;&lt;or&gt;" + string.Concat(ids.Select(i => "&lt;frcolumn column='Users_Pid' value='" + i + "'/&gt;")) +
                   "&lt;/or&gt;&lt;/column&gt;&lt;/filter&gt;";
        }

        /// <summary>Entity_List of users, then Decision, then the taken action's result mapped to variables.</summary>
        string Approval(string guid, string users, string urc, bool notify)
        {
            // The guid names the Decision so that its rows and bookmark can be found per test. urc
            // is inserted as raw XML, and notify becomes True or False in the attribute.
            return _h.Define(Members, Vars,
                "<a:Entity_List EntityID=\"tbl_SYS_Users\" FilterXML=\"" + users + "\" Result=\"[users]\" />" +
                "<a:Decision DecisionGuid=\"" + guid + "\" UserList=\"[users]\" NotifyUsers=\"" + notify + "\" StageName=\"Review\" StageID=\"S1\" Result=\"[Result]\" LastUserData=\"[last]\">" +
                "<a:Decision.URC><InArgument x:TypeArguments=\"c:UserActionRuleConfig\">" + urc + "</InArgument></a:Decision.URC>" +
                "<a:Decision.UI><InArgument x:TypeArguments=\"c:UserInterface\"><c:UserInterface LayoutID=\"L1\" /></InArgument></a:Decision.UI>" +
                "<a:Decision.Message><InArgument x:TypeArguments=\"c:MessageSettings\"><c:MessageSettings ConfigID=\"EC1\" TemplateID=\"T_APPROVE\" To=\"field.Email\" HighPriority=\"True\" /></InArgument></a:Decision.Message>" +
                "</a:Decision>" +
                "<m:_MapVarsToUserResult LastUI=\"[last]\" />");
        }

        /// <summary>
        /// Resumes the workflow at the bookmark named Decision&lt;guid&gt; as the given user;
        /// Comment goes into ActionResult only when one is passed.
        /// </summary>
        static Dictionary<string, object> Answer(string wfid, string guid, string user, string action, string comment = null)
        {
            var ua = new UserAction(action) { ActionTakenBy = user, ActionResult = new Dictionary<string, object>() };
            if (comment != null) ua.ActionResult["Comment"] = comment;
            return WorkflowManager.ResumeWorkflow(wfid, "Decision<" + guid + ">", ua);
        }

        Dictionary<string, object> G(string guid) { return new Dictionary<string, object> { { "@g", guid } }; }

        [Fact]
        public void ApprovalMailsTheUsersWaitsForAllAndTakesTheMajority()
        {
            string guid = Guid.NewGuid().ToString();
            var start = _h.Manager("tst_Customer", "C1").StartWorkflow(Approval(guid, Users("U1", "U2"),
                "<c:UserActionRuleConfig Rule1=\"AllUsers\" Rule2=\"Majority_Of_Any_Decision\" />", true));
            string wfid = (string)start["WFID"];
            Assert.False((bool)start["WorkflowCompleted"], (string)start["ErrorMessage"]);

            // Both receivers got a logged mail, one decision row exists, and the instance is at
            // stage Review.
            Assert.Equal(2, _h.Scalar("select count(*) from tbl_CORE_Workflow_Receivers where DecisionGUID=@g and MailLog_fid is not null", G(guid)));
            Assert.Equal(1, _h.Scalar("select count(*) from tbl_CORE_WorkflowDecisions where DecisionGUID=@g", G(guid)));
            Assert.Equal("Review", _h.Scalar("select CurrentStage from tbl_CORE_WorkflowInstances where WFID=@w", new Dictionary<string, object> { { "@w", wfid } }));
            var mails = _h.Smtp.ReceivedEmail.Where(m => m.ToAddresses.Any(a => a.Address == "u1@erp.test" || a.Address == "u2@erp.test")
                                                        && m.Subject.StartsWith("Please decide")).ToList();
            Assert.Contains(mails, m => m.Subject == "Please decide, Usha One");
            Assert.Contains(mails, m => m.Subject == "Please decide, Vik Two");

            var r = Answer(wfid, guid, "U3", "Reject");         // not a receiver: ignored
            Assert.False((bool)r["WorkflowCompleted"]);
            r = Answer(wfid, guid, "U1", "Approve");
            Assert.False((bool)r["WorkflowCompleted"]);
            // The second approval satisfies the AllUsers rule, and Majority_Of_Any_Decision yields
            // Approve, with U2's comment as the output.
            r = Answer(wfid, guid, "U2", "Approve", "fine by me");
            Assert.True((bool)r["WorkflowSucceded"], (string)r["ErrorMessage"]);
            var outs = (IDictionary<string, object>)r["Outputs"];
            Assert.Equal("Approve", outs["Result"]);
            Assert.Equal("fine by me", outs["Comment"]);
            Assert.Equal("Approve", _h.Scalar("select DecisionResult from tbl_CORE_WorkflowDecisions where DecisionGUID=@g and DecisionTaken=1", G(guid)));
            // Only U1 and U2 are receivers with a decision taken; U3's answer added no row.
            Assert.Equal(2, _h.Scalar("select count(*) from tbl_CORE_Workflow_Receivers where DecisionGUID=@g and DecisionTaken=1", G(guid)));
            Assert.Equal(0, _h.Scalar("select count(*) from tbl_CORE_Workflow_Receivers where DecisionGUID=@g and User_Fid='U3'", G(guid)));
        }

        [Fact]
        public void WithNoUsersTheCompanyAdminDecidesAndOneUserIsEnough()
        {
            string guid = Guid.NewGuid().ToString();
            var start = _h.Manager().StartWorkflow(Approval(guid, Users("NOBODY"), "<c:UserActionRuleConfig Rule1=\"AnyUser\" />", false));
            string wfid = (string)start["WFID"];
            // The filter matches no user, so ADM is added as a fail-safe receiver, and under
            // AnyUser its single answer finishes the workflow.
            Assert.Equal(1, _h.Scalar("select count(*) from tbl_CORE_Workflow_Receivers where DecisionGUID=@g and User_Fid='ADM' and IsFailSafeUser=1", G(guid)));
            var r = Answer(wfid, guid, "ADM", "Reject");
            Assert.True((bool)r["WorkflowSucceded"], (string)r["ErrorMessage"]);
            Assert.Equal("Reject", ((IDictionary<string, object>)r["Outputs"])["Result"]);
        }

        [Fact]
        public void SplitVotesWhereAllMustAgreeFallBackToTheFirstPriority()
        {
            string guid = Guid.NewGuid().ToString();
            var start = _h.Manager().StartWorkflow(Approval(guid, Users("U1", "U2"),
                "<c:UserActionRuleConfig Rule1=\"AllUsers\" Rule2=\"All_Decision_Should_Be_Same\" DecisionPriority=\"Hold,Approve\" />", false));
            string wfid = (string)start["WFID"];
            Answer(wfid, guid, "U1", "Approve");
            // Approve and Reject differ, so All_Decision_Should_Be_Same fails and the result is
            // Hold, the first entry of DecisionPriority.
            var r = Answer(wfid, guid, "U2", "Reject");
            Assert.True((bool)r["WorkflowSucceded"], (string)r["ErrorMessage"]);
            Assert.Equal("Hold", ((IDictionary<string, object>)r["Outputs"])["Result"]);
        }
    }
}
