// Stand-in for Microsoft.Office.Interop.Word (continued): a document exported as PDF. No Word is to be had here,
// so there is no layout: the document's text is written with PDFsharp as plain text lines, one line of the
// text a line of the page (long lines are not wrapped), within the page setup's margins on Letter pages.
// The text stays readable in the file (WinAnsi, uncompressed), in the machine's sans-serif font.
using System;
using System.IO;
using System.Linq;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace Microsoft.Office.Interop.Word
{
    internal static class PdfText
    {
        public static void Write(string text, string fileName, PageSetup margins)
        {
            if (GlobalFontSettings.FontResolver == null) GlobalFontSettings.FontResolver = new SansResolver();
            var font = new XFont("Sans", 11, XFontStyleEx.Regular, new XPdfFontOptions(PdfFontEncoding.WinAnsi));
            var lines = (text ?? "").Replace("\r\n", "\n").Replace('\r', '\n').Split('\n');
            using (var doc = new PdfDocument())
            {
                doc.Options.CompressContentStreams = false;
                int at = 0;
                do
                {
                    var page = doc.AddPage();
                    page.Size = PdfSharp.PageSize.Letter;
                    double lh = font.GetHeight(), y = margins.TopMargin;
                    using (var g = XGraphics.FromPdfPage(page))
                        for (; at < lines.Length && y + lh <= page.Height.Point - margins.BottomMargin; at++, y += lh)
                            g.DrawString(lines[at], font, XBrushes.Black, margins.LeftMargin, y, XStringFormats.TopLeft);
                } while (at < lines.Length);
                doc.Save(fileName);
            }
        }

        /// <summary>Every family is the machine's DejaVu Sans (else the first TrueType font in /usr/share/fonts).</summary>
        private class SansResolver : IFontResolver
        {
            private static readonly string file = new[] { "DejaVuSans.ttf", "*.ttf" }
                .SelectMany(p => Directory.EnumerateFiles("/usr/share/fonts", p, SearchOption.AllDirectories)).First();
            public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic) => new FontResolverInfo("Sans");
            public byte[] GetFont(string faceName) => File.ReadAllBytes(file);
        }
    }
}
