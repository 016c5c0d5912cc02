/*
 * Checks that Address.ToString prints a street-only address without a trailing line break, and
 * adds the country on its own line only when one is set.
 */
using Caliber.Models.General;
using Xunit;

namespace Caliber.Models.Tests
{
    public class AddressTests
    {
        [Theory]
        [InlineData(null, "12 Main St")]
        [InlineData("Canada", "12 Main St\r\nCanada")]
        public void StreetOnlyAddressEndsWithItsLastPart(string country, string printed)
        {
            // With a null country the street is the last part, so nothing follows it. With a
            // country, a CRLF comes before the country.
            Assert.Equal(printed, new Address { Address1 = "12 Main St", Country = country }.ToString());
        }
    }
}
