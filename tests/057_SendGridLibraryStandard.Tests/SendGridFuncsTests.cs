/*
 * Drives SendGridFuncs against the shared local mail service and checks the JSON request that the
 * service records. The tests cover how recipients are split across to, cc and bcc, and how
 * reply-to, custom arguments, headers, content parts and attachments are sent. They also cover the
 * fallback body and the failure paths. Each test object resets the one shared service in a field
 * initializer, and xUnit runs the tests of one class one after another, so each test reads only
 * its own request.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Mail;
using CommonClasses;
using Newtonsoft.Json.Linq;
using Xunit;

namespace SendGridLibraryStandard.Tests
{
    public class SendGridFuncsTests
    {
        /// <summary>
        /// Reset hands back the shared instance with status 202, an empty answer and no path,
        /// header or body left from an earlier test.
        /// </summary>
        private readonly LocalMailApi api = LocalMailApi.Shared.Reset();

        public SendGridFuncsTests()
        {
            // Logging is started once per process; the check keeps later test objects from
            // starting it a second time.
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        }

        // Each test takes its own key, as the client (and the host it was made with) is kept per key.
        private static SendGridFuncs Funcs() => new SendGridFuncs("key-" + Guid.NewGuid().ToString("N"));

        /// <summary>
        /// Every test message starts with one sender, a subject and one To address; tests add or
        /// clear recipients from there.
        /// </summary>
        private static MailMessage Message(string body)
        {
            var m = new MailMessage { From = new MailAddress("office@assoc.test", "Office"), Subject = "Dues", Body = body };
            m.To.Add("ann@owners.test");
            return m;
        }

        /// <summary>
        /// An absent field comes back from the JObject indexer as null and becomes an empty array,
        /// so an omitted cc or bcc compares equal to an empty list.
        /// </summary>
        private static string[] Emails(JToken list) => list == null ? new string[0] : list.Select(a => (string)a["email"]).ToArray();

        [Fact]
        public void Send_PutsEachRecipientInOneField_AndCarriesAttachmentsHeadersAndCustomer()
        {
            var m = Message("<b>Your dues</b>");
            m.IsBodyHtml = true;
            m.To.Add("bob@owners.test");
            m.Bcc.Add("ann@owners.test");          // already a To
            m.Bcc.Add("board@assoc.test");
            m.CC.Add("bob@owners.test");           // already a To
            m.CC.Add("board@assoc.test");          // already a Bcc
            m.CC.Add("mgr@assoc.test");
            m.ReplyToList.Add("mgr@assoc.test");
            m.ReplyToList.Add("other@assoc.test");
            m.Headers.Add("X-Campaign", "spring");
            var files = new List<AttachmentHelper>
            {
                new AttachmentHelper("/reports/notice.pdf") { FileContent = new byte[] { 1, 2, 3 } },
                new AttachmentHelper("/art/logo.png", "ignored") { FileContent = new byte[] { 4 }, CID = "logo" },
            };
            var funcs = Funcs();

            // Customer ID 42 should come back as the CustomerID custom argument, written as the
            // string "42".
            funcs.Send(m, files, null, 42);

            var json = JObject.Parse(api.Body);
            var p = json["personalizations"][0];
            Assert.Equal("/v3/mail/send", api.Path);
            // Duplicates are dropped in the order To, Bcc, then CC. Both To addresses stay, Bcc
            // loses the address already in To, and CC loses the To address and the one already in
            // Bcc, leaving only the manager.
            Assert.Equal(new[] { "ann@owners.test", "bob@owners.test" }, Emails(p["to"]));
            Assert.Equal(new[] { "board@assoc.test" }, Emails(p["bcc"]));
            Assert.Equal(new[] { "mgr@assoc.test" }, Emails(p["cc"]));
            // Only the first reply-to address is sent; the second is not.
            Assert.Equal("mgr@assoc.test", (string)json["reply_to"]["email"]);
            // The custom argument is accepted at either the personalization level or the message
            // level.
            Assert.Equal("42", (string)(p["custom_args"] ?? json["custom_args"])["CustomerID"]);
            Assert.Equal("spring", (string)json["headers"]["X-Campaign"]);
            // An HTML body is sent twice, as text/plain and as text/html, with the same text.
            var contents = json["content"].ToDictionary(c => (string)c["type"], c => (string)c["value"]);
            Assert.Equal("<b>Your dues</b>", contents["text/plain"]);
            Assert.Equal("<b>Your dues</b>", contents["text/html"]);
            var att = json["attachments"].ToArray();
            // File names are the last path segment, and the second constructor argument of the
            // logo attachment does not become its name.
            Assert.Equal(new[] { "notice.pdf", "logo.png" }, att.Select(a => (string)a["filename"]).ToArray());
            // The content is the Base64 form of the bytes 1, 2, 3.
            Assert.Equal("AQID", (string)att[0]["content"]);
            // An attachment with a CID is sent inline under that content ID.
            Assert.Equal(new[] { "inline", "logo" }, new[] { (string)att[1]["disposition"], (string)att[1]["content_id"] });
        }

        [Fact]
        public void Send_KeepsCopiesWhoseAddressEndsAnotherRecipients()
        {
            var m = Message("Dues");
            m.To.Clear();
            m.To.Add("maryann@owners.test");
            m.Bcc.Add("ann@owners.test");
            m.CC.Add("ryann@owners.test");

            Funcs().Send(m, null, null, 1);

            var p = JObject.Parse(api.Body)["personalizations"][0];
            // Removal compares whole addresses, not endings: both copies stay even though the To
            // address ends with each of them.
            Assert.Equal(new[] { "ann@owners.test" }, Emails(p["bcc"]));
            Assert.Equal(new[] { "ryann@owners.test" }, Emails(p["cc"]));
        }

        [Fact]
        public void Send_GivesABlankBodyTheFixedLine()
        {
            // A body of only spaces is replaced by a fixed plain-text line.
            Funcs().Send(Message("  "), null, null, 1);

            var plain = JObject.Parse(api.Body)["content"].First(c => (string)c["type"] == "text/plain");
            Assert.Equal("This is an automated message.", (string)plain["value"]);
        }

        [Fact]
        public void Send_RefusesAMessageWithoutTo_BeforeAnythingIsSent()
        {
            var m = Message("x");
            m.To.Clear();
            m.CC.Add("ann@owners.test");

            // A CC alone is not enough; with To empty, Send throws before any request, so the
            // reset body stays null.
            var ex = Assert.Throws<Exception>(() => Funcs().Send(m, null, null, 1));
            Assert.Equal("No recipients loaded.", ex.Message);
            Assert.Null(api.Body);
        }

        [Fact]
        public void ARefusedSend_SendThrowsTheAnswer_SendAsyncReturnsIt()
        {
            // The service answers both calls below with 401 and a plain-text body.
            api.Status = 401;
            api.Answer = "bad key";
            var funcs = Funcs();

            // Send turns the refusal into an exception whose message is the response body, while
            // SendAsync returns the response so the caller can read its status.
            var ex = Assert.Throws<Exception>(() => funcs.Send(Message("x"), null, null, 1));
            var response = funcs.SendAsync(Message("x"), null, null, 1).Result;

            Assert.Equal("bad key", ex.Message);
            Assert.Equal(System.Net.HttpStatusCode.Unauthorized, response.StatusCode);
        }
    }
}
