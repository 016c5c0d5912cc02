using DevExpress.XtraReports.UI;
using MCBClasses;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace CalveNix {
    /// <summary>
    /// A corporate accounting count report: a header with the title and the date line, a row of
    /// column captions, then one line per client with the columns the report names.
    /// </summary>
    public abstract class CorporateAccountingReport : XtraReport {
        private const float RowHeight = 20F, ColumnWidth = 160F;

        /// <summary>Captions and property names of the columns, in the order shown.</summary>
        protected abstract (string Caption, string Property, string Format)[] Columns { get; }

        protected void Fill(IEnumerable rows, string title, string dateline) {
            Bands.Clear();
            DataSource = rows;
            var header = new ReportHeaderBand { Name = "reportHeaderBand1", HeightF = 66.62F };
            header.Controls.Add(new XRLabel { Name = "lblTitle", Text = title ?? "", LocationFloat = new DevExpress.Utils.PointFloat(0F, 0F), SizeF = new SizeF(650F, 30F) });
            header.Controls.Add(new XRLabel { Name = "lblLine2", Text = dateline ?? "", LocationFloat = new DevExpress.Utils.PointFloat(0F, 32F), SizeF = new SizeF(650F, 24F) });
            Bands.Add(header);
            Bands.Add(RowBand("captions", Columns.Select(c => c.Caption)));
            int n = 0;
            foreach (object row in rows ?? new object[0])
                Bands.Add(RowBand("row" + n++, Columns.Select(c => Cell(row, c.Property, c.Format))));
        }

        private static string Cell(object row, string property, string format) {
            object value = row.GetType().GetProperty(property)?.GetValue(row, null);
            return value is System.IFormattable f && format != null ? f.ToString(format, null) : System.Convert.ToString(value);
        }

        private static DetailBand RowBand(string name, IEnumerable<string> cells) {
            var band = new DetailBand { Name = name, HeightF = RowHeight };
            float x = 0F;
            foreach (string text in cells) {
                band.Controls.Add(new XRLabel { Text = text, LocationFloat = new DevExpress.Utils.PointFloat(x, 0F), SizeF = new SizeF(ColumnWidth, RowHeight) });
                x += ColumnWidth;
            }
            return band;
        }
    }

    /// <summary>Invoices and their amount per client.</summary>
    public class InvoiceReport : CorporateAccountingReport {
        protected override (string Caption, string Property, string Format)[] Columns => new[] {
            ("Client", "ClientName", (string)null), ("Invoices", "InvoiceCount", null), ("Amount", "InvoiceAmount", "C2") };
        public void SetDataSource(List<InvoiceCounts> cnts, string title, string dateline) => Fill(cnts, title, dateline);
    }

    /// <summary>Owners, delinquent owners and their share per client.</summary>
    public class DelinquencyReport : CorporateAccountingReport {
        protected override (string Caption, string Property, string Format)[] Columns => new[] {
            ("Client", "ClientName", (string)null), ("Owners", "OwnerCount", null), ("Delinquent", "DelinquentCount", null), ("Percent", "DelinquentPercent", "N2") };
        public void SetDataSource(List<DelinquencyCounts> cnts, string title, string dateline) => Fill(cnts, title, dateline);
    }

    /// <summary>Management fees charged per client.</summary>
    public class MgmtFeeReport : CorporateAccountingReport {
        protected override (string Caption, string Property, string Format)[] Columns => new[] {
            ("Client", "ClientName", (string)null), ("Amount Charged", "AmountCharged", "C2") };
        public void SetDataSource(List<MgmtFeeCounts> cnts, string title, string dateline) => Fill(cnts, title, dateline);
    }

    /// <summary>Vendor charges per client.</summary>
    public class VendorReport : CorporateAccountingReport {
        protected override (string Caption, string Property, string Format)[] Columns => new[] {
            ("Client", "ClientName", (string)null), ("Amount Charged", "AmountCharged", "C2") };
        public void SetDataSource(List<VendorCounts> cnts, string title, string dateline) => Fill(cnts, title, dateline);
    }
}
