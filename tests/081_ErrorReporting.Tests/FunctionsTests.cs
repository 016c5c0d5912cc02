/*
 * Tests the file logger in Functions against a unique temp folder that Dispose removes after each
 * test. One test checks that a separator and a timestamped line land in the default file, in a
 * folder the logger creates. The other checks that a write which cannot happen leaves the caller's
 * path unchanged.
 */
using System;
using System.IO;
using Xunit;

namespace ErrorReporting.Tests
{
    public class FileLogTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), "errlog-" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;

        public void Dispose() { if (Directory.Exists(dir)) Directory.Delete(dir, true); }

        [Fact]
        public void LinesAndSeparators_GoToTheDefaultFile_InAFolderMadeForIt()
        {
            var f = new Functions(dir);
            string written = "unchanged";

            f.LogSeparator("Print run");
            f.LogFileSingleLine("Printer offline", ref written);

            Assert.Equal(dir + "CaliberLog.txt", written);
            string[] lines = File.ReadAllLines(written);
            // The separator is 27 dashes on each side of its title.
            Assert.Equal(new string('-', 27) + "Print run" + new string('-', 27), lines[0]);
            Assert.Matches(@"^<\d{4}-\d\d-\d\d:::\d\d:\d\d:\d\d:\d{3}> Printer offline$", lines[1]);
        }

        [Fact]
        public void AFailedWrite_IsSwallowed_AndLeavesTheCallersPath()
        {
            // A plain file at the folder's path keeps the folder from being created, so the write
            // fails.
            File.WriteAllText(dir.TrimEnd(Path.DirectorySeparatorChar), "a file where the folder should be");
            var f = new Functions(dir, "errors.txt");
            string written = "unchanged";

            f.LogFileSingleLine("lost", ref written);

            Assert.Equal("unchanged", written);
            File.Delete(dir.TrimEnd(Path.DirectorySeparatorChar));
        }
    }
}
