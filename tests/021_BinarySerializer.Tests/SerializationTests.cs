/*
 * Checks round trips through BinaryFormatter, the JSON DataTable converter and the binary type
 * helper, plus quote handling for CSV fields. Each test writes a value out, reads it back and
 * compares the parts that must survive.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using Newtonsoft.Json;
using Xunit;

namespace BinarySerializer.Tests
{
    public class SerializationTests
    {
        [Fact]
        public void CachedUser_KeepsItsCostCenterLimits()
        {
            var u = new Usr(5, UserTypes.Employee, "pat", "pw")
            {
                AllCostCenters = false,
                AssignedCostCenters = new List<int> { 3, 7 },
                DivisionIDs = new System.Collections.ArrayList { 2 }
            };
            var bf = new BinaryFormatter();
            using (var ms = new MemoryStream())
            {
                bf.Serialize(ms, u);
                // Serialize leaves the stream at its end, so it must be rewound before Deserialize
                // can read.
                ms.Position = 0;
                var back = (Usr)bf.Deserialize(ms);
                Assert.False(back.AllCostCenters);
                Assert.Equal(new[] { 3, 7 }, back.AssignedCostCenters);
                // The ArrayList holds a boxed int, so it is compared as an object array.
                Assert.Equal(new object[] { 2 }, back.DivisionIDs.ToArray());
            }
        }

        [Fact]
        public void TableWithUtcDates_IsSentAndLeftAsItWas()
        {
            var dt = new DataTable("T");
            dt.Columns.Add("Posted", typeof(DateTime)).DateTimeMode = DataSetDateTime.Utc;
            dt.Rows.Add(new DateTime(2024, 3, 5, 10, 30, 0, DateTimeKind.Utc));

            string json = JsonConvert.SerializeObject(dt, new DataSetOrTableConverter());
            var back = JsonConvert.DeserializeObject<DataTable>(json, new DataSetOrTableConverter());

            // The read-back value is compared with a DateTime of the same clock time and
            // unspecified kind; DateTime equality ignores Kind, so only the ticks have to match.
            Assert.Equal(new DateTime(2024, 3, 5, 10, 30, 0), (DateTime)back.Rows[0]["Posted"]);
            // This asserts on the source table: serializing must not change its column's
            // DateTimeMode.
            Assert.Equal(DataSetDateTime.Utc, dt.Columns["Posted"].DateTimeMode);
        }

        [Fact]
        public void TypeValue_ComesBackFromBinaryContent()
        {
            Assert.Equal(typeof(int), typeof(int).ToBinaryContent().FromBinaryContent());
        }

        [Fact]
        public void CsvFields_DoubleInnerQuotes()
        {
            // Inner quotes are doubled and the whole value is wrapped in quotes; dblQNullCond
            // wraps only when a quote is present and turns null into an empty string.
            Assert.Equal("\"say \"\"hi\"\"\"", xNullFunctions.dblQNull("say \"hi\""));
            Assert.Equal("\"6\"\" pipe\"", xNullFunctions.dblQNullCond("6\" pipe"));
            Assert.Equal("plain", xNullFunctions.dblQNullCond("plain"));
            Assert.Equal("", xNullFunctions.dblQNullCond(null));
        }
    }
}
