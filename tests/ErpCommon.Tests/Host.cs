/*
 * Brings up one database server process and one SMTP sink for every test class in the erp
 * collection, and gives the tests helpers to query the database and to define and run workflows.
 * The constructor finds the solution root, creates a temporary data folder with an app/Store
 * install directory, starts the server project with the schema and test data scripts, and waits
 * for it to listen. It then starts the SMTP server and points mail configuration EC1 at it. Define
 * stores workflow XAML as rows, which Manager and Run start against the same connection string and
 * install directory. Dispose stops both servers and removes the data folder.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Erp.Common;
using Erp.Common.Workflow.Core;
using HelperLib.DAL;
using netDumbster.smtp;
using Xunit;

namespace ErpCommon.Tests
{
    /// <summary>Starts the SQL Server stand-in (schema + test data) and an SMTP sink on free ports of 127.0.0.1, once for all tests.</summary>
    public sealed class ErpHost : IDisposable
    {
        readonly Process _sql;
        public readonly SimpleSmtpServer Smtp;
        public readonly string ConnString;
        public readonly string InstallDir;
        readonly string _data;

        public ErpHost()
        {
            // Walks up from the test output folder one directory at a time until it reaches the
            // folder that holds ERP.sln; the server project and schema script are found from
            // there.
            string root = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(root, "ERP.sln"))) root = Path.GetDirectoryName(root);
            // A new GUID-named folder per host, so separate runs do not share database files or
            // Store contents.
            string data = _data = Path.Combine(Path.GetTempPath(), "erpcommon-tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(data);
            InstallDir = Path.Combine(data, "app");
            Directory.CreateDirectory(Path.Combine(InstallDir, "Store"));
            int port = FreePort();
            string project = Path.Combine(root, "stubs", "SqlServer");
            string schema = Path.Combine(root, "003_ErpCommon", "sql", "ErpCommon.sql");
            // Arguments after -- go to the server: its port, its data folder, and two init scripts
            // in this order, the schema first so that the test data script finds its tables.
            // --no-build means the server project must already be built.
            var psi = new ProcessStartInfo("dotnet", "run --no-build --project \"" + project + "\" -- --port " + port + " --data \"" + Path.Combine(data, "db") +
                "\" --init \"" + schema + "\" --init \"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestData.sql") + "\"")
            { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
            _sql = Process.Start(psi);
            var ready = new ManualResetEvent(false);
            var log = new System.Text.StringBuilder();
            _sql.OutputDataReceived += (s, e) => { if (e.Data != null) { log.AppendLine(e.Data); if (e.Data.Contains("listening")) ready.Set(); } };
            _sql.ErrorDataReceived += (s, e) => { if (e.Data != null) log.AppendLine(e.Data); };
            _sql.BeginOutputReadLine();
            _sql.BeginErrorReadLine();
            // Waits in half-second slices so that a server that exits during start-up is reported
            // with its collected output instead of being waited on forever.
            while (!ready.WaitOne(500))
                if (_sql.HasExited) throw new InvalidOperationException("SQL Server stand-in stopped: " + log);
            ConnString = "Server=127.0.0.1," + port + ";Database=master;User ID=sa;Password=sa;Pooling=false";
            int smtpPort = FreePort();
            Smtp = SimpleSmtpServer.Start(smtpPort);
            // A login: Mono's SmtpClient does not support default credentials.
            Exec("update tbl_CORE_EmailConfig set portno=@p, loginuserid='workflow', loginpassword=@pw where EmailConfig_Pid='EC1'",
                new Dictionary<string, object> { { "@p", smtpPort }, { "@pw", HelperLib.Conversion.C.Encrypt("secret") } });
        }

        /// <summary>
        /// Binds port 0 so the OS picks a free loopback port, reads the assigned number, and
        /// releases it for the server or SMTP sink to bind next.
        /// </summary>
        static int FreePort()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int p = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return p;
        }

        public void Dispose()
        {
            // Stops the SMTP sink, then the server process tree, and waits up to five seconds
            // before deleting the data folder; IO and access errors are ignored, so locked files
            // just stay behind.
            Smtp.Stop();
            KillTree(_sql.Id);
            _sql.WaitForExit(5000);
            try { Directory.Delete(_data, true); } catch (IOException) { } catch (UnauthorizedAccessException) { }
        }

        /// <summary>dotnet run starts the server as a child process: stop the children first.</summary>
        static void KillTree(int pid)
        {
            // Reads Linux procfs: each thread folder under /proc/<pid>/task has a children file
            // listing child PIDs separated by spaces. Children are killed depth first, then the
            // process itself; where /proc is absent, only the given process is killed.
            string tasks = "/proc/" + pid + "/task";
            if (Directory.Exists(tasks))
                foreach (var t in Directory.GetDirectories(tasks))
                {
                    string children = Path.Combine(t, "children");
                    if (!File.Exists(children)) continue;
                    foreach (var c in File.ReadAllText(children).Split(new[] { ' ', '\n' }, StringSplitOptions.RemoveEmptyEntries))
                        KillTree(int.Parse(c));
                }
            // A process that has already exited raises one of these exceptions, which are ignored
            // so that the rest of the tree is still stopped.
            try { Process.GetProcessById(pid).Kill(); } catch (ArgumentException) { } catch (InvalidOperationException) { }
        }

        public object Scalar(string sql, Dictionary<string, object> prms = null)
        {
            using (var cn = new SqlConnection(ConnString))
            using (var cmd = Command(cn, sql, prms))
            {
                cn.Open();
                var v = cmd.ExecuteScalar();
                return v is DBNull ? null : v;
            }
        }

        public int Exec(string sql, Dictionary<string, object> prms = null)
        {
            using (var cn = new SqlConnection(ConnString))
            using (var cmd = Command(cn, sql, prms))
            {
                cn.Open();
                return cmd.ExecuteNonQuery();
            }
        }

        public DataTable Rows(string sql, Dictionary<string, object> prms = null)
        {
            using (var cn = new SqlConnection(ConnString))
            using (var cmd = Command(cn, sql, prms))
            {
                cn.Open();
                var t = new DataTable();
                using (var r = cmd.ExecuteReader()) t.Load(r);
                return t;
            }
        }

        static SqlCommand Command(SqlConnection cn, string sql, Dictionary<string, object> prms)
        {
            var cmd = new SqlCommand(sql, cn);
            // Null dictionary values are sent as DBNull, which is how Define stores a missing
            // entity or trigger as SQL NULL.
            if (prms != null) foreach (var kv in prms) cmd.Parameters.AddWithValue(kv.Key, kv.Value ?? DBNull.Value);
            return cmd;
        }

        /// <summary>
        /// Prefixes used by the test XAML fragments: x for XAML types, scg for generic collections,
        /// c for Erp.Common types, and a, m and ud for the action namespaces.
        /// </summary>
        const string Namespaces =
            "xmlns=\"http://schemas.microsoft.com/netfx/2009/xaml/activities\" xmlns:x=\"http://schemas.microsoft.com/winfx/2006/xaml\" " +
            "xmlns:scg=\"clr-namespace:System.Collections.Generic;assembly=mscorlib\" xmlns:c=\"clr-namespace:Erp.Common;assembly=Erp.Common\" " +
            "xmlns:a=\"clr-namespace:Erp.Common.Workflow.Actions;assembly=Erp.Common\" xmlns:m=\"clr-namespace:Erp.Common.Workflow.Actions.Misc;assembly=Erp.Common\" " +
            "xmlns:ud=\"clr-namespace:Erp.Common.Workflow.Actions.UserDecision;assembly=Erp.Common\"";

        /// <summary>Stores a workflow definition (members + variables + activities in a Sequence) and returns its id.</summary>
        public string Define(string members, string variables, string activities, string entity = null, string triggerOn = null, string code = null)
        {
            // The id is WF plus the first ten hex digits of a GUID; it serves as both the XAML
            // class name and the row key, and as the workflow code when none is given.
            string id = "WF" + Guid.NewGuid().ToString("N").Substring(0, 10);
            string xaml = "<Activity x:Class=\"" + id + "\" " + Namespaces + "><x:Members>" + members + "</x:Members><Sequence><Sequence.Variables>" +
                          variables + "</Sequence.Variables>" + activities + "</Sequence></Activity>";
            Exec("insert into tbl_CORE_Workflows (Workflow_Pid, Company_fid, WorkflowCode, WorkflowType, Entity_Fid, TriggerOn, WorkflowXaml) values (@id, 1, @code, 'BACKGROUND', @e, @t, @x)",
                new Dictionary<string, object> { { "@id", id }, { "@code", code ?? id }, { "@e", entity }, { "@t", triggerOn }, { "@x", xaml } });
            return id;
        }

        public WorkflowManager Manager(string entity = null, string item = null, string user = "U1")
        {
            return new WorkflowManager
            {
                Cfg = new DBConfiguration(ConnString), CompanyID = 1, UserID = user, EntityID = entity, ItemID = item,
                AppInfo = new ApplicationInfo { CompanyID = 1, CurrentUserID = user, InstallDirectory = InstallDir, AbsoluteUrl = "http://erp.test/" }
            };
        }

        /// <summary>Defines and runs a workflow; asserts it ran to its end and returns its outputs.</summary>
        public IDictionary<string, object> Run(string members, string variables, string activities, string entity = null, string item = null)
        {
            var r = Manager(entity, item).StartWorkflow(Define(members, variables, activities));
            Assert.True((bool)r["WorkflowSucceded"], "workflow failed: " + r["ErrorMessage"]);
            return (IDictionary<string, object>)r["Outputs"];
        }

        /// <summary>Waits until sql returns a value other than null or 0 (for what background threads write).</summary>
        public object Eventually(string sql, Dictionary<string, object> prms = null)
        {
            // Polls every 200 ms for up to 30 seconds. Only a boxed int zero counts as empty, so a
            // count(*) of 0 keeps waiting. After the timeout the last value, null or 0, is
            // returned for the caller to check.
            var until = DateTime.UtcNow.AddSeconds(30);
            while (true)
            {
                var v = Scalar(sql, prms);
                if ((v != null && !(v is int && (int)v == 0)) || DateTime.UtcNow > until) return v;
                Thread.Sleep(200);
            }
        }
    }

    /// <summary>
    /// Lets xUnit build one ErpHost for all classes marked [Collection("erp")] and dispose it after
    /// them; classes in one collection do not run in parallel with each other.
    /// </summary>
    [CollectionDefinition("erp")]
    public class ErpCollection : ICollectionFixture<ErpHost> { }
}
