// Stand-in for EO.Pdf (PdfDocument, HtmlToPdf, bookmarks, images): the members the project's files call,
// built on PDFsharp. HTML is laid out as plain text lines, a page at a time.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using P = PdfSharp.Pdf;
using PI = PdfSharp.Pdf.IO;
using PD = PdfSharp.Drawing;

namespace EO.Pdf
{
    /// <summary>Licence registration: the stand-in needs none and keeps nothing.</summary>
    public static class Runtime
    {
        public static void AddLicense(string key) { }
    }

    public enum PdfPageMode { UseNone, UseOutlines, UseThumbs, FullScreen }
    public enum PdfDestFitMode { None, FitWidth, FitHeight, FitPage }

    /// <summary>Page sizes in inches.</summary>
    public static class PdfPageSizes
    {
        public static SizeF Letter => new SizeF(8.5f, 11f);
        public static SizeF Legal => new SizeF(8.5f, 14f);
    }

    public class PdfPage
    {
        private readonly PdfDocument owner;
        internal readonly int Index;
        internal PdfPage(PdfDocument owner, int index) { this.owner = owner; Index = index; }
        internal P.PdfPage Page => owner.Doc.Pages[Index];
        public PdfContentCollection Contents => new PdfContentCollection(this);
    }

    /// <summary>Carries the page that a render event is about.</summary>
    public class PdfPageEventArgs : EventArgs
    {
        public PdfPageEventArgs(PdfPage page) { Page = page; }
        public PdfPage Page { get; }
    }

    public class PdfContentCollection
    {
        private readonly PdfPage owner;
        internal PdfContentCollection(PdfPage owner) { this.owner = owner; }
        /// <summary>Draws the content on the page.</summary>
        public void Add(Contents.PdfContent content) { content.Draw(owner.Page); }
    }

    public class PdfPageCollection
    {
        private readonly PdfDocument doc;
        internal PdfPageCollection(PdfDocument doc) { this.doc = doc; }
        public int Count => doc.Doc.PageCount;
        public PdfPage this[int index] => index >= 0 && index < Count ? new PdfPage(doc, index) : throw new ArgumentOutOfRangeException(nameof(index));
        /// <summary>Adds a letter-size page.</summary>
        public PdfPage Add()
        {
            var p = doc.Doc.AddPage();
            p.Width = PD.XUnit.FromInch(8.5); p.Height = PD.XUnit.FromInch(11);
            return new PdfPage(doc, Count - 1);
        }
    }

    public class PdfDestination
    {
        public PdfPage Page { get; }
        public PdfDestFitMode FitMode { get; }
        public PdfDestination(PdfPage page, PdfDestFitMode mode) { Page = page; FitMode = mode; }
    }

    public class PdfBookmark
    {
        public string Text { get; set; }
        public PdfDestination Destination { get; set; }
        public PdfBookmark(string text) { Text = text; }
    }

    public class PdfBookmarkCollection : List<PdfBookmark> { }

    /// <summary>
    /// A PDF document. It stays open for changes after it is saved or merged: the stand-in writes
    /// it out and reads it back each time.
    /// </summary>
    public class PdfDocument
    {
        internal P.PdfDocument Doc;
        public PdfPageMode PageMode { get; set; }
        public PdfBookmarkCollection Bookmarks { get; } = new PdfBookmarkCollection();
        public PdfPageCollection Pages => new PdfPageCollection(this);

        public PdfDocument() { Doc = new P.PdfDocument(); }
        /// <summary>Opens a PDF file.</summary>
        public PdfDocument(string fileName) { Doc = PI.PdfReader.Open(fileName, PI.PdfDocumentOpenMode.Modify); }
        public PdfDocument(Stream stream) { Doc = PI.PdfReader.Open(stream, PI.PdfDocumentOpenMode.Modify); }

        /// <summary>A new document holding the pages of each document in order.</summary>
        public static PdfDocument Merge(params PdfDocument[] docs)
        {
            var merged = new PdfDocument();
            foreach (var d in docs)
            {
                if (d == null || d.Doc.PageCount == 0) continue;
                var src = PI.PdfReader.Open(new MemoryStream(d.Bytes()), PI.PdfDocumentOpenMode.Import);
                foreach (var page in src.Pages) merged.Doc.AddPage(page);
            }
            return merged;
        }

        // The document as written now; it is read back so it can still be changed.
        private byte[] Bytes()
        {
            if (Doc.PageCount == 0) Doc.AddPage();
            var ms = new MemoryStream();
            Doc.Save(ms, false);
            var bytes = ms.ToArray();
            Doc = PI.PdfReader.Open(new MemoryStream(bytes), PI.PdfDocumentOpenMode.Modify);
            return bytes;
        }

        private void WriteTo(Stream s)
        {
            var bytes = Bytes();
            if (Bookmarks.Count == 0 && PageMode != PdfPageMode.UseOutlines) { s.Write(bytes, 0, bytes.Length); return; }
            var doc = PI.PdfReader.Open(new MemoryStream(bytes), PI.PdfDocumentOpenMode.Modify);
            // Bookmarks are written as one flat list of outline entries that each just open a
            // page. The destination's FitMode is not passed on, while EO.Pdf uses it to size the
            // page in view.
            foreach (var b in Bookmarks)
                if (b.Destination != null) doc.Outlines.Add(b.Text, doc.Pages[Math.Min(b.Destination.Page.Index, doc.PageCount - 1)]);
            if (PageMode == PdfPageMode.UseOutlines) doc.PageMode = P.PdfPageMode.UseOutlines;
            doc.Save(s, false);
        }

        public void Save(string fileName) { using (var fs = File.Create(fileName)) WriteTo(fs); }
        public void Save(Stream stream) { WriteTo(stream); }
    }

    public class HtmlToPdfOptions
    {
        /// <summary>Page size in inches.</summary>
        public SizeF PageSize { get; set; } = PdfPageSizes.Letter;
        /// <summary>Area of the page written on, in inches.</summary>
        public RectangleF OutputArea { get; set; } = new RectangleF(1f, 1f, 6.5f, 9f);
        public string HeaderHtmlFormat { get; set; }
        public string FooterHtmlFormat { get; set; }
    }

    /// <summary>Converts HTML (a string, a file or a web address) to pages added to a PdfDocument.</summary>
    public static class HtmlToPdf
    {
        public static HtmlToPdfOptions Options { get; set; } = new HtmlToPdfOptions();

        /// <summary>
        /// Nothing is returned here, while EO.Pdf's ConvertUrl returns an HtmlToPdfResult as
        /// ConvertHtml does, so image locations found in a downloaded or local page are lost.
        /// </summary>
        public static void ConvertUrl(string url, PdfDocument doc)
        {
            string html;
            if (File.Exists(url)) html = File.ReadAllText(url);
            else if (url.StartsWith("file:", StringComparison.OrdinalIgnoreCase)) html = File.ReadAllText(new Uri(url).LocalPath);
            else using (var wc = new WebClient()) html = wc.DownloadString(url);
            ConvertHtml(html, doc);
        }

        /// <summary>Images (img tags) are laid out, not drawn: the result tells where each landed.</summary>
        public static HtmlToPdfResult ConvertHtml(string html, PdfDocument doc)
        {
            var result = new HtmlToPdfResult();
            var images = result.HtmlDocument.Elements;
            var lines = HtmlText.ToLines(HtmlText.MarkImages(html, images));
            // Only the first text line of the header and footer HTML is drawn, the same on every
            // page. Placeholders such as {page_number} and {total_pages}, which EO.Pdf fills in,
            // are written out as they stand.
            var header = HtmlText.ToLines(Options.HeaderHtmlFormat).FirstOrDefault();
            var footer = HtmlText.ToLines(Options.FooterHtmlFormat).FirstOrDefault();
            var area = Options.OutputArea;
            var font = new Font(FontFamily.GenericSansSerif, 9f);
            const int dpi = 150;
            int perPage;
            using (var b = new Bitmap(1, 1)) using (var g = Graphics.FromImage(b))
                perPage = Math.Max(1, (int)(area.Height * 72 / (g.MeasureString("Ag", font).Height * 72 / g.DpiY)));
            // An image takes as many (empty) lines as its height needs.
            for (int i = lines.Count - 1; i >= 0; i--)
                if (HtmlText.ImageAt(lines[i], images) is HtmlElement el)
                    lines.InsertRange(i + 1, Enumerable.Repeat("", Math.Max(0, (int)Math.Ceiling(el.Size.Height / (area.Height / perPage)) - 1)));
            int at = 0;
            do
            {
                var chunk = lines.Skip(at).Take(perPage).ToList();
                at += perPage;
                var page = doc.Doc.AddPage();
                page.Width = PD.XUnit.FromInch(Options.PageSize.Width);
                page.Height = PD.XUnit.FromInch(Options.PageSize.Height);
                using (var bmp = new Bitmap((int)(Options.PageSize.Width * dpi), (int)(Options.PageSize.Height * dpi)))
                {
                    bmp.SetResolution(dpi, dpi);
                    using (var g = Graphics.FromImage(bmp))
                    {
                        g.Clear(Color.White);
                        float y = area.Top;
                        float lh = g.MeasureString("Ag", font).Height / dpi;
                        if (header != null) g.DrawString(header, font, Brushes.Black, area.Left * dpi, (area.Top - lh * 1.5f) * dpi);
                        foreach (var l in chunk)
                        {
                            if (HtmlText.ImageAt(l, images) is HtmlElement el) el.Location = new PdfPageLocation(new PdfPage(doc, doc.Doc.PageCount - 1), area.Left, y);
                            else g.DrawString(l, font, Brushes.Black, new RectangleF(area.Left * dpi, y * dpi, area.Width * dpi, lh * dpi));
                            y += lh;
                        }
                        if (footer != null) g.DrawString(footer, font, Brushes.Black, area.Left * dpi, (area.Bottom + lh * 0.5f) * dpi);
                    }
                    // Each page is stored as one 150 dpi picture, so its text cannot be selected
                    // or searched, unlike EO.Pdf output, which holds real text.
                    Drawing.PdfImage.DrawBitmap(page, bmp, new RectangleF(0, 0, (float)page.Width.Point, (float)page.Height.Point));
                }
            } while (at < lines.Count);
            return result;
        }
    }

    internal static class HtmlText
    {
        private const char ImageMark = '\u0001';

        /// <summary>Puts each img tag on a line of its own as a mark, and adds it to images (id, src, size).</summary>
        public static string MarkImages(string html, List<HtmlElement> images)
        {
            if (string.IsNullOrEmpty(html)) return html;
            return Regex.Replace(html, @"<img\b[^>]*>", m =>
            {
                string Attr(string name) { var a = Regex.Match(m.Value, name + @"\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))", RegexOptions.IgnoreCase); return a.Success ? a.Groups[1].Value + a.Groups[2].Value + a.Groups[3].Value : null; }
                float Px(string v) => float.TryParse(Regex.Match(v ?? "", @"[\d.]+").Value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out var f) ? f / 96f : 1f;
                images.Add(new HtmlElement { ID = Attr("id"), Src = Attr("src"), Size = new SizeF(Px(Attr("width")), Px(Attr("height"))) });
                return "<br>" + ImageMark + (images.Count - 1) + "<br>";
            }, RegexOptions.IgnoreCase);
        }

        /// <summary>The image a marked line stands for, else null.</summary>
        public static HtmlElement ImageAt(string line, List<HtmlElement> images) =>
            line.Length > 1 && line[0] == ImageMark && int.TryParse(line.Substring(1), out int i) && i < images.Count ? images[i] : null;

        /// <summary>The text of the HTML as lines: block tags break lines, other tags go, entities are decoded.</summary>
        public static List<string> ToLines(string html)
        {
            if (string.IsNullOrEmpty(html)) return new List<string>();
            var s = Regex.Replace(html, @"<(script|style|head)[^>]*>.*?</\1>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            s = Regex.Replace(s, @"[\r\n]+", " ");
            s = Regex.Replace(s, @"<(br|/p|/div|/tr|/h\d|/li|/table)[^>]*>", "\n", RegexOptions.IgnoreCase);
            s = Regex.Replace(s, @"</t[dh]>", "\t", RegexOptions.IgnoreCase);
            s = Regex.Replace(s, @"<[^>]+>", "");
            s = WebUtility.HtmlDecode(s);
            return s.Split('\n').Select(l => Regex.Replace(l, @"[ \u00a0]+", " ").Trim()).Where(l => l.Length > 0).ToList();
        }
    }
}

namespace EO.Pdf.Drawing
{
    public class PdfImage
    {
        public Image Image { get; }
        public PdfImage(Image image) { Image = image; }

        internal static void DrawBitmap(P.PdfPage page, Image img, RectangleF rectPoints)
        {
            var ms = new MemoryStream();
            img.Save(ms, ImageFormat.Png);
            ms.Position = 0;
            using (var gfx = PD.XGraphics.FromPdfPage(page))
            using (var x = PD.XImage.FromStream(ms))
                gfx.DrawImage(x, rectPoints.X, rectPoints.Y, rectPoints.Width, rectPoints.Height);
        }
    }

    public class PdfMatrix
    {
        public float ScaleX { get; private set; } = 1;
        public float ScaleY { get; private set; } = 1;
        public void Scale(float x, float y) { ScaleX *= x; ScaleY *= y; }
    }
}

namespace EO.Pdf.Contents
{
    public abstract class PdfContent
    {
        public Drawing.PdfMatrix GfxMatrix { get; } = new Drawing.PdfMatrix();
        internal abstract void Draw(P.PdfPage page);
    }

    /// <summary>An image drawn at the page's top left, GfxMatrix giving its size in points.</summary>
    public class PdfImageContent : PdfContent
    {
        public Drawing.PdfImage Image { get; }
        public PdfImageContent(Drawing.PdfImage image) { Image = image; }
        internal override void Draw(P.PdfPage page) =>
            Drawing.PdfImage.DrawBitmap(page, Image.Image, new RectangleF(0, 0, GfxMatrix.ScaleX, GfxMatrix.ScaleY));
    }
}
