using System;
using System.Data;
using System.IO;
using CaliberFieldCodes;
using Xunit;

namespace CaliberFieldCodes.Tests
{
    public class FieldCodeTests
    {
        private static DataRow Row(object id, object violation, object code)
        {
            var t = new DataTable();
            foreach (var c in new[] { "ID", "Violation", "WorkOrder", "Statement", "Delinquency", "Architectural", "Miscellaneous", "Code", "Description", "IsImage", "vDisplayOrder", "woDisplayOrder" })
                t.Columns.Add(c, typeof(object));
            var r = t.NewRow();
            foreach (DataColumn c in t.Columns) r[c] = DBNull.Value;
            r["ID"] = id; r["Violation"] = violation; r["Code"] = code;
            return r;
        }

        [Fact]
        public void RowValuesAreReadAndNullsDefault()
        {
            var f = new FieldCode(Row(5, true, "<<OwnerName>>"));
            Assert.Equal(5, f.ID);
            Assert.True(f.Violation);
            Assert.False(f.WorkOrder);
            Assert.Equal("<<OwnerName>>", f.ToString());

            var empty = new FieldCode(Row(DBNull.Value, DBNull.Value, DBNull.Value));
            Assert.Equal(0, empty.ID);
            Assert.False(empty.Violation);
            Assert.Equal("", empty.ToString());
        }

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
