/*
 * StartWorkflow loads a definition's XAML, fills the inputs the definition declares, creates a
 * WorkflowApplication with this manager as its extension and registers the run in the static Runs
 * table before starting it. The calling thread then blocks on the run's Settled event until the
 * workflow goes idle, completes or RunTimeout passes. ResumeWorkflow finds a run in the same table
 * by its instance id, resumes a bookmark and waits the same way. Finished, called on completion,
 * records the outcome, removes the run and can resume a parent run. Every call answers with the
 * dictionary built by Answer.
 */
using System;
using System.Activities;
using System.Activities.XamlIntegration;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Threading;
using ErpModel.Globals;
using HelperLib.DAL;
using HelperLib.Data;
using HelperLib.Extensions;

namespace Erp.Common.Workflow.Core
{
    /// <summary>
    /// The workflow host. It reads the workflow definitions (XAML in tbl_CORE_Workflows), picks those that apply to an
    /// entity event (ADD / EDIT / DELETE) or a code (on demand), runs them with itself as the activities' host extension,
    /// records each run in tbl_CORE_WorkflowInstances and resumes a waiting run by its bookmark. Waiting runs stay in this
    /// process: there is no instance store.
    /// </summary>
    public class WorkflowManager
    {
        public ApplicationInfo AppInfo;
        public DBConfiguration Cfg;
        public int CompanyID;
        public string EntityID;
        public string ItemID;
        /// <summary>
        /// Written to the instance row; StartWorkflow also uses it for a missing AppInfo, and Util
        /// prefers it over AppInfo's user.
        /// </summary>
        public string UserID;
        /// <summary>ADD, EDIT, DELETE or SUBFLOW.</summary>
        public string TriggerCause;
        public string ParentWFID;
        /// <summary>Resume the parent's "Resume" bookmark with the outcome when this run ends.</summary>
        public bool NotifyParent;
        public bool FromWorkflow;
        public NativeActivityContext WFContext;
        public string WorkflowCode;
        /// <summary>
        /// StartWorkflow adds EID and ID from EntityID and ItemID when absent, and copies all keys
        /// into the WF input's Args.
        /// </summary>
        public NameValueCollection QueryString = new NameValueCollection();
        /// <summary>
        /// Set by ResumeWorkflow from the UserAction that resumed the run, before the workflow
        /// continues.
        /// </summary>
        public string CurrentDecisionTaker;
        /// <summary>How long StartWorkflow and ResumeWorkflow wait for a run to finish or wait.</summary>
        public static TimeSpan RunTimeout = TimeSpan.FromMinutes(5);

        /// <summary>
        /// Cache behind Entity, built at most once per manager.
        /// </summary>
        ErpEntity _entity;

        /// <summary>
        /// State shared between the thread that starts or resumes a run and the workflow callbacks;
        /// Settled is set when the run goes idle or completes, and reset before each resume.
        /// </summary>
        sealed class Run
        {
            public WorkflowApplication App;
            public WorkflowManager Manager;
            public readonly ManualResetEvent Settled = new ManualResetEvent(false);
            public bool Completed, Succeeded;
            public string Error = "";
            public IDictionary<string, object> Outputs;
        }

        /// <summary>
        /// Holds each run from just before it starts until Finished removes it; ResumeWorkflow,
        /// being static, finds runs only here, so a run of another process or one already finished
        /// is unknown. Accessed under its own lock.
        /// </summary>
        static readonly Dictionary<Guid, Run> Runs = new Dictionary<Guid, Run>();

        public ErpEntity Entity
        {
            get
            {
                // Null while EntityID is blank; built on first read and loaded only when ItemID
                // names a record. Later changes to EntityID or ItemID do not rebuild it.
                if (_entity == null && !EntityID.IsBlank())
                {
                    _entity = new ErpEntity(EntityID, ItemID, Cfg);
                    if (!ItemID.IsBlank()) _entity.LazyLoadEntity();
                }
                return _entity;
            }
        }

        /// <summary>
        /// A new data tier on every access, built from Cfg.
        /// </summary>
        IDataTier Db { get { return new MSDataTier(Cfg); } }

        /// <summary>The active workflows of the company, as table tbl_CORE_Workflows.</summary>
        public LiteSet LoadWFList()
        {
            // Workflow_Pid is selected twice, once as WFScenario_Pid, the column
            // TriggerBackgroundWorkflows reads.
            return Db.GetLiteSet(@"--[tbl_CORE_Workflows]
                select Workflow_Pid as WFScenario_Pid, Workflow_Pid, WorkflowCode, WorkflowType, Entity_Fid, TriggerOn from tbl_CORE_Workflows
                where isnull(IsDeactivated,0)=0 and isnull(IsDeleted,0)=0 and Company_fid=@CompanyID",
                new Dictionary<string, object> { { "@CompanyID", CompanyID } });
        }

        /// <summary>The workflows of the list bound to EntityID whose TriggerOn (a comma list) holds TriggerCause.</summary>
        public LiteTable CheckApplicability(LiteSet wfList, LiteSet metaData)
        {
            return Select(wfList, r => r["Entity_Fid"].C2Str().Eq(EntityID) && Holds(r["TriggerOn"].C2Str(), TriggerCause));
        }

        /// <summary>The workflows of the list with code WorkflowCode that are started on demand (TriggerOn holds ONDEMAND).</summary>
        public LiteTable GetOnDemandWorkflows(LiteSet metaData)
        {
            // Reads a fresh list from the database rather than taking one from the caller.
            return Select(LoadWFList(), r => r["WorkflowCode"].C2Str().Eq(WorkflowCode) && Holds(r["TriggerOn"].C2Str(), "ONDEMAND"));
        }

        /// <summary>
        /// Example: list "ADD, EDIT" and item "EDIT" split into "ADD" and " EDIT"; the trimmed
        /// second part matches by Eq. A blank list yields one empty part.
        /// </summary>
        static bool Holds(string list, string item)
        {
            foreach (var s in list.Split(',')) if (s.Trim().Eq(item)) return true;
            return false;
        }

        static LiteTable Select(LiteSet wfList, Func<LiteRow, bool> keep)
        {
            var src = wfList == null ? null : wfList.Tables["tbl_CORE_Workflows"];
            var res = new LiteTable("tbl_CORE_Workflows");
            // With no list or no tbl_CORE_Workflows table the answer is an empty table without
            // columns.
            if (src == null) return res;
            for (int c = 0; c < src.Columns.Count; c++) res.Columns.Add(src.Columns[c].ColumnName);
            for (int i = 0; i < src.Rows.Count; i++)
            {
                if (!keep(src.Rows[i])) continue;
                var r = res.NewRow();
                // Values are copied by column index, so the new row keeps the source column order.
                for (int c = 0; c < src.Columns.Count; c++) r[c] = src.Rows[i][c];
                res.Rows.Add(r);
            }
            return res;
        }

        /// <summary>Starts each workflow of the table, one after another.</summary>
        public void TriggerBackgroundWorkflows(LiteTable workflows)
        {
            if (workflows == null) return;
            for (int i = 0; i < workflows.Rows.Count; i++)
                StartWorkflow(workflows.Rows[i]["WFScenario_Pid"].C2Str());
        }

        /// <summary>
        /// Runs workflow workflowId until it ends or waits. Answers WorkflowCompleted, WorkflowSucceded, WFID, ErrorMessage
        /// and Outputs. The definition may declare the arguments erpEntity, AppInfo, WF and TriggerCause; they are passed in.
        /// </summary>
        public Dictionary<string, object> StartWorkflow(string workflowId)
        {
            // Unlike LoadWFList, only IsDeleted is checked, so a deactivated workflow can still be
            // started by id.
            var def = Db.GetRecord("select Workflow_Pid, WorkflowCode, WorkflowXaml from tbl_CORE_Workflows where Workflow_Pid=@ID and isnull(IsDeleted,0)=0",
                new Dictionary<string, object> { { "@ID", workflowId } });
            // A missing or empty definition is answered as completed but not succeeded, with no
            // WFID.
            if (def == null || def["WorkflowXaml"].IsBlank())
                return Answer(true, false, Guid.Empty, "Workflow " + workflowId + " is not found", null);

            if (AppInfo == null) AppInfo = new ApplicationInfo { CompanyID = CompanyID, CurrentUserID = UserID };
            // Query-string keys the caller already set are kept.
            if (QueryString["EID"] == null && !EntityID.IsBlank()) QueryString["EID"] = EntityID;
            if (QueryString["ID"] == null && !ItemID.IsBlank()) QueryString["ID"] = ItemID;

            Activity activity;
            // XAML that cannot be loaded is answered the same way, with the loader's message.
            try { activity = ActivityXamlServices.Load(new StringReader(def["WorkflowXaml"].C2Str())); }
            catch (Exception e) { return Answer(true, false, Guid.Empty, e.Message, null); }

            var inputs = new Dictionary<string, object>();
            var dyn = activity as DynamicActivity;
            // Only a DynamicActivity exposes declared arguments, so only names it declares get
            // inputs and other definitions start without any; names are matched by Eq.
            if (dyn != null)
                foreach (var p in dyn.Properties)
                {
                    if (p.Name.Eq("erpEntity")) inputs[p.Name] = Entity;
                    else if (p.Name.Eq("AppInfo")) inputs[p.Name] = AppInfo;
                    else if (p.Name.Eq("TriggerCause")) inputs[p.Name] = TriggerCause;
                    else if (p.Name.Eq("WF"))
                    {
                        var wf = new WFHelper { App = AppInfo, Cfg = Cfg };
                        var args = wf.Args;
                        foreach (string k in QueryString) args[k] = QueryString[k];
                        inputs[p.Name] = wf;
                    }
                }

            var run = new Run { Manager = this };
            var app = new WorkflowApplication(activity, inputs);
            run.App = app;
            // Util finds the manager through this extension, so every activity's host calls read
            // this instance.
            app.Extensions.Add(this);
            app.Completed = e => Finished(run, e);
            app.Idle = e =>
            {
                // Going idle marks the row Waiting and releases the waiting caller; the run keeps
                // its place in Runs.
                Db.Execute("update tbl_CORE_WorkflowInstances set Status='Waiting' where WFID=@WFID", new Dictionary<string, object> { { "@WFID", e.InstanceId.ToString() } });
                run.Settled.Set();
            };
            // None keeps an idle run loaded in memory; with no instance store there is nowhere to
            // persist it.
            app.PersistableIdle = e => PersistableIdleAction.None;
            // Registered before Run so the callbacks and a resume can find it.
            lock (Runs) Runs[app.Id] = run;

            // The row starts as Running; the Idle handler and Finished later change Status by
            // WFID.
            Db.Execute(@"insert into tbl_CORE_WorkflowInstances(WFID,Workflow_Fid,Company_fid,Entity_Fid,RecordID,User_Fid,TriggerCause,ParentWFID,Status,CreationDate)
                values(@WFID,@Workflow_Fid,@Company_fid,@Entity_Fid,@RecordID,@User_Fid,@TriggerCause,@ParentWFID,'Running','" + AppManager.GetDateString() + "')",
                new Dictionary<string, object> {
                    { "@WFID", app.Id.ToString() }, { "@Workflow_Fid", def["Workflow_Pid"] }, { "@Company_fid", CompanyID }, { "@Entity_Fid", EntityID },
                    { "@RecordID", ItemID }, { "@User_Fid", UserID }, { "@TriggerCause", TriggerCause }, { "@ParentWFID", ParentWFID } });

            // Run returns at once and the workflow goes on on its own thread; Wait blocks the
            // caller here.
            app.Run();
            return Wait(run);
        }

        /// <summary>Resumes bookmark bookmarkName of waiting run wfid with value (for a decision: "Decision&lt;guid&gt;" and a UserAction).</summary>
        public static Dictionary<string, object> ResumeWorkflow(string wfid, string bookmarkName, object value)
        {
            Run run;
            Guid id;
            lock (Runs)
                if (!Guid.TryParse(wfid, out id) || !Runs.TryGetValue(id, out run))
                    return Answer(false, false, Guid.Empty, "Workflow instance " + wfid + " is not waiting", null);
            bool waits = false;
            // Resuming is refused unless the run currently has a bookmark of that name.
            foreach (var b in run.App.GetBookmarks()) waits |= b.BookmarkName == bookmarkName;
            if (!waits) return Answer(false, false, id, "Workflow instance " + wfid + " does not wait on " + bookmarkName, null);
            var action = value as UserAction;
            // Set before resuming so activities that ask for the decision taker see this user.
            if (action != null) run.Manager.CurrentDecisionTaker = action.ActionTakenBy;
            // Reset first, so Wait does not return on the signal left by the earlier idle.
            run.Settled.Reset();
            // On a failed resumption the event is set again, restoring the idle state for a later
            // call.
            if (run.App.ResumeBookmark(bookmarkName, value) != BookmarkResumptionResult.Success)
            {
                run.Settled.Set();
                return Answer(false, false, id, "Workflow instance " + wfid + " does not wait on " + bookmarkName, null);
            }
            return Wait(run);
        }

        static Dictionary<string, object> Wait(Run run)
        {
            // On timeout the answer is neither completed nor succeeded but carries the WFID; the
            // run itself keeps going and stays in Runs.
            if (!run.Settled.WaitOne(RunTimeout))
                return Answer(false, false, run.App.Id, "The workflow did not finish or wait in time", null);
            return Answer(run.Completed, run.Succeeded, run.App.Id, run.Error, run.Outputs);
        }

        /// <summary>
        /// Called on the workflow's thread when it ends. Results are filled and the row updated
        /// before Settled is set, so the caller woken in Wait reads complete fields.
        /// </summary>
        void Finished(Run run, WorkflowApplicationCompletedEventArgs e)
        {
            run.Completed = true;
            // Only Closed counts as success; a faulted or canceled end is recorded as Faulted.
            run.Succeeded = e.CompletionState == ActivityInstanceState.Closed;
            run.Error = e.TerminationException == null ? "" : e.TerminationException.Message;
            run.Outputs = e.Outputs;
            lock (Runs) Runs.Remove(e.InstanceId);
            Db.Execute("update tbl_CORE_WorkflowInstances set Status=@Status,ErrorMessage=@Error,CompletionDate='" + AppManager.GetDateString() + "' where WFID=@WFID",
                new Dictionary<string, object> { { "@Status", run.Succeeded ? "Completed" : "Faulted" }, { "@Error", run.Error }, { "@WFID", e.InstanceId.ToString() } });
            run.Settled.Set();
            // The parent's Resume bookmark gets the success flag on a thread-pool thread, because
            // ResumeWorkflow blocks until the parent idles or ends; the values are copied first
            // for the queued call.
            if (NotifyParent && !ParentWFID.IsBlank())
            {
                bool ok = run.Succeeded;
                string parent = ParentWFID;
                ThreadPool.QueueUserWorkItem(_ => ResumeWorkflow(parent, "Resume", ok));
            }
        }

        static Dictionary<string, object> Answer(bool completed, bool succeeded, Guid wfid, string error, IDictionary<string, object> outputs)
        {
            // An empty Guid becomes an empty WFID, and a null error or outputs become an empty
            // string or dictionary.
            return new Dictionary<string, object>
            {
                { "WorkflowCompleted", completed }, { "WorkflowSucceded", succeeded }, { "WFID", wfid == Guid.Empty ? "" : wfid.ToString() },
                { "ErrorMessage", error ?? "" }, { "Outputs", outputs ?? new Dictionary<string, object>() }
            };
        }
    }
}
