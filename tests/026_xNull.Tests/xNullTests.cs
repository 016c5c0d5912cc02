/*
 * Tests the tolerant conversions in xNull. Each helper maps null, DBNull and unparsable input to a
 * default value. With dir 1, several helpers return a query literal instead of a typed value.
 */
using System;
using Xunit;
using X = xNull.xNull;

namespace xNull.Tests
{
    public class xNullTests
    {
        /// <summary>
        /// Expecting 2 for 2.5 and 4 for 3.5 means halves round to the even integer; 1e12 is beyond
        /// int range and gives 0.
        /// </summary>
        public static TheoryData<object, int> IntCases => new TheoryData<object, int>
        {
            { null, 0 }, { DBNull.Value, 0 }, { "abc", 0 }, { 2.5, 2 }, { 3.5, 4 }, { 1e12, 0 }, { "17", 17 }
        };

        [Theory, MemberData(nameof(IntCases))]
        public void iNullConvertsOrGivesZero(object value, int expected)
        {
            Assert.Equal(expected, X.iNull(value));
        }

        [Theory]
        [InlineData(null, 0, true, "")]
        [InlineData(5, 0, true, "5")]
        [InlineData(null, 1, true, "NULL")]
        [InlineData(null, 1, false, "''")]
        [InlineData("O'Brien", 1, true, "'O''Brien'")]
        public void sNullGivesTextOrQueryLiteral(object value, int dir, bool allowNull, string expected)
        {
            Assert.Equal(expected, X.sNull(value, dir, allowNull));
        }

        [Fact]
        public void dNullGivesDateOrQueryLiteral()
        {
            Assert.Equal(DateTime.MinValue, X.dNull(null));
            Assert.Equal(DateTime.MinValue, X.dNull(DBNull.Value));
            // With dir 1, null maps to a fixed default literal, and any date is written in quotes
            // as yyyyMMdd HH:mm:ss.
            Assert.Equal("'20000101 00:00:00'", X.dNull(null, 1));
            Assert.Equal("'20240305 14:07:09'", X.dNull(new DateTime(2024, 3, 5, 14, 7, 9), 1));
        }

        [Theory]
        [InlineData(null, 0, false)]
        [InlineData("TRUE", 0, true)]
        [InlineData("yes", 0, false)]
        [InlineData(0.6, 1, true)]
        [InlineData(0.4, 1, false)]
        [InlineData(-3, 1, true)]
        [InlineData("abc", 1, false)]
        public void bNullReadsBooleansAndNumbers(object value, int dir, bool expected)
        {
            Assert.Equal(expected, X.bNull(value, dir));
        }

        [Fact]
        public void decNullGivesZeroForNullAndBadValues()
        {
            Assert.Equal(0m, X.decNull(DBNull.Value));
            // Unparsable text gives 0 with dir 1, and a double such as 12.5 converts exactly to
            // the decimal.
            Assert.Equal(0m, X.decNull("abc", 1));
            Assert.Equal(12.5m, X.decNull(12.5));
        }
    }
}
