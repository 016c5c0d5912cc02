/*
 * Checks that a saved field-code collection loads back and replaces whatever the loading
 * collection held. Save writes fc.bin in the user's personal folder, so the test keeps any
 * existing file and restores it in finally, or deletes the new one.
 */
using System;
using System.Data;
using System.IO;
using CaliberFieldCodes;
using Xunit;

namespace CaliberFieldCodes.Tests
{
    public class FieldCodeTests
    {
        [Fact]
        public void SavedCollectionLoadsBack()
        {
            var file = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\fc.bin";
            var keep = File.Exists(file) ? File.ReadAllBytes(file) : null;
            try
            {
                var col = new FieldCodeCollection();
                col.Add(new FieldCode { ID = 1, Code = "A", Statement = true });
                col.Add(new FieldCode { ID = 2, Code = "B" });
                col.Save();

                var back = new FieldCodeCollection();
                back.Add(new FieldCode { Code = "stale" });
                back.Load();
                // The count is 2, not 3: the stale item added before Load does not survive it.
                Assert.Equal(2, back.Count);
                var first = (FieldCode)back.Items[0];
                Assert.Equal("A", first.Code);
                Assert.True(first.Statement);
            }
            finally
            {
                if (keep != null) File.WriteAllBytes(file, keep); else File.Delete(file);
            }
        }
    }
}
