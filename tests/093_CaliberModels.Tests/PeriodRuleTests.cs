/*
 * Builds a ClientClosingSetting from a one-row DataTable that holds a client's options and its AP,
 * AR and GL closing dates. It then checks that AllowPostingToThisPeriod accepts only postings
 * dated after the closing date for the given module, treats a missing date as never closed, and
 * refuses types it does not support.
 */
using System;
using System.Data;
using Caliber.Models.Settings;
using Xunit;
using static AlmeVo.Enums;

namespace Caliber.Models.Tests
{
    public class PeriodRuleTests
    {
        static ClientClosingSetting Setting(int usesCostCenters = 1)
        {
            var t = new DataTable();
            // The column names and types are the ones the ClientClosingSetting row constructor
            // reads. Integer options and dates get typed columns, not strings.
            foreach (var c in "ClientID UsesCostCenters CostCenters AppliedPaymentSortType ForceBudgetedGL".Split(' ')) t.Columns.Add(c, typeof(int));
            t.Columns.Add("RunAutoApplicationThroughToday", typeof(bool));
            foreach (var c in "APClosingDate ARClosingDate GLCLosingDate".Split(' ')) t.Columns.Add(c, typeof(DateTime));
            // The AR closing date is DBNull, which makes AR the never-closed module in the cases
            // below.
            t.Rows.Add(42, usesCostCenters, 2, 1, 2, true, new DateTime(2024, 2, 29), DBNull.Value, new DateTime(2024, 3, 31));
            return new ClientClosingSetting(t.Rows[0]);
        }

        /// <summary>
        /// A posting later in the day on the GL closing date is still refused, so only the date
        /// part is compared. The AP rows show the first day of the next month is allowed and an
        /// earlier month is not. An undefined enum value gets false.
        /// </summary>
        [Theory]
        [InlineData(ClosingTypes.GL, "2024-03-31 15:30", false)] // the closing day itself, at any time
        [InlineData(ClosingTypes.GL, "2024-04-01", true)]
        [InlineData(ClosingTypes.AP, "2024-03-01", true)]
        [InlineData(ClosingTypes.AP, "2024-02-01", false)]
        [InlineData(ClosingTypes.AR, "1990-01-01", true)]        // AR never closed
        [InlineData((ClosingTypes)7, "2030-01-01", false)]       // unsupported type
        public void PostingIsAllowedOnlyAfterTheClosingDate(ClosingTypes type, string posting, bool allowed)
        {
            Assert.Equal(allowed, Setting().AllowPostingToThisPeriod(type, DateTime.Parse(posting)));
        }
    }
}
