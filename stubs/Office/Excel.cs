// Stand-in for Microsoft.Office.Interop.Excel (the Excel automation objects); no Excel is to be had here.
// Only the members the project's files call. A workbook opened from an HTML or XML file keeps its
// text; SaveAs writes that text to the new path. A workbook made with Workbooks.Add keeps its sheets'
// cells, and SaveAs writes them as an Excel XML (SpreadsheetML) workbook.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlWindowState { xlMaximized = -4137, xlMinimized = -4140, xlNormal = -4143 }
    public enum XlHAlign { xlHAlignGeneral = 1, xlHAlignCenter = -4108, xlHAlignLeft = -4131, xlHAlignRight = -4152 }
    public enum XlPageOrientation { xlPortrait = 1, xlLandscape = 2 }
    public enum XlBordersIndex { xlDiagonalDown = 5, xlDiagonalUp = 6, xlEdgeLeft = 7, xlEdgeTop = 8, xlEdgeBottom = 9, xlEdgeRight = 10, xlInsideVertical = 11, xlInsideHorizontal = 12 }
    public enum XlColorIndex { xlColorIndexAutomatic = -4105, xlColorIndexNone = -4142 }
    public enum XlBorderWeight { xlHairline = 1, xlThin = 2, xlMedium = -4138, xlThick = 4 }
    public enum XlLineStyle { xlLineStyleNone = -4142, xlContinuous = 1, xlDash = -4115, xlDot = -4118, xlDouble = -4119 }

    public enum XlFileFormat
    {
        xlExcel9795 = 43,
        xlOpenXMLWorkbook = 51,
        xlExcel8 = 56
    }

    [System.Runtime.InteropServices.ProgId("Excel.Application")]
    [System.Runtime.InteropServices.Guid("00024500-0000-0000-C000-000000000046")]
    public class Application
    {
        public Application() { Workbooks = new Workbooks(); }
        public bool DisplayAlerts { get; set; } = true;
        public string Version { get; } = "16.0";
        public Workbooks Workbooks { get; }
        public XlWindowState WindowState { get; set; } = XlWindowState.xlNormal;
        public bool Visible { get; set; }
        public void Quit() { Workbooks.Close(); }
        /// <summary>The first sheet of the workbook opened or added last.</summary>
        public object ActiveSheet => Workbooks.Active?.Worksheets[1];
        public Window ActiveWindow => new Window(this);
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

        /// <summary>A new workbook with one empty sheet.</summary>
        public Workbook Add(object Template = null)
        {
            var wb = new Workbook();
            open.Add(wb);
            return wb;
        }

        public void Close() { open.Clear(); }
        internal Workbook Active => open.Count > 0 ? open[open.Count - 1] : null;
    }

    public class Workbook
    {
        private readonly string text;
        internal Workbook(string text) { this.text = text; Worksheets = new Sheets(new Worksheet(text)); }
        internal Workbook() { Worksheets = new Sheets(new Worksheet(null) { Name = "Sheet1" }); }
        public Sheets Worksheets { get; }
        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null) { }

        /// <summary>An opened workbook writes its text back; a new one writes its sheets' cells as an Excel XML workbook.</summary>
        public void SaveAs(string Filename, object FileFormat = null)
        {
            if (text != null) { File.WriteAllText(Filename, text); return; }
            var sb = new System.Text.StringBuilder();
            sb.Append("<?xml version=\"1.0\"?>\n<?mso-application progid=\"Excel.Sheet\"?>\n");
            sb.Append("<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">\n");
            foreach (var ws in Worksheets.All) ws.WriteXml(sb);
            sb.Append("</Workbook>\n");
            File.WriteAllText(Filename, sb.ToString());
        }
    }

    public class Sheets
    {
        private readonly List<Worksheet> sheets = new List<Worksheet>();
        internal Sheets(params Worksheet[] items) { sheets.AddRange(items); foreach (var ws in items) ws.Owner = this; }
        internal void Remove(Worksheet ws) => sheets.Remove(ws);
        /// <summary>One-based, as in Excel.</summary>
        public Worksheet this[object index] => sheets[Convert.ToInt32(index) - 1];
        internal IEnumerable<Worksheet> All => sheets;
        public int Count => sheets.Count;
        /// <summary>Shows the sheets' pictures in a print preview window.</summary>
        public void PrintPreview(object EnableChanges = null) => SheetPrinting.Preview(sheets);
        /// <summary>A new empty sheet, put before the first one as Excel puts it before the active sheet.</summary>
        public object Add(object Before = null, object After = null, object Count = null, object Type = null)
        {
            var ws = new Worksheet(null) { Name = "Sheet" + (sheets.Count + 1), Owner = this };
            sheets.Insert(0, ws);
            return ws;
        }
    }

    public class Worksheet
    {
        private readonly string text;
        private readonly SortedDictionary<int, SortedDictionary<int, Range>> cells = new SortedDictionary<int, SortedDictionary<int, Range>>();
        private readonly SortedDictionary<int, Range> columns = new SortedDictionary<int, Range>();
        internal Worksheet(string text) { this.text = text; UsedRange = new Range(); }
        public Range UsedRange { get; }
        public Shapes Shapes { get; } = new Shapes();
        public string Name { get; set; } = "";
        internal Sheets Owner { get; set; }
        /// <summary>Takes the sheet out of its workbook.</summary>
        public void Delete() => Owner?.Remove(this);

        /// <summary>The cell at a one-based row and column.</summary>
        public Range Cells(object RowIndex, object ColumnIndex)
        {
            int r = Convert.ToInt32(RowIndex), c = Convert.ToInt32(ColumnIndex);
            if (!cells.TryGetValue(r, out var row)) cells[r] = row = new SortedDictionary<int, Range>();
            if (!row.TryGetValue(c, out var cell)) row[c] = cell = new Range { Row = r, Column = c };
            return cell;
        }

        /// <summary>The print settings of the sheet.</summary>
        public PageSetup PageSetup { get; } = new PageSetup();

        /// <summary>The block of cells from Cell1 to Cell2 (two cells of this sheet); its formatting goes to each of them.</summary>
        public Range Range(object Cell1, object Cell2 = null)
        {
            // An address such as "A1:D1" names both corner cells.
            if (Cell1 is string addr) { var ends = addr.Split(':'); Cell1 = At(ends[0]); if (Cell2 == null && ends.Length > 1) Cell2 = At(ends[1]); }
            Range a = (Range)Cell1, b = (Range)(Cell2 ?? Cell1);
            var block = new Range();
            for (int r = Math.Min(a.Row, b.Row); r <= Math.Max(a.Row, b.Row); r++)
                for (int c = Math.Min(a.Column, b.Column); c <= Math.Max(a.Column, b.Column); c++)
                    block.Parts.Add(Cells(r, c));
            block.Font.Targets.AddRange(block.Parts.ConvertAll(p => p.Font));
            block.Interior.Targets.AddRange(block.Parts.ConvertAll(p => p.Interior));
            block.Borders.Targets.AddRange(block.Parts.ConvertAll(p => p.Borders));
            return block;
        }

        /// <summary>The one-based row (a column index given with it is not used): its formatting goes to each cell written in that row so far.</summary>
        public Range Rows(object RowIndex, object ColumnIndex = null)
        {
            int r = Convert.ToInt32(RowIndex);
            var row = new Range { Row = r };
            if (cells.TryGetValue(r, out var rowCells)) row.Parts.AddRange(rowCells.Values);
            row.Font.Targets.AddRange(row.Parts.ConvertAll(p => p.Font));
            row.Interior.Targets.AddRange(row.Parts.ConvertAll(p => p.Interior));
            row.Borders.Targets.AddRange(row.Parts.ConvertAll(p => p.Borders));
            return row;
        }

        /// <summary>The one-based column, for its width and alignment.</summary>
        public Range Columns(object ColumnIndex)
        {
            // A letter address ("A:D") gives its first column.
            int c = ColumnIndex is string letters ? ColumnNumber(letters.Split(':')[0]) : Convert.ToInt32(ColumnIndex);
            if (!columns.TryGetValue(c, out var col)) columns[c] = col = new Range();
            return col;
        }

        /// <summary>All the sheet's columns (those given a width or alignment so far), for fitting their widths.</summary>
        public Range Columns()
        {
            var all = new Range();
            all.Parts.AddRange(columns.Values);
            return all;
        }

        static int ColumnNumber(string letters)
        {
            int c = 0;
            foreach (char ch in letters.ToUpperInvariant()) if (char.IsLetter(ch)) c = c * 26 + (ch - 'A' + 1);
            return c;
        }

        Range At(string a1) => Cells(int.Parse(new string(a1.Where(char.IsDigit).ToArray())), ColumnNumber(a1));

        internal void WriteXml(System.Text.StringBuilder sb)
        {
            string esc(string s) => System.Security.SecurityElement.Escape(s ?? "");
            sb.Append("<Worksheet ss:Name=\"").Append(esc(Name)).Append("\"><Table>\n");
            foreach (var col in columns)
                sb.Append("<Column ss:Index=\"").Append(col.Key).Append("\" ss:Width=\"").Append(Convert.ToDouble(col.Value.ColumnWidth ?? 8.43) * 7).Append("\"/>\n");
            foreach (var row in cells)
            {
                sb.Append("<Row ss:Index=\"").Append(row.Key).Append("\">");
                foreach (var cell in row.Value)
                {
                    // A leading apostrophe marks literal text, as in Excel; it is not part of the value.
                    var v = Convert.ToString(cell.Value.FormulaR1C1 ?? cell.Value.Value) ?? "";
                    if (v.StartsWith("'")) v = v.Substring(1);
                    sb.Append("<Cell ss:Index=\"").Append(cell.Key).Append("\"");
                    if (cell.Value.MergeAcross > 0) sb.Append(" ss:MergeAcross=\"").Append(cell.Value.MergeAcross).Append("\"");
                    sb.Append("><Data ss:Type=\"String\">").Append(esc(v)).Append("</Data></Cell>");
                }
                sb.Append("</Row>\n");
            }
            sb.Append("</Table></Worksheet>\n");
        }

        public void SaveAs(string Filename, object FileFormat = null, object Password = null, object WriteResPassword = null, object ReadOnlyRecommended = null,
            object CreateBackup = null, object AddToMru = null, object TextCodepage = null, object TextVisualLayout = null, object Local = null)
        {
            File.WriteAllText(Filename, text);
        }
    }

    public class Range
    {
        public object FormulaR1C1 { get; set; }
        public object Value { get; set; }
        public object ColumnWidth { get; set; }
        public object HorizontalAlignment { get; set; }
        public Range EntireColumn => this;
        internal int Row, Column;
        /// <summary>The cells of a block made by Worksheet.Range (empty for a single cell).</summary>
        internal readonly List<Range> Parts = new List<Range>();
        /// <summary>How many cells to the right this cell spans after Merge.</summary>
        internal int MergeAcross;
        public Font Font { get; } = new Font();
        public Interior Interior { get; } = new Interior();
        public Borders Borders { get; } = new Borders();
        /// <summary>Joins the cells of each row of the block into its first cell.</summary>
        public void Merge()
        {
            foreach (var row in Parts.GroupBy(p => p.Row))
            {
                var first = row.OrderBy(p => p.Column).First();
                first.MergeAcross = row.Count() - 1;
            }
        }
        /// <summary>Column widths are not kept by this stand-in, so there is nothing to fit.</summary>
        public object AutoFit() => true;
        /// <summary>Selecting shows in an Excel window only, and there is none here.</summary>
        public object Select() => true;
    }

    /// <summary>Character formatting of a cell or block; set on a block it goes to each cell.</summary>
    public class Font
    {
        internal readonly List<Font> Targets = new List<Font>();
        object color, size, underline, bold;
        public object Color { get => color; set { color = value; foreach (var t in Targets) t.Color = value; } }
        public object Size { get => size; set { size = value; foreach (var t in Targets) t.Size = value; } }
        public object Underline { get => underline; set { underline = value; foreach (var t in Targets) t.Underline = value; } }
        public object Bold { get => bold; set { bold = value; foreach (var t in Targets) t.Bold = value; } }
    }

    public class Interior
    {
        internal readonly List<Interior> Targets = new List<Interior>();
        object color;
        public object Color { get => color; set { color = value; foreach (var t in Targets) t.Color = value; } }
    }

    public class Borders
    {
        internal readonly List<Borders> Targets = new List<Borders>();
        object lineStyle, colorIndex, weight;
        public object LineStyle { get => lineStyle; set { lineStyle = value; foreach (var t in Targets) t.LineStyle = value; } }
        public object ColorIndex { get => colorIndex; set { colorIndex = value; foreach (var t in Targets) t.ColorIndex = value; } }
        public object Weight { get => weight; set { weight = value; foreach (var t in Targets) t.Weight = value; } }
        readonly Dictionary<XlBordersIndex, Borders> edges = new Dictionary<XlBordersIndex, Borders>();
        /// <summary>One edge's border; set on a block it goes to that edge of each cell.</summary>
        public Borders this[XlBordersIndex index]
        {
            get
            {
                if (!edges.TryGetValue(index, out var edge))
                {
                    edge = new Borders();
                    foreach (var t in Targets) edge.Targets.Add(t[index]);
                    edges[index] = edge;
                }
                return edge;
            }
        }
    }

    public class PageSetup
    {
        public string PrintTitleRows { get; set; } = "";
        public XlPageOrientation Orientation { get; set; } = XlPageOrientation.xlPortrait;
        public string LeftHeader { get; set; } = "";
        public string CenterHeader { get; set; } = "";
        public string RightHeader { get; set; } = "";
        public string LeftFooter { get; set; } = "";
        public string CenterFooter { get; set; } = "";
        public string RightFooter { get; set; } = "";
        public object PrintQuality { get; set; }
        public bool CenterHorizontally { get; set; }
        public bool CenterVertically { get; set; }
        public bool Draft { get; set; }
        public bool BlackAndWhite { get; set; }
        public object Zoom { get; set; } = 100;
        public object FitToPagesWide { get; set; } = 1;
        public object FitToPagesTall { get; set; } = 1;
        public Page EvenPage { get; } = new Page();
        public Page FirstPage { get; } = new Page();
    }
}
