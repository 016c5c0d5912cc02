// Part of the OleDb stand-in: an Excel connection (Jet/ACE with "Excel ..." extended properties)
// reads the workbook (.xls or .xlsx) through ExcelDataReader. As the Excel driver does: each sheet is
// a table named "Sheet$" ('My Sheet$' where the name has other than letters, digits and _), listed
// in name order; HDR=Yes (the default) takes the first row as column names, else F1, F2, ...; a
// column holding only numbers, dates or true/false keeps that type, any other is text.
// Commands read "SELECT * | columns FROM [Sheet$]"; the workbook is not written.
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using ExcelDataReader;

namespace System.Data.OleDb
{
    internal sealed class ExcelBackend : OleDbBackend
    {
        private readonly string _file;
        private readonly Dictionary<string, DataTable> _sheets = new Dictionary<string, DataTable>(StringComparer.OrdinalIgnoreCase);

        public static bool IsWorkbook(string file)
        {
            var ext = Path.GetExtension(file ?? "").ToLowerInvariant();
            return ext == ".xls" || ext == ".xlsx" || ext == ".xlsm" || ext == ".xlsb";
        }

        public ExcelBackend(string file, string extendedProperties)
        {
            _file = file;
            var props = new DbConnectionStringBuilder { ConnectionString = extendedProperties.Replace("Excel ", "Excel=") };
            bool header = !props.TryGetValue("HDR", out var hdr) || !string.Equals(Convert.ToString(hdr), "No", StringComparison.OrdinalIgnoreCase);
            if (!File.Exists(file)) throw new OleDbException($"Could not find file '{file}'.");
            using (var stream = File.Open(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (var reader = ExcelReaderFactory.CreateReader(stream))
            {
                do
                {
                    var rows = new List<object[]>();
                    while (reader.Read())
                    {
                        var row = new object[reader.FieldCount];
                        for (int i = 0; i < row.Length; i++) row[i] = Blank(reader.GetValue(i)) ? null : reader.GetValue(i);
                        rows.Add(row);
                    }
                    _sheets[reader.Name] = ToTable(reader.Name, rows, header);
                } while (reader.NextResult());
            }
        }

        public override string Database => _file;
        public override string ServerVersion => "04.00.0000";
        public override DbTransaction BeginTransaction(IsolationLevel level) => throw new OleDbException("Transactions are not served on a workbook.");
        public override int ExecuteNonQuery(OleDbCommand command) => throw new OleDbException("Operation must use an updateable query.");
        public override void Dispose() { }

        public override DataTable GetTables(object[] restrictions) =>
            TablesRowset(_sheets.Keys.Select(TableName).OrderBy(n => n, StringComparer.OrdinalIgnoreCase).Select(n => ((string)null, (string)null, n, "TABLE")), restrictions);

        public override DbDataReader ExecuteReader(OleDbCommand command, CommandBehavior behavior)
        {
            // Only a SELECT of columns from one sheet is read: a WHERE or ORDER BY clause, or a
            // cell range such as [Sheet1$A1:C9], fails here, where the Excel driver runs them.
            var m = Regex.Match(command.CommandText, @"^\s*select\s+(?<cols>.+?)\s+from\s+(?<table>\[[^\]]+\]|`[^`]+`|\S+)\s*;?\s*$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (!m.Success) throw new OleDbException($"This workbook reader runs only SELECT ... FROM [Sheet$]: {command.CommandText}");
            var name = m.Groups["table"].Value.Trim('[', ']', '`').Trim('\'');
            if (!name.EndsWith("$") || !_sheets.TryGetValue(name.Substring(0, name.Length - 1), out var sheet))
                throw new OleDbException($"The Microsoft Access database engine could not find the object '{name}'. Make sure the object exists and that you spell its name and the path name correctly.");
            var cols = m.Groups["cols"].Value.Trim();
            if (cols == "*") return sheet.CreateDataReader();
            var names = cols.Split(',').Select(c => c.Trim().Trim('[', ']', '`')).ToArray();
            foreach (var c in names)
                if (!sheet.Columns.Contains(c)) throw new OleDbException("No value given for one or more required parameters.");
            return new DataView(sheet).ToTable(sheet.TableName, false, names).CreateDataReader();
        }

        private static string TableName(string sheet) => Regex.IsMatch(sheet, @"^\w+$") ? sheet + "$" : "'" + sheet + "$'";

        private static bool Blank(object v) => v == null || v is DBNull || v is string s && s.Length == 0;

        private static DataTable ToTable(string name, List<object[]> rows, bool header)
        {
            while (rows.Count > 0 && rows[rows.Count - 1].All(v => v == null)) rows.RemoveAt(rows.Count - 1);
            int width = rows.Count == 0 ? 0 : rows.Max(r => Array.FindLastIndex(r, v => v != null) + 1);
            var data = header ? rows.Skip(1).ToList() : rows;
            var table = new DataTable(name);
            for (int c = 0; c < width; c++)
            {
                var title = header && rows.Count > 0 && c < rows[0].Length ? Convert.ToString(rows[0][c], CultureInfo.CurrentCulture) : null;
                if (string.IsNullOrEmpty(title)) title = "F" + (c + 1);
                while (table.Columns.Contains(title)) title += (c + 1);
                // A column's type comes from every data row, and only when all of them share one
                // type, where the Excel driver guesses from the first rows (eight by default) by
                // the type most of them hold.
                var types = data.Select(r => c < r.Length ? r[c] : null).Where(v => v != null).Select(v => v.GetType()).Distinct().ToList();
                table.Columns.Add(title, types.Count == 1 && (types[0] == typeof(double) || types[0] == typeof(DateTime) || types[0] == typeof(bool)) ? types[0] : typeof(string));
            }
            foreach (var r in data)
            {
                var values = new object[width];
                for (int c = 0; c < width; c++)
                {
                    var v = c < r.Length ? r[c] : null;
                    values[c] = v == null ? DBNull.Value : table.Columns[c].DataType == typeof(string) ? Convert.ToString(v, CultureInfo.CurrentCulture) : v;
                }
                table.Rows.Add(values);
            }
            return table;
        }
    }
}
