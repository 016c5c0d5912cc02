using System;
using System.Diagnostics;
using System.IO;

namespace APApplicationLayer.Tests
{
    /// <summary>
    /// The local data host the program's direct connection reaches (stubs/OleDb), with its tables,
    /// procedures and sample data: set up by db/setup.sh unless CALIBER_PGSQL already names one.
    /// </summary>
    public class LocalDatabase
    {
        public const string ConnectionString = "Provider=SQLOLEDB;Server=sqlhost.example;Database=CALIBER;UID=caliber;PWD=pw";
        public readonly CaliberData.Data Data;

        public LocalDatabase()
        {
            if (string.IsNullOrEmpty(Environment.GetEnvironmentVariable("CALIBER_PGSQL")))
            {
                var dir = AppDomain.CurrentDomain.BaseDirectory;
                while (!File.Exists(Path.Combine(dir, "db/setup.sh"))) dir = Path.GetDirectoryName(dir.TrimEnd('/'));
                var p = Process.Start(new ProcessStartInfo("bash", Path.Combine(dir, "db/setup.sh") + " sample") { UseShellExecute = false, RedirectStandardOutput = true });
                var line = p.StandardOutput.ReadToEnd().Trim();
                p.WaitForExit();
                Environment.SetEnvironmentVariable("CALIBER_PGSQL", line.Substring(line.IndexOf('\'') + 1).TrimEnd('\''));
            }
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", key => null);
            Data = new CaliberData.Data(ConnectionString, "http:////wsCaliber.asmx", AlmeVo.Enums.ConnectionTypes.DirectOnly);
        }
    }
}
