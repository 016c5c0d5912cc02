/*
 * Builds, but does not post, a two-line GL transaction that moves one expense line's amount from
 * its account to one the user picks. The constructor stores the original line's values and fills
 * the account and cost center lists with entries for this client or for ClientID 0. Post checks
 * that an account was chosen and that the date is not before the original posting date. It then
 * creates two records with NewRecord and exposes the transaction through ReclassTransaction. The
 * caller reads that property after the dialog returns OK.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Abstracts.General;
using Abstracts.GL;
using APApplicationLayer;
using APStatic.Enums;
using DevExpress.XtraEditors;
using ComboBox = System.Windows.Forms.ComboBox;

namespace APForms.Forms
{
    /// <summary>
    /// Reclasses one posted expense line to another GL account. Post builds ReclassTransaction: two
    /// offsetting entries of the line's amount (the original account reversed, the new account charged;
    /// a vendor credit the other way round). The invoice entry posts it with the invoice
    /// (ReclassTransactionsToPost). The posting date may not be before the original one.
    /// </summary>
    public class frmReclassExpense : XtraForm
    {
        readonly int _clientID, _lineItemID, _invoiceID;
        readonly DateTime _origPostDate;
        readonly decimal _amount;
        readonly bool _vendorCredit;
        readonly AccountDisplayObjABS _origAccount;
        readonly CostCenterDisplayObjABS _costCenter;
        readonly DateTimePicker dtpPostingDate = new DateTimePicker { Format = DateTimePickerFormat.Short };
        readonly TextBox txtDescription = new TextBox();
        readonly ComboBox cmbGLAccounts = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
        readonly ComboBox cmbCostCenter = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };

        public GLTransactionABS ReclassTransaction { get; private set; }

        public frmReclassExpense(int iClientID, DateTime dtPostingDate, decimal dAmount, string sDescription, AccountDisplayObjABS oGLAccount,
            int iLineItemID, bool bVendorCredit, int iInvoiceID, CostCenterDisplayObjABS oCostCenter, APInvoiceEntry oInvoiceEntry)
        {
            _clientID = iClientID; _origPostDate = dtPostingDate.Date; _amount = dAmount; _origAccount = oGLAccount;
            _lineItemID = iLineItemID; _vendorCredit = bVendorCredit; _invoiceID = iInvoiceID; _costCenter = oCostCenter;

            Text = "Reclass Expense";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MinimizeBox = MaximizeBox = false;
            ClientSize = new Size(420, 230);
            // The picker starts at the original date and time. The comparison in btnSave_Click
            // uses only the date part.
            dtpPostingDate.Value = dtPostingDate;
            txtDescription.Text = sDescription ?? "";
            cmbGLAccounts.DisplayMember = "DisplayName";
            cmbGLAccounts.DataSource = (oInvoiceEntry.LineItemAccounts ?? new System.Collections.Generic.List<AccountDisplayObjABS>())
                .Where(a => a.ClientID == iClientID || a.ClientID == 0).ToList();
            // No target account is selected at first, so Post stays blocked until the user picks
            // one.
            cmbGLAccounts.SelectedIndex = -1;
            var costCenters = (oInvoiceEntry.LineItemCostCenters ?? new System.Collections.Generic.List<CostCenterDisplayObjABS>())
                .Where(c => c.ClientID == iClientID || c.ClientID == 0).Cast<object>().ToList();
            // The "NONE" string is the first entry. Choosing it gives a null cost center on the
            // new record, because it is not a CostCenterDisplayObjABS.
            costCenters.Insert(0, "NONE");
            cmbCostCenter.DataSource = costCenters;
            // The line's current cost center is selected by its CostCenterID. With no current cost
            // center, or none matching, "NONE" is selected.
            cmbCostCenter.SelectedItem = costCenters.OfType<CostCenterDisplayObjABS>().FirstOrDefault(c => oCostCenter != null && c.CostCenterID == oCostCenter.CostCenterID) ?? (object)"NONE";

            int y = 12;
            // Places each caption at x 12 and its control at x 120, 288 pixels wide, and moves
            // down 30 pixels per row. The final y places the buttons.
            void Row(string caption, Control c) { Controls.Add(new Label { Text = caption, Location = new Point(12, y + 3), AutoSize = true }); c.Location = new Point(120, y); c.Width = 288; Controls.Add(c); y += 30; }
            Row("Amount", new Label { Text = dAmount.ToString("C"), AutoSize = false });
            Row("From Account", new Label { Text = oGLAccount?.DisplayName ?? "", AutoSize = false });
            Row("To Account", cmbGLAccounts);
            Row("Cost Center", cmbCostCenter);
            Row("Posting Date", dtpPostingDate);
            Row("Description", txtDescription);
            var btnSave = new Button { Text = "Post", Location = new Point(252, y + 4) };
            var btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(333, y + 4) };
            btnSave.Click += btnSave_Click;
            Controls.Add(btnSave); Controls.Add(btnCancel);
            AcceptButton = btnSave; CancelButton = btnCancel;
        }

        void btnSave_Click(object sender, EventArgs e)
        {
            var newAccount = cmbGLAccounts.SelectedItem as AccountDisplayObjABS;
            if (newAccount == null)
            {
                XtraMessageBox.Show("A GL Account must be specified.", "Reclass Expense", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            // The time of day is dropped, so choosing the same day as the original date is
            // allowed.
            DateTime pd = dtpPostingDate.Value.Date;
            if (pd < _origPostDate)
            {
                XtraMessageBox.Show("Selected Posting Date must be equal to or later than the original Posting Date.", "Reclass Expense", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            var factory = new GLEmtpyClasses.CreateEmptyClasses();
            // Links the transaction to the invoice, and the two records below are its only lines.
            var tran = factory.GetGLTransaction(0);
            tran.InvoiceID = _invoiceID;
            // The original account gets Debit = _vendorCredit and the new account the opposite.
            // For an ordinary line of 250, the original account is credited 250 and the new one
            // debited 250. For a vendor credit the two sides swap.
            tran.GLRecords = new System.Collections.Generic.List<GLRecordABS>
            {
                NewRecord(factory, _origAccount, _vendorCredit, pd, _costCenter),
                NewRecord(factory, newAccount, !_vendorCredit, pd, cmbCostCenter.SelectedItem as CostCenterDisplayObjABS)
            };
            // The transaction is only handed back through this property, and nothing is saved
            // here.
            ReclassTransaction = tran;
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// Both records share the client, the full amount, the posting date, AP as source and the
        /// current description text. Only the account, side and cost center differ.
        /// </summary>
        GLRecordABS NewRecord(GLEmtpyClasses.CreateEmptyClasses factory, AccountDisplayObjABS account, bool debit, DateTime pd, CostCenterDisplayObjABS costCenter)
        {
            var r = factory.GetGLRecord();
            r.ClientID = _clientID;
            r.Account = account;
            r.Debit = debit;
            r.Amount = _amount;
            r.PostingDate = pd;
            r.Source = APEnums.GLSources.AP;
            r.Description = txtDescription.Text;
            r.CostCenterDisplay = costCenter;
            return r;
        }
    }
}
