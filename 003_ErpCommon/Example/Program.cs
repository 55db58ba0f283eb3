/*
 * Command-line example that stores one workflow definition and runs it for a single record. It
 * reads the XAML file, writes it under the fixed key EXAMPLE for company 1 and the given entity,
 * then gives a WorkflowManager the connection settings, user and record, and starts that workflow.
 * It prints the workflow identifier, the completion flags, the error text and each output from the
 * returned dictionary. The exit code is 0 on success, 1 on a database or workflow failure, and 2
 * when there are too few arguments.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Erp.Common;
using Erp.Common.Workflow.Core;
using HelperLib.DAL;

namespace ErpCommon.Example
{
    /// <summary>
    /// Stores a workflow definition in tbl_CORE_Workflows and runs it through WorkflowManager for one record.
    /// Usage: Example.exe "connection string" workflow.xaml entity recordId [userId]
    /// </summary>
    static class Program
    {
        static int Main(string[] args)
        {
            if (args.Length < 4)
            {
                Console.Error.WriteLine("usage: Example.exe \"connection string\" workflow.xaml entity recordId [userId]");
                return 2;
            }
            var cfg = new DBConfiguration(args[0]);
            var db = new MSDataTier(cfg);
            var def = new Dictionary<string, object> { { "@x", File.ReadAllText(args[1]) }, { "@e", args[2] } };
            // Deleting before inserting lets the example be run again without a duplicate key.
            // Both statements go in one batch, and @e and @x are bound because the text names
            // them.
            db.Execute("delete from tbl_CORE_Workflows where Workflow_Pid='EXAMPLE'; " +
                       "insert into tbl_CORE_Workflows (Workflow_Pid, Company_fid, WorkflowCode, WorkflowType, Entity_Fid, WorkflowXaml) values ('EXAMPLE', 1, 'EXAMPLE', 'BACKGROUND', @e, @x)", def);
            // Execute reports a failure through ErrorMessage rather than throwing, so the message
            // has to be checked here.
            if (db.ErrorMessage != "") { Console.Error.WriteLine(db.ErrorMessage); return 1; }

            // The fifth argument is optional; without it, the run uses ADM as both the manager's
            // user and the application user.
            string user = args.Length > 4 ? args[4] : "ADM";
            var wfm = new WorkflowManager
            {
                Cfg = cfg, CompanyID = 1, UserID = user, EntityID = args[2], ItemID = args[3], TriggerCause = "EXAMPLE",
                AppInfo = new ApplicationInfo { CompanyID = 1, CurrentUserID = user, InstallDirectory = Directory.GetCurrentDirectory(), AbsoluteUrl = "http://localhost/" }
            };
            var result = wfm.StartWorkflow("EXAMPLE");
            Console.WriteLine("WFID: " + result["WFID"]);
            Console.WriteLine("Completed: " + result["WorkflowCompleted"] + ", succeeded: " + result["WorkflowSucceded"] + " " + result["ErrorMessage"]);
            foreach (var kv in (IDictionary<string, object>)result["Outputs"])
                Console.WriteLine(kv.Key + " = " + kv.Value);
            return (bool)result["WorkflowSucceded"] ? 0 : 1;
        }
    }
}
