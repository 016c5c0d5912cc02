// Stand-in for EO.Pdf's conversion result (HtmlToPdfResult: the laid-out HTML elements and where they
// landed) and for EO.Pdf.Acm (blocks and images drawn on a page at a given place). Only the members
// the project's files call. Lengths are in inches, as in the rest of the stand-in.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace EO.Pdf
{
    /// <summary>Where an element landed: its page and its top left corner on the page, in inches.</summary>
    public class PdfPageLocation
    {
        public PdfPageLocation(PdfPage page, float x, float y) { Page = page; X = x; Y = y; }
        public PdfPage Page { get; }
        public float X { get; }
        public float Y { get; }
    }

    /// <summary>An element of the converted HTML (the stand-in keeps the images: img tags).</summary>
    public class HtmlElement
    {
        public string ID { get; internal set; }
        public string Src { get; internal set; }
        /// <summary>Width and height in inches (the tag's width/height in pixels at 96 per inch).</summary>
        public SizeF Size { get; internal set; }
        /// <summary>Nothing until the element has been laid out on a page.</summary>
        public PdfPageLocation Location { get; internal set; }
    }

    public class HtmlDocument
    {
        internal readonly List<HtmlElement> Elements = new List<HtmlElement>();
        /// <summary>The element with the id, or null when none has it.</summary>
        public HtmlElement GetElementById(string id) => Elements.Find(e => string.Equals(e.ID, id, StringComparison.Ordinal));
    }

    /// <summary>What HtmlToPdf.ConvertHtml returns.</summary>
    public class HtmlToPdfResult
    {
        public HtmlDocument HtmlDocument { get; } = new HtmlDocument();
    }
}

namespace EO.Pdf.Acm
{
    public class AcmStyle
    {
        public float Width { get; set; }
        public float Height { get; set; }
        public float Left { get; set; }
        public float Top { get; set; }
    }

    public abstract class AcmContent
    {
        public AcmStyle Style { get; } = new AcmStyle();
        internal abstract void Draw(PdfPage page, float left, float top);
    }

    /// <summary>An image, drawn Style.Width by Style.Height (its own size at 96 per inch when not set).</summary>
    public class AcmImage : AcmContent
    {
        private readonly Image image;
        public AcmImage(Image image) { this.image = image; }
        internal override void Draw(PdfPage page, float left, float top)
        {
            float w = Style.Width > 0 ? Style.Width : image.Width / 96f;
            float h = Style.Height > 0 ? Style.Height : image.Height / 96f;
            Drawing.PdfImage.DrawBitmap(page.Page, image, new RectangleF((left + Style.Left) * 72, (top + Style.Top) * 72, w * 72, h * 72));
        }
    }

    /// <summary>A block whose children are drawn from its Left/Top.</summary>
    public class AcmBlock : AcmContent
    {
        private readonly List<AcmContent> children = new List<AcmContent>();
        public AcmBlock(params AcmContent[] contents) { if (contents != null) children.AddRange(contents); }
        internal override void Draw(PdfPage page, float left, float top)
        {
            foreach (var c in children) c.Draw(page, left + Style.Left, top + Style.Top);
        }
    }

    public class AcmPadding
    {
        public AcmPadding(float all) { All = all; }
        public float All { get; }
    }

    public class AcmPageLayout
    {
        public AcmPageLayout(AcmPadding padding) { Padding = padding ?? new AcmPadding(0); }
        public AcmPadding Padding { get; }
    }

    /// <summary>Draws contents on a page, starting y inches down, inside the first layout's padding.</summary>
    public class AcmRender
    {
        private readonly PdfPage page;
        private readonly float y;
        private readonly AcmPageLayout layout;
        public AcmRender(PdfPage page, float y, params AcmPageLayout[] layouts)
        {
            this.page = page ?? throw new ArgumentNullException(nameof(page));
            this.y = y;
            layout = layouts != null && layouts.Length > 0 ? layouts[0] : new AcmPageLayout(null);
        }
        public void Render(params AcmContent[] contents)
        {
            foreach (var c in contents) c.Draw(page, layout.Padding.All, y + layout.Padding.All);
        }
    }
}
