/*
 * Runs the employee-settings lookup against a real database that the class fixture prepares once
 * for all cases. The fixture finds the setup script, runs it with bash and takes a connection
 * string from the single line it prints. It then recreates and seeds an Employees table with two
 * rows. Each case asks User for one employee's default-email-client flag using the fixture's
 * connection parameters.
 */
using System;
using System.Diagnostics;
using System.IO;
using CaliberData;
using Xunit;
using static AlmeVo.Enums;

namespace UserLibrary.Tests
{
    // A database of its own on the local PostgreSQL that the OleDb stand-in opens
    // (stubs/OleDb/start-db.sh), holding the employees' settings.
    public class EmployeesDatabase
    {
        public readonly ConnectionParameters Cp = new ConnectionParameters("Provider=SQLOLEDB;Server=sqlhost.example;Database=CALIBER;UID=caliber;PWD=pw", "http:////wsCaliber.asmx",
            ConnectionTypes.DirectOnly, new SharedObjects.Usr { RefID = 1 });

        public EmployeesDatabase()
        {
            string dir = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(dir, "stubs/OleDb/start-db.sh"))) dir = Path.GetDirectoryName(dir.TrimEnd('/'));
            var psi = new ProcessStartInfo("bash", Path.Combine(dir, "stubs/OleDb/start-db.sh")) { UseShellExecute = false, RedirectStandardOutput = true };
            psi.EnvironmentVariables["CALIBER_PGDB"] = "userlibrary";
            var p = Process.Start(psi);
            string line = p.StandardOutput.ReadToEnd().Trim();
            p.WaitForExit();
            // Keeps what follows the first single quote and trims a trailing quote, so printed
            // output of the form NAME='value' yields value.
            Environment.SetEnvironmentVariable("CALIBER_PGSQL", line.Substring(line.IndexOf('\'') + 1).TrimEnd('\''));
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);

            string er = "";
            Assert.True(new Data(Cp).ExecuteSQL("DROP TABLE IF EXISTS Employees; CREATE TABLE Employees (EmployeeID int, UseDefaultEmailClient boolean);" +
                " INSERT INTO Employees VALUES (5, true); INSERT INTO Employees VALUES (6, false)", ref er), er);
        }
    }

    public class UserTests : IClassFixture<EmployeesDatabase>
    {
        private readonly EmployeesDatabase db;
        public UserTests(EmployeesDatabase db) { this.db = db; }

        [Theory]
        [InlineData(5, true)]
        [InlineData(6, false)]
        [InlineData(9, false)]
        public void UseDefaultEmailClient_ReadsTheEmployeesSetting(int employeeID, bool uses)
        {
            string eMsg = "";
            // Employee 9 has no row, so its expected false covers the missing-employee case.
            Assert.Equal(uses, new User().UseDefaultEmailClient(db.Cp, employeeID, ref eMsg));
        }
    }
}
