/*
 * Tests email helpers without sending anything. They check .eml bytes built from a MailMessage
 * with attachments, how EmailSetting builds the sender and splits its Cc list, how
 * EmailAlertRecipient reads a data row and normalizes its addresses, and how
 * EmailAlertReportHelper labels its clients and names itself.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Mail;
using System.Text;
using CommonClasses;
using EmailLibrary.Classes;
using Xunit;

namespace EmailLibrary.Tests
{
    public class EmlFileTests
    {
        /// <summary>
        /// xUnit creates a new instance for each test, so the IsInitialized check keeps logging set
        /// up only once per process.
        /// </summary>
        public EmlFileTests()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        }

        [Fact]
        public void CreateEMLFile_WritesTheMessageWithAttachmentsGivenAsBytes()
        {
            var m = new MailMessage("office@assoc.test", "ann@owners.test", "Dues notice", "Please pay by the 1st.");
            // The attachment path does not exist but FileContent is set. The test passes only if
            // those bytes are used instead of reading the file.
            var pdf = new AttachmentHelper("/nowhere/statement.pdf", "Statement.pdf") { FileContent = Encoding.ASCII.GetBytes("PDF-BYTES") };

            string eml = Encoding.UTF8.GetString(Email.CreateEMLFile(m, new List<AttachmentHelper> { pdf }));

            Assert.Contains("Subject: Dues notice", eml);
            Assert.Contains("ann@owners.test", eml);
            Assert.Contains("Statement.pdf", eml);
            // The attachment appears base64-encoded in the .eml, so the test looks for the base64
            // form of the same bytes.
            Assert.Contains(Convert.ToBase64String(Encoding.ASCII.GetBytes("PDF-BYTES")), eml);
        }

        [Fact]
        public void CreateEMLFile_LetsAMissingAttachmentFileReachTheCaller()
        {
            var m = new MailMessage("office@assoc.test", "ann@owners.test", "s", "b");
            // A random GUID name in the temp folder gives a file that does not exist. With no
            // FileContent, the helper has to read the path, and the FileNotFoundException reaches
            // the caller.
            var missing = new AttachmentHelper(Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".pdf"), "x.pdf");

            Assert.Throws<FileNotFoundException>(() => Email.CreateEMLFile(m, new List<AttachmentHelper> { missing }));
        }
    }

    public class EmailSettingTests
    {
        [Fact]
        public void From_JoinsNameAndDomain_AndAddressesThatCannotParseAreNull()
        {
            // FromEmail has no domain, so From is built by adding the default domain to it.
            var s = new EmailSetting((int)Email.EmailSettingTypes.Returned_Item_Notice, false, 7) { FromEmail = "pat.lee", FromDisplayName = "Pat" };

            Assert.Equal("pat.lee@notifications.example", s.From.Address);
            Assert.Null(s.ReplyTo);
            // Once the domain is empty the joined address cannot be parsed, so From becomes null.
            // An incomplete ReplyToEmail also gives null rather than an exception.
            s.FromDomain = "";
            s.ReplyToEmail = "pat@";
            Assert.Null(s.From);
            Assert.Null(s.ReplyTo);
            // ToString shows the setting type's enum name with its underscores replaced by spaces.
            Assert.Equal("Returned Item Notice", s.ToString());
        }

        [Theory]
        [InlineData("a@x.test;b@x.test;", new[] { "a@x.test", "b@x.test" })]
        [InlineData("a@x.test; ;b@x.test", new[] { "a@x.test", " ", "b@x.test" })]
        [InlineData("", new[] { "" })]
        public void CcAddresses_SplitOnSemicolons(string stored, string[] list)
        {
            // A trailing semicolon adds no entry, a whitespace-only middle entry is kept, and an
            // empty string gives a single empty entry.
            Assert.Equal(list, new EmailSetting { CcAddressString = stored }.CcAddresses);
        }
    }

    public class RecipientTests
    {
        /// <summary>
        /// Every column is a string column, because Columns.Add(name) was used without a type.
        /// LotNumber is added only when a lot is given, so the null case tests a row that lacks the
        /// column entirely.
        /// </summary>
        private static System.Data.DataRow Row(string emails, string lot)
        {
            var t = new System.Data.DataTable();
            foreach (var c in new[] { "RefID", "RefType", "DisplayName", "FirstName", "LastName", "Address1", "Address2", "City", "State", "ZipCode", "UnitNumber", "Country", "ClientName", "Emails" })
                t.Columns.Add(c);
            if (lot != null) t.Columns.Add("LotNumber");
            var r = t.NewRow();
            r["RefID"] = 5; r["RefType"] = (int)AlmeVo.Enums.ObjectTypes.Tenant; r["UnitNumber"] = "4B"; r["Emails"] = emails;
            if (lot != null) r["LotNumber"] = lot;
            return r;
        }

        /// <summary>
        /// Case 1: addresses are trimmed and lower-cased, the duplicate left after lower-casing is
        /// dropped, and the rest are joined with "; ". Case 2: a lot number replaces the unit
        /// number in LotUnitNumber.
        /// </summary>
        [Theory]
        [InlineData("Ann@Owners.test; ann@owners.test ;BOB@x.test", null, "ann@owners.test; bob@x.test", "4B")]
        [InlineData("bob@x.test", "L-17", "bob@x.test", "L-17")]
        [InlineData("bob@x.test;", null, "bob@x.test", "4B")]
        public void ARowsEmailsAreLowerCasedAndDeduplicated_AndALotNumberGoesBeforeTheUnit(string emails, string lot, string emailString, string lotUnit)
        {
            var r = new EmailAlertRecipient(Row(emails, lot));

            Assert.Equal(emailString, r.EmailString);
            Assert.Equal(lotUnit, r.LotUnitNumber);
            // RefType is stored as the enum's integer, in text form, and is read back as the enum.
            Assert.Equal(AlmeVo.Enums.ObjectTypes.Tenant, r.RefType);
        }

        [Theory]
        [InlineData("", "a@x.test;b@x.test")]
        [InlineData(";", "")]
        [InlineData("NULL;", "")]
        public void EmailString_IsRebuiltFromEmails_AndALoneSeparatorReadsEmpty(string stored, string read)
        {
            // When EmailString is empty it is rebuilt from Emails, joined with ";" and no space. A
            // lone ";" or "NULL;" reads as empty.
            var r = new EmailAlertRecipient { EmailString = stored, Emails = stored == "" ? new List<string> { "a@x.test", "b@x.test" } : new List<string>() };

            Assert.Equal(read, r.EmailString);
        }
    }

    public class ReportHelperTests
    {
        /// <summary>
        /// Builds JSON for a list of helpers, one per client name given. The client name is the
        /// fourth constructor argument.
        /// </summary>
        private static string Json(params string[] clients)
        {
            var list = new List<EmailAlertHelper>();
            foreach (var c in clients) list.Add(new EmailAlertHelper("n", "e@x.test", null, c));
            return Newtonsoft.Json.JsonConvert.SerializeObject(list);
        }

        [Theory]
        [InlineData(new string[0], new string[0], "[unknown]")]
        [InlineData(new[] { "Oak HOA" }, new[] { "Oak HOA" }, "Oak HOA")]
        [InlineData(new[] { "Oak HOA" }, new[] { "Elm HOA" }, "Oak HOA and 1 other")]
        [InlineData(new[] { "Oak HOA", "Elm HOA" }, new[] { "Pine HOA", "Oak HOA" }, "Oak HOA and 2 others")]
        public void Client_NamesTheFirstClientAndCountsTheRest(string[] sent, string[] failed, string label)
        {
            // A missing failure list is passed as null, not as empty JSON, so the label must cope
            // with null.
            var h = new EmailAlertReportHelper { JsonSuccessful = Json(sent), JsonFailure = failed.Length == 0 ? null : Json(failed) };

            // The successful list names the first client, and the rest are counted as distinct
            // names across both lists. In the last case Oak, Elm, Pine and Oak count as 3 distinct
            // names, so Oak is named and 2 others are counted.
            Assert.Equal(label, h.Client);
        }

        [Fact]
        public void ToString_NamesDateAndUser_OrTheReportTypeWhenThereIsNeither()
        {
            // The format is month/day/year, then a 12-hour time with AM or PM, then " - " and the
            // user. An hour of 14:07 prints as 02:07 PM.
            var h = new EmailAlertReportHelper { DateCreated = new DateTime(2024, 3, 5, 14, 7, 0), User = "Pat" };
            Assert.Equal("03/05/2024 02:07 PM - Pat", h.ToString());

            // With no user, the label is "Unnamed Report" followed by the display text of the
            // report type.
            h = new EmailAlertReportHelper { DateCreated = new DateTime(2000, 1, 1), ReportType = AlmeVo.Enums.EmailReportTypes.StatementEmails };
            Assert.Equal("Unnamed Report - Statements", h.ToString());
        }
    }
}
