/*
 * Checks how ApGlSetting turns a flag string into its Include properties, one character per
 * position, and which string lengths it refuses.
 */
using System;
using Telmevia.Base.Models;
using Xunit;

namespace TelmeviaBaseModels.Tests
{
    public class ApGlSettingTests
    {

        [Fact]
        public void EachPositionSetsItsFlagAndOnlyOneCountsAsOn()
        {
            // Positions map in order to payment string, payee, check number, invoice number, line
            // description and invoice amount; only '1' counts as on, so 'x' reads as off.
            var s = new ApGlSetting("1x0110");
            Assert.True(s.IncludePaymentString);
            Assert.False(s.IncludePayee);
            Assert.False(s.IncludeCheckNumber);
            Assert.True(s.IncludeInvoiceNumber);
            Assert.True(s.IncludeLineItemDescription);
            Assert.False(s.IncludeInvoiceAmount);
            Assert.Null(new ApGlSetting("11111").IncludeInvoiceAmount);
        }

        [Fact]
        public void MissingOrShortFlagsAreRejected()
        {
            Assert.Throws<ArgumentNullException>(() => new ApGlSetting(""));
            Assert.Throws<ArgumentException>(() => new ApGlSetting("1011"));
        }
    }
}
