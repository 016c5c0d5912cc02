using System;
using APStatic.Enums;
using Caliber.GLModels;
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
        public void FailedSaveIsReportedNotThrown()
        {
            var save = new SaveFunctionsData(new GLGenericConnectionInfo("", "", 5, 3, "ann", "", "Ann"));
            int id = 7;
            string msg = "";
            Assert.False(save.SaveGLRecord(0, 1, 12, 7, DateTime.Today, APEnums.GLSources.AP, true, 10m, 0, "d", false, 0, "", false, ref id, ref msg));
            Assert.Equal("Error saving GL Entry to the database.", msg);
            Assert.Equal(7, id);
        }
    }
}
