/*
 * Tests the CommonClasses record types without a working database. Several connection strings name
 * a host under the reserved .invalid domain, which never resolves, so writes are checked only for
 * the work they do before storing and for reporting failure. The tests cover email list tidying,
 * address formatting, note cloning, document type and upload, and attachment content caching.
 */
using System;
using System.IO;
using CaliberData;
using Xunit;
using static AlmeVo.Enums;

namespace CommonClasses.Tests
{
    public class EmailAddressTests
    {
        public EmailAddressTests()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        }

        // No database answers here: Save fails, but only after it has tidied the address list.
        [Theory]
        [InlineData("ann@owners.test\r\nbob@owners.test\rcy@owners.test\n", "ann@owners.test;bob@owners.test;cy@owners.test")]
        [InlineData(";ann@owners.test;;bob@owners.test;", "ann@owners.test;bob@owners.test")]
        [InlineData("ann@owners.test;;;;bob@owners.test", "ann@owners.test;;bob@owners.test")]
        [InlineData(null, "")]
        public void Save_JoinsTheListWithSingleSemicolons_BeforeItIsStored(string typed, string stored)
        {
            var cp = new ConnectionParameters("Provider=SQLOLEDB;Server=nodb.invalid;Database=x", "", ConnectionTypes.DirectOnly, new SharedObjects.Usr { RefID = 3 });
            var e = new EmailAddress { Email = typed };
            string eMsg = "";

            // Row one: CR LF, lone CR and lone LF each become a separator, and the trailing break
            // is dropped. Row two: leading, trailing and doubled semicolons go. Row three: a run
            // of four semicolons becomes two. A null list becomes empty.
            Assert.False(e.Save(cp, ref eMsg));
            Assert.NotEqual("", eMsg);
            Assert.Equal(stored, e.Email);
        }
    }

    public class AddressTests
    {
        [Theory]
        [InlineData("12 Oak St", "4B", "Suite 2", "Springfield", "IL", "62701", "USA", "12 Oak St, 4B\r\nSuite 2\r\nSpringfield, IL  62701")]
        [InlineData("", "", "", "Toronto", "", "M5V", "Canada", "Toronto  M5V\r\nCanada")]
        [InlineData("", "", "", "", "", "", "Canada", "")]
        [InlineData("", "7", "", "", "TX", "", "us", "7\r\nTX\r\nus")]
        public void ToString_BuildsTheAddressBlock(string a1, string unit, string a2, string city, string state, string zip, string country, string block)
        {
            // The constructor takes the unit before Address1, unlike the data columns. Street and
            // unit share the first line, joined by a comma, and Address2 follows. Next comes
            // 'City, ST' with two spaces before the zip. Country USA is left off while Canada and
            // 'us' are kept, and a country with nothing else gives an empty block.
            Assert.Equal(block, new Address(unit, a1, a2, city, state, zip, country).ToString());
        }

        // With no name, c/o or street line, the unit takes its own line ahead of Address2.
        [Fact]
        public void Get5Lines_FillsTheMailingLines()
        {
            string l1 = null, l2 = null, l3 = null, l4 = null, l5 = null;
            new Address("4B", "", "Suite 2", "Springfield", "IL", "62701", "").Get5Lines(ref l1, ref l2, ref l3, ref l4, ref l5);
            // Unused lines come back as empty strings, not the null passed in.
            Assert.Equal(new[] { "4B", "Suite 2", "Springfield, IL  62701", "", "" }, new[] { l1, l2, l3, l4, l5 });
        }
    }

    public class NoteAndMailingMatrixTests
    {
        private static readonly ConnectionParameters Cp = new ConnectionParameters("Provider=SQLOLEDB;Server=nodb.invalid;Database=x", "", ConnectionTypes.DirectOnly, new SharedObjects.Usr { RefID = 3 });

        public NoteAndMailingMatrixTests()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        }

        // No database answers here, so each write must report that it failed.
        [Fact]
        public void Writes_ReportFailure_WhenTheDataHostDoesNotAnswer()
        {
            string eMsg = "";
            Assert.False(new MailingMatrixSetting { RefID = 4 }.Save(Cp, ref eMsg));
            Assert.False(new Note(Cp) { NoteID = 9, NoteText = "Gate code changed" }.UpdateNote(ref eMsg));
        }

        // The note form edits a clone and saves it in place of the listed note, so the clone must
        // stay on the same record.
        [Fact]
        public void Clone_StaysOnTheSameRecord()
        {
            var n = new Note(Cp) { NoteID = 9, RefID = 12, Recurring = true, ModifiedByName = "Ann Lee" };
            var c = n.Clone();
            Assert.Equal(new object[] { 9, 12, true, "Ann Lee" }, new object[] { c.NoteID, c.RefID, c.Recurring, c.ModifiedByName });
        }
    }

    public class DocumentTests
    {
        [Theory]
        [InlineData(".PDF", DocumentTypes.PDF)]
        [InlineData("xlsx", DocumentTypes.Excel)]
        [InlineData(".jpg", DocumentTypes.Picture)]
        [InlineData(".eml", DocumentTypes.Email)]
        [InlineData(".zip", DocumentTypes.Other)]
        public void GetDocType_GoesByTheExtension(string ext, DocumentTypes type)
        {
            // Case and a leading dot don't matter, so '.PDF' is PDF and 'xlsx' is Excel; an
            // extension in no group falls to Other.
            Assert.Equal(type, new Document { Extension = ext }.GetDocType());
        }

        // No database answers here: the file is read, and the failed store is reported.
        [Fact]
        public void UploadFile_ReadsAFileWhoseNameHasNoDot()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
            var cp = new ConnectionParameters("Provider=SQLOLEDB;Server=nodb.invalid;Database=x", "", ConnectionTypes.DirectOnly, new SharedObjects.Usr { RefID = 3 });
            // The name has no dot, so there is no extension to split off; the Guid keeps runs from
            // clashing in the temp folder.
            string path = Path.Combine(Path.GetTempPath(), "README" + Guid.NewGuid().ToString("N"));
            try
            {
                File.WriteAllBytes(path, new byte[] { 1, 2, 3 });
                var d = new Document { ID = 7 };
                string eMsg = "";

                Assert.False(d.UploadFile(cp, path, ref eMsg, true));
                // UploadFile returns false because the store fails, yet Bin already holds the
                // three bytes read from the file.
                Assert.Equal(new byte[] { 1, 2, 3 }, d.Bin);
            }
            finally { File.Delete(path); }
        }
    }

    public class AttachmentHelperTests
    {
        [Fact]
        public void Content_IsReadFromTheFileOnce_AndKeptAfterTheFileChanges()
        {
            string path = Path.GetTempFileName();
            try
            {
                File.WriteAllBytes(path, new byte[] { 1, 2, 3 });
                var a = new AttachmentHelper(path, "notice.pdf");

                // AQID is the Base64 form of the three bytes written. After the file is
                // overwritten with one byte, both getters still give the first content, so it was
                // read once and kept.
                Assert.Equal("AQID", a.GetFileContentBase64());
                File.WriteAllBytes(path, new byte[] { 9 });
                Assert.Equal(new byte[] { 1, 2, 3 }, a.GetFileContent());
                Assert.Equal("AQID", a.GetFileContentBase64());
            }
            finally { File.Delete(path); }
        }
    }
}
