/*
 * Runs Email.Send and Email.SendEmail end to end against LocalMailApi, a shared local web service
 * that records each request body and can be told what status and text to answer with. No database
 * is reached, so settings fall back to their defaults. The bodies are parsed as SendGrid JSON
 * (personalizations, from, reply_to, headers, content) to check field-code replacement, failure
 * reporting, and how recipient lists become separate messages.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Mail;
using CaliberData;
using EmailLibrary.Classes;
using Newtonsoft.Json.Linq;
using SendGridLibraryStandard.Tests;
using Xunit;

namespace EmailLibrary.Tests
{
    // No database answers (CALIBER_PGSQL unset): settings fall back to their defaults, and the
    // mail goes to the web service on this machine that SENDGRID_HOST names.
    public class SendTests
    {
        /// <summary>
        /// The shared API is reset for each test instance, so recorded bodies and any status set by
        /// an earlier test are cleared.
        /// </summary>
        private readonly LocalMailApi api = LocalMailApi.Shared.Reset();

        public SendTests()
        {
            // Clearing the variable affects the whole process, for every test that runs after this
            // constructor.
            Environment.SetEnvironmentVariable("CALIBER_PGSQL", null);
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        }

        /// <summary>
        /// The connection names a host that cannot resolve and allows only a direct connection. The
        /// provider defaults to SendGrid, the one the local API stands in for.
        /// </summary>
        private static Email NewEmail(Email.EmailProviders provider = Email.EmailProviders.SendGrid) =>
            new Email(new ConnectionParameters("Provider=SQLOLEDB;Server=nodb.invalid;Database=x", "", AlmeVo.Enums.ConnectionTypes.DirectOnly,
                new SharedObjects.Usr { RefID = 7, FirstName = "Pat", LastName = "Lee" }), provider);

        private static MailMessage Message(string subject, string body)
        {
            var m = new MailMessage { From = new MailAddress("office@assoc.test"), Subject = subject, Body = body };
            m.To.Add("ann@owners.test");
            return m;
        }

        /// <summary>
        /// Field codes are bracketed names. The theory below shows they match in any letter case.
        /// </summary>
        private static readonly List<FieldCodeHelper> Codes = new List<FieldCodeHelper> { new FieldCodeHelper("[Owner Name]", "Ann"), new FieldCodeHelper("[amount]", "$5") };

        /// <summary>
        /// Case 2: markup inside the brackets does not stop the match. The opening tag and brackets
        /// go with the code, and the closing tag after the bracket stays. Case 3: an unknown code
        /// is left as written.
        /// </summary>
        [Theory]
        [InlineData("Dues for [owner name]", "Hi [OWNER NAME], again [Owner Name]: [Amount].", "Dues for Ann", "Hi Ann, again Ann: $5.")]
        [InlineData("Dues", "Dear [<b>Owner Name]</b>, pay [amount]", "Dues", "Dear Ann</b>, pay $5")]
        [InlineData("[unknown] code", "none here", "[unknown] code", "none here")]
        public void Send_ReplacesFieldCodesInSubjectAndBody(string subject, string body, string sentSubject, string sentBody)
        {
            var status = NewEmail().Send(Message(subject, body), Codes, null, null);

            Assert.True(status.Successful, status.ErrorMessage);
            var json = JObject.Parse(api.Body);
            Assert.Equal(sentSubject, (string)json["subject"]);
            // The first content entry carries the body.
            Assert.Equal(sentBody, (string)json["content"][0]["value"]);
        }

        [Fact]
        public void Send_ReportsEachFailureInTheStatus()
        {
            var noTo = Message("s", "b");
            noTo.To.Clear();
            // Each failure comes back as a status with a message, not as an exception. A missing
            // recipient and a null message are both refused before anything is sent.
            Assert.Equal("EMAIL FAILED!  The recipient is missing for this message.", NewEmail().Send(noTo, null, null, null).ErrorMessage);
            Assert.Equal("EMAIL FAILED!  The email message was invalid (null).", NewEmail().Send(null, null, null, null).ErrorMessage);
            var ses = NewEmail(Email.EmailProviders.AmazonSES).Send(Message("s", "b"), null, null, null);
            // An unsupported provider counts as attempted but not successful.
            Assert.Equal(new object[] { true, false, "EMAIL FAILED!  The email provider for this message was not properly specified." }, new object[] { ses.Attempted, ses.Successful, ses.ErrorMessage });
            // None of the three failures above reached the web service.
            Assert.Empty(api.Bodies);

            // The service now refuses with status 400. Its reply text has to appear in the error,
            // and the status keeps the recipient's address.
            api.Status = 400;
            api.Answer = "sender not verified";
            var refused = NewEmail().Send(Message("s", "b"), null, null, null);
            Assert.False(refused.Successful);
            Assert.Contains("sender not verified", refused.ErrorMessage);
            Assert.Equal("ann@owners.test", refused.Email);
        }

        [Fact]
        public void SendEmail_SendsOneMessagePerEntry_WithTheSettingsSenderCopiesAndReceipt()
        {
            // The override supplies a sender without a domain, a reply-to address, and a Cc string
            // with padding and empty entries.
            var setting = new EmailSetting((int)Email.EmailSettingTypes.Statement, false, 7)
            {
                FromEmail = "statements", FromDisplayName = "Oak HOA", ReplyToEmail = "mgr@assoc.test", CcAddressString = " board@assoc.test ;;", Subject = "Your statement", Body = "See attached."
            };
            string eMsg = "";

            // Each list entry becomes one message. The first entry holds two addresses separated
            // by "; ", so it is sent as one message to both. Receipt is requested.
            bool sent = NewEmail().SendEmail(Email.EmailSettingTypes.Statement, false, new List<string> { "ann@owners.test; bob@owners.test", "cy@owners.test" },
                new List<string> { "acct@assoc.test" }, null, "", "", ref eMsg, returnreceipt: true, emailOverride: setting);

            Assert.True(sent, eMsg);
            Assert.Equal(2, api.Bodies.Count);
            var first = JObject.Parse(api.Bodies[0]);
            var p = first["personalizations"][0];
            Assert.Equal(new[] { "ann@owners.test", "bob@owners.test" }, p["to"].Select(a => (string)a["email"]));
            // Cc lists the parameter's address first, then the setting's trimmed Cc entries, with
            // empty entries dropped.
            Assert.Equal(new[] { "acct@assoc.test", "board@assoc.test" }, p["cc"].Select(a => (string)a["email"]));
            Assert.Equal("statements@notifications.example", (string)first["from"]["email"]);
            Assert.Equal("mgr@assoc.test", (string)first["reply_to"]["email"]);
            // A requested receipt goes to the reply-to address through the
            // Disposition-Notification-To header.
            Assert.Equal("mgr@assoc.test", (string)first["headers"]["Disposition-Notification-To"]);
            // The body is the last content entry.
            Assert.Equal(new[] { "Your statement", "See attached." }, new[] { (string)first["subject"], (string)first["content"].Last["value"] });
            Assert.Equal(new[] { "cy@owners.test" }, JObject.Parse(api.Bodies[1])["personalizations"][0]["to"].Select(a => (string)a["email"]));
        }
    }
}
