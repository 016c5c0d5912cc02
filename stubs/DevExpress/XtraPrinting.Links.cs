// Stand-in for the DevExpress WinForms suite: DevExpress.XtraPrinting links (PrintingSystem, PrintableComponentLink).
// Only the members the project's files call: a rich edit document's text exported to a PDF of plain text pages.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace DevExpress.XtraPrinting
{
    public class PrintingSystem : IDisposable
    {
        public void Dispose() { }
    }

    /// <summary>Prints or exports its Component (a rich edit document server).</summary>
    public class PrintableComponentLink : IDisposable
    {
        public PrintableComponentLink(PrintingSystem ps) { PrintingSystem = ps; }
        public void Dispose() { }
        public PrintingSystem PrintingSystem { get; }
        public object Component { get; set; }


        public void ExportToPdf(string filePath)
        {
            var text = (Component as XtraRichEdit.RichEditDocumentServer)?.Text ?? Component?.ToString() ?? "";
            File.WriteAllBytes(filePath, TextPdf.Write(text.Replace("\r\n", "\n").Split('\n')));
        }
    }

    /// <summary>Writes lines of text as letter-size PDF pages in Helvetica 10pt.</summary>
    internal static class TextPdf
    {
        const int LinesPerPage = 60;

        public static byte[] Write(IList<string> lines)
        {
            var pages = new List<string>();
            for (int i = 0; i == 0 || i < lines.Count; i += LinesPerPage)
            {
                var sb = new StringBuilder("BT /F1 10 Tf 12 TL 54 738 Td\n");
                foreach (var l in lines.Skip(i).Take(LinesPerPage)) sb.Append('(').Append(Escape(l)).Append(") Tj T*\n");
                pages.Add(sb.Append("ET").ToString());
            }
            var objs = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null, "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>" };
            var kids = new List<string>();
            foreach (var p in pages)
            {
                objs.Add("<< /Length " + Encoding.GetEncoding(1252).GetByteCount(p) + " >>\nstream\n" + p + "\nendstream");
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " + objs.Count + " 0 R >>");
                kids.Add(objs.Count + " 0 R");
            }
            objs[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids) + "] /Count " + kids.Count + " >>";
            var enc = Encoding.GetEncoding(1252);
            var ms = new MemoryStream();
            void W(string s) { var b = enc.GetBytes(s); ms.Write(b, 0, b.Length); }
            W("%PDF-1.4\n");
            var offsets = new List<long>();
            for (int i = 0; i < objs.Count; i++) { offsets.Add(ms.Position); W((i + 1) + " 0 obj\n" + objs[i] + "\nendobj\n"); }
            long xref = ms.Position;
            W("xref\n0 " + (objs.Count + 1) + "\n0000000000 65535 f \n");
            foreach (var o in offsets) W(o.ToString("D10") + " 00000 n \n");
            W("trailer\n<< /Size " + (objs.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            return ms.ToArray();
        }

        static string Escape(string s) => s.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)").Replace("\t", "    ");
    }
}
