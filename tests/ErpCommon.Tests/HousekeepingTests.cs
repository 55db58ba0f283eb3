/*
 * Checks workflow bookkeeping through the shared host. The tests cover the stage, message and
 * debug values written into the manager's ApplicationInfo, movement rows, reloading an entity list
 * after SQL changes, and a parent workflow that waits on an on-demand child. Most tests run a
 * workflow against a tst_Customer record and then compare its outputs or AppInfo with direct
 * database reads.
 */
using System.Collections.Generic;
using Erp.Common.Workflow.Core;
using Xunit;

namespace ErpCommon.Tests
{
    [Collection("erp")]
    public class HousekeepingTests
    {
        readonly ErpHost _h;
        public HousekeepingTests(ErpHost h) { _h = h; }

        [Fact]
        public void StageDebugAndMovementAreRecorded()
        {
            // Uses its own record so that the movement written below changes no customer that
            // other tests read.
            _h.Exec("insert into tst_Customer (Customer_Pid, Name, City, Company_Fid) values ('H1', 'Hut', 'Ooty', 1)");
            var m = _h.Manager("tst_Customer", "H1");
            var r = m.StartWorkflow(_h.Define("<x:Property Name=\"WF\" Type=\"InArgument(c:WFHelper)\" /><x:Property Name=\"Move\" Type=\"OutArgument(x:String)\" />",
                "<Variable x:TypeArguments=\"c:WFHelper\" Name=\"wf2\" /><Variable x:TypeArguments=\"c:ErpEntity\" Name=\"c\" />",
                "<m:_RenewWFHelper QS=\"[WF.Args]\" WFStage=\"Draft\" WFMessage=\"first\" Result=\"[wf2]\" />" +
                "<m:_RenewWFHelper QS=\"[WF.Args]\" WFStage=\"Review\" WFMessage=\"second\" Result=\"[wf2]\" />" +
                "<m:_RenewWFHelper QS=\"[WF.Args]\" WFStage=\"review\" WFMessage=\"third\" Result=\"[wf2]\" />" +
                "<m:_WriteDebugMessage DebugData=\"[wf2.QS(&quot;ID&quot;)]\" State=\"S1\" />" +
                "<m:CurrentEntity Result=\"[c]\" /><m:_RenewDBConfig AllowPropertyChanges=\"True\" />" +
                "<m:WFMovement ReferenceEntity=\"[c]\" ReferenceField=\"MoveRef\" UserID=\"U2\" Action=\"Checked\" Remarks=\"ok\" MovementID=\"[Move]\" />"));
            Assert.True((bool)r["WorkflowSucceded"], (string)r["ErrorMessage"]);
            // Stages accumulate comma-separated: Draft, then Review, while review differs only in
            // case and is not added again, which gives Draft,Review. The message is simply the
            // last one set.
            Assert.Equal("Draft,Review", m.AppInfo.WFStage);
            Assert.Equal("third", m.AppInfo.WFMessage);
            // The debug text is #DEBUG#, the state, a colon and the data; here the data is the
            // query-string ID H1 read from the renewed helper.
            Assert.Equal("#DEBUG#S1:H1", m.AppInfo.DebugMessage);
            string move = (string)((IDictionary<string, object>)r["Outputs"])["Move"];
            // The movement id is written into the record's MoveRef field and is the key of the
            // workflowaction row that holds the acting user.
            Assert.Equal(move, _h.Scalar("select MoveRef from tst_Customer where Customer_Pid='H1'"));
            Assert.Equal("U2", _h.Scalar("select actionby from tbl_CORE_workflowaction where workflowaction_pid=@p", new Dictionary<string, object> { { "@p", move } }));
        }

        [Fact]
        public void MovementReportsAFailedStatement()
        {
            var o = _h.Run("<x:Property Name=\"Err\" Type=\"OutArgument(x:String)\" />", "<Variable x:TypeArguments=\"c:ErpEntity\" Name=\"c\" />",
                "<m:CurrentEntity Result=\"[c]\" /><m:WFMovement ReferenceEntity=\"[c]\" ReferenceField=\"NoSuchRef\" UserID=\"U1\" Action=\"Checked\" ErrorMessage=\"[Err]\" />",
                "tst_Customer", "C1");
            // An unknown reference field does not fail the workflow, because Run asserts success;
            // the failure appears in ErrorMessage, which names the column.
            Assert.Contains("NoSuchRef", (string)o["Err"]);
        }

        [Fact]
        public void ListReloadRereadsChangedRecords()
        {
            var o = _h.Run("<x:Property Name=\"Before\" Type=\"OutArgument(x:Object)\" /><x:Property Name=\"After\" Type=\"OutArgument(x:Object)\" />",
                "<Variable x:TypeArguments=\"scg:List(c:ErpEntity)\" Name=\"list\" />",
                "<a:Entity_List EntityID=\"tst_Customer\" FilterXML=\"&lt;filter&gt;&lt;column&gt;&lt;frcolumn column='Customer_Pid' value='C%'/&gt;&lt;/column&gt;&lt;/filter&gt;\" Result=\"[list]\" />" +
                "<Assign To=\"[Before]\" Value='[list(0)(\"Email\")]' />" +
                "<m:FireSQL Script=\"update tst_Customer set Email = 'new-' + Email where Customer_Pid like 'C%'\" />" +
                "<m:_ForEachListReload EntList=\"[list]\" />" +
                "<Assign To=\"[After]\" Value='[list(0)(\"Email\")]' />");
            // Before was read ahead of the update, so After equals it with the prefix only because
            // _ForEachListReload rereads the rows from the database.
            Assert.Equal("new-" + o["Before"], o["After"]);
            // Strips the four-character prefix again, since SQL substring is 1-based and position
            // 5 starts just after it. Later tests in the shared database then see the original
            // values.
            _h.Exec("update tst_Customer set Email = substring(Email, 5, 200) where Customer_Pid like 'C%' and Email like 'new-%'");
        }

        [Fact]
        public void SubflowRunsAnOnDemandWorkflowAndWaitsForIt()
        {
            string code = "CHILD" + System.Guid.NewGuid().ToString("N").Substring(0, 6);
            // The child is ONDEMAND and stops at Wait before it inserts a notification titled with
            // its unique code.
            _h.Define("", "", "<a:Wait /><m:FireSQL Script=\"insert into tbl_CORE_Notifications (User_fid, NotificationTitle) values ('U1', '" + code + "')\" />",
                null, "ONDEMAND", code);
            var parent = _h.Manager("tst_Customer", "C1").StartWorkflow(_h.Define("<x:Property Name=\"Ok\" Type=\"OutArgument(x:Boolean)\" />",
                "<Variable x:TypeArguments=\"c:ErpEntity\" Name=\"c\" />",
                "<m:CurrentEntity Result=\"[c]\" /><m:Subflow WorkflowCode=\"" + code + "\" Entity=\"[c]\" UserID=\"U1\" WaitForWFCompletion=\"True\" WorkflowSucceded=\"[Ok]\" />"));
            // With WaitForWFCompletion set, the parent has not completed while the child is still
            // waiting.
            Assert.False((bool)parent["WorkflowCompleted"], (string)parent["ErrorMessage"]);
            string child = (string)_h.Scalar("select WFID from tbl_CORE_WorkflowInstances where ParentWFID=@p", new Dictionary<string, object> { { "@p", parent["WFID"] } });
            // Resuming the child's Wait bookmark lets it finish. The parent then completes on a
            // background thread, so its status is polled with Eventually.
            var r = WorkflowManager.ResumeWorkflow(child, "Wait", null);
            Assert.True((bool)r["WorkflowSucceded"], (string)r["ErrorMessage"]);
            Assert.Equal("Completed", _h.Eventually("select Status from tbl_CORE_WorkflowInstances where WFID=@p and Status='Completed'",
                new Dictionary<string, object> { { "@p", parent["WFID"] } }));
            // Exactly one notification shows that the child ran its insert once.
            Assert.Equal(1, _h.Scalar("select count(*) from tbl_CORE_Notifications where NotificationTitle=@c", new Dictionary<string, object> { { "@c", code } }));
        }
    }
}
