/*
 * Checks, without a database, how compliance objects read data rows and how they fill SqlParameter
 * lists. A helper builds a one-row table from a comma-separated column list and alternating
 * name/value pairs. Violation and KBCategory are built from such rows, while ViolationFine is
 * built from plain properties, and each test asserts on the resulting values or parameters.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Xunit;

namespace ComplianceMaintenance.Tests
{
    public class ComplianceTests
    {
        const string ViolationColumns = "ViolationID,ViolationNumber,ClientID,GroupID,UnitID,UnitAccountID,KBCatID,CategoryName,KBItemID,ItemName,InspectorID,ViolationDate,Description,Source,AppealDate,Status,UseDefaultNP,requiredAction,OverrideRequiredAction,CreatedBy,ClosedDate,ViolationActionID,Print,Latitude,Longitude,NextActionDate,DueDate,ActionCount,ActualStatus,StatusText,StatusSort,PicRecCount";

        /// <summary>
        /// Every column is typed object so any test value fits, and columns not named in
        /// namesAndValues stay DBNull; an odd-length pairs array runs past its end on the last
        /// index.
        /// </summary>
        static DataRow Row(string columns, params object[] namesAndValues)
        {
            var t = new DataTable();
            foreach (var c in columns.Split(',')) t.Columns.Add(c, typeof(object));
            var r = t.NewRow();
            for (int i = 0; i < namesAndValues.Length; i += 2) r[(string)namesAndValues[i]] = namesAndValues[i + 1];
            t.Rows.Add(r);
            return r;
        }

        [Theory]
        [InlineData("12,40", new[] { 12, 40 })]
        [InlineData("", new int[0])]
        [InlineData("12,x,40", new[] { 12 })]
        public void ViolationReadsArcIdsUpToTheFirstBadEntry(string arcIds, int[] expected)
        {
            // ArcIDS and OpenArcCount are appended to the shared column list only here. The third
            // case expects reading to stop at x, so 40 after it is lost. ArcItemCount is asserted
            // as 2 from OpenArcCount, not from how many ids parsed.
            var v = new Violation(Row(ViolationColumns + ",ArcIDS,OpenArcCount",
                "ViolationID", 7, "ArcIDS", arcIds, "OpenArcCount", 2, "Status", 1));
            Assert.Equal(expected, v.ArchitecturalItemIDs);
            Assert.Equal(2, v.ArcItemCount);
            Assert.Equal(7, v.ViolationID);
        }

        [Fact]
        public void ViolationParamsSendNotDeletedAndReturnNewId()
        {
            string err = null;
            var ps = new Violation().DBParams(3, ref err).Cast<SqlParameter>().ToList();
            Assert.Equal(false, ps.Single(p => p.ParameterName == "@IsDeleted").Value);
            Assert.Equal(ParameterDirection.InputOutput, ps.Single(p => p.ParameterName == "@NewID").Direction);
            Assert.Equal(3, ps.Single(p => p.ParameterName == "@UserID").Value);
        }

        [Fact]
        public void FineParamsSizeAuthorByItsTextAndOutputByLength()
        {
            var f = new ViolationFine { Author = "Smith", Amount = 25m };
            var ps = f.LoadDBParams(1).Cast<SqlParameter>().ToList();
            // The expected Size 5 is the character count of the author text set above.
            Assert.Equal(5, ps.Single(p => p.ParameterName == "@Author").Size);
            Assert.Equal(ParameterDirection.Output, ps.Single(p => p.ParameterName == "@NewID").Direction);
        }

        [Fact]
        public void CategoryTakesOnlyItsOwnItems()
        {
            var items = new DataTable();
            items.Columns.Add("KBCatID", typeof(int));
            foreach (var c in "KBItemID,ItemName,RequiredAction,OverrideRequiredAction".Split(',')) items.Columns.Add(c);
            // Each row fills only the first three columns. Category 5 owns the first and third
            // rows, so the expected Lawn, Paint shows items are filtered by KBCatID and kept in
            // table order.
            items.Rows.Add(5, 1, "Lawn"); items.Rows.Add(6, 2, "Trash"); items.Rows.Add(5, 3, "Paint");
            var cat = new KBCategory(Row("KBCatID,CategoryName", "KBCatID", 5, "CategoryName", "Grounds"), items);
            Assert.Equal(new[] { "Lawn", "Paint" }, cat.KBItems.Select(i => i.ItemName));
        }
    }
}
