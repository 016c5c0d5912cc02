/*
 * Checks that ViolationReport builds its three pick lists from the data interfaces it is given,
 * each headed by a catch-all entry. One stub class serves as all three sources. It records the
 * reference ID passed for inspectors and returns fixed dictionaries, so the test can compare whole
 * lists.
 */
using System.Collections.Generic;
using CaliberData;
using Xunit;

namespace Reports.ReportingGroup.Tests
{
    public class ViolationReportTests
    {
        // The lists the report options form reads, as the data layer would give them.
        private sealed class Lists : IInspectorData, ICategoryData, IItemsData
        {
            /// <summary>
            /// Starts at -99 so that the later check for 5 shows GetInspectors was called with the
            /// constructor's fourth argument.
            /// </summary>
            public int AskedFor = -99;
            public IDictionary<int, string> GetInspectors(int refID) { AskedFor = refID; return new Dictionary<int, string> { { 8, "Dana Cruz" } }; }
            public IDictionary<int, string> GetCategories() => new Dictionary<int, string> { { 1, "Landscaping" }, { 2, "Parking" } };
            public IDictionary<int, string> GetItems(int categoryId) => new Dictionary<int, string> { { categoryId * 10, "item of " + categoryId } };
        }

        [Fact]
        public void EachListOffersAllFirst_TheInspectorsThenTheUser_TheRestComeFromTheData()
        {
            var lists = new Lists();

            var r = new ViolationReport(lists, lists, lists, 5, "Pat", "Lee");

            Assert.Equal(5, lists.AskedFor);
            // Inspectors use -1 for All and 0 for the current user, built from the first and last
            // name arguments, while categories and items use 0 for All.
            Assert.Equal(new Dictionary<int, string> { { -1, "All" }, { 0, "Me (Pat Lee)" }, { 8, "Dana Cruz" } }, r.Inspectors);
            Assert.Equal(new Dictionary<int, string> { { 0, "All" }, { 1, "Landscaping" }, { 2, "Parking" } }, r.Categories);
            // GetItems(2) returns key 2 * 10 = 20, so the list for category 2 is All at 0 followed
            // by that one item.
            Assert.Equal(new Dictionary<int, string> { { 0, "All" }, { 20, "item of 2" } }, r.Items(2));
        }
    }
}
