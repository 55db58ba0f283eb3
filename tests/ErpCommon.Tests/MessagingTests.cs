/*
 * Checks mail and notification activities against the database mail log and the SMTP sink.
 * SendMail builds one SendMail element whose body carries a user-name token; ForceSend decides
 * whether the mail goes to the SMTP sink at once or is only written to tbl_CORE_MailLog. Subjects
 * and tags carry a GUID because the sink and the log tables keep earlier tests' rows, so each test
 * finds only its own. The last tests cover token filling in notifications, mail merge and plain
 * token replacement.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Xunit;

namespace ErpCommon.Tests
{
    [Collection("erp")]
    public class MessagingTests
    {
        readonly ErpHost _h;
        public MessagingTests(ErpHost h) { _h = h; }

        const string MailOut = "<x:Property Name=\"Ok\" Type=\"OutArgument(x:Boolean)\" /><x:Property Name=\"Err\" Type=\"OutArgument(x:String)\" />";

        /// <summary>
        /// bool.ToString formats force as True or False, which is the form the XAML attribute
        /// takes.
        /// </summary>
        string SendMail(string config, string to, string subject, bool force)
        {
            return "<m:SendMail EmailConfigID=\"" + config + "\" To=\"" + to + "\" Subject=\"" + subject + "\" Body=\"&lt;p&gt;For [CurrentDecisionTaker.FullName]&lt;/p&gt;\" " +
                   "ForceSend=\"" + force + "\" Success=\"[Ok]\" ErrorMessage=\"[Err]\" />";
        }

        [Fact]
        public void QueuedMailIsOnlyLogged()
        {
            string subject = "Queued " + Guid.NewGuid().ToString("N");
            var o = _h.Run(MailOut, "", SendMail("EC1", "q1@cust.test,q2@cust.test", subject, false));
            Assert.Equal(true, o["Ok"]);
            // Without ForceSend the activity still reports success with this notice in
            // ErrorMessage, and the log row holds the body with its token already filled.
            Assert.Equal("Mail will be sent shortly", o["Err"]);
            var row = _h.Rows("select EmailTo, EmailBody, EmailSent from tbl_CORE_MailLog where EmailSubject=@s", new Dictionary<string, object> { { "@s", subject } }).Rows[0];
            Assert.Equal("q1@cust.test,q2@cust.test", row["EmailTo"]);
            Assert.Equal("<p>For Usha One</p>", row["EmailBody"]);
            // EmailSent may be NULL or false for a queued mail, so only a true value fails.
            Assert.False(row["EmailSent"] is bool && (bool)row["EmailSent"]);
            Assert.DoesNotContain(_h.Smtp.ReceivedEmail, m => m.Subject == subject);
        }

        [Fact]
        public void ForcedMailIsSentAndMarkedSent()
        {
            string subject = "Forced " + Guid.NewGuid().ToString("N");
            var o = _h.Run(MailOut, "", SendMail("EC1", "f1@cust.test,f2@cust.test", subject, true));
            Assert.Equal(true, o["Ok"]);
            var mail = _h.Smtp.ReceivedEmail.Single(m => m.Subject == subject);
            // Both comma-separated recipients arrive on one message; the addresses are sorted
            // because their order is not part of the check.
            Assert.Equal(new[] { "f1@cust.test", "f2@cust.test" }, mail.ToAddresses.Select(a => a.Address).OrderBy(a => a).ToArray());
            Assert.Equal(true, _h.Scalar("select EmailSent from tbl_CORE_MailLog where EmailSubject=@s", new Dictionary<string, object> { { "@s", subject } }));
        }

        [Fact]
        public void MailFromANonAddressIsLoggedWithItsError()
        {
            string subject = "Bad from " + Guid.NewGuid().ToString("N");
            // Adds a From attribute that is not a mail address; Run still succeeds, and the log
            // row's EmailError flag is set.
            _h.Run(MailOut, "", SendMail("EC1", "x@cust.test", subject, false).Replace("<m:SendMail ", "<m:SendMail From=\"sales\" "));
            Assert.Equal(true, _h.Scalar("select EmailError from tbl_CORE_MailLog where EmailSubject=@s", new Dictionary<string, object> { { "@s", subject } }));
        }

        [Fact]
        public void MailWithAnUnknownConfigurationFails()
        {
            // An unknown configuration fails the send without failing the workflow: Ok is false
            // and this message is returned.
            var o = _h.Run(MailOut, "", SendMail("NOPE", "x@cust.test", "never", true));
            Assert.Equal(false, o["Ok"]);
            Assert.Equal("No valid mail configuraton found", o["Err"]);
        }

        [Fact]
        public void BatchMailSendsEachEntityItsOwnLetter()
        {
            // Lists the customers whose City is Pune. To="field.Email" takes each entity's Email
            // field, and the template fills the subject for each entity.
            _h.Run("", "<Variable x:TypeArguments=\"scg:List(c:ErpEntity)\" Name=\"list\" />",
                "<a:Entity_List EntityID=\"tst_Customer\" FilterXML=\"&lt;filter&gt;&lt;column&gt;&lt;frcolumn column='City' value='Pune'/&gt;&lt;/column&gt;&lt;/filter&gt;\" Result=\"[list]\" />" +
                "<m:SendBatchMail EntityList=\"[list]\" EmailConfigID=\"EC1\" TemplateID=\"T_BATCH\" CurrentEntityName=\"Customer\" To=\"field.Email\" ForceSend=\"True\" />");
            Assert.Contains(_h.Smtp.ReceivedEmail, m => m.Subject == "Offer for Asha Traders" && m.ToAddresses.Single().Address == "asha@cust.test");
            Assert.Contains(_h.Smtp.ReceivedEmail, m => m.Subject == "Offer for Bala Stores" && m.ToAddresses.Single().Address == "bala@cust.test");
            Assert.Equal(1, _h.Scalar("select count(*) from tbl_CORE_MailLog where EmailSubject='Offer for Bala Stores' and EmailSent=1"));
        }

        [Fact]
        public void NotificationGoesToEachUserWithTheirTokens()
        {
            string tag = Guid.NewGuid().ToString("N").Substring(0, 8);
            string xml = "&lt;Notification&gt;&lt;NotificationTitle&gt;Hi [ReceiverUser.FullName]&lt;/NotificationTitle&gt;&lt;NotificationMessage&gt;" + tag +
                         " [QS.ID]&lt;/NotificationMessage&gt;&lt;/Notification&gt;";
            // Runs on item C3, so [QS.ID] becomes C3 for every receiver while
            // [ReceiverUser.FullName] is filled per user; the tag makes the message text unique to
            // this run.
            var r = _h.Manager("tst_Customer", "C3").StartWorkflow(_h.Define("", "<Variable x:TypeArguments=\"scg:List(c:ErpEntity)\" Name=\"users\" />",
                "<a:Entity_List EntityID=\"tbl_SYS_Users\" FilterXML=\"&lt;filter&gt;&lt;column&gt;&lt;frcolumn column='Users_Pid' value='U%'/&gt;&lt;/column&gt;&lt;/filter&gt;\" Result=\"[users]\" />" +
                "<m:SendNotification UserList=\"[users]\" Notification=\"" + xml + "\" />"));
            Assert.True((bool)r["WorkflowSucceded"], (string)r["ErrorMessage"]);
            var rows = _h.Rows("select User_fid, NotificationTitle, NotificationMessage from tbl_CORE_Notifications where NotificationMessage=@m order by User_fid",
                new Dictionary<string, object> { { "@m", tag + " C3" } });
            // Three rows means each of the users matched by the U% filter got one notification;
            // ordering by User_fid fixes which row comes first and which comes last.
            Assert.Equal(3, rows.Rows.Count);
            Assert.Equal("Hi Usha One", rows.Rows[0]["NotificationTitle"]);
            Assert.Equal("Hi Wen Three", rows.Rows[2]["NotificationTitle"]);
        }

        [Fact]
        public void MailMergeAndTokenReplacementFillTheRecordsFields()
        {
            // MailMerge is given the loaded C1 while the workflow runs on item C2. The letter is
            // filled from the given entity, but _ReplaceTokens takes QS.ID and the tst_Customer
            // fields from the current item.
            var o = _h.Run("<x:Property Name=\"Letter\" Type=\"OutArgument(x:String)\" /><x:Property Name=\"Text\" Type=\"OutArgument(x:String)\" />",
                "<Variable x:TypeArguments=\"c:ErpEntity\" Name=\"c\" />",
                "<a:Entity_Load EntityID=\"tst_Customer\" RecordID=\"C1\" Result=\"[c]\" />" +
                "<m:MailMerge Entity=\"[c]\" LetterID=\"T_MERGE\" Result=\"[Letter]\" />" +
                "<m:_ReplaceTokens Message=\"Item [QS.ID] of [tst_Customer.Name]\" Result=\"[Text]\" />", "tst_Customer", "C2");
            Assert.Equal("Dear Asha Traders of Pune", o["Letter"]);
            Assert.Equal("Item C2 of Bala Stores", o["Text"]);
        }
    }
}
