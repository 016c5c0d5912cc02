// Stand-in for Microsoft.Office.Interop.Word (the Word automation objects); no Word is to be had here.
// Only the members the project's files call. A document made from a file keeps that file's bytes;
// SaveAs2 writes them to the new path. Export to PDF needs Word itself and throws NotSupportedException.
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

    [System.Runtime.InteropServices.ProgId("Word.Application")]
    [System.Runtime.InteropServices.Guid("000209FF-0000-0000-C000-000000000046")]
    public class Application
    {
        public Application() { Documents = new Documents(); }
        public Documents Documents { get; }
        public string Caption { get; set; } = "Word";
        public WdWindowState WindowState { get; set; }
        public bool Visible { get; set; }
        public void Quit(object SaveChanges = null) { Documents.CloseAll(); }
    }

    public class Documents : IEnumerable<Document>
    {
        private readonly List<Document> open = new List<Document>();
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

    public class Document
    {
        private readonly Documents owner;
        private byte[] content;
        internal Document(Documents owner, byte[] content) { this.owner = owner; this.content = content; }
        public string FullName { get; private set; } = "";
        /// <summary>The document's bookmarks; this stand-in reads no document structure, so a document made from a file has none.</summary>
        public Bookmarks Bookmarks { get; } = new Bookmarks();
        public void SaveAs2(object FileName, object FileFormat = null)
        {
            File.WriteAllBytes((string)FileName, content);
            FullName = (string)FileName;
        }
        public void ExportAsFixedFormat(string OutputFileName, WdExportFormat ExportFormat, bool OpenAfterExport = false,
            WdExportOptimizeFor OptimizeFor = WdExportOptimizeFor.wdExportOptimizeForPrint, WdExportRange Range = WdExportRange.wdExportAllDocument,
            int From = 1, int To = 1, WdExportItem Item = WdExportItem.wdExportDocumentContent, bool IncludeDocProps = false, bool KeepIRM = true,
            WdExportCreateBookmarks CreateBookmarks = WdExportCreateBookmarks.wdExportCreateNoBookmarks, bool DocStructureTags = true,
            bool BitmapMissingFonts = true, bool UseISO19005_1 = false)
        {
            throw new NotSupportedException("Exporting a document as " + ExportFormat + " needs Microsoft Word.");
        }
        public void Close(object SaveChanges = null) { owner.Remove(this); }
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
}
