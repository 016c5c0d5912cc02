// Stand-in for the DevExpress WinForms suite: DevExpress.XtraReports.UI export (XtraReport.ExportToPdf).
// Lays the report's bands out top to bottom on letter pages inside its margins: each label's text in its
// place, a chart's data as one line per series point; pages are drawn with System.Drawing and written to
// PDF with PDFsharp.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using DevExpress.XtraPrinting;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace DevExpress.XtraReports.UI
{
    public partial class XtraReport
    {
        // Report units are hundredths of an inch; pages are drawn at 100 dpi, one pixel a unit.
        const int PageWidth = 850, PageHeight = 1100;

        public void ExportToPdf(string path)
        {
            using (var fs = File.Create(path)) ExportToPdf(fs);
        }

        public void ExportToPdf(Stream stream)
        {
            var pages = new List<Bitmap>();
            Graphics g = null;
            float y = 0, bottom = PageHeight - Margins.Bottom;
            void NewPage()
            {
                g?.Dispose();
                var bmp = new Bitmap(PageWidth, PageHeight);
                bmp.SetResolution(100, 100);
                pages.Add(bmp);
                g = Graphics.FromImage(bmp);
                g.Clear(Color.White);
                y = Margins.Top;
            }
            NewPage();
            foreach (var band in Bands.Where(b => !(b is TopMarginBand) && !(b is BottomMarginBand)))
            {
                if (y + band.HeightF > bottom && y > Margins.Top) NewPage();
                float top = y, end = y + band.HeightF;
                foreach (var c in band.Controls.Where(c => !(c is XRChart)))
                    using (var font = FontOf(c))
                        g.DrawString(c.Text ?? "", font, Brushes.Black, new RectangleF(Margins.Left + c.LocationFloat.X, top + c.LocationFloat.Y, c.SizeF.Width, c.SizeF.Height), FormatOf(c.TextAlignment));
                foreach (var chart in band.Controls.OfType<XRChart>())
                    using (var font = FontOf(chart))
                    {
                        float ly = top + chart.LocationFloat.Y, lh = font.GetHeight(g);
                        foreach (var line in ChartLines(chart))
                        {
                            if (ly + lh > bottom) { NewPage(); ly = y; top = y - chart.LocationFloat.Y; }
                            g.DrawString(line, font, Brushes.Black, Margins.Left + chart.LocationFloat.X, ly);
                            ly += lh;
                        }
                        end = Math.Max(Math.Max(end, top + band.HeightF), ly);
                    }
                y = end;
            }
            g.Dispose();

            var doc = new PdfDocument();
            foreach (var bmp in pages)
            {
                var page = doc.AddPage();
                page.Width = XUnit.FromInch(PageWidth / 100.0);
                page.Height = XUnit.FromInch(PageHeight / 100.0);
                using (var ms = new MemoryStream())
                {
                    bmp.Save(ms, ImageFormat.Png);
                    ms.Position = 0;
                    using (var gfx = XGraphics.FromPdfPage(page))
                    using (var img = XImage.FromStream(ms))
                        gfx.DrawImage(img, 0, 0, page.Width.Point, page.Height.Point);
                }
                bmp.Dispose();
            }
            doc.Save(stream, false);
        }

        /// <summary>The chart's data: for each series its name, then "argument: value" for each point.</summary>
        static IEnumerable<string> ChartLines(XRChart chart)
        {
            foreach (var s in chart.SeriesSerializable)
            {
                yield return s.Name ?? "";
                foreach (var p in s.DataPoints(chart.DataSource)) yield return "    " + p.Key + ": " + p.Value;
            }
        }

        Font FontOf(XRControl c)
        {
            var f = string.IsNullOrEmpty(c.StyleName) ? null : StyleSheet[c.StyleName]?.Font;
            return f?.ToFont() ?? new Font(FontFamily.GenericSansSerif, 9f);
        }

        static StringFormat FormatOf(TextAlignment a)
        {
            var f = new StringFormat();
            var n = a.ToString();
            f.Alignment = n.EndsWith("Center") ? StringAlignment.Center : n.EndsWith("Right") ? StringAlignment.Far : StringAlignment.Near;
            f.LineAlignment = n.StartsWith("Middle") ? StringAlignment.Center : n.StartsWith("Bottom") ? StringAlignment.Far : StringAlignment.Near;
            return f;
        }
    }
}
