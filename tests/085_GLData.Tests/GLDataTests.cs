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

        // A direct connection whose data host does not answer (the OleDb stand-in's database
        // setting names a closed port): the save is refused with the data layer's message, not thrown.
        [Fact]
        public void FailedSaveIsReportedNotThrown()
        {
            var setting = Environment.GetEnvironmentVariable("CALIBER_PGSQL");
            Environment.SetEnvironmentVariable("CALIBER_PGSQL", "Host=127.0.0.1;Port=1;Username=postgres;Database=none");
            try
            {
                var save = new SaveFunctionsData(new GLGenericConnectionInfo("Provider=SQLOLEDB;Server=gl;Database=GL;UID=u;PWD=p", "", 1, 3, "ann", "", "Ann"));
                int id = 7;
                string msg = "";
                Assert.False(save.SaveGLRecord(0, 1, 12, 7, DateTime.Today, APEnums.GLSources.AP, true, 10m, 0, "d", false, 0, "", false, ref id, ref msg));
                Assert.Equal("Direct connection failed for the following reason:  Unable to open connection.", msg);
                Assert.Equal(7, id);
            }
            finally { Environment.SetEnvironmentVariable("CALIBER_PGSQL", setting); }
        }
    }
}
