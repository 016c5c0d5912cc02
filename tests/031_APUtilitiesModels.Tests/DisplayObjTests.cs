using APUtilities.Models;
using Xunit;

namespace APUtilitiesModels.Tests
{
    public class DisplayObjTests
    {
        [Theory]
        [InlineData(null, "N/A")]
        [InlineData("", "")]
        [InlineData("Client1", "Client1")]
        public void ToStringShowsNameOrNA(string name, string expected)
        {
            Assert.Equal(expected, new DisplayObj(1, name).ToString());
        }
    }
}
