/*
 * Keeps the central database's EnableCTTriggers script at a target version stored in paramconfig
 * under VersionCTTriggers. Update compares the stored value with the constructor's version. On a
 * mismatch it runs the embedded script batch by batch, writing the version row just before each
 * COMMIT TRANSACTION batch. Update fills in the version template, so ExecuteMultiStatementScript
 * relies on Update having run first.
 */
using System;
using Fennetix.Common.Core;
using Microsoft.Data.SqlClient;

namespace ERP.DAL.POS
{
    public class EnableCTTriggersDB
    {
        int CURRENT_VERSIONDb { get; set; }
        private SqlConnection SqlConnectionCentralDb { get; set; }
        private string ScriptInsertVersion;

        public EnableCTTriggersDB(int current_versionDb, SqlConnection sqlConnectionCentralDb)
        {
            this.CURRENT_VERSIONDb = current_versionDb;
            this.SqlConnectionCentralDb = sqlConnectionCentralDb;
            // Inserts or updates the VersionCTTriggers row; both {0} slots get the same value.
            ScriptInsertVersion = @"IF NOT EXISTS(SELECT 1 FROM paramconfig WHERE id='VersionCTTriggers')
									BEGIN
										INSERT INTO dbo.paramconfig(id,valor)VALUES('VersionCTTriggers','{0}')
									END
									ELSE
									BEGIN
										UPDATE dbo.paramconfig SET valor='{0}' WHERE id='VersionCTTriggers'
									END";
        }

        public int ExecuteMultiStatementScript(string script, SqlConnection sqlConnection)
        {
            string[] stStatements = { "\r\nGO" };
            // Batches are split on a line break followed by GO, matched case-sensitively, and
            // empty pieces are dropped.
            string[] sqlStatements = script.Split(stStatements, StringSplitOptions.RemoveEmptyEntries);
            foreach (string sql in sqlStatements)
            {
                SqlCommand command = new SqlCommand(sql, sqlConnection);
                try
                {
                    if (sql.Trim().ToUpper().Contains("COMMIT TRANSACTION"))
                    {
                        command.CommandText = ScriptInsertVersion;
                        command.ExecuteNonQuery();

                        // With @@TRANCOUNT at 0 no transaction is open, so an error row goes into
                        // #tmpErrors, which the script must already have created, and a fresh
                        // transaction is begun for the COMMIT to close.
                        command.CommandText = "IF @@TRANCOUNT=0 BEGIN INSERT INTO #tmpErrors (Error) SELECT 1 BEGIN TRANSACTION END";
                        command.ExecuteNonQuery();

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

        public virtual void Update()
        {
            var varCommand = new SqlCommand("SELECT CAST(dbo.fnParamconfigLeerInt('VersionCTTriggers') AS INT) n", this.SqlConnectionCentralDb);
            var varScriptVersion = varCommand.ExecuteScalar();
            // A missing or NULL setting counts as version 0.
            if (varScriptVersion == null || varScriptVersion == DBNull.Value)
                varScriptVersion = 0;

            // For a target of 5 the stored valor becomes <int>5</int>.
            ScriptInsertVersion = string.Format(ScriptInsertVersion, $"<int>{CURRENT_VERSIONDb}</int>");
            // Any mismatch runs the script, whether the stored version is lower or higher than the
            // target.
            if ((int)varScriptVersion != CURRENT_VERSIONDb)
            {
                var strScript = ResourceHelper.GetDocumentAsString($"{nameof(ERP)}.{nameof(ERP.DAL)}.POS.Scripts.DbCentral.EnableCTTriggers.sql", typeof(EnableCTTriggersDB));
                ExecuteMultiStatementScript(strScript, this.SqlConnectionCentralDb);
            }
        }
    }
}
