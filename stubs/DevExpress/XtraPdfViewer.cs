// Stand-in for the DevExpress WinForms suite: DevExpress.XtraPdfViewer and DevExpress.Pdf printer settings.
// Only the members the project's files call: the viewer hands a loaded PDF file to the printer named in the settings
// through the system's print command (lp), as no PDF renderer is to be had here.
using System;
using System.Diagnostics;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace DevExpress.Pdf
{
    public class PdfPrinterSettings
    {
        public PrinterSettings Settings { get; } = new PrinterSettings();
    }
}

namespace DevExpress.XtraPdfViewer
{
    public class PdfViewer : Control
    {
        public string DocumentFilePath { get; private set; }
        public bool ShowPrintStatusDialog { get; set; } = true;

        public void LoadDocument(string path)
        {
            if (!System.IO.File.Exists(path)) throw new System.IO.FileNotFoundException(path);
            DocumentFilePath = System.IO.Path.GetFullPath(path); // the print command takes the machine's own form of the path
        }

        public void CloseDocument() { DocumentFilePath = null; }

        /// <summary>Sends the loaded file to the default printer.</summary>
        public void Print() => Print(null);

        /// <summary>Sends the loaded file to the settings' printer.</summary>
        public void Print(DevExpress.Pdf.PdfPrinterSettings settings)
        {
            if (DocumentFilePath == null) throw new InvalidOperationException("No document is loaded.");
            var printer = settings?.Settings.PrinterName;
            var psi = new ProcessStartInfo("lp", (string.IsNullOrEmpty(printer) ? "" : "-d \"" + printer + "\" ") + "\"" + DocumentFilePath + "\"")
            { UseShellExecute = false, RedirectStandardError = true };
            using (var p = Process.Start(psi))
            {
                p.WaitForExit();
                if (p.ExitCode != 0) throw new InvalidOperationException(p.StandardError.ReadToEnd());
            }
        }
    }
}
