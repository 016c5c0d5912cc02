/*
 * Runs the error logger against a real local database and reads back the rows it writes.
 * ErrorLogDatabase is an xUnit class fixture built once for DatabaseLogTests. It starts the
 * database with a shell script and points the settings folder at a new temp directory. It then
 * saves a connection there and creates the log table and the procedure the logger calls. The test
 * clears the table, logs one exception that has an inner one and one that has no reference, and
 * compares the rows.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using CaliberData;
using Xunit;
using static AlmeVo.Enums;

namespace ErrorReporting.Tests
{
    // The program's saved connection (in a settings folder of its own) names a database of its own
    // on the local PostgreSQL that the OleDb stand-in opens (stubs/OleDb/start-db.sh); there the
    // procedure InsertGeneralErrorLog writes each row it gets into error_log.
    public class ErrorLogDatabase
    {
        /// <summary>
        /// Opened after the connection is saved, and shared by every test through the fixture.
        /// </summary>
        public readonly Data Data;

        public ErrorLogDatabase()
        {
            // Walks up the parent folders from the build output until one holds the script.
            string dir = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(dir, "stubs/OleDb/start-db.sh"))) dir = Path.GetDirectoryName(dir.TrimEnd('/'));
            var psi = new ProcessStartInfo("bash", Path.Combine(dir, "stubs/OleDb/start-db.sh")) { UseShellExecute = false, RedirectStandardOutput = true };
            // CALIBER_PGDB names the database the script prepares.
            psi.EnvironmentVariables["CALIBER_PGDB"] = "errorreporting";
            var p = Process.Start(psi);
            string line = p.StandardOutput.ReadToEnd().Trim();
            p.WaitForExit();
            // The script's whole trimmed output is taken. Everything after its first single quote,
            // minus the closing quote, becomes CALIBER_PGSQL: for output of the form name='value',
            // only value is kept.
            Environment.SetEnvironmentVariable("CALIBER_PGSQL", line.Substring(line.IndexOf('\'') + 1).TrimEnd('\''));
            // A GUID-named folder per run keeps settings saved by other runs out of reach.
            string home = Path.Combine(Path.GetTempPath(), "errlog-home-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(home);
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home);
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);

            string er = "";
            var saved = new ConnectionSettings { ConnectionString = "Provider=SQLOLEDB;Server=sqlhost.example;Database=CALIBER;UID=caliber;PWD=pw", ConnectionType = ConnectionTypes.DirectOnly };
            // This must come before new Data(), which is built with no arguments and so relies on
            // the saved connection.
            Assert.True(saved.Save(ref er), er);
            Data = new Data();
            // The table's columns follow the function's parameter order, because the INSERT gives
            // no column list.
            Assert.True(Data.ExecuteSQL("DROP TABLE IF EXISTS error_log; CREATE TABLE error_log (reftype int, refid int, errormessage text, stacktrace text, additionalinfo text, userid int, machinename text, machineuser text);" +
                " CREATE OR REPLACE FUNCTION InsertGeneralErrorLog(a int, b int, c varchar, d varchar, e varchar, f int, g varchar, h varchar) RETURNS void" +
                " AS 'INSERT INTO error_log VALUES (a, b, c, d, e, f, g, h)' LANGUAGE sql", ref er), er);
        }
    }

    public class DatabaseLogTests : IClassFixture<ErrorLogDatabase>
    {
        private readonly ErrorLogDatabase db;
        /// <summary>
        /// xUnit passes the same fixture instance to each test in the class.
        /// </summary>
        public DatabaseLogTests(ErrorLogDatabase db) { this.db = db; }

        [Fact]
        public void LogError_WritesARowForTheErrorAndOneForEachInnerError()
        {
            Exception ex;
            // Throwing and catching gives the exception a stack trace; a newly created one has
            // none.
            try { throw new InvalidOperationException("Posting failed", new FormatException("bad date")); }
            catch (Exception e) { ex = e; }
            string er = "";
            // Clears rows left by earlier tests or runs, so the comparison sees only this test's
            // rows.
            Assert.True(db.Data.ExecuteSQL("DELETE FROM error_log", ref er), er);

            // Logged as object type Invoice, reference 42, extra info "batch 7", user 3.
            new Functions().LogError(ex, ObjectTypes.Invoice, 42, "batch 7", 3);
            // This overload takes no object type. Its expected row has the Site type and reference
            // 0.
            new Functions().LogError(new ArgumentException("no client"), "startup", 3);

            var ds = new DataSet();
            Assert.True(db.Data.SelectFill("SELECT reftype, refid, errormessage, stacktrace, additionalinfo, userid, machinename FROM error_log", "Log", ref ds, ref er), er);
            var rows = ds.Tables["Log"].Rows.Cast<DataRow>().Select(r => string.Join("|", r["reftype"], r["refid"], r["errormessage"], r["additionalinfo"], r["userid"], r["machinename"])).ToArray();
            // The outer and inner exceptions each get a row with the same reference, info and
            // user. The message is the exception's full type name, a colon and its text.
            Assert.Equal(new[]
            {
                $"{(int)ObjectTypes.Invoice}|42|System.InvalidOperationException: Posting failed|batch 7|3|{Environment.MachineName}",
                $"{(int)ObjectTypes.Invoice}|42|System.FormatException: bad date|batch 7|3|{Environment.MachineName}",
                $"{(int)ObjectTypes.Site}|0|System.ArgumentException: no client|startup|3|{Environment.MachineName}",
            }, rows);
            // The trace names this test method because the exception was thrown inside it.
            Assert.Contains("LogError_WritesARowForTheErrorAndOneForEachInnerError", (string)ds.Tables["Log"].Rows[0]["stacktrace"]);
        }
    }
}
