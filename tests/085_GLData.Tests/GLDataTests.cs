using System.Data;
using Caliber.Models.General;
using GLData;
using Xunit;

namespace GLData.Tests
{
    public class GLDataTests
    {
        // the program starts its logging before any data object is made
        public GLDataTests()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", key => null);
        }

        [Fact]
        public void TransactionIsLoadedByItsID()
        {
            var p = new LoadFunctionsData(new UserConnection("", "", 5, 3, "ann", "", "Ann")).GetParams_LoadGLTransactionFromID(12);
            var only = Assert.Single(p);
            Assert.Equal("@GLTransactionID", only.ParameterName);
            Assert.Equal(12, only.Value);
            Assert.Equal(ParameterDirection.Input, only.Direction);
        }
    }
}
