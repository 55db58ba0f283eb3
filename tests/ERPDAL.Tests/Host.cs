/*
 * Starts a SQL Server-compatible server with dotnet run on a loopback port picked by FreePort,
 * keeping its data in a new temp folder. Once the server reports it is listening, the constructor
 * builds the schema from the EF model and runs the SQL batches of ERPDAL.sql. Test classes in the
 * "dal" collection receive this one instance and open units of work through NewUnitOfWork. Dispose
 * kills the server and removes the folder.
 */
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using ERP.DAL;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using Microsoft.EntityFrameworkCore;
using Xunit;

namespace ERPDAL.Tests
{
    /// <summary>Starts the SQL Server stand-in on a free port of 127.0.0.1, creates the schema from the model once, and stops the server at the end.</summary>
    public sealed class DalHost : IDisposable
    {
        private readonly Process _sql;
        private readonly string _data;
        public readonly string ConnectionString;

        public DalHost()
        {
            string root = AppContext.BaseDirectory;
            while (!File.Exists(Path.Combine(root, "ERP.sln"))) root = Path.GetDirectoryName(root);
            _data = Path.Combine(Path.GetTempPath(), "erpdal-tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(_data);
            int port = FreePort();
            // --no-build runs the server project as it was last built. Its output is redirected so
            // the constructor can tell when it accepts connections.
            var psi = new ProcessStartInfo("dotnet", $"run --no-build --project \"{Path.Combine(root, "stubs", "SqlServer")}\" -- --port {port} --data \"{Path.Combine(_data, "db")}\"")
            { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
            _sql = Process.Start(psi);
            var ready = new ManualResetEventSlim();
            var log = new System.Text.StringBuilder();
            _sql.OutputDataReceived += (s, e) => { if (e.Data != null) { log.AppendLine(e.Data); if (e.Data.Contains("listening")) ready.Set(); } };
            _sql.ErrorDataReceived += (s, e) => { if (e.Data != null) log.AppendLine(e.Data); };
            _sql.BeginOutputReadLine();
            _sql.BeginErrorReadLine();
            // Checks every 500 ms for a line containing "listening". If the process exits first,
            // it throws with the collected output instead of waiting forever.
            while (!ready.Wait(500))
                if (_sql.HasExited) throw new InvalidOperationException("SQL Server stand-in stopped: " + log);
            ConnectionString = $"Server=127.0.0.1,{port};Database=erp;User Id=sa;Password=sa;Encrypt=False;Pooling=false";
            using var dc = DCUtil.CreateOC2(ConnectionString);
            // EnsureCreated builds the tables from the model only when the database does not exist
            // yet, which holds for the new data folder.
            dc.Database.EnsureCreated();
            // functions and procedures that the raw SQL calls
            foreach (var lote in File.ReadAllText(Path.Combine(root, "005_ERPDAL", "sql", "ERPDAL.sql")).Split("\r\nGO"))
                if (!string.IsNullOrWhiteSpace(lote))
                    dc.Database.ExecuteSqlRaw(lote);
        }

        /// <summary>A unit of work as the callers open it: context from DCUtil, session of company 1.</summary>
        public UnitOfWorkEF NewUnitOfWork()
        {
            // Each call creates its own context, and the caller disposes the unit of work. Company
            // 1 is the session company, so a test whose rows belong to another company must change
            // CurrentTransactionEnterpriseID on the context.
            ERPContext dc = DCUtil.CreateOC2(ConnectionString);
            dc.CurrentTransactionEnterpriseID = 1;
            dc.PrimaryEnterpriseID = 1;
            dc.CurrentUser = "dba";
            return new UnitOfWorkEF(dc);
        }

        /// <summary>
        /// Binds port 0 on loopback so the OS picks a free port, reads the number it chose, and
        /// releases it for the server to take.
        /// </summary>
        private static int FreePort()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int p = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return p;
        }

        public void Dispose()
        {
            // Kills the whole tree because dotnet run starts the server as a child process. The
            // exception is ignored when the process has already exited.
            try { _sql.Kill(entireProcessTree: true); } catch (InvalidOperationException) { }
            _sql.WaitForExit(5000);
            // Files that cannot be deleted stay in the temp folder instead of failing the run.
            try { Directory.Delete(_data, true); } catch (IOException) { } catch (UnauthorizedAccessException) { }
        }
    }

    /// <summary>
    /// Every class marked [Collection("dal")] shares one DalHost, and so one server and one
    /// database. xUnit runs those classes one after another.
    /// </summary>
    [CollectionDefinition("dal")]
    public class DalCollection : ICollectionFixture<DalHost> { }
}
