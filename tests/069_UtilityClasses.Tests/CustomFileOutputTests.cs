/*
 * Runs a full custom-file output over an in-memory client table and checks the written text line
 * by line. A file definition with headers, a footer and line returns gets three column settings
 * added out of position order. OutputFile writes to a temp path, using a second table of account
 * rows for the clients, and reports failure through its ref error string, which the assertion
 * shows.
 */
using System;
using System.Data;
using System.IO;
using Xunit;
using static AlmeVo.Enums;

namespace UtilityClasses.Tests
{
    public class CustomFileOutputTests
    {
        /// <summary>
        /// The server uses the reserved .invalid domain, so it names no reachable host.
        /// </summary>
        private static readonly CaliberDataProperties Cdp = new CaliberDataProperties("Provider=SQLOLEDB;Server=nodb.invalid", "", ConnectionTypes.DirectOnly);

        // the program starts its logging before any data object is made
        public CustomFileOutputTests()
        {
            // xUnit makes a new instance for each test, so the IsInitialized guard keeps logging
            // from being started twice.
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        }

        private static CustomFileColumnSetting Col(string data, int pos)
        {
            return new CustomFileColumnSetting(Cdp, 0) { DataColumnName = data, ColumnName = data, Position = pos };
        }

        [Fact]
        public void TheValidationFileHasOneLinePerAccountNumberBetweenHeaderAndFooter()
        {
            var ds = new DataSet();
            var c = ds.Tables.Add("Clients");
            foreach (var n in new[] { "ClientID", "GroupID", "AccountNumber", "LockBoxID", "LastName1", "Balance", "Hold", "AccountNumbersRun" }) c.Columns.Add(n);
            c.Rows.Add(1, 1, "1001", "LB1", "Smith", "12.5", false, false);
            var ta = new DataSet().Tables.Add("TA");
            foreach (var n in new[] { "ClientID", "TAcctID", "IsDefault", "SystemTAcctID" }) ta.Columns.Add(n);
            // Client 1 has two TA rows: default account 1 and account 3. With
            // NineAndTenDefaultOnly the expected output has two data lines for the one client,
            // 1001 and 1001-01.
            ta.Rows.Add(1, 1, true, "1"); ta.Rows.Add(1, 3, false, "3");

            var f = new CustomFile(0, Cdp) { Delimiter = ",", HeadersEnabled = true, UseDefaultHeaders = true, FootersEnabled = true,
                FooterString = "T[RowCount]/[UnitCount]", LineReturnsEnabled = true, AccountNumberType = AccountNumberTypes.NineAndTenDefaultOnly };
            // NumericParse turns the text "12.5" into 1250 in the output.
            var bal = Col("Balance", 3); bal.TransformType = TransFormTypes.NumericParse;
            // "Smith" is padded on the right with * to the fixed length 7, giving "Smith**".
            var name = Col("LastName1", 2); name.FieldLengthType = FieldLengthTypes.Fixed; name.FieldLength = 7; name.FillChar = "*"; name.FillType = FillTypes.Right;
            // Added as positions 3, 2, 1; the expected lines put them in position order:
            // AccountNumber, LastName1, Balance.
            f.Columns.AddRange(new[] { bal, name, Col("AccountNumber", 1) });

            string path = Path.GetTempFileName(), err = "";
            Assert.True(new CustomFileOutput(f, 5, Cdp, 1).OutputFile(path, ds, ta.DataSet, "", "", ConnectionTypes.DirectOnly, ref err), err);
            // The default header lists the data column names. The footer's [RowCount] and
            // [UnitCount] become 2 data lines and 1 client, giving "T2/1".
            Assert.Equal(new[] { "AccountNumber,LastName1,Balance", "1001,Smith**,1250", "1001-01,Smith**,1250", "T2/1" }, File.ReadAllLines(path));
        }
    }
}
