/*
 * Workflow activities for an ERP workflow engine. They cover in-app notifications, batched reloads
 * of entity records, starting a child workflow, building and logging template emails, pushing the
 * current database configuration into entity variables, and copying a user-interface result into
 * variables. Each class is a NativeActivity that reads its arguments from the
 * NativeActivityContext and gets connections, metadata and company through Util. The notification
 * and email activities share a two-pass token scheme. With one recipient, ReplaceLetterTokens
 * resolves user tokens against that record directly. With several, it runs with a blank record ID,
 * and ReplaceLetterUserTokens then fills each user's copy using the returned data retrievers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

using HelperLib.Conversion;
using HelperLib.Extensions;
using HelperLib.Data;
using HelperLib;
using HelperLib.DAL;
using ErpModel;
using ErpModel.Globals;
using ErpModel.Core;
using ErpModel.Modules;
using System.Security.Principal;

using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Web;
using System.Security.Cryptography;
using System.Net.Mail;
using System.Net;
using System.Activities;
using Erp.Common.Workflow.Core;

namespace Erp.Common.Workflow.Actions.Misc {
/// <summary>
/// Writes one row into tbl_CORE_Notifications for each recipient, built from an XML notification
/// template after token replacement.
/// </summary>
public sealed class SendNotification : NativeActivity {

        #region "Input Parameters"
        /// <summary>
        /// Recipients as user entities; may be null, in which case an empty list is used.
        /// </summary>
        public InArgument<List<ErpEntity>> UserList { get; set; }
        /// <summary>
        /// A single extra recipient, resolved through Util.GetRecordSelectorID and appended to the
        /// list when not blank.
        /// </summary>
        public InArgument<string> UserID { get; set; }
        /// <summary>
        /// Template text that, after token replacement, must parse as XML with a Notification root
        /// element.
        /// </summary>
        public InArgument<string> Notification { get; set; }
        #endregion

        protected override void Execute(NativeActivityContext context) {
            try {
                // When the argument holds a list, the UserID entity is added to that same list
                // object rather than to a new one.
                var lstUsers = UserList.Get(context);
                if (lstUsers == null) {
                    lstUsers = new List<ErpEntity>();
                }

                if (!UserID.Get(context).IsBlank()) {
                    lstUsers.Add(new ErpEntity("tbl_SYS_Users", Util.GetRecordSelectorID(context, UserID.Get(context)), Util.GetDbCfg(context)));
                }
                // With no recipients at all, nothing is written.
                if (lstUsers.Count == 0) return;

                ApplicationInfo appObj = Util.GetApplicationInfo(context);
                LiteSet ls = appObj.GetMetaData(context);
                // One recipient lets the first pass resolve user tokens against that record.
                // Several leave it blank, so for three users each loop pass calls
                // ReplaceLetterUserTokens.
                var recordId = lstUsers.Count > 1 ? "" : lstUsers[0].RecordID;

                var prms = new Dictionary<string, object>();
                // A bare Entry-layout Entity is used only as the token replacer, given the query
                // string and workflow context so tokens can read workflow data.
                Entity ent = new Entity(Util.GetDbCfg(context), "", LayoutTypes.Entry, "", "", "");
                ent.QS = Util.GetQueryString(context);
                ent.WfContext = context;
                ent.FromWorkflow = true;

                var strNotification = this.Notification.Get(context);
                var strLastErrors = "";
                var DbDataRetrievers = new List<DbDataRetriever>();
                try {
                    ent.MetaData = ls;
                    // The returned retrievers are kept for the per-user pass. If replacement
                    // throws, the template is blanked and no notifications are written.
                    DbDataRetrievers = ent.ReplaceLetterTokens(ref strLastErrors, ref strNotification, true, recordId, "tbl_SYS_Users", "ReceiverUser", context, ent.MetaData, prms);
                } catch {
                    strNotification = "";
                }

                if (!strNotification.IsBlank()) {
                    for (var i = 0; i < lstUsers.Count; i++) {
                        try {
                            var strLastErrorUsers = "";
                            // Each user gets a fresh copy of the shared template, so one user's
                            // replacements never leak into the next.
                            string strNoti = strNotification;
                            if (lstUsers.Count > 1) { //users will have no entity name 
                                ent.ReplaceLetterUserTokens(ref strLastErrorUsers, ref strNoti, true, lstUsers[i].RecordID, "tbl_SYS_Users", "ReceiverUser", DbDataRetrievers, context, ls, prms);
                            }
                            // Each user is inserted inside its own try, so a bad XML message or
                            // failed insert for one user does not stop the rest.
                            insertNotification(lstUsers[i].RecordID, strNoti, context);
                        } catch { }
                    }
                }

            } catch { } //eat up all
        }

        /// <summary>
        /// Parses the message with LoadXml, so text that is not well-formed XML throws back to the
        /// caller's per-user catch. Each missing child element becomes an empty string.
        /// </summary>
        private void insertNotification(string userId, string msg, NativeActivityContext context) {
            XmlDocument xdMsg = new XmlDocument();
            xdMsg.LoadXml(msg);

            var prms = new Dictionary<string, object>();
            prms["@Company_fid"] = Util.GetWFCompanyID(context);
            prms["@User_fid"] = userId;

            // Title, message, image and color take InnerText. Action, expiry and display date take
            // InnerXml, so any markup inside the action element is kept.
            var xn = xdMsg.SelectSingleNode("Notification/NotificationTitle");
            prms["@NotificationTitle"] = xn != null ? xn.InnerText : "";
            xn = xdMsg.SelectSingleNode("Notification/NotificationMessage");
            prms["@NotificationMessage"] = xn != null ? xn.InnerText : "";
            xn = xdMsg.SelectSingleNode("Notification/NotificationImage");
            prms["@NotificationImage"] = xn != null ? xn.InnerText : "";
            xn = xdMsg.SelectSingleNode("Notification/NotificationColor");
            prms["@NotificationColor"] = xn != null ? xn.InnerText : "";
            xn = xdMsg.SelectSingleNode("Notification/NotificationAction");
            prms["@NotificationAction"] = xn != null ? xn.InnerXml : "";
            xn = xdMsg.SelectSingleNode("Notification/Expiry");
            prms["@Expiry"] = xn != null ? xn.InnerXml : "";
            xn = xdMsg.SelectSingleNode("Notification/DisplayDate");
            prms["@DisplayDate"] = xn != null ? xn.InnerXml : "";

            // A present display date is converted with C2Date; an absent one is stored as null
            // instead of an empty string.
            if (!prms["@DisplayDate"].IsBlank()) {
                prms["@DisplayDate"] = prms["@DisplayDate"].C2Date();
            }
            else {
                prms["@DisplayDate"] = null;
            }

            // For approval actions, the workflow instance ID is appended inside every Parameter
            // element. For example, <Parameter>id=5</Parameter> becomes
            // <Parameter>id=5&amp;wfid=GUID</Parameter>; the ampersand is escaped because this is
            // raw inner XML.
            if (prms["@NotificationAction"].C2Str().Contains("<Type>WFAPPROVAL</Type>")) {
                prms["@NotificationAction"] = prms["@NotificationAction"].C2Str().Replace("</Parameter>", "&amp;wfid=" + context.WorkflowInstanceId.ToString() + "</Parameter>");
            }

            // A notification with neither title nor message is dropped without touching the
            // database.
            if (prms["@NotificationTitle"].IsBlank() && prms["@NotificationMessage"].IsBlank()) return;
            var dt = Util.GetDataConnection(context);
            // The creation date is spliced in as text from AppManager.GetDateString, while every
            // other value is a parameter. Expiry is stored in the ExpiryMode column.
            string sql = @"insert into tbl_CORE_Notifications(User_fid,CreationDate,NotificationTitle,NotificationMessage,NotificationImage,NotificationAction,NotificationColor,ExpiryMode,DisplayDate,company_fid) 
                           values(@User_fid,'" + AppManager.GetDateString() + @"',@NotificationTitle,@NotificationMessage,@NotificationImage,@NotificationAction,@NotificationColor,@Expiry,@DisplayDate,@Company_fid)";
            var inserted_Pid = dt.Execute(sql, prms).C2Int();
        }
    }

/// <summary>
/// Refreshes the field values of a list of ErpEntity objects with one batched query, holding one
/// select per entity name.
/// </summary>
public sealed class _ForEachListReload : NativeActivity {
        #region input parameter

        public InArgument<List<ErpEntity>> EntList { get; set; }
        #endregion

        protected override void Execute(NativeActivityContext context) {
            var ents = EntList.Get(context);
            // Both maps are keyed by entity name without regard to case. The first holds a comma
            // list of quoted record IDs; the second holds the primary-key column, where the last
            // entity seen for a name wins.
            var grpEnts = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            var grpEntTables = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i < ents.Count; i++) {
                var ent = ents[i];
                // Quotes in IDs are doubled. Tracing records A and O'B of one entity: the first
                // pass gives ",'A'". The second trims that to "'A'" and appends ",'O''B'", giving
                // "'A','O''B'".
                grpEnts[ent.EntityName] = (grpEnts.ContainsKey(ent.EntityName) ? grpEnts[ent.EntityName].Trim(new char[] { ' ', ',' }) + "," : ",") + "'" + ent.RecordID.C2Str().Replace("'", "''") + "'";
                grpEntTables[ent.EntityName] = ent.PkColumn;
            }

            var reloadSql = "";
            foreach (var kvp in grpEnts) {
                // Drops the leading comma left by the first record of each group.
                var ids = kvp.Value.Trim(new char[] { ',' });
                if (!ids.IsBlank()){
                    // Each select is preceded by a --[name] marker line. The loop below matches
                    // returned tables to entities by TableName against EntityName, the same marker
                    // pattern used for the template and config query later in this file.
                    reloadSql += @"--[" + kvp.Key + @"]
                        select * from " + kvp.Key + " where " + grpEntTables[kvp.Key] + " in (" + ids + @");
";
                }
            }

            
            var dt = Util.GetDataConnection(context);
            // A null result leaves every entity unchanged.
            var tempset = dt.GetLiteSet(reloadSql, null);
            if (tempset != null) {
                for (int j = 0; j < tempset.Tables.Count; j++) {
                    var lt = tempset.Tables[j];
                    for (int k = 0; k < lt.Rows.Count; k++) {
                        var lr = lt.Rows[k];
                        // Rows are matched on entity name and primary-key value. Only the first
                        // matching entity is filled, and rows with no matching entity are ignored.
                        var reloadEnt = ents.FirstOrDefault(ent => ent.EntityName.Eq(lt.TableName) && ent.RecordID.Eq(lr[ent.PkColumn]));
                        if (reloadEnt != null) {
                            reloadEnt.FillValues(lr);
                        }
                    }
                }
            }

        }
    }

/// <summary>
/// Starts an on-demand workflow on the given entity's record and can suspend this workflow until
/// the child reports its outcome.
/// </summary>
public sealed class Subflow : NativeActivity {
        /// <summary>
        /// Returning true is required by the workflow runtime before an activity may create a
        /// bookmark and let the instance go idle.
        /// </summary>
        protected override bool CanInduceIdle { get { return true; } }

        #region input parameter

        public InArgument<bool> WaitForWFCompletion { get; set; }
        public InArgument<ErpEntity> Entity { get; set; }
        public InArgument<string> WorkflowCode { get; set; }
        public InArgument<string> UserID { get; set; }
        #endregion

        #region output parameter

        /// <summary>
        /// Set only when the child finishes at once or resumes the bookmark; otherwise it keeps its
        /// default.
        /// </summary>
        public OutArgument<bool> WorkflowSucceded { get; set; }
        #endregion
        protected override void Execute(NativeActivityContext context) {
            ApplicationInfo appObj = Util.GetApplicationInfo(context);
            ErpEntity ent = Entity.Get(context);
            // The manager gets its own ApplicationInfo instance filled by CopyTo, instead of the
            // parent's object.
            ApplicationInfo appInfo = new ApplicationInfo();
            appObj.CopyTo(appInfo);
            var wfmgr = new WorkflowManager();
            wfmgr.FromWorkflow = true;
            wfmgr.WFContext = context;
            wfmgr.WorkflowCode = WorkflowCode.Get(context);
            wfmgr.EntityID = ent.EntityName;
            wfmgr.ItemID = ent.RecordID;
            wfmgr.UserID = Util.GetRecordSelectorID(context, UserID.Get(context));
            wfmgr.CompanyID = appObj.CompanyID;
            wfmgr.TriggerCause = "SUBFLOW";
            // Passing this instance's ID together with NotifyParent lets the child workflow resume
            // the "Resume" bookmark below when it ends.
            wfmgr.ParentWFID = context.WorkflowInstanceId.ToString();
            wfmgr.NotifyParent = WaitForWFCompletion.Get(context);
            // The connection string comes from the workflow's configuration, but the engine is
            // always set to SQL Server.
            wfmgr.Cfg = new DBConfiguration(Util.GetDbCfg(context).ConnString, DatabaseEngine.Microsoft_SQLServer);
            wfmgr.AppInfo = appInfo;
            // Only the first on-demand scenario row is started. A null or empty result starts
            // nothing and leaves the output unset.
            var dt = wfmgr.GetOnDemandWorkflows(appInfo.GetMetaData(context));//get wf configured to be run on demand
            if (dt != null && dt.Rows.Count > 0){
                var result = wfmgr.StartWorkflow(dt.Rows[0]["WFScenario_Pid"].C2Str());
                // When the child completes synchronously, the output is its WorkflowSucceded
                // value, or false when that key is absent.
                if (result["WorkflowCompleted"].C2Bool()) {
                    WorkflowSucceded.Set(context, result.ContainsKey("WorkflowSucceded") && result["WorkflowSucceded"].C2Bool());
                }else{
                    if (WaitForWFCompletion.Get(context)) {
                        // Without waiting, an unfinished child leaves the output unset and this
                        // activity completes immediately.
                        context.CreateBookmark("Resume", new BookmarkCallback(ReceivedResponse));
                    }
                }
            }
        }

        /// <summary>
        /// Bookmark callback; the value the child resumes with is converted through C2Bool into the
        /// output.
        /// </summary>
        private void ReceivedResponse(NativeActivityContext context, Bookmark bookmark, object obj) {
            WorkflowSucceded.Set(context, obj.C2Bool());
        }
    }

/// <summary>
/// Builds one email per user from a letter template and email configuration. It sends only
/// high-priority mail, logs every message in tbl_CORE_MailLog, and outputs one log ID per user.
/// </summary>
public sealed class _GenerateUserMessages : NativeActivity {


        #region "Input Parameters"
        public InArgument<bool> NotifyUsers { get; set; }
        public InArgument<MessageSettings> Message { get; set; }
        public InArgument<List<ErpEntity>> UserList { get; set; }

        #endregion

        #region "Output Parameters"

        /// <summary>
        /// Each entry is a one-element array holding the mail-log ID as text, or "" when that
        /// user's message failed. The list is left unset when the activity returns early.
        /// </summary>
        public OutArgument<List<string[]>> UserMessages { get; set; }

        #endregion	// Output Parameters


        protected override void Execute(NativeActivityContext context) {
            if (!NotifyUsers.Get(context)) return;
            var users = UserList.Get(context);
            if (users == null || users.Count == 0) return;
            var strIntUserSql = "";

            var dt = Util.GetDataConnection(context);
            var prms = new Dictionary<string, object>();

            var entData = Message.Get(context);
            // Both a template and an email configuration are required; without either, nothing
            // happens.
            if (entData.TemplateID.IsBlank() || entData.ConfigID.IsBlank()) return;

            var strExtUsers = "";
            // Address entries with no "@" are field references, such as field.Email or
            // manager.email, to be read from each user's row. They are gathered into one select
            // list.
            if (!entData.From.IsBlank() && !entData.From.Contains("@")) {
                strExtUsers += entData.From + ",";
            }
            var temp = entData.To.C2Str().Split(',');
            for (int j = 0; j < temp.Length; j++) {
                if (!temp[j].IsBlank() && !temp[j].Contains("@")) {
                    strExtUsers += temp[j] + ",";
                }
            }
            temp = entData.CC.C2Str().Split(',');
            for (int j = 0; j < temp.Length; j++) {
                if (!temp[j].IsBlank() && !temp[j].Contains("@")) {
                    strExtUsers += temp[j] + ",";
                }
            }
            temp = entData.Bcc.C2Str().Split(',');
            for (int j = 0; j < temp.Length; j++) {
                if (!temp[j].IsBlank() && !temp[j].Contains("@")) {
                    strExtUsers += temp[j] + ",";
                }
            }
            strExtUsers = strExtUsers.Trim(new char[] { ',', ' ' });
            var appObj = Util.GetApplicationInfo(context);
            var ls = appObj.GetMetaData(context);
            LiteTable ltIntUsers = null;
            if (!strExtUsers.IsBlank()) {
                var ids = "";
                for (var i = 0; i < users.Count; i++) {
                    ids += "'" + users[i].RecordID.C2Str().Replace("'", "''") + "',";
                }
                ids = ids.Trim(new char[] { ' ', ',' });
                // Keeps the IN list from being empty.
                ids = ids.IsBlank() ? "''" : ids;
                // Users_Pid is always selected so it can become the primary key that getEmailIds
                // uses with Rows.Find.
                strExtUsers += ",field.Users_Pid";
                strExtUsers = strExtUsers.Trim(new char[] { ',', ' ' });
                strIntUserSql = Entity.GetSelectSql(strExtUsers, "tbl_SYS_Users", ls);
                strIntUserSql += " where tbl_SYS_Users.Users_Pid in (" + ids + ") ";
                ltIntUsers = dt.GetLiteTable(strIntUserSql, prms);
                if (ltIntUsers != null) {
                    ltIntUsers.PrimaryKey = new[] { ltIntUsers.Columns["Users_Pid"] };
                }
            }

            prms["@TmplID"] = entData.TemplateID;
            prms["@ECfgID"] = Util.GetRecordSelectorID(context, entData.ConfigID);
            // Both lookups run in one batch, and the --[name] markers let the tables be fetched by
            // name just below.
            strIntUserSql = @"--[tbl_CORE_LetterTemplates]
                    select * from tbl_CORE_LetterTemplates where LetterTemplates_Pid=@TmplID;
                    --[tbl_CORE_EmailConfig]
                    select * from tbl_CORE_EmailConfig where EmailConfig_Pid=@ECfgID;
                    ";
            var lsChecks = dt.GetLiteSet(strIntUserSql, prms);
            // A missing template or configuration row ends the activity before any mail is built.
            if (lsChecks == null || lsChecks.Tables["tbl_CORE_EmailConfig"].Rows.Count <= 0 || lsChecks.Tables["tbl_CORE_LetterTemplates"].Rows.Count <= 0) return;
            LiteRow mailConfig = lsChecks.Tables["tbl_CORE_EmailConfig"].Rows[0];

            var client = new SmtpClient();
            client.Host = mailConfig["smtpserver"].C2Str();
            client.Port = mailConfig["portno"].C2Int();
            client.EnableSsl = mailConfig["isssl"].C2Bool();
            // A blank login falls back to default credentials; otherwise the stored password is
            // read through GetSecureString.
            if (mailConfig["loginuserid"].IsBlank()) {
                client.UseDefaultCredentials = true;
            }
            else {
                client.UseDefaultCredentials = false;
                client.Credentials = new NetworkCredential(mailConfig["loginuserid"].C2Str(), Erp.Base.Security.Util.GetSecureString(mailConfig["loginpassword"]));
            }
            var msgs = new List<string[]>();
            // Same single or multiple recipient split as in SendNotification, with the
            // CurrentDecisionTaker token prefix.
            string recordId = users.Count > 1 ? "" : users[0].RecordID;

            var prms2 = new Dictionary<string, object>();
            LiteRow rowLbl = lsChecks.Tables["tbl_CORE_LetterTemplates"].Rows[0];
            string strBody = rowLbl["LetterBody"].C2Str();
            string strSubject = rowLbl["LetterSubject"].C2Str();

            Entity ent = new Entity(Util.GetDbCfg(context), "", LayoutTypes.Entry, "", "", "");
            ent.QS = Util.GetQueryString(context);
            ent.WfContext = context;
            ent.FromWorkflow = true;

            var dbReceds = new List<DbDataRetriever>();
            try {
                ent.MetaData = ls;
                // Subject and body are both passed by ref so both get token replacement. A failure
                // blanks both, so the loop below is skipped.
                dbReceds = ent.ReplaceLetterTokens(ref strSubject, ref strBody, false, recordId, "tbl_SYS_Users", "CurrentDecisionTaker", context, ent.MetaData, prms2);
            } catch {
                strSubject = "";
                strBody = "";
            }

            if (!strBody.IsBlank() || !strSubject.IsBlank()) {
                for (var i = 0; i < users.Count; i++) {
                    try {
                        var strLSub = strSubject;
                        var strLBody = strBody;

                        // Each user gets copies of the shared subject and body, and with several
                        // users their own tokens are filled in.
                        if (users.Count > 1) { //users will have no entity name 
                            ent.ReplaceLetterUserTokens(ref strLSub, ref strLBody, false, users[i].RecordID, "tbl_SYS_Users", "CurrentDecisionTaker", dbReceds, context, ls, prms2);
                        }
                        var rt = sendmail(context, client, mailConfig, entData.From, entData.To, entData.CC, entData.Bcc, strLSub, strLBody, users[i], ltIntUsers, entData.HighPriority);
                        msgs.Add(new string[] { rt });
                    } catch {
                        msgs.Add(new string[] { "" });
                    } //eat up all
                }
            }
            UserMessages.Set(context, msgs);
        }
        /// <summary>
        /// Resolves from, to, cc and bcc through getEmailIds for the given user. From falls back to
        /// the configured address, which is also always the Sender, and Reply-To equals From.
        /// </summary>
        private string sendmail(ActivityContext context, SmtpClient client, LiteRow mailConfig, string from, string to, string cc, string bcc, string subject, string body, ErpEntity ent, LiteTable ltRec, bool highPriority) {
            var msg = new MailMessage();
            from = getEmailIds(ent.RecordID, from, ent, ltRec);
            if (from.IsBlank()) {//if no from email then default from email config
                from = mailConfig["emailid"].ToString();
            }
            msg.From = new MailAddress(from);
            msg.ReplyToList.Add(new MailAddress(from));
            msg.Sender = new MailAddress(mailConfig["emailid"].ToString());
            to = getEmailIds(ent.RecordID, to, ent, ltRec);
            var temp = new List<string>();
            temp.AddRange(getEmailIds(ent.RecordID, to, ent, ltRec).Split(','));
            foreach (var eml in temp) {
                if (!eml.Trim().IsBlank()) msg.To.Add(new MailAddress(eml));
            }
            cc = getEmailIds(ent.RecordID, cc, ent, ltRec);
            temp = new List<string>();
            temp.AddRange(getEmailIds(ent.RecordID, cc, ent, ltRec).Split(','));
            foreach (var eml in temp) {
                if (!eml.Trim().IsBlank()) msg.CC.Add(new MailAddress(eml));
            }
            bcc = getEmailIds(ent.RecordID, bcc, ent, ltRec);
            temp = new List<string>();
            temp.AddRange(getEmailIds(ent.RecordID, bcc, ent, ltRec).Split(','));
            foreach (var eml in temp) {
                if (!eml.Trim().IsBlank()) msg.Bcc.Add(new MailAddress(eml));
            }

            // Header-safe subject: carriage returns are removed and line feeds become spaces, so
            // "Hi\r\nThere" becomes "Hi There".
            msg.Subject = subject.Replace("\r", "").Replace("\n", " ").Trim();
            msg.Body = body;
            msg.IsBodyHtml = true;
            Exception ex = null;
            // Only high-priority messages go to the SMTP server. Others are just logged, and a
            // send exception is captured for the log instead of being thrown.
            try {
                if (highPriority) {
                    client.Send(msg);
                }
            } catch (Exception ex1) {
                ex = ex1;
            }
            // Returns the new mail-log row ID as text.
            return addToMailLog(msg, mailConfig["EmailConfig_Pid"].C2Str(), context, ex, highPriority).ToString();
        }
        /// <summary>
        /// Turns a comma list into addresses; the whole list is lowercased first. A "field." prefix
        /// is dropped. Entries with "@" are kept as addresses, and dotted names read the user row's
        /// column with dots turned into underscores. Plain names read the entity's own field.
        /// </summary>
        private string getEmailIds(string recId, string ids, ErpEntity ent, LiteTable ltRec) {
            if (ids.IsBlank()) return "";
            string strIds = "";
            var strs = ids.ToLower().Split(',');
            LiteRow rowEnt = null;
            if (ltRec != null) {
                // Find relies on the Users_Pid primary key set when the table was loaded; with no
                // loaded table, dotted names resolve to nothing.
                rowEnt = ltRec.Rows.Find(recId);
            }
            for (int i = 0; i < strs.Length; i++) {
                if (!strs[i].IsBlank()) {
                    if (strs[i].StartsWith("field.")) {
                        strs[i] = strs[i].Replace("field.", "");
                    }
                    if (strs[i].Contains("@")) { //consider all emails
                        strIds += strs[i] + ",";
                    }
                    else if (strs[i].Contains(".") && rowEnt != null && ltRec.Columns.Contains(strs[i].Replace(".", "_"))) {
                        strIds += rowEnt[strs[i].Replace(".", "_")].C2Str() + ",";
                    }
                    else if (!strs[i].Contains(".")) {
                        strIds += ent[strs[i]].C2Str() + ",";
                    }
                }
            }
            // Blank field values can leave empty items inside the list, which sendmail skips when
            // adding addresses.
            return strIds.Trim(' ', ',');
        }

        /// <summary>
        /// Inserts one log row per message and returns the new identity through C2Int.
        /// </summary>
        private int addToMailLog(MailMessage msg, string id, System.Activities.ActivityContext context, Exception ex, bool highPriority) {
            var sql = @"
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
                               ,'" + AppManager.GetDateString() + @"'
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
            var prm = new Dictionary<string, object>();
            prm["@Company_fid"] = Util.GetWFCompanyID(context);
            prm["@EmailConfig_Fid"] = id;
            prm["@EmailFrom"] = msg.From.Address;
            var to = "";
            // Recipient collections are stored as comma-joined address lists, with the trailing
            // comma trimmed.
            for (int i = 0; i < msg.To.Count; i++) {
                to += msg.To[i].Address + ",";
            }
            prm["@EmailTo"] = to.Trim(new char[] { ',' });
            to = "";
            for (int i = 0; i < msg.CC.Count; i++) {
                to += msg.CC[i].Address + ",";
            }
            prm["@EmailCC"] = to.Trim(new char[] { ',' });
            to = "";
            for (int i = 0; i < msg.Bcc.Count; i++) {
                to += msg.Bcc[i].Address + ",";
            }
            prm["@EmailBCC"] = to.Trim(new char[] { ',' });
            prm["@EmailSubject"] = msg.Subject;
            prm["@EmailBody"] = msg.Body;
            // EmailSent records whether a send was attempted; EmailError and EmailErrorMessage
            // record whether that attempt threw.
            prm["@EmailSent"] = highPriority.C2Int();
            prm["@EmailError"] = (ex != null);
            prm["@EmailErrorMessage"] = ex != null ? ex.Message : "";
            var dt = Util.GetDataConnection(context);
            return dt.GetValue(sql, prm).C2Int();
        }
    }


/// <summary>
/// Gives every ErpEntity workflow variable, alone or inside a List&lt;ErpEntity&gt;, the current
/// database configuration from Util.GetDbCfg.
/// </summary>
public sealed class _RenewDBConfig : NativeActivity {

        #region input parameter

        public InArgument<bool> AllowPropertyChanges { get; set; }
        #endregion

        protected override void Execute(NativeActivityContext context) {
            // When property changes are not allowed, no variable is touched.
            if (!AllowPropertyChanges.Get(context)) return;
            try{
                // Walks every property in the activity's data context; values of other types are
                // left alone.
                foreach (PropertyDescriptor descriptor in context.DataContext.GetProperties()) {
                    var value = descriptor.GetValue(context.DataContext);
                    if (value is ErpEntity) {
                        ((ErpEntity)value).SetConfig(Util.GetDbCfg(context));
                    }
                    else if (value is List<ErpEntity>) {
                        var ents = ((List<ErpEntity>)value);
                        for (int i = 0; i < ents.Count; i++) {
                            ents[i].SetConfig(Util.GetDbCfg(context));
                        }
                    }
                }
            } catch {} //eat up all exceptions
        }
    }



/// <summary>
/// Copies each key and value of the last user interface's action result into the workflow variable
/// of the same name.
/// </summary>
public sealed class _MapVarsToUserResult : NativeActivity {

        #region input parameter
        public InArgument<UserInterface> LastUI { get; set; }
        #endregion

        protected override void Execute(NativeActivityContext context) {
            try {
                // Any exception, including one raised by a null interface or action, ends the copy
                // silently and skips the remaining pairs.
                var userresult = LastUI.Get(context).ActionTaken.ActionResult;
                foreach (KeyValuePair<string, object> pair in userresult) {
                    Util.SetPropValue(context, pair.Key, pair.Value);
                }
            } catch { } //eat up all
        }
    }
}
