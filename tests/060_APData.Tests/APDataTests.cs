/*
 * Runs data-layer loaders against a local database loaded with sample data. The fixture runs the
 * setup script once for each test class that uses it, but only when CALIBER_PGSQL is unset. It
 * stores the connection string the script prints in that variable before building the
 * UserConnection that the loader tests use.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using Caliber.Models.General;
using Xunit;

namespace APData.Tests
{
    /// <summary>The local data host with its sample data (db/setup.sh), unless CALIBER_PGSQL already names one.</summary>
    public class LocalDatabase
    {
        public readonly UserConnection Connection;

        public LocalDatabase()
        {
            if (string.IsNullOrEmpty(Environment.GetEnvironmentVariable("CALIBER_PGSQL")))
            {
                var dir = AppDomain.CurrentDomain.BaseDirectory;
                while (!File.Exists(Path.Combine(dir, "db/setup.sh"))) dir = Path.GetDirectoryName(dir.TrimEnd('/'));
                var p = Process.Start(new ProcessStartInfo("bash", Path.Combine(dir, "db/setup.sh") + " sample") { UseShellExecute = false, RedirectStandardOutput = true });
                // The output is read to the end before waiting, so the child cannot block on a
                // full output pipe.
                var line = p.StandardOutput.ReadToEnd().Trim();
                p.WaitForExit();
                // Keeps the text after the first single quote and drops trailing quotes, so a line
                // x='abc' gives abc.
                Environment.SetEnvironmentVariable("CALIBER_PGSQL", line.Substring(line.IndexOf('\'') + 1).TrimEnd('\''));
            }
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", key => null);
            Connection = new UserConnection("Provider=SQLOLEDB;Server=sqlhost.example;Database=CALIBER;UID=caliber;PWD=pw", "http:////wsCaliber.asmx",
                (int)AlmeVo.Enums.ConnectionTypes.DirectOnly, 1, "maria", "pw", "Maria");
        }
    }

    public class APDataTests : IClassFixture<LocalDatabase>
    {
        private readonly LoadFunctionsData _load;

        public APDataTests(LocalDatabase db) { _load = new LoadFunctionsData(db.Connection); }

        // Callers read each loader's result by its fixed table name.
        [Fact]
        public void CompanySettingsComeInTheMgmtSettingsTable()
        {
            DataSet ds = _load.LoadMgmtCoSettings();
            // The first row of the MgmtSettings table holds the sample company's name.
            Assert.Equal("Lakeside Property Management", ds.Tables["MgmtSettings"].Rows[0]["Name"]);
        }

        [Fact]
        public void BudgetInfoNeedsAnAccount()
        {
            var ds = new DataSet();
            string msg = "";
            // Account ID 0 makes the loader return false and fill the message.
            Assert.False(_load.LoadGLAccountBudgetInfo(0, ref ds, ref msg));
            Assert.Equal("AccountID of 0 passed. Loading budget info failed.", msg);
        }
    }
}
