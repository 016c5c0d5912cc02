// Stand-in for Microsoft.Office.Interop.Word (the Word automation objects); no Word is to be had here.
// Only the members the project's files call. A document made from a file keeps that file's bytes;
// SaveAs2 writes them to the new path. Export to PDF writes the document's text (an RTF file read by
// WinForms' RichTextBox, else the text typed into it) as plain text lines, with PDFsharp; XPS needs Word.
// Printing hands that PDF to the system's print command (lp).
using System;
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Office.Interop.Word
{
    public enum WdExportFormat { wdExportFormatPDF = 17, wdExportFormatXPS = 18 }
    public enum WdExportOptimizeFor { wdExportOptimizeForPrint = 0, wdExportOptimizeForOnScreen = 1 }
    public enum WdExportRange { wdExportAllDocument = 0, wdExportSelection = 1, wdExportCurrentPage = 2, wdExportFromTo = 3 }
    public enum WdExportItem { wdExportDocumentContent = 0, wdExportDocumentWithMarkup = 7 }
    public enum WdExportCreateBookmarks { wdExportCreateNoBookmarks = 0, wdExportCreateHeadingBookmarks = 1, wdExportCreateWordBookmarks = 2 }
    public enum WdSaveFormat { wdFormatDocument = 0, wdFormatTemplate = 1, wdFormatText = 2, wdFormatRTF = 6, wdFormatPDF = 17, wdFormatXMLDocument = 12 }
    public enum WdWindowState { wdWindowStateNormal = 0, wdWindowStateMaximize = 1, wdWindowStateMinimize = 2 }
    public enum WdAlertLevel { wdAlertsAll = -1, wdAlertsMessageBox = -2, wdAlertsNone = 0 }
    public enum WdSaveOptions { wdDoNotSaveChanges = 0, wdSaveChanges = -1, wdPromptToSaveChanges = -2 }
    public enum WdMailMergeMainDocType { wdNotAMergeDocument = -1, wdFormLetters = 0, wdMailingLabels = 1, wdEnvelopes = 2, wdCatalog = 3 }
    public enum WdOpenFormat { wdOpenFormatAuto = 0 }
    public enum WdLineSpacing { wdLineSpaceSingle = 0, wdLineSpace1pt5 = 1, wdLineSpaceDouble = 2 }
    public enum WdMailMergeDestination { wdSendToNewDocument = 0, wdSendToPrinter = 1, wdSendToEmail = 2 }
    public enum WdFieldType { wdFieldMergeField = 59 }
    public enum WdWordDialog { wdDialogFilePrint = 88 }

    [System.Runtime.InteropServices.ProgId("Word.Application")]
    [System.Runtime.InteropServices.Guid("000209FF-0000-0000-C000-000000000046")]
    public partial class Application
    {
        public Application() { Documents = new Documents(this); }
        public Documents Documents { get; }
        public WdAlertLevel DisplayAlerts { get; set; } = WdAlertLevel.wdAlertsAll;
        /// <summary>The document opened or added last that is still open.</summary>
        public Document ActiveDocument => Documents.Last;
        public string ActivePrinter { get; set; } = "";
        public MailingLabel MailingLabel => new MailingLabel(this);
        /// <summary>The old macro object; its calls are late-bound.</summary>
        public object WordBasic { get; } = new WordBasic();
        public Dialog Dialogs(WdWordDialog index) => new Dialog(this, index);
        public string Caption { get; set; } = "Word";
        public WdWindowState WindowState { get; set; }
        /// <summary>
        /// SaveChanges is ignored: every open document is closed without saving, where Word saves
        /// them when wdSaveChanges is passed.
        /// </summary>
        public void Quit(object SaveChanges = null) { Documents.CloseAll(); }
    }

    public class Documents : IEnumerable<Document>
    {
        private readonly List<Document> open = new List<Document>();
        internal readonly Application App;
        internal Documents(Application app) { App = app; }
        internal Document Last => open.Count == 0 ? null : open[open.Count - 1];
        /// <summary>Opens the file (quotes around the name are dropped).</summary>
        public Document Open(object FileName, object ConfirmConversions = null, object ReadOnly = null)
        {
            // ConfirmConversions and ReadOnly are ignored, so a document opened read-only can
            // still be saved over its file, unlike in Word.
            var path = ((string)FileName).Trim('"');
            var doc = new Document(this, File.ReadAllBytes(path)) { FullName = path };
            open.Add(doc);
            return doc;
        }
        /// <summary>A new document built from the template or document at Template (empty when none).</summary>
        public Document Add(object Template = null)
        {
            var path = Template as string;
            var doc = new Document(this, string.IsNullOrEmpty(path) ? new byte[0] : File.ReadAllBytes(path));
            open.Add(doc);
            return doc;
        }
        public int Count => open.Count;
        internal void Remove(Document d) => open.Remove(d);
        internal void CloseAll() { foreach (var d in open.ToArray()) d.Close(false); }
        public IEnumerator<Document> GetEnumerator() => open.GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => open.GetEnumerator();
    }

    public partial class Document
    {
        private readonly Documents owner;
        private byte[] content;
        internal Document(Documents owner, byte[] content) { this.owner = owner; this.content = content; }
        public string FullName { get; internal set; } = "";
        public Application Application => owner.App;
        private Window activeWindow;
        public Window ActiveWindow => activeWindow ?? (activeWindow = new Window(this));
        public MailMerge MailMerge { get; } = new MailMerge();
        public Fields Fields { get; } = new Fields();
        /// <summary>Prints the document exported as PDF through the system's print command (lp), on the application's ActivePrinter (the default printer when none).</summary>
        public void PrintOut()
        {
            var pdf = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".pdf");
            ExportAsFixedFormat(pdf, WdExportFormat.wdExportFormatPDF);
            var printer = Application.ActivePrinter;
            var psi = new System.Diagnostics.ProcessStartInfo("lp", (string.IsNullOrEmpty(printer) ? "" : "-d \"" + printer + "\" ") + "\"" + pdf + "\"")
            { UseShellExecute = false, RedirectStandardError = true };
            using (var p = System.Diagnostics.Process.Start(psi))
            {
                p.WaitForExit();
                File.Delete(pdf);
                if (p.ExitCode != 0) throw new InvalidOperationException(p.StandardError.ReadToEnd());
            }
        }
        /// <summary>The document's bookmarks; this stand-in reads no document structure, so a document made from a file has none.</summary>
        public Bookmarks Bookmarks { get; } = new Bookmarks();
        public void SaveAs2(object FileName, object FileFormat = null)
        {
            // A document made empty is saved as RTF the way Word writes one: an RTF holding the text typed into it.
            if (content.Length == 0 && FileFormat is WdSaveFormat f && f == WdSaveFormat.wdFormatRTF)
                using (var rtb = new System.Windows.Forms.RichTextBox { Text = Text.ToString() }) content = System.Text.Encoding.Default.GetBytes(rtb.Rtf);
            // Apart from that case the bytes are written unchanged whatever FileFormat names,
            // where Word converts the document to that format.
            File.WriteAllBytes((string)FileName, content);
            FullName = (string)FileName;
        }
        public void ExportAsFixedFormat(string OutputFileName, WdExportFormat ExportFormat, bool OpenAfterExport = false,
            WdExportOptimizeFor OptimizeFor = WdExportOptimizeFor.wdExportOptimizeForPrint, WdExportRange Range = WdExportRange.wdExportAllDocument,
            int From = 1, int To = 1, WdExportItem Item = WdExportItem.wdExportDocumentContent, bool IncludeDocProps = false, bool KeepIRM = true,
            WdExportCreateBookmarks CreateBookmarks = WdExportCreateBookmarks.wdExportCreateNoBookmarks, bool DocStructureTags = true,
            bool BitmapMissingFonts = true, bool UseISO19005_1 = false)
        {
            if (ExportFormat != WdExportFormat.wdExportFormatPDF) throw new NotSupportedException("Exporting a document as " + ExportFormat + " needs Microsoft Word.");
            // Range, From, To, Item, OpenAfterExport and the other options are ignored, so the
            // whole text is always exported, where Word honours them.
            var text = Text.ToString();
            if (content.Length > 0)
                using (var rtb = new System.Windows.Forms.RichTextBox())
                {
                    var s = System.Text.Encoding.Default.GetString(content);
                    if (s.StartsWith(@"{\rtf")) rtb.Rtf = s; else rtb.Text = s;
                    text = rtb.Text;
                }
            PdfText.Write(text, OutputFileName, PageSetup);
        }
        /// <summary>
        /// An omitted SaveChanges or wdPromptToSaveChanges saves nothing here, where Word asks the
        /// user.
        /// </summary>
        public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null) { CloseWindow(SaveChanges); owner.Remove(this); }
    }

    public class Bookmarks : IEnumerable<Bookmark>
    {
        private readonly List<Bookmark> list = new List<Bookmark>();
        public int Count => list.Count;
        /// <summary>One-based, as in Word.</summary>
        public Bookmark this[object index] => list[Convert.ToInt32(index) - 1];
        public Bookmark Add(string Name, object Range = null) { var b = new Bookmark(this, Name); list.Add(b); return b; }
        internal void Remove(Bookmark b) => list.Remove(b);
        public IEnumerator<Bookmark> GetEnumerator() => list.GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class Bookmark
    {
        private readonly Bookmarks owner;
        internal Bookmark(Bookmarks owner, string name) { this.owner = owner; Name = name; }
        public string Name { get; }
        /// <summary>Removes the mark; the text it marked stays.</summary>
        public void Delete() => owner.Remove(this);
    }

    public class MailingLabel
    {
        private readonly Application app;
        internal MailingLabel(Application app) { this.app = app; }
        public bool DefaultPrintBarCode { get; set; }
        /// <summary>A new, empty label document.</summary>
        public Document CreateNewDocumentByID(object LabelID = null) => app.Documents.Add();
    }

    public class WordBasic
    {
        /// <summary>
        /// Does nothing, where Word copies the first label to the others of the label document.
        /// </summary>
        public void MailMergePropagateLabel() { }
    }

    /// <summary>A built-in dialog; the print dialog is shown with WinForms' PrintDialog.</summary>
    public class Dialog
    {
        private readonly Application app;
        private readonly WdWordDialog kind;
        internal Dialog(Application app, WdWordDialog kind) { this.app = app; this.kind = kind; }
        /// <summary>
        /// Shows the print dialog whatever kind was asked for and on OK only sets ActivePrinter,
        /// where Word's print dialog prints the document; TimeOut is ignored.
        /// </summary>
        public int Show(object TimeOut = null)
        {
            using (var pd = new System.Windows.Forms.PrintDialog())
            {
                var ok = pd.ShowDialog() == System.Windows.Forms.DialogResult.OK;
                if (ok) app.ActivePrinter = pd.PrinterSettings.PrinterName;
                return ok ? -1 : 0;
            }
        }
    }

    public class Window
    {
        internal Window(Document doc) { Selection = new Selection(doc); }
        public Selection Selection { get; }
    }

    public partial class Range { }

    public class Font
    {
        public float Size { get; set; } = 11f;
    }

    public partial class ParagraphFormat
    {
        public float SpaceBefore { get; set; }
        public int SpaceBeforeAuto { get; set; }
        public float SpaceAfter { get; set; }
        public int SpaceAfterAuto { get; set; }
        public WdLineSpacing LineSpacingRule { get; set; }
        public float LineUnitBefore { get; set; }
        public float LineUnitAfter { get; set; }
    }

    /// <summary>The insertion point at the document's end: the paragraphs typed so far, and the text typed into the document.</summary>
    public class Selection
    {
        private readonly Document doc;
        internal Selection(Document doc) { this.doc = doc; }
        public Range Range { get; } = new Range();
        public Font Font { get; } = new Font();
        public ParagraphFormat ParagraphFormat { get; } = new ParagraphFormat();
        public int Paragraphs { get; private set; } = 1;
        /// <summary>
        /// Only counts: no paragraph mark goes into the document's text, unlike Word's
        /// TypeParagraph.
        /// </summary>
        public void TypeParagraph() { Paragraphs++; }
        /// <summary>Types the text into the document at the insertion point.</summary>
        public void TypeText(string Text) { doc.Text.Append(Text); doc.Saved = false; }
        /// <summary>
        /// Does nothing here, where Word selects the whole story.
        /// </summary>
        public void WholeStory() { }
    }

    public class Field
    {
        public WdFieldType Type { get; internal set; }
        public string Code { get; internal set; }
    }

    public class Fields : IEnumerable<Field>
    {
        private readonly List<Field> list = new List<Field>();
        public int Count => list.Count;
        public Field Add(Range Range, object Type = null, object Text = null, object PreserveFormatting = null)
        {
            // With no Type the field is a merge field, where Word's default is an empty field.
            var f = new Field { Type = Type == null ? WdFieldType.wdFieldMergeField : (WdFieldType)Type, Code = Text as string };
            list.Add(f);
            return f;
        }
        public IEnumerator<Field> GetEnumerator() => list.GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class MailMerge
    {
        public WdMailMergeMainDocType MainDocumentType { get; set; } = WdMailMergeMainDocType.wdNotAMergeDocument;
        public string DataSource { get; private set; }
        public WdMailMergeDestination Destination { get; set; }
        public bool SuppressBlankLines { get; set; }
        public void OpenDataSource(string Name, object Format = null) { DataSource = Name; }
        public void Execute(object Pause = null) { throw new NotSupportedException("A mail merge needs Microsoft Word."); }
    }
}
