/*
 * Tests that NADECheckpoint and NADESettings each survive a save and load through files in a
 * temporary folder. xUnit builds a new instance for each test, so every test gets its own folder:
 * the constructor creates it and Dispose deletes it with all its contents. The checkpoint tests
 * save, reload and delete a checkpoint, and also feed Load a broken file. The settings test saves
 * with one instance and reads the values back with a second, separately constructed instance.
 */
using System;
using System.IO;
using NotesAndDocsExtractor.Classes;
using Xunit;

namespace NotesAndDocsExtractorClasses.Tests
{
    public class CheckpointAndSettingsTests : IDisposable
    {
        /// <summary>
        /// The "N" format writes the Guid as 32 hex digits with no hyphens, so each test instance
        /// gets a folder name of its own.
        /// </summary>
        private readonly string dir = Path.Combine(Path.GetTempPath(), "nade_" + Guid.NewGuid().ToString("N"));

        public CheckpointAndSettingsTests() { Directory.CreateDirectory(dir); }
        public void Dispose() { Directory.Delete(dir, true); }

        [Fact]
        public void CheckpointSavedProgressComesBackOnLoad()
        {
            var cp = new NADECheckpoint { ClientID = 7, FolderPath = dir };
            cp.MarkItemProcessed("Violation", 42);
            // Marking the same item a second time still counts as one, so ProcessedCount below is
            // 1. Stats are different: the two increments of "Docs" add up to 2.
            cp.MarkItemProcessed("Violation", 42);
            cp.MarkSectionCompleted("UnitNotes");
            cp.IncrementStat("Docs");
            cp.IncrementStat("Docs");
            Assert.True(cp.Save());

            var back = NADECheckpoint.Load(dir);
            Assert.Equal(7, back.ClientID);
            Assert.True(back.IsItemProcessed("Violation", 42));
            // Items are keyed by type and id together, so the same id 42 under another type is not
            // processed.
            Assert.False(back.IsItemProcessed("WorkOrder", 42));
            Assert.Equal(1, back.ProcessedCount);
            Assert.True(back.IsSectionCompleted("UnitNotes"));
            Assert.Equal(2, back.Stats["Docs"]);

            back.Delete();
            // After Delete there is no file left, so Load returns null rather than an empty
            // checkpoint.
            Assert.Null(NADECheckpoint.Load(dir));
        }

        [Fact]
        public void CheckpointWithBadFileLoadsAsNone()
        {
            // GetCheckpointPath names the file that Load reads. Content that is not valid JSON
            // makes Load return null instead of throwing.
            File.WriteAllText(NADECheckpoint.GetCheckpointPath(dir), "{not json");
            Assert.Null(NADECheckpoint.Load(dir));
        }

        [Fact]
        public void SettingsSavedAreLoadedByANewInstance()
        {
            var path = dir + Path.DirectorySeparatorChar;
            // The first constructor argument is false here and true for the reading instance
            // below, and only the reading instance is checked for the saved values.
            var s = new NADESettings(false, path)
            {
                FolderPath = "/exports", ClientID = 12, Violations = true, APChecks = true,
                StartDate = new DateTime(2024, 3, 5), UseClientFolder = false,
                FolderOption = NADESettings.FolderOptions.Address1UnitNumber
            };
            string err = "";
            // Save reports a failure through the ref string, which the assertion then shows as its
            // message.
            Assert.True(s.Save(ref err), err);

            var back = new NADESettings(true, path);
            Assert.Equal("/exports", back.FolderPath);
            Assert.Equal(12, back.ClientID);
            Assert.True(back.Violations);
            Assert.True(back.APChecks);
            // WorkOrders was never set, so it comes back false.
            Assert.False(back.WorkOrders);
            Assert.Equal(new DateTime(2024, 3, 5), back.StartDate);
            Assert.False(back.UseClientFolder);
            Assert.Equal(NADESettings.FolderOptions.Address1UnitNumber, back.FolderOption);
        }
    }
}
