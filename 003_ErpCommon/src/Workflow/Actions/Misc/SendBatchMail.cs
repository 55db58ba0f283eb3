/*
 * Workflow activity that sends one HTML mail per entity in a list, using an SMTP configuration and
 * an optional letter template read from the database. Address inputs mix literal addresses with
 * field names. Entries without @ are collected into one select over all listed records, and
 * getEmailIds then resolves each recipient per record from that table or from the entity itself. A
 * found template replaces the Subject and Body inputs; tokens are replaced once, then again per
 * record when there are several entities. sendmail builds each message and sends it only under
 * ForceSend, and addToMailLog records every message it builds.
 */
using ErpModel;
using ErpModel.Core;
using HelperLib.Data;
using HelperLib.Extensions;
using ErpModel;
using System;
using System.Activities;
using System.Collections.Generic;
using System.ComponentModel;
using HelperLib;
using System.Net;
using System.Data;
using System.Net.Mail;

namespace Erp.Common.Workflow.Actions.Misc
{
    public sealed class SendBatchMail : NativeActivity
    {
        [Category("Input")]
        [RequiredArgument]
        public InArgument<List<ErpEntity>> EntityList
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<ErpEntity> CurrentEntity
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<string> CurrentEntityName
        {
            get;
            set;
        }


        [Category("Input")]
        public InArgument<String> From
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<String> EmailConfigID
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<String> TemplateID
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<String> To
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<String> Attachments
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<String> CC
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<String> Bcc
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<String> Subject
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<String> Body
        {
            get;
            set;
        }

        [Category("Input")]
        public InArgument<bool> ForceSend
        {
            get;
            set;
        }

       

        protected override void Execute(NativeActivityContext context)
        {

            List<ErpEntity> Entities = EntityList.Get(context);
            // No entities, or no mail configuration ID, means the activity returns without sending
            // or logging anything.
            if(Entities==null || Entities.Count<=0)
                return;
            if(EmailConfigID.Get(context).IsBlank())
                return;
            string rec = "";
            for(int i=0;i<Entities.Count;i++)
            {
                // Record IDs are quoted with single quotes doubled, joined, and the trailing comma
                // trimmed for an IN list; e.g. IDs 7 and O'Neil give '7','O''Neil'.
                rec += "'" + Entities[i].RecordID.C2Str().Replace("'", "''") + "',";
            }
            rec = rec.Trim(' ', ',');
            rec = rec.IsBlank() ? "''" : rec;
            string sql="";
            
            HelperLib.DAL.IDataTier dal = Core.Util.GetDataConnection(context);
            Dictionary<string, object> parameters = new Dictionary<string, object>();

            //prepare sql
            string fields = "";
            // Only entries without @ count as field references to fetch; literal addresses are
            // resolved later by getEmailIds directly.
            if (!From.Get(context).IsBlank() && !From.Get(context).Contains("@"))
                fields += From.Get(context).C2Str() + ",";
            // To, CC and Bcc are comma-separated lists; e.g. a To list of one literal address plus
            // field.Owner.Email adds only field.Owner.Email to the select fields.
            string[] addr = To.Get(context).C2Str().Split(',');
            for (int i = 0; i < addr.Length; i++)
            {
                if (!addr[i].IsBlank() && !addr[i].Contains("@"))
                    fields += addr[i] + ",";
            }
            addr = CC.Get(context).C2Str().Split(',');
            for (int i = 0; i < addr.Length; i++)
            {
                if (!addr[i].IsBlank() && !addr[i].Contains("@"))
                    fields += addr[i] + ",";
            }
            addr = Bcc.Get(context).C2Str().Split(',');
            for (int i = 0; i < addr.Length; i++)
            {
                if (!addr[i].IsBlank() && !addr[i].Contains("@"))
                    fields += addr[i] + ",";
            }
            fields = fields.Trim(',', ' ');
            parameters["@TmplID"] = TemplateID.Get(context);
            // The mail config ID goes through GetRecordSelectorID, while the template ID is bound
            // as given.
            parameters["@ECfgID"] = Core.Util.GetRecordSelectorID(context, EmailConfigID.Get(context));
            // Both selects run in one GetLiteSet call, and their results are looked up by
            // ls.Prefix plus the table name.
            sql = @"--[tbl_CORE_LetterTemplates]
                    select * from tbl_CORE_LetterTemplates where LetterTemplates_Pid=@TmplID;
                    --[tbl_CORE_EmailConfig]
                    select * from tbl_CORE_EmailConfig where EmailConfig_Pid=@ECfgID;";

            LiteSet ls = dal.GetLiteSet(sql, parameters);
            // Without a matching email configuration row the activity stops without sending.
            if (ls == null || ls.Tables[ls.Prefix + "tbl_CORE_EmailConfig"].Rows.Count <= 0)
            {
                return;
            }
            LiteRow drMailConfig = ls.Tables[ls.Prefix + "tbl_CORE_EmailConfig"].Rows[0];
            ApplicationInfo ai = Core.Util.GetApplicationInfo(context);
            LiteSet metaData = ai.GetMetaData(context);
            // prepare data dictionary
            LiteTable ltRec=null;

            if (!fields.IsBlank())
            {
                // The primary key column is added so the result rows can be keyed and found per
                // record in getEmailIds.
                fields += ",field." + Entities[0].PkColumn;
                fields = fields.Trim(',', ' ');
                sql = Entity.GetSelectSql(fields, Entities[0].EntityName, metaData);
                // The IN list built from the record IDs limits the select to the entities in this
                // batch.
                sql += " where " + Entities[0].PkColumn + " in (" + rec + ") ";
                ltRec = dal.GetLiteTable(sql, parameters);
                // Setting the PrimaryKey is what lets Rows.Find(recId) in getEmailIds locate a
                // record's row.
                if (ltRec != null)
                    ltRec.PrimaryKey = (new LiteColumn[1] { ltRec.Columns[Entities[0].PkColumn] });
            }
            string body = Body.Get(context);
            string subject = Subject.Get(context);
            // A found template overrides both the Subject and Body inputs, even when its values
            // are empty.
            if (ls.Tables[ls.Prefix + "tbl_CORE_LetterTemplates"].Rows.Count > 0)
            {
                 LiteRow dr = ls.Tables[ls.Prefix + "tbl_CORE_LetterTemplates"].Rows[0];
                body = dr["LetterBody"].C2Str();
                subject = dr["LetterSubject"].C2Str();
            }
            
            
            // Prepare smtp client
            SmtpClient client = new SmtpClient();
            // Host, port and SSL flag come from the config row, converted with C2Str, C2Int and
            // C2Bool.
            client.Host = drMailConfig["smtpserver"].C2Str(); ;
            client.Port = drMailConfig["portno"].C2Int();
            client.EnableSsl = drMailConfig["isssl"].C2Bool();
            // A blank login ID uses default credentials; otherwise the stored password is passed
            // through GetSecureString.
            if (drMailConfig["loginuserid"].IsBlank())
                client.UseDefaultCredentials = true;
            else
            {
                client.UseDefaultCredentials = false;
                client.Credentials = new NetworkCredential(drMailConfig["loginuserid"].C2Str(), Erp.Base.Security.Util.GetSecureString(drMailConfig["loginpassword"]));
            }

            // With exactly one entity, its record ID goes to the first token pass; with several,
            // the ID is blank and each record gets its own ReplaceLetterUserTokens pass below.
            string singlerecpk = Entities.Count > 1 ? "" : Entities[0].RecordID;

            // Contains and letter runtime parameters
            Dictionary<string, object> runTimeParams = new Dictionary<string, object>();

            ErpModel.Core.Entity tmpEntity = new ErpModel.Core.Entity(Core.Util.GetDbCfg(context), "", ErpModel.Core.LayoutTypes.Normal, "", "", "");
            // This entity has no name or record of its own and serves only as the token replacer;
            // entity name and record ID are passed in each call.
            tmpEntity.QS = Core.Util.GetQueryString(context);
            tmpEntity.WfContext = context;
            tmpEntity.FromWorkflow = true;
            List<DbDataRetriever> retriever = new List<DbDataRetriever>();
            try
            {
                tmpEntity.MetaData = metaData;
                // The returned retrievers are reused by the per-record pass.
                retriever = tmpEntity.ReplaceLetterTokens(ref subject, ref body, false, singlerecpk, Entities[0].EntityName, CurrentEntityName.Get(context), context, tmpEntity.MetaData, runTimeParams);
            }
            catch  {
                // A failure during token replacement blanks subject and body, which skips every
                // send below.
                subject = "";
                body = "";
            }
            // if we have any letter subject, body, from address, to address etc..
            if (!body.IsBlank() || !subject.IsBlank())
            {
                for (int i = 0; i < Entities.Count; i++)
                {
                    try
                    {
                        // Each record works on its own copies of subject and body, so one record's
                        // replacements do not carry into the next.
                        string sub = subject, bod = body;
                        if (Entities.Count > 1)
                            tmpEntity.ReplaceLetterUserTokens(ref sub, ref bod, false, Entities[i].RecordID, Entities[0].EntityName, CurrentEntityName.Get(context), retriever, context, metaData, runTimeParams);

                        // A failure for one record, e.g. an address MailAddress cannot parse, is
                        // swallowed and the loop moves on to the next record.
                        sendmail(context, client, drMailConfig,
                            From.Get(context),
                            To.Get(context), CC.Get(context), Bcc.Get(context),
                            sub, bod, Entities[i], ltRec);
                    }
                    catch { }
                }
            }
        }

        /// <summary>
        /// Builds one message for a record. From falls back to the configuration's emailid when it
        /// resolves blank, and Sender is always that emailid. Recipients are resolved per record
        /// and added one by one, skipping blanks.
        /// </summary>
        private void sendmail(ActivityContext context, SmtpClient client, LiteRow mailConfig, string from, string to, string cc, string bcc, string subject, string body, ErpEntity ent,
            LiteTable ltRec)
        {
            MailMessage msg = new MailMessage();
            from = this.getEmailIds(ent.RecordID,from, ent,ltRec);
            if (from.IsBlank())
                from = mailConfig["emailid"] + "";

            // MailAddress throws on an address it cannot parse, which ends this record's mail
            // before it is sent or logged.
            msg.From = new System.Net.Mail.MailAddress(from);
            msg.ReplyToList.Add(new MailAddress(from));
            msg.Sender = new System.Net.Mail.MailAddress(mailConfig["emailid"] + "");

            to = this.getEmailIds(ent.RecordID,to, ent,ltRec);
            
            List<string> ltemailsTo = new List<string>();
            ltemailsTo.AddRange(this.getEmailIds(ent.RecordID,to, ent,ltRec).Split(','));
            foreach (string emailTo in ltemailsTo)
            {
                if (!emailTo.Trim().IsBlank())
                    msg.To.Add(new System.Net.Mail.MailAddress(emailTo));
            }
            cc = this.getEmailIds(ent.RecordID,cc, ent,ltRec);
            ltemailsTo = new List<string>();
            ltemailsTo.AddRange(this.getEmailIds(ent.RecordID,cc, ent, ltRec).Split(','));
            foreach (string emailTo in ltemailsTo)
            {
                if (!emailTo.Trim().IsBlank())
                    msg.CC.Add(new System.Net.Mail.MailAddress(emailTo));
            }
            bcc = this.getEmailIds(ent.RecordID,bcc, ent, ltRec);
            ltemailsTo = new List<string>();
            ltemailsTo.AddRange(this.getEmailIds(ent.RecordID,bcc, ent,ltRec).Split(','));
            foreach (string emailTo in ltemailsTo)
            {
                if (!emailTo.Trim().IsBlank())
                     msg.Bcc.Add(new System.Net.Mail.MailAddress(emailTo));
            }

            // Line breaks are removed from the subject: CR is dropped and LF becomes a space, so
            // 'Hi\r\nthere' becomes 'Hi there'.
            msg.Subject = subject.Replace("\r", "").Replace("\n", " ").Trim();
            msg.Body = body;
            msg.IsBodyHtml = true;

            Exception ex = null;
            try
            {
                // Without ForceSend the message is only logged, not sent; a send exception is kept
                // for the log rather than thrown.
                if (ForceSend.Get(context))
                {
                    client.Send(msg);
                }
            }
            catch (Exception e)
            {
                ex = e;
            }
            // Every built message is logged, with the exception, if any, recorded as error
            // details.
            int mid = addToMailLog(msg, mailConfig["EmailConfig_Pid"].C2Str(),context, ex);
        }

        /// <summary>
        /// Resolves a comma-separated recipient list for one record into literal addresses. Entries
        /// are lower-cased and lose any field. text. Entries containing @ pass through; dotted
        /// names are read from the prefetched row with dots turned into underscores; plain names
        /// are read from the entity. A dotted name is dropped when its column is missing or the
        /// record has no row; e.g. 'field.Owner.Email' becomes 'owner.email' and reads column
        /// owner_email.
        /// </summary>
        private string getEmailIds(string recId,string ids, ErpEntity ent, LiteTable ltRec)
        {
            if (ids.IsBlank())
                return "";
            string addr = "";
            string[] addrs = ids.ToLower().Split(',');
            LiteRow dr = null;
            if (ltRec != null)
                dr = ltRec.Rows.Find(recId);
            for (int i = 0; i < addrs.Length; i++)
            {
                if (!addrs[i].IsBlank())
                {
                    if (addrs[i].StartsWith("field."))
                        addrs[i] = addrs[i].Replace("field.", "");
                    if (addrs[i].Contains("@"))
                        addr += addrs[i] + ",";
                    else if (addrs[i].Contains(".") && dr != null && ltRec.Columns.Contains(addrs[i].Replace(".", "_")))
                        addr += dr[addrs[i].Replace(".", "_")].C2Str() + ",";
                    else if (!addrs[i].Contains("."))
                        addr += ent[addrs[i]].C2Str() + ",";
                }
            }
            return addr.Trim(' ', ',');
        }

        /// <summary>
        /// Inserts one row into the mail log and returns the new identity. Recipient lists are
        /// flattened to comma-joined addresses, and only the creation date is embedded as text; all
        /// other values are parameters.
        /// </summary>
        private int addToMailLog(MailMessage msg, string id, ActivityContext context, Exception ex)
        {
            string sql = @"
                         INSERT INTO [tbl_CORE_MailLog]
                               ([Company_fid]
                               ,[CreationDate]
                               ,[EmailConfig_Fid]
                               ,[EmailFrom]  
                               ,[EmailTo]  
                               ,[EmailCc]        
                               ,[EmailBCc]
                               ,[EmailSubject]
                               ,[EmailBody]
                               ,[EmailSent]
                               ,[EmailError]
                               ,[EmailErrorMessage]
                                )
                         VALUES
                               (
                                @Company_fid
                               ,'" + ErpModel.Globals.AppManager.GetDateString() + @"'
                               ,@EmailConfig_Fid
                               ,@EmailFrom
                               ,@EmailTo    
                               ,@EmailCC       
                               ,@EmailBCC    
                               ,@EmailSubject
                               ,@EmailBody
                               ,@EmailSent
                               ,@EmailError
                               ,@EmailErrorMessage
                                );
                        select @@identity;";
            Dictionary<string, object> parameters = new Dictionary<string, object>();
            // The company comes from the workflow context, not from the mail configuration.
            parameters["@Company_fid"] = Core.Util.GetWFCompanyID(context);
            parameters["@EmailConfig_Fid"] = id;
            parameters["@EmailFrom"] = msg.From.Address;
            string addrs = "";
            for (int i = 0; i < msg.To.Count; i++)
            {
                addrs += msg.To[i].Address + ",";
            }
            parameters["@EmailTo"] = addrs.Trim(',');
            addrs = "";
            for (int i = 0; i < msg.CC.Count; i++)
            {
                addrs += msg.CC[i].Address + ",";
            }
            parameters["@EmailCC"] = addrs.Trim(',');
            addrs = "";
            for (int i = 0; i < msg.Bcc.Count; i++)
            {
                addrs += msg.Bcc[i].Address + ",";
            }
            parameters["@EmailBCC"] = addrs.Trim(',');
            parameters["@EmailSubject"] = msg.Subject;
            parameters["@EmailBody"] = msg.Body;
            // EmailSent records whether sending was requested via ForceSend, while EmailError
            // records whether client.Send threw.
            parameters["@EmailSent"] = ForceSend.Get(context).C2Int();
            parameters["@EmailError"] = ex != null;
            parameters["@EmailErrorMessage"] = ex != null ? ex.Message : "";
            HelperLib.DAL.IDataTier dal = Core.Util.GetDataConnection(context);
            return dal.GetValue(sql, parameters).C2Int();
        }
    }
}
