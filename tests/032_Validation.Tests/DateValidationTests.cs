/*
 * Checks DateValidation, which accepts a posting date only within a set number of days of an
 * original date, leaves ErrorMessage empty exactly when the date passes, and lets listed
 * AllowedDates through.
 */
using System;
using Validation;
using Xunit;

namespace Validation.Tests
{
    public class DateValidationTests
    {
        [Theory]
        [InlineData(30, 10, 0, true)]
        [InlineData(30, 45, 0, false)]
        [InlineData(30, -45, 0, false)]
        [InlineData(30, 10, -50, false)]
        [InlineData(30, 100, 100, true)]
        [InlineData(0, 1000, 0, true)]
        public void PostingDateIsCheckedAgainstTheLimit(int limit, int postDays, int origDays, bool expected)
        {
            var v = new DateValidation(limit);
            // Row four fails because the posting date is 60 days after the original, beyond 30.
            // Row five passes at 100 days out because the count starts at the original date. A
            // limit of 0 lets 1000 days through.
            var ok = v.ValidateDate(DateTime.Today.AddDays(postDays).AddHours(9), DateTime.Today.AddDays(origDays));
            Assert.Equal(expected, ok);
            Assert.Equal(expected, v.ErrorMessage == "");
        }

        [Fact]
        public void MessageNamesTheDateTheLimitCountsFrom()
        {
            var v = new DateValidation(30);
            var orig = DateTime.Today.AddDays(-50);
            v.ValidateDate(DateTime.Today.AddDays(10), orig);
            Assert.Contains("30 days from " + orig.ToShortDateString(), v.ErrorMessage);
            v.ValidateDate(DateTime.Today.AddDays(45), DateTime.Today);
            Assert.Contains("30 days from today", v.ErrorMessage);
        }

        [Fact]
        public void AllowedDatePassesOnlyAtItsExactTime()
        {
            var v = new DateValidation(30);
            var allowed = DateTime.Today.AddDays(90).AddHours(8);
            v.AllowedDates.Add(allowed);
            Assert.True(v.ValidateDate(allowed, DateTime.Today));
            Assert.False(v.ValidateDate(allowed.AddMinutes(1), DateTime.Today));
        }
    }
}
