// Stand-in for Microsoft.Office.Interop.Excel (the Excel automation objects); no Excel is to be had here.
// Only the members the project's files call. A workbook opened from an HTML or XML file keeps its
// text; SaveAs writes that text to the new path.
using System;
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlFileFormat
    {
        xlExcel9795 = 43,
        xlOpenXMLWorkbook = 51
    }

    [System.Runtime.InteropServices.ProgId("Excel.Application")]
    [System.Runtime.InteropServices.Guid("00024500-0000-0000-C000-000000000046")]
    public class Application
    {
        public Application() { Workbooks = new Workbooks(); }
        public bool DisplayAlerts { get; set; } = true;
        public string Version { get; } = "16.0";
        public Workbooks Workbooks { get; }
        public void Quit() { Workbooks.Close(); }
    }

    public class Workbooks
    {
        private readonly List<Workbook> open = new List<Workbook>();

        public Workbook OpenXML(string Filename)
        {
            var wb = new Workbook(File.ReadAllText(Filename));
            open.Add(wb);
            return wb;
        }

        public void Close() { open.Clear(); }
    }

    public class Workbook
    {
        internal Workbook(string text) { Worksheets = new Sheets(new Worksheet(text)); }
        public Sheets Worksheets { get; }
        public void Close(object SaveChanges, object Filename, object RouteWorkbook) { }
    }

    public class Sheets
    {
        private readonly List<Worksheet> sheets = new List<Worksheet>();
        internal Sheets(params Worksheet[] items) { sheets.AddRange(items); }
        /// <summary>One-based, as in Excel.</summary>
        public Worksheet this[object index] => sheets[Convert.ToInt32(index) - 1];
    }

    public class Worksheet
    {
        private readonly string text;
        internal Worksheet(string text) { this.text = text; UsedRange = new Range(); }
        public Range UsedRange { get; }

        public void SaveAs(string Filename, object FileFormat, object Password, object WriteResPassword, object ReadOnlyRecommended,
            object CreateBackup, object AddToMru, object TextCodepage, object TextVisualLayout, object Local)
        {
            File.WriteAllText(Filename, text);
        }
    }

    public class Range
    {
        public Range EntireColumn => this;
        /// <summary>Column widths are not kept by this stand-in, so there is nothing to fit.</summary>
        public object AutoFit() => true;
    }
}
