/*
 * Creates and upgrades the localpos database on a POS SQL Server instance. Create connects through
 * master, creates localpos if it is absent, switches to it and runs the embedded creation script
 * stamped with the target schema version. Update reads the highest schemaversion from __VERSION
 * and, unless it equals the target, runs every embedded ScriptVn whose n is above it, in ascending
 * order from 2 to 40. Each script runs batch by batch through ExecuteMultiStatementScript. That
 * method records the script's version in __VERSION just before each batch that commits a
 * transaction, so the record and the changes commit together.
 */
using System;
using Fennetix.Common.Core;
using Microsoft.Data.SqlClient;

namespace ERP.DAL.POS
{
    public class SalesPosDB
    {
        /// <summary>
        /// Target schema version: Create stamps it on a new database, and Update compares the
        /// stored version against it.
        /// </summary>
        int CURRENT_VERSIONDb { get; set; }
        /// <summary>
        /// App version text written to __VERSION.versionerp alongside each recorded schema version.
        /// </summary>
        string CurrentVersionApp { get; set; }
        /// <summary>
        /// Create rewrites this connection's string and leaves it open on localpos; Update does not
        /// open it, so it must already be open when Update runs.
        /// </summary>
        private SqlConnection SqlConnectionPOS { get; set; }

        /// <summary>
        /// Only stores the values; nothing touches the database until Create or Update is called.
        /// </summary>
        public SalesPosDB(int current_versionDb, string currentVersionApp, SqlConnection sqlConnectionPOS)
        {
            this.CURRENT_VERSIONDb = current_versionDb;
            this.CurrentVersionApp = currentVersionApp;
            this.SqlConnectionPOS = sqlConnectionPOS;
        }

        /// <summary>
        /// nversion is the schema version recorded for this script, not the target; Update passes
        /// each step's own number.
        /// </summary>
        public int ExecuteMultiStatementScript(string script, SqlConnection sqlConnection, int nversion)
        {
            string[] stStatements = { "\r\nGO" };
            // Splits the script into batches on a line break followed by GO, matched
            // case-sensitively, and drops empty pieces; the result is always 1 once every batch
            // has run.
            string[] sqlStatements = script.Split(stStatements, StringSplitOptions.RemoveEmptyEntries);
            foreach (string sql in sqlStatements)
            {
                SqlCommand command = new SqlCommand(sql, sqlConnection);
                try
                {
                    // The version row is written right before the batch that commits, so it lands
                    // inside the script's open transaction; a script with two such batches gets
                    // two rows, and one with no such batch records nothing.
                    if (sql.Trim().ToUpper().Contains("COMMIT TRANSACTION"))
                    {
                        // isbeta is always 0, and dateupdated comes from the server clock.
                        command.CommandText = "INSERT INTO __VERSION(schemaversion, dateupdated, versionerp, isbeta)VALUES(@schemaversion, GETDATE(), @versionerp, 0)";
                        command.Parameters.AddWithValue("@schemaversion", nversion);
                        // A null app version is stored as an empty string rather than NULL.
                        command.Parameters.AddWithValue("@versionerp", this.CurrentVersionApp ?? string.Empty);
                        command.ExecuteNonQuery();
                        // The command is reused for the next two texts, so its parameters are
                        // cleared to keep them off those batches.
                        command.Parameters.Clear();

                        // A @@TRANCOUNT of 0 means the script's transaction is no longer open; an
                        // error row goes into #tmpErrors, which the script must have created, and
                        // a new transaction is begun so the COMMIT batch still has one to end.
                        command.CommandText = "IF @@TRANCOUNT=0 BEGIN INSERT INTO #tmpErrors (Error) SELECT 1 BEGIN TRANSACTION END";
                        command.ExecuteNonQuery();

                        // Restores the original batch so the COMMIT itself runs next.
                        command.CommandText = sql;
                    }

                    command.ExecuteNonQuery();
                }
                catch (Exception)
                {
                    throw;
                }
            }

            return 1;
        }

        /// <summary>
        /// Expects the connection to be closed, because assigning ConnectionString to an open
        /// SqlConnection throws and this method opens the connection itself.
        /// </summary>
        public void Create()
        {
            try
            {

                // Starts from the current string so only the catalog and the MARS setting change,
                // while server and credentials are kept.
                SqlConnectionStringBuilder sqlConnectionStringBuilderMasterCentral = new SqlConnectionStringBuilder(this.SqlConnectionPOS.ConnectionString);
                // Connects to master first because localpos may not exist yet.
                sqlConnectionStringBuilderMasterCentral.InitialCatalog = "master";
                sqlConnectionStringBuilderMasterCentral.MultipleActiveResultSets = false;

                this.SqlConnectionPOS.ConnectionString = sqlConnectionStringBuilderMasterCentral.ToString();
                // Create never closes the connection, so it is still open when Create returns.
                this.SqlConnectionPOS.Open();

                // Creates the database only when DB_ID finds none, so on an existing instance
                // Create goes straight on to the script.
                var strCreateDatabase = @"IF DB_ID('localpos') IS NULL
                                                                                            CREATE DATABASE [localpos]";
                var varCommand = new SqlCommand(strCreateDatabase, this.SqlConnectionPOS);
                varCommand.ExecuteNonQuery();

                // Moves the open connection to localpos so that the creation script and any later
                // Update run there.
                this.SqlConnectionPOS.ChangeDatabase("localpos");

                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.CreatePOSDatabase.sql", typeof(SalesPosDB));
                // The creation script is stamped with CURRENT_VERSIONDb directly, so a new
                // database skips every Update step up to the target.
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, CURRENT_VERSIONDb);
            }
            catch (Exception e)
            {
                // Any failure, including a failing batch, is wrapped in an ApplicationException
                // whose inner exception carries the cause.
                throw new ApplicationException("Error intentando crear la base de datos: localpos, en la instancia", e);
            }
        }

        /// <summary>
        /// Requires an open connection on an existing localpos with at least one __VERSION row.
        /// </summary>
        public virtual void Update()
        {
            //Se lee la versión de la base de datos
            string strVersionBD = $"SELECT TOP 1 schemaversion FROM __VERSION ORDER BY schemaversion DESC";
            var varCommand = new SqlCommand(strVersionBD, this.SqlConnectionPOS);
            // Takes the highest recorded version; an empty __VERSION makes ExecuteScalar return
            // null, and the int cast then throws.
            int n_varScriptVersion = (int)varCommand.ExecuteScalar();

            //Si las versiones son iguales no se hacen los cambios
            if (n_varScriptVersion == this.CURRENT_VERSIONDb)
                return;

            // Each step runs only when the stored version is below its number, so steps run in
            // ascending order and each records its own number. With a stored version of 30 and a
            // target of 40, steps 2 to 30 are skipped and 31 to 40 run, adding rows 31 through 40.
            int nVersion = 2;
            if (n_varScriptVersion < nVersion)
            {
                // nameof yields only the last identifier, so this name becomes
                // ERP.DAL.POS.Scripts.ScriptV2.sql.
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV2.sql", typeof(SalesPosDB));
                // A failing batch propagates its exception out of Update, so no later step runs in
                // that call.
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            // The stored version is read once, before any step, so no step depends on rows written
            // by earlier steps in the same call.
            nVersion = 3;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV3.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 4;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV4.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 5;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV5.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 6;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV6.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 7;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV7.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 8;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV8.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 9;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV9.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 10;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV10.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 11;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV11.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 12;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV12.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 13;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV13.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 14;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV14.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 15;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV15.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 16;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV16.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 17;
            if (n_varScriptVersion < nVersion)
            {
                // Written as a literal; it is the same name form that the nameof pattern produces.
                var strScript = ResourceHelper.GetDocumentAsString("ERP.DAL.POS.Scripts.ScriptV17.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 18;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString("ERP.DAL.POS.Scripts.ScriptV18.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 19;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString("ERP.DAL.POS.Scripts.ScriptV19.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 20;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV20.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 21;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV21.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 22;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV22.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 23;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV23.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 24;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV24.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 25;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV25.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 26;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV26.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 27;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV27.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 28;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV28.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 29;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV29.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 30;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV30.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 31;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.ScriptV31.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            #region Scripts Nuevos
            // From version 32 on, the scripts are read from the Newest folder of the embedded
            // resources.
            nVersion = 32;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV32.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 33;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV33.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 34;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV34.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 35;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV35.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 36;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV36.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 37;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV37.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 38;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV38.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            nVersion = 39;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV39.sql", typeof(SalesPosDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }

            // Highest step: a stored version of 40 or more runs nothing. Because the target is
            // only checked for equality, a target below 40 still lets every step up to 40 run once
            // the stored version differs from it.
            nVersion = 40;
            if (n_varScriptVersion < nVersion)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.Newest.ScriptV40.sql", typeof(SalesPosDB));
                // A new version needs a new block here with the next number and its embedded
                // script. The target passed to the constructor must also be raised to that number,
                // or the equality check returns before the step is reached.
                ExecuteMultiStatementScript(strScript, this.SqlConnectionPOS, nVersion);
            }
            #endregion
        }
    }
}
