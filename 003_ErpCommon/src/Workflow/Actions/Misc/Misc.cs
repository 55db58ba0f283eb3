/*
 * Workflow activities that write data to the application's storage directory, send mail, evaluate
 * scripts and run SQL. Each activity reads its inputs from the workflow context and gets its
 * database connection through Util. Each catches exceptions from its main body into an
 * ErrorMessage output instead of letting the workflow fault. SendMail loads the mail configuration
 * and an optional letter template, builds a MailMessage and writes a mail log row. It then either
 * stops there or sends through SMTP with SendMailAsyncResult. When it sends, EndExecute updates
 * the log row and deletes the attachment files.
 */
using System;
using System.Activities;
using System.IO;
using System.Data;
using HelperLib.Conversion;
using ErpModel.Globals.ReportBuilder;
using System.Data.Common;
using ErpModel.Core;
using ErpModel.Globals;
using System.Security;
using System.Net.Mail;
using System.Net;
using System.Net.Mime;
using System.Collections.Generic;
using HelperLib.Extensions;
using System.ComponentModel;
using System.Reflection;
using System.Threading;
using HelperLib.DAL;
using HelperLib.Data;
using ErpModel.Core.DataTypes;
using HelperLib.FileIO;
using Erp.Common.Workflow.Core;

namespace Erp.Common.Workflow.Actions.Misc
{
    /// <summary>
    /// Copies the binary content of a tbl_core_resources row into a new file in the storage
    /// directory. It returns both the local path and a URL under StorageUrl.
    /// </summary>
    public sealed class SaveResourceToFile : NativeActivity
    {
        public InArgument<string> ResourceID { get; set; }

        public OutArgument<string> FileName { get; set; }
        public OutArgument<string> AbsoluteURL { get; set; }
        public OutArgument<string> ErrorMessage { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            try
            {
                ApplicationInfo info = Util.GetApplicationInfo(context);
                IDataTier db = Util.GetDataConnection(context);
                // The resource selector input is resolved to a record id by
                // Util.GetRecordSelectorID before the lookup.
                Dictionary<string, object> rs = db.GetRecord("select ResourceName,ResourceData_Preview,ResourceData from tbl_core_resources where Resources_Pid=@ID", new Dictionary<string, object>() {
                { "@ID", Util.GetRecordSelectorID(context, ResourceID.Get(context)) }
            });
                // With no matching row the activity ends without setting any output, not even
                // ErrorMessage.
                if (rs == null)
                {
                    return;
                }

                // The extension comes from the ResourceData_Preview column, for example ".png".
                // Its dot is trimmed off when the file name is built below.
                string ext = Path.GetExtension(rs["ResourceData_Preview"].C2Str());
                if (C.IsBlank(ext))
                {
                    ext = "txt";
                }

                string name = rs["ResourceName"].C2Str();
                // The file name is the resource name, a '$', a 32-character hex GUID and the
                // extension. For example "Invoice" gives "Invoice$<guid>.pdf". SendMail later
                // shows such a file under the part before the '$'. A blank name leaves "$<guid>",
                // and the trim turns that into "<guid>".
                string fn = HelperLib.FileIO.FileIO.SanitizeFileName((name + "$" + Guid.NewGuid().ToString().Replace("-", "")).Trim(' ', '$') + "." + ext.Trim(' ', '.'));
                string path = Path.Combine(info.StorageDirectory, fn);
                // A column that does not hold a byte array still produces a file, containing the
                // literal text "NO-DATA", so FileName and AbsoluteURL are still set.
                if (rs["ResourceData"] is byte[])
                {
                    File.WriteAllBytes(path, (byte[])rs["ResourceData"]);
                }
                else
                {
                    File.WriteAllText(path, "NO-DATA");
                }

                FileName.Set(context, path);
                AbsoluteURL.Set(context, info.StorageUrl + "/" + fn);
            }
            catch (Exception e)
            {
                ErrorMessage.Set(context, e.Message);
            }
        }


    }

    /// <summary>
    /// Sends or queues one mail described by workflow inputs, a stored email configuration row and
    /// an optional letter template. Every message that gets past the configuration check is logged
    /// in tbl_CORE_MailLog, including messages whose build failed.
    /// </summary>
    public sealed class SendMail : AsyncCodeActivity
    {
        public InArgument<string> From { get; set; }
        public InArgument<string> Subject { get; set; }
        public InArgument<string> EmailConfigID { get; set; }

        public InArgument<string> EmailConfigCode { get; set; }
        public InArgument<string> TemplateID { get; set; }

        /// <summary>
        /// To, CC, Bcc and Attachments accept either a List&lt;string&gt; or a comma-separated
        /// string. Values of any other type are ignored.
        /// </summary>
        public InArgument<object> To { get; set; }
        public InArgument<object> Attachments { get; set; }
        public InArgument<object> CC { get; set; }
        public InArgument<object> Bcc { get; set; }

        public InArgument<string> Body { get; set; }
        /// <summary>
        /// When false, the mail is only logged and not sent by this activity. When true, it goes
        /// out through SMTP and the log row is updated on completion.
        /// </summary>
        public InArgument<bool> ForceSend { get; set; }

        public OutArgument<bool> Success { get; set; }
        public OutArgument<string> ErrorMessage { get; set; }

        /// <summary>
        /// UserState holds a SendMailAsyncResult only on the ForceSend path. On other paths the
        /// cast or the cancel call throws and the exception is swallowed.
        /// </summary>
        protected override void Cancel(AsyncCodeActivityContext context)
        {
            try
            {
                SendMailAsyncResult asyncResult = (SendMailAsyncResult)context.UserState;
                asyncResult.Client.SendAsyncCancel();
            }
            catch
            {
            }
        }

        protected override IAsyncResult BeginExecute(AsyncCodeActivityContext context, AsyncCallback callback, object state)
        {

            Dictionary<string, object> ps = new Dictionary<string, object>();
            // A blank TemplateID still binds @TmplID, so the batch below can run. Only a returned
            // template row changes the subject and body.
            if (!TemplateID.Get(context).IsBlank()) { ps["@TmplID"] = Util.GetRecordSelectorID(context, TemplateID.Get(context)); }
            else ps["@TmplID"] = "";
            ps["@ECfgID"] = Util.GetRecordSelectorID(context, EmailConfigID.Get(context));
            string sql = "select top 1 * from tbl_CORE_EmailConfig where ";
            // The lookups below index the result tables by the same names as these marker
            // comments. The template table comes first and the config table second.
            sql = @"--[tbl_CORE_LetterTemplates]
                    select * from tbl_CORE_LetterTemplates where LetterTemplates_Pid=@TmplID;
                    --[tbl_CORE_EmailConfig]
                    select * from tbl_CORE_EmailConfig where EmailConfig_Pid=@ECfgID;";

            IDataTier db = Util.GetDataConnection(context);
            LiteSet ds = db.GetLiteSet(sql, ps);
            // Without a configuration row nothing is logged or sent. The failure is reported
            // through the outputs and a completed async result.
            if (ds == null || ds.Tables["tbl_CORE_EmailConfig"].Rows.Count <= 0)
            {
                Success.Set(context, false);
                ErrorMessage.Set(context, "No valid mail configuraton found");
                return Util.AsyncResult(context, state, callback);
            }
            LiteRow dr = ds.Tables["tbl_CORE_EmailConfig"].Rows[0];
            MailMessage msg = new MailMessage();
            Exception ex = null;
            string att = "";
            // An invalid address or attachment path throws out of this block, which skips the
            // remaining recipients and attachments. The exception is kept in ex and stored with
            // the log row, while the message is still built and logged.
            try
            {
                string froma = From.Get(context);
                if (froma.IsBlank())
                {
                    // With no From input, the configured account address is used. That address is
                    // always the Sender, so From and Reply-To can differ from the sending account.
                    froma = dr["emailid"].ToString();
                }

                msg.From = new MailAddress(froma);
                msg.ReplyToList.Add(new MailAddress(froma));
                msg.Sender = new MailAddress(dr["emailid"].ToString());

                object obj = To.Get(context);
                List<string> sst = obj as List<string>;
                if (sst == null && (obj is string) && !((string)obj).IsBlank())
                {
                    sst = new List<string>();
                    sst.AddRange(obj.C2Str().Split(','));
                }
                if (sst != null)
                {
                    foreach (var item in sst)
                    {
                        if (!item.Trim().IsBlank()) msg.To.Add(new MailAddress(item));
                    }
                }

                obj = CC.Get(context);
                sst = obj as List<string>;
                if (sst == null && (obj is string) && !((string)obj).IsBlank())
                {
                    sst = new List<string>();
                    sst.AddRange(obj.C2Str().Split(','));
                }
                if (sst != null)
                {
                    foreach (var item in sst)
                    {
                        if (!item.Trim().IsBlank()) msg.CC.Add(new MailAddress(item));
                    }
                }

                obj = Bcc.Get(context);
                sst = obj as List<string>;
                if (sst == null && (obj is string) && !((string)obj).IsBlank())
                {
                    sst = new List<string>();
                    sst.AddRange(obj.C2Str().Split(','));
                }
                if (sst != null)
                {
                    foreach (var item in sst)
                    {
                        if (!item.Trim().IsBlank()) msg.Bcc.Add(new MailAddress(item));
                    }
                }

                obj = Attachments.Get(context);
                sst = obj as List<string>;
                // Unlike the address inputs, a blank string is split here too. The resulting blank
                // entry is skipped in the loop.
                if (sst == null && (obj is string))
                {
                    sst = new List<string>();
                    sst.AddRange(obj.C2Str().Split(','));
                }
                if (sst != null)
                {
                    foreach (var item in sst)
                    {
                        if (!item.Trim().IsBlank())
                        {
                            // att collects the attachment paths with a trailing comma each. The
                            // paths are stored in the log and used to delete the files after
                            // sending.
                            att += item + ",";
                            Attachment a = new Attachment(item);
                            string n = Path.GetFileName(item);
                            // Files written by SaveResourceToFile or SaveToFile carry "name$guid"
                            // names. For example "Invoice$3fa9….pdf" is shown to recipients as
                            // "Invoice", while a name without '$' is shown unchanged.
                            a.ContentDisposition.FileName = (n.Contains("$") ? n.Split('$')[0] : n);
                            msg.Attachments.Add(a);
                        }
                    }
                }
            }
            catch (Exception e)
            {
                ex = e;
            }

            Dictionary<string, object> template = new Dictionary<string, object>();
            string body = Body.Get(context);
            string subject = Subject.Get(context);
            // A template row replaces the Body and Subject inputs entirely.
            if (ds.Tables["tbl_CORE_LetterTemplates"].Rows.Count > 0)
            {
                var r = ds.Tables["tbl_CORE_LetterTemplates"].Rows[0];
                body = r["LetterBody"].C2Str();
                subject = r["LetterSubject"].C2Str();
            }

            {
                // Tokens in square brackets in the subject and body are resolved through a
                // workflow-bound Entity with the application metadata and the current decision
                // taker.
                if (ds.Tables["tbl_CORE_EmailConfig"].Rows.Count > 0 || ((subject.Contains("[") && subject.Contains("]")) || (body.Contains("[") && body.Contains("]"))))
                {
                    Entity e = new Entity(Util.GetDbCfg(context), "", LayoutTypes.DynamicPage, "", "", "");
                    e.QS = Util.GetQueryString(context);
                    e.WfContext = context;
                    e.FromWorkflow = true;
                    List<DbDataRetriever> rts = new List<DbDataRetriever>();
                    try
                    {
                        ApplicationInfo info = Util.GetApplicationInfo(context);
                        e.MetaData = info.GetMetaData(context);
                        e.ReplaceLetterTokens(ref subject, ref body, false, Util.GetCurrentDecisionTaker(context), "tbl_SYS_Users", "CurrentDecisionTaker", context, e.MetaData, template);

                    }
                    catch (Exception tokenEx)
                    {
                        // If token replacement fails, the mail keeps an empty subject and body.
                        // The failure is logged unless an earlier build error already set ex.
                        subject = "";
                        body = "";
                        if (ex == null) ex = tokenEx;
                    }
                }

                // Line breaks are removed so the subject stays on one header line. For example
                // "Hello\r\nWorld" becomes "Hello World".
                msg.Subject = subject.Replace("\r", "").Replace("\n", " ").Trim();
                msg.Body = body;
                msg.IsBodyHtml = true;
                // The log row is written before any sending, so its id can be passed to the
                // completion handler for the update.
                int maillogid = addToMailLog(msg, att, dr["emailconfig_pid"].C2Str(), context, ex);
                if (!ForceSend.Get(context))
                {
                    // On this path Success only means the mail was logged, and EndExecute gets a
                    // result that carries no SMTP state.
                    Success.Set(context, true);
                    ErrorMessage.Set(context, "Mail will be sent shortly");
                    return Util.AsyncResult(context, state, callback);
                }
                else
                {
                    SmtpClient client = new SmtpClient();
                    client.Host = dr["smtpserver"].C2Str();
                    client.Port = dr["portno"].C2Int();
                    client.EnableSsl = dr["isssl"].C2Bool();
                    // Without a stored login, the process's default credentials are used for the
                    // SMTP server.
                    if (dr["loginuserid"].IsBlank())
                    {
                        client.UseDefaultCredentials = true;
                    }
                    else
                    {
                        client.UseDefaultCredentials = false;
                        client.Credentials = new NetworkCredential(dr["loginuserid"].C2Str(), Erp.Base.Security.Util.GetSecureString(dr["loginpassword"]));
                    }
                    // This dictionary serves as the parameter set of the log update, with @ID
                    // bound to the new row. It also carries the connection and the attachment list
                    // to updateMailLog.
                    Dictionary<string, object> ms = new Dictionary<string, object>();
                    ms["@ID"] = maillogid;
                    ms["Conn"] = Util.GetDataConnection(context);
                    ms["Attachments"] = att;
                    SendMailAsyncResult sr = new SendMailAsyncResult(client, msg, ms, callback, state);
                    // Stored so Cancel can reach the SmtpClient. The constructor may already have
                    // completed the send and invoked the callback before this line runs.
                    context.UserState = sr;
                    return sr;
                }
            }
        }
        private int addToMailLog(MailMessage msg, string att, string id, ActivityContext context, Exception ex)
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
                               ,[Attachments]
                               ,[EmailError]
                               ,[EmailErrorMessage]
                                )
                         VALUES
                               (
                                @Company_fid
                               ,'" + AppManager.GetDateString() + @"'
                               ,@EmailConfig_Fid
                               ,@EmailFrom
                               ,@EmailTo    
                               ,@EmailCC       
                               ,@EmailBCC    
                               ,@EmailSubject
                               ,@EmailBody
                               ,@Attachments
                               ,@EmailError
                               ,@EmailErrorMessage
                                );
                        select @@identity;";
            Dictionary<string, object> ps = new Dictionary<string, object>();
            ps["@Company_fid"] = Util.GetWFCompanyID(context);
            ps["@EmailConfig_Fid"] = id;
            ps["@EmailFrom"] = msg.From != null ? msg.From.Address : "";
            string str = "";
            for (int i = 0; i < msg.To.Count; i++) { str += msg.To[i].Address + ","; }
            ps["@EmailTo"] = str.Trim(',');
            str = "";
            for (int i = 0; i < msg.CC.Count; i++) { str += msg.CC[i].Address + ","; }
            ps["@EmailCC"] = str.Trim(',');
            str = "";
            for (int i = 0; i < msg.Bcc.Count; i++) { str += msg.Bcc[i].Address + ","; }
            ps["@EmailBCC"] = str.Trim(',');

            ps["@EmailSubject"] = msg.Subject;
            ps["@EmailBody"] = msg.Body;
            ps["@Attachments"] = att.C2Str().Trim(' ', ',');
            // EmailError is true when building the message or replacing tokens failed, even though
            // the row is still written.
            ps["@EmailError"] = ex != null;
            ps["@EmailErrorMessage"] = ex == null ? "" : ex.Message;
            IDataTier db = Util.GetDataConnection(context);
            return db.GetValue(sql, ps).C2Int();
        }

        /// <summary>
        /// Marks the log row as sent with the send date, and records any SMTP error message. It
        /// then deletes each attachment file that still exists. Any failure, including a failed
        /// delete, is swallowed.
        /// </summary>
        private void updateMailLog(SendMailAsyncResult sr)
        {
            try
            {
                Dictionary<string, object> ms = sr.MsgState;
                IDataTier db = ms["Conn"] as IDataTier;
                // EmailSent is set to 1 on every update; a failed send shows only through
                // EmailError and its message.
                ms["@EmailError"] = !sr.ErrorMessage.IsBlank();
                ms["@EmailErrorMessage"] = sr.ErrorMessage.C2Str();
                string sql = "update tbl_CORE_MailLog set EmailSent=1,EmailSentDate='" + ErpModel.Globals.AppManager.GetDateString() + "',EmailError=@EmailError,EmailErrorMessage=@EmailErrorMessage where MailLog_Pid=@ID";
                db.Execute(sql, ms);
                var r = ms["Attachments"].C2Str().Split(',');
                for (int i = 0; i < r.Length; i++)
                {
                    if (!r[i].IsBlank() && File.Exists(r[i]))
                    {
                        try
                        {
                            File.Delete(r[i]);
                        }
                        catch { }
                    }
                }
            }
            catch
            {
            }
        }

        protected override void EndExecute(AsyncCodeActivityContext context, IAsyncResult result)
        {
            try
            {
                // When BeginExecute returned the result from Util.AsyncResult, this cast gives
                // null because that result is not this private nested type. The resulting
                // exceptions are swallowed here and in updateMailLog, leaving the outputs already
                // set in BeginExecute.
                SendMailAsyncResult sr = result as SendMailAsyncResult;
                updateMailLog(sr);
                Success.Set(context, sr.ErrorMessage.IsBlank());
                ErrorMessage.Set(context, sr.ErrorMessage);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Sends the message from its constructor and serves as the IAsyncResult of the workflow's
        /// async activity. Every completion path sets the wait handle and then invokes the callback
        /// exactly once.
        /// </summary>
        class SendMailAsyncResult : IAsyncResult
        {
            SmtpClient client;
            AsyncCallback callback;
            object asyncState;
            EventWaitHandle asyncWaitHandle;
            public string ErrorMessage;
            public Dictionary<string, object> MsgState;

            public bool CompletedSynchronously
            {
                get { return false; }
            }

            public object AsyncState
            {
                get { return asyncState; }
            }

            public WaitHandle AsyncWaitHandle
            {
                get { return asyncWaitHandle; }
            }

            /// <summary>
            /// Reported as complete at all times, whether or not the send has actually finished.
            /// </summary>
            public bool IsCompleted
            {
                get { return true; }
            }

            public SmtpClient Client { get { return client; } }

            public SendMailAsyncResult(SmtpClient client, MailMessage message, Dictionary<string, object> msgState, AsyncCallback callback, object state)
            {
                this.client = client;
                this.callback = callback;
                this.asyncState = state; this.MsgState = msgState;
                asyncWaitHandle = new EventWaitHandle(false, EventResetMode.AutoReset);
                client.SendCompleted += new SendCompletedEventHandler(SendCompleted);
                try
                {
                    // With a synchronization context present the send runs synchronously on the
                    // calling thread. Without one it uses SendAsync, and SendCompleted finishes
                    // the operation.
                    if (System.Threading.SynchronizationContext.Current != null)
                    {
                        client.Send(message);
                        asyncWaitHandle.Set();
                        callback(this);
                    }
                    else
                    {
                        client.SendAsync(message, null);
                    }
                }
                catch (Exception ex)
                {
                    // When the async send is rejected with an inner message mentioning
                    // "asynchronous", the send is retried synchronously. If that retry fails, the
                    // first exception's message is what gets recorded.
                    if (ex.InnerException != null && ex.InnerException.Message.Contains("asynchronous"))
                    {
                        try
                        {
                            client.Send(message);
                            asyncWaitHandle.Set();
                            callback(this);
                        }
                        catch (Exception)
                        {
                            ErrorMessage = ex.Message;
                            asyncWaitHandle.Set();
                            callback(this);
                        }
                    }
                    else
                    {
                        ErrorMessage = ex.Message;
                        asyncWaitHandle.Set();
                        callback(this);
                    }

                }
            }
            /// <summary>
            /// Completion handler for the SendAsync path. It copies an SMTP error into ErrorMessage
            /// so EndExecute reports Success as false.
            /// </summary>
            void SendCompleted(object sender, AsyncCompletedEventArgs e)
            {
                if (e != null && e.Error != null)
                {
                    ErrorMessage = e.Error.Message;
                }
                asyncWaitHandle.Set();
                callback(this);
            }
        }
    }

    /// <summary>
    /// Writes the Data input to a new file in the storage directory. A byte array is written as raw
    /// bytes and any other value as its string form; FileName gets the local path and AbsoluteURL a
    /// URL under StorageUrl.
    /// </summary>
    public sealed class SaveToFile : NativeActivity
    {
        public InArgument<object> Data { get; set; }
        public InArgument<string> Extension { get; set; }

        public OutArgument<string> FileName { get; set; }
        public OutArgument<string> AbsoluteURL { get; set; }
        public OutArgument<string> ErrorMessage { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            try
            {
                ApplicationInfo info = Util.GetApplicationInfo(context);
                object data = Data.Get(context);

                string ext = Extension.Get(context).C2Str().Trim(' ');
                string pfix = "";
                if (C.IsBlank(ext))
                {
                    ext = "txt";
                }
                else if (ext.Contains(".") && !ext.StartsWith(".") && ext.Length > 3)
                {
                    pfix = ext;
                    pfix = pfix.IsBlank() ? "" : pfix.Replace("$", "") + "$";
                    ext = ext.Substring(ext.LastIndexOf(".")).Trim('.', ' ');
                }

                string fn = HelperLib.FileIO.FileIO.SanitizeFileName(pfix + Guid.NewGuid().ToString().Replace("-", "") + "." + ext.Trim(' ', '.'));
                string path = Path.Combine(info.StorageDirectory, fn);
                if (data is byte[])
                {
                    var dt = (byte[])data;
                    // An empty byte array writes no file and sets only the error, leaving FileName
                    // and AbsoluteURL unset.
                    if (dt.Length > 0)
                    {
                        File.WriteAllBytes(path, dt);
                    }
                    else
                    {
                        ErrorMessage.Set(context, "File is empty");
                        return;
                    }
                }
                else
                {
                    File.WriteAllText(path, data.Str());
                }

                FileName.Set(context, path);
                AbsoluteURL.Set(context, info.StorageUrl + "/" + fn);
            }
            catch (Exception e)
            {
                ErrorMessage.Set(context, e.Message);
            }
        }

    }

    /// <summary>
    /// Runs the Script input as the body of a DynamicScript bound to the workflow context, and
    /// returns the result of the named method as T. On failure the Result keeps its default and
    /// only ErrorMessage is set.
    /// </summary>
    public sealed class EvalFormula<T> : NativeActivity<T>
    {
        public InArgument<string> Script { get; set; }
        public InArgument<bool> AllowPropertyChanges { get; set; }
        public InArgument<string> MethodName { get; set; }

        public OutArgument<string> ErrorMessage { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            try
            {
                DynamicScript sc = new DynamicScript();
                sc.Context = context;
                sc.AllowPropertyChanges = AllowPropertyChanges.Get(context);
                sc.MethodBody = Script.Get(context);
                this.Result.Set(context, sc.GetResult<T>(MethodName.Get(context)));
            }
            catch (Exception e)
            {
                ErrorMessage.Set(context, e.Message);
            }
        }


    }

    /// <summary>
    /// Executes the Script input as SQL on the workflow connection. Result is true only when the
    /// data tier reports an empty ErrorMessage; a thrown exception leaves Result at its default of
    /// false.
    /// </summary>
    public sealed class FireSQL : NativeActivity<bool>
    {
        public InArgument<string> Script { get; set; }


        public OutArgument<string> ErrorMessage { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            try
            {
                IDataTier db = Util.GetDataConnection(context);

                db.Execute(Script.Get(context));
                ErrorMessage.Set(context, db.ErrorMessage);
                this.Result.Set(context, db.ErrorMessage == "");

            }
            catch (Exception e)
            {
                ErrorMessage.Set(context, e.Message);
            }
        }

    }

    /// <summary>
    /// Runs the Script input as a scalar query without parameters and casts the value directly to
    /// T. A null value with a value-type T, or a value of another runtime type, throws; the
    /// exception is reported through ErrorMessage and Result stays default.
    /// </summary>
    public sealed class ReadValueFromDB<T> : NativeActivity<T>
    {
        public InArgument<string> Script { get; set; }

        public OutArgument<string> ErrorMessage { get; set; }

        protected override void Execute(NativeActivityContext context)
        {
            try
            {
                IDataTier db = Util.GetDataConnection(context);
                this.Result.Set(context, (T)db.GetValue(Script.Get(context), null));
                ErrorMessage.Set(context, db.ErrorMessage);
            }
            catch (Exception e)
            {
                ErrorMessage.Set(context, e.Message);
            }
        }


    }



}
