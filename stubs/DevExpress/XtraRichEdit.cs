// Stand-in for the DevExpress WinForms suite: DevExpress.XtraRichEdit (the document server that loads RTF).
// Only the members the project's files call; RTF is read with WinForms' RichTextBox.
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraRichEdit
{
    public enum DocumentFormat { Undefined = 0, PlainText = 1, Rtf = 2, Html = 3, OpenXml = 4, Doc = 5 }

    /// <summary>A document without a window: loads a file and gives its text.</summary>
    public class RichEditDocumentServer : IDisposable
    {
        public string Text { get; set; } = "";
        public string RtfText { get; private set; } = "";
        /// <summary>The document as HTML: its text with the characters HTML reserves escaped, one paragraph per line.</summary>
        public string HtmlText
        {
            get => "<html><body>" + string.Join("", (Text ?? "").Replace("\r\n", "\n").Split('\n').Select(l => "<p>" + System.Net.WebUtility.HtmlEncode(l) + "</p>")) + "</body></html>";
            set { RtfText = ""; Text = DevExpress.XtraEditors.Repository.HtmlTextOf.ToText(value); }
        }

        public void LoadDocument(string fileName, DocumentFormat format)
        {
            var content = File.ReadAllText(fileName);
            if (format == DocumentFormat.Rtf || content.StartsWith("{\\rtf"))
            {
                RtfText = content;
                using (var box = new RichTextBox()) { box.Rtf = content; Text = box.Text; }
            }
            else Text = content;
        }

        /// <summary>Loads a document held in memory (RTF bytes or plain text).</summary>
        public void LoadDocument(byte[] buffer, DocumentFormat format)
        {
            var content = System.Text.Encoding.UTF8.GetString(buffer ?? new byte[0]);
            if (format == DocumentFormat.Rtf || content.StartsWith("{\\rtf"))
            {
                RtfText = content;
                using (var box = new RichTextBox()) { box.Rtf = content; Text = box.Text; }
            }
            else { RtfText = ""; Text = content; }
        }

        public void Dispose() { }
    }
}
