// Stand-in for the DevExpress WinForms suite: DevExpress.XtraPrinting (print and preview of a control).
// Only the members the project's files call; printing goes through System.Drawing.Printing.
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace DevExpress.XtraPrinting
{
    public enum PaperKind2 { Letter = 1 }

    /// <summary>Prints a picture of a control on one page.</summary>
    public static class PrintHelper
    {
        static PrintDocument Document(Control control)
        {
            var doc = new PrintDocument();
            doc.PrintPage += (s, e) =>
            {
                using (var bmp = new Bitmap(Math.Max(1, control.Width), Math.Max(1, control.Height)))
                {
                    control.DrawToBitmap(bmp, new Rectangle(Point.Empty, bmp.Size));
                    var r = e.MarginBounds;
                    float scale = Math.Min(1f, Math.Min(r.Width / (float)bmp.Width, r.Height / (float)bmp.Height));
                    e.Graphics.DrawImage(bmp, r.X, r.Y, bmp.Width * scale, bmp.Height * scale);
                }
            };
            return doc;
        }
        public static void ShowPreview(Control control)
        {
            using (var dlg = new PrintPreviewDialog { Document = Document(control) }) dlg.ShowDialog(control.FindForm());
        }
        public static void Print(Control control)
        {
            using (var dlg = new PrintDialog { Document = Document(control) }) if (dlg.ShowDialog(control.FindForm()) == DialogResult.OK) dlg.Document.Print();
        }
    }
}
