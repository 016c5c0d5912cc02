// Stand-in for PdfiumViewer: PdfDocument. The document is read with PdfPig (page count, page sizes in points);
// a page is rendered on a white image of the asked size, its text drawn where the page places it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using UglyToad.PdfPig;

namespace PdfiumViewer
{
    public sealed class PdfDocument : IDisposable
    {
        private readonly UglyToad.PdfPig.PdfDocument _doc;

        private PdfDocument(UglyToad.PdfPig.PdfDocument doc)
        {
            _doc = doc;
            PageSizes = Enumerable.Range(1, doc.NumberOfPages)
                .Select(n => { var p = doc.GetPage(n); return new SizeF((float)p.Width, (float)p.Height); })
                .ToList().AsReadOnly();
        }

        public static PdfDocument Load(Stream stream)
        {
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            return new PdfDocument(UglyToad.PdfPig.PdfDocument.Open(ms.ToArray()));
        }

        public int PageCount => _doc.NumberOfPages;

        /// <summary>Each page's size in points (1/72 inch), index 0 for the first page.</summary>
        public IList<SizeF> PageSizes { get; }

        /// <summary>Draws page (0-based) on a width x height image at the given resolution.</summary>
        public Image Render(int page, int width, int height, float dpiX, float dpiY, bool forPrinting)
        {
            var size = PageSizes[page];
            var bmp = new Bitmap(Math.Max(1, width), Math.Max(1, height));
            bmp.SetResolution(dpiX, dpiY);
            float sx = width / size.Width, sy = height / size.Height;
            using (var g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                foreach (var word in _doc.GetPage(page + 1).GetWords())
                {
                    var box = word.BoundingBox;
                    float em = Math.Max(1f, (float)box.Height * sy);
                    using (var font = new Font(FontFamily.GenericSansSerif, em, GraphicsUnit.Pixel))
                        g.DrawString(word.Text, font, Brushes.Black, (float)box.Left * sx, height - (float)box.Top * sy);
                }
            }
            return bmp;
        }

        public void Dispose() => _doc.Dispose();
    }
}
