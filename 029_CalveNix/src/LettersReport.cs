/*
 * Shows per-client letter counts as a stacked bar chart, with a caller-supplied title and date
 * line replacing the designer's placeholder header text.
 */
using DevExpress.XtraReports.UI;
using MCBClasses;
using System.Collections.Generic;

namespace CalveNix {
    public partial class LettersReport : XtraReport {
        public LettersReport() {
            InitializeComponent();
        }
        public void SetDataSource(List<LetterCounts> cnts, string title, string dateline) {
            // Each list item gives one bar per ClientName, stacking its five letter-count
            // properties.
            xrChart1.DataSource = cnts;
            lblTitle.Text = title;
            lblLine2.Text = dateline;
        }
    }
}
