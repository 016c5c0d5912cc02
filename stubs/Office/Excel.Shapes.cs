// Stand-in for Microsoft.Office.Interop.Excel (the Excel automation objects): a sheet's pictures, its page
// header/footer settings and the window's print preview, drawn with WinForms printing.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>The pictures put on a sheet.</summary>
    public class Shapes
    {
        internal readonly List<Shape> Items = new List<Shape>();
        public int Count => Items.Count;

        /// <summary>A picture from a file; saved with the document, its image is read now so the file may be deleted.</summary>
        public Shape AddPicture(string Filename, MsoTriState LinkToFile, MsoTriState SaveWithDocument, float Left, float Top, float Width = -1, float Height = -1)
        {
            Image img;
            using (var fs = File.OpenRead(Filename)) using (var src = Image.FromStream(fs)) img = new Bitmap(src);
            var s = new Shape { Image = img, Left = Left, Top = Top, Width = Width < 0 ? img.Width : Width, Height = Height < 0 ? img.Height : Height };
            Items.Add(s);
            return s;
        }
    }

    public class Shape
    {
        internal Image Image;
        public float Left { get; set; }
        public float Top { get; set; }
        public float Width { get; set; }
        public float Height { get; set; }
    }

    public class HeaderFooter
    {
        public string Text { get; set; } = "";
    }

    /// <summary>The headers and footers of even or first pages.</summary>
    public class Page
    {
        public HeaderFooter LeftHeader { get; } = new HeaderFooter();
        public HeaderFooter CenterHeader { get; } = new HeaderFooter();
        public HeaderFooter RightHeader { get; } = new HeaderFooter();
        public HeaderFooter LeftFooter { get; } = new HeaderFooter();
        public HeaderFooter CenterFooter { get; } = new HeaderFooter();
        public HeaderFooter RightFooter { get; } = new HeaderFooter();
    }

    /// <summary>The workbook window of the application: its selected sheets are those of the active workbook.</summary>
    public class Window
    {
        private readonly Application app;
        internal Window(Application app) { this.app = app; }
        public Sheets SelectedSheets => app.Workbooks.Active?.Worksheets;
    }

    internal static class SheetPrinting
    {
        /// <summary>Shows the sheets' pictures one sheet a page, fitted to the page (FitToPages) and centred as the page setup says.</summary>
        internal static void Preview(IEnumerable<Worksheet> sheets)
        {
            var list = new List<Worksheet>(sheets);
            int next = 0;
            using (var doc = new PrintDocument())
            using (var dlg = new System.Windows.Forms.PrintPreviewDialog { Document = doc })
            {
                doc.BeginPrint += (s, e) => next = 0;
                doc.QueryPageSettings += (s, e) => e.PageSettings.Landscape = list.Count > next && list[next].PageSetup.Orientation == XlPageOrientation.xlLandscape;
                doc.PrintPage += (s, e) =>
                {
                    var ws = list[next++];
                    var ps = ws.PageSetup;
                    var area = e.MarginBounds;
                    foreach (var shape in ws.Shapes.Items)
                    {
                        float scale = Math.Min(1f, Math.Min(area.Width / shape.Width, area.Height / shape.Height));
                        float w = shape.Width * scale, h = shape.Height * scale;
                        float x = ps.CenterHorizontally ? area.Left + (area.Width - w) / 2 : area.Left + shape.Left * scale;
                        float y = ps.CenterVertically ? area.Top + (area.Height - h) / 2 : area.Top + shape.Top * scale;
                        e.Graphics.DrawImage(shape.Image, x, y, w, h);
                    }
                    e.HasMorePages = next < list.Count;
                };
                dlg.ShowDialog();
            }
        }
    }
}
