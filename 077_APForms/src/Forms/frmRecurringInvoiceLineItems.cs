using Abstracts.AP;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using ControlsLib;
using SharedObjects;
using DevExpress.XtraEditors;
using EventFactory;

namespace APForms.Forms
{
    public partial class frmRecurringInvoiceLineItems : XtraForm
    {
        private List<APInvoiceLineItemAbs> _lineItems;

        public frmRecurringInvoiceLineItems(APInvoiceLineItemAbs[] oLineItems)
        {
            InitializeComponent();
            this.Icon = SharedObjects.Globals.Favicon;

            _lineItems = new List<APInvoiceLineItemAbs>();

            // A null array makes AddRange throw, so callers must pass at least an empty array.
            _lineItems.AddRange(oLineItems);
        }

        private void frmRecurringInvoiceLineItems_Load(object sender, EventArgs e)
        {
            dgvLineItems.DataSource = _lineItems;

            // Binding auto-generates a column for each property not already mapped by
            // DataPropertyName. Each removal needs that column to exist, since Remove by name
            // throws otherwise.
            dgvLineItems.Columns.Remove("LineItemID");
            dgvLineItems.Columns.Remove("InvoiceID");
            dgvLineItems.Columns.Remove("LongDesc");
            dgvLineItems.Columns.Remove("IsBudgetedItem");
            dgvLineItems.Columns.Remove("CostCenterID");
            dgvLineItems.Columns.Remove("CostCenter");
            dgvLineItems.Columns.Remove("VendorLICode");
            dgvLineItems.Columns.Remove("GLTransactionID");
            dgvLineItems.Columns.Remove("ObjectState");
            dgvLineItems.Columns.Remove("RecNextAmount");
            dgvLineItems.Columns.Remove("IsDeleted");
            dgvLineItems.Columns.Remove("RentalPostingCode");
            dgvLineItems.Columns.Remove("RentalOwner");
            dgvLineItems.Columns.Remove("tempIndex");
        }

        private void dgvLineItems_DataError(object sender, DataGridViewDataErrorEventArgs e)
        {
            if (e.Exception != null)
            {
                DevExpress.XtraEditors.XtraMessageBox.Show("Error loading memorized invoice line items.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                Close();
            }
        }

        private void dgvLineItems_DataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
        {
            foreach (DataGridViewRow dr in dgvLineItems.Rows)
            {
                // The cast holds because user row adding is off, so no placeholder row without a
                // bound item appears.
                APInvoiceLineItemAbs li = (APInvoiceLineItemAbs)dr.DataBoundItem;

                if (li.ExpenseGLAccount != null) dr.Cells["colExpenseGLName"].Value = li.ExpenseGLAccount.DisplayName;
                if (li.CostCenter != null) dr.Cells["colCostCenter"].Value = li.CostCenter.Name;
                // 30 Dec 1899 is treated as no date and shown as a blank cell.
                if (li.PostingDate != new DateTime(1899, 12, 30)) dr.Cells["colPostingDate"].Value = li.PostingDate;
                else dr.Cells["colPostingDate"].Value = null;
            }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }
    }
}
