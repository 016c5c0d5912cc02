using DevExpress.XtraReports.UI;
using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;

namespace CalveNix {
    /// <summary>
    /// Shows a corporate accounting report: hands the counts, title and date line to the report's
    /// SetDataSource, writes the report to a PDF in the temp folder and opens that file.
    /// </summary>
    public class ReportViewerHandler {
        public XtraReport Report { get; }
        /// <summary>The PDF the report was written to.</summary>
        public string FilePath { get; }

        public ReportViewerHandler(XtraReport report, object counts, string title, string dateline, Enum reportType) {
            Report = report ?? throw new ArgumentNullException(nameof(report));
            var setData = report.GetType().GetMethod("SetDataSource");
            if (setData == null) throw new ArgumentException("The report takes no data.", nameof(report));
            setData.Invoke(report, new object[] { counts, title, dateline });
            FilePath = Path.Combine(Path.GetTempPath(), (reportType?.ToString() ?? "Report") + "_" + Guid.NewGuid().ToString("N") + ".pdf");
            report.ExportToPdf(FilePath);
            try {
                Process.Start(new ProcessStartInfo(FilePath) { UseShellExecute = true });
            } catch (Exception ex) {
                MessageBox.Show("The report was saved to " + FilePath + " but could not be opened: " + ex.Message, title, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }
    }
}
