/*
 * Shows a read-only history of the invoice held by the given entry, in two grids stacked in a
 * horizontal split. The top grid lists the invoice's actions in date order. The bottom grid lists
 * every GL record of every transaction, one row per record. All data is bound once in the
 * constructor, and the form never writes back.
 */
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using APApplicationLayer;
using DevExpress.XtraEditors;

namespace APForms.Forms
{
    /// <summary>
    /// Read-only log of the invoice open in the entry form: its workflow actions (date, action, by whom,
    /// text) and its general ledger postings (transaction, date, account, debit or credit, amount).
    /// </summary>
    public class frmAPInvoiceLog : XtraForm
    {
        public frmAPInvoiceLog(APInvoiceEntry oInvoiceEntry)
        {
            var invoice = oInvoiceEntry.Invoice;
            // With no invoice or no invoice details, the title is just "Invoice Log" and no number
            // is shown.
            Text = "Invoice Log" + (invoice?.InvoiceDetails == null ? "" : " - " + invoice.InvoiceDetails.InvoiceNumber);
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new Size(760, 480);

            var dgLog = NewGrid();
            // A null action list leaves the grid unbound and empty. Underscores in the action
            // type's name are shown as spaces.
            if (invoice?.Actions != null)
                dgLog.DataSource = invoice.Actions.OrderBy(a => a.ActionTakenDate)
                    .Select(a => new { Date = a.ActionTakenDate, Action = a.ActionType.ToString().Replace('_', ' '), By = a.TakenByUsername, Text = a.ActionText, a.Reversed }).ToList();
            var dgGL = NewGrid();
            // Transactions whose GLRecords is null are skipped. Each record gets its transaction's
            // TCID, and its amount goes into one column only: a debit of 100 shows Debit 100 and
            // Credit 0, and a credit of 100 shows the reverse.
            if (invoice?.GLTransactions != null)
                dgGL.DataSource = invoice.GLTransactions.Where(t => t.GLRecords != null).SelectMany(t => t.GLRecords.Select(r => new
                {
                    Transaction = t.TCID, Date = r.PostingDate, Account = r.Account?.DisplayName, Debit = r.Debit ? r.Amount : 0m, Credit = r.Debit ? 0m : r.Amount, r.Description
                })).ToList();

            var split = new SplitContainer { Dock = DockStyle.Fill, Orientation = Orientation.Horizontal };
            split.Panel1.Controls.Add(dgLog); split.Panel2.Controls.Add(dgGL);
            var btnClose = new Button { Text = "Close", DialogResult = DialogResult.Cancel, Dock = DockStyle.Bottom };
            // WinForms docks controls in reverse order of adding, so the button, added last, takes
            // the bottom strip first and the split fills what remains.
            Controls.Add(split); Controls.Add(btnClose);
            CancelButton = btnClose;
        }

        /// <summary>
        /// Each grid fills its panel and cannot be edited, added to or deleted from. Clicking
        /// selects whole rows.
        /// </summary>
        static DataGridView NewGrid() => new DataGridView
        {
            Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, SelectionMode = DataGridViewSelectionMode.FullRowSelect
        };
    }
}
