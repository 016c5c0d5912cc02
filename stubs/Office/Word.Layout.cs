// Stand-in for Microsoft.Office.Interop.Word (continued): page setup, ranges, tables, inline pictures and the
// _Application/_Document interfaces. No Word is to be had here, so there is no page layout: a range is a span
// of positions in the document, a table and its cells are kept in memory, an inline picture takes its size from
// the image file. Inserting a break or another file into a document needs Word and throws NotSupportedException.
using System;
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Office.Interop.Word
{
    public enum WdBreakType { wdSectionBreakNextPage = 2, wdSectionBreakContinuous = 3, wdPageBreak = 7 }
    public enum WdCollapseDirection { wdCollapseEnd = 0, wdCollapseStart = 1 }
    public enum WdAutoFitBehavior { wdAutoFitFixed = 0, wdAutoFitContent = 1, wdAutoFitWindow = 2 }
    public enum WdParagraphAlignment { wdAlignParagraphLeft = 0, wdAlignParagraphCenter = 1, wdAlignParagraphRight = 2, wdAlignParagraphJustify = 3 }

    public interface _Application
    {
        Documents Documents { get; }
        void Quit(object SaveChanges = null);
    }

    public interface _Document
    {
        void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null);
        void SaveAs(object FileName, object FileFormat = null);
        Range Range(object Start = null, object End = null);
    }

    public partial class Application : _Application { }

    public partial class Document : _Document
    {
        /// <summary>Margins in points; Word's default is one inch.</summary>
        public PageSetup PageSetup { get; } = new PageSetup();
        /// <summary>The text typed into the document's ranges and cells.</summary>
        internal readonly System.Text.StringBuilder Text = new System.Text.StringBuilder();
        /// <summary>True until the document is changed after it was opened or saved.</summary>
        public bool Saved { get; internal set; } = true;
        public Range Content => new Range(this, 0, Text.Length);
        public Range Range(object Start = null, object End = null) =>
            new Range(this, Start == null ? 0 : Convert.ToInt32(Start), End == null ? Text.Length : Convert.ToInt32(End));
        public void SaveAs(object FileName, object FileFormat = null) { SaveAs2(FileName, FileFormat); Saved = true; }
        public Tables Tables { get; } = new Tables();
        public InlineShapes InlineShapes => new InlineShapes(this);
        /// <summary>The pictures placed in the document, in the order they were added.</summary>
        internal readonly List<InlineShape> Pictures = new List<InlineShape>();
        /// <summary>Printing in the background or not: either way the document is printed as PrintOut() does.</summary>
        public void PrintOut(object Background) => PrintOut();
    }

    public class PageSetup
    {
        public float LeftMargin { get; set; } = 72f;
        public float RightMargin { get; set; } = 72f;
        public float TopMargin { get; set; } = 72f;
        public float BottomMargin { get; set; } = 72f;
    }

    public partial class Range
    {
        private readonly Document doc;
        public Range() { }
        internal Range(Document doc, int start, int end) { this.doc = doc; Start = start; End = end; }
        public int Start { get; set; }
        public int End { get; set; }
        public ParagraphFormat ParagraphFormat { get; } = new ParagraphFormat();
        public void Collapse(object Direction = null)
        {
            if (Direction != null && (WdCollapseDirection)Convert.ToInt32(Direction) == WdCollapseDirection.wdCollapseEnd) Start = End;
            else End = Start;
        }
        /// <summary>Adds the text after the range and widens the range over it.</summary>
        public void InsertAfter(string Text)
        {
            if (doc != null) { doc.Text.Insert(Math.Min(End, doc.Text.Length), Text); doc.Saved = false; }
            End += Text.Length;
        }
        public void InsertBreak(object Type = null) { throw new NotSupportedException("Inserting a page or section break needs Microsoft Word."); }
        public void InsertFile(string FileName) { throw new NotSupportedException("Inserting the document " + FileName + " needs Microsoft Word."); }
    }

    public partial class ParagraphFormat
    {
        public WdParagraphAlignment Alignment { get; set; }
    }

    public class Tables
    {
        private readonly List<Table> list = new List<Table>();
        public int Count => list.Count;
        public Table Add(Range Range, int NumRows, int NumColumns)
        {
            var t = new Table(Range, NumRows, NumColumns);
            list.Add(t);
            return t;
        }
    }

    /// <summary>A grid of cells; Cell is one-based, as in Word.</summary>
    public class Table
    {
        private readonly Cell[,] cells;
        internal Table(Range range, int rows, int cols)
        {
            Range = range;
            cells = new Cell[rows, cols];
            for (int r = 0; r < rows; r++) for (int c = 0; c < cols; c++) cells[r, c] = new Cell();
        }
        public Range Range { get; }
        public bool AllowAutoFit { get; set; }
        public WdAutoFitBehavior AutoFit { get; private set; } = WdAutoFitBehavior.wdAutoFitFixed;
        public void AutoFitBehavior(WdAutoFitBehavior Behavior) { AutoFit = Behavior; }
        public Cell Cell(int Row, int Column) => cells[Row - 1, Column - 1];
    }

    public class Cell
    {
        public Range Range { get; } = new Range();
    }

    public class InlineShapes
    {
        private readonly Document doc;
        internal InlineShapes(Document doc) { this.doc = doc; }
        /// <summary>Places the picture at the range; its size in points comes from the image file. A picture that
        /// System.Drawing saved (it keeps a backslash in the name as it stands) is read back the same way.</summary>
        public InlineShape AddPicture(string FileName, object LinkToFile = null, object SaveWithDocument = null, object Range = null)
        {
            using (var img = File.Exists(FileName) ? System.Drawing.Image.FromFile(FileName) : new System.Drawing.Bitmap(FileName))
            {
                var at = Range as Range ?? doc.Content;
                doc.Saved = false;
                var shape = new InlineShape(at, img.Width * 72f / img.HorizontalResolution, img.Height * 72f / img.VerticalResolution);
                doc.Pictures.Add(shape);
                return shape;
            }
        }
        public int Count => doc.Pictures.Count;
        /// <summary>One-based, as in Word.</summary>
        public InlineShape this[int Index] => doc.Pictures[Index - 1];
    }

    public class InlineShape
    {
        internal InlineShape(Range range, float width, float height) { Range = range; Width = width; Height = height; }
        public Range Range { get; }
        public float Width { get; set; }
        public float Height { get; set; }
    }
}
