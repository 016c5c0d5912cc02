/*
 * Edits one invoice line item in a modal dialog. The constructor clones the item it is given,
 * keeps the account and cost center lists, and calls LoadForm to fill the editors. Confirm Changes
 * writes every editor back into that clone and returns OK, so the caller reads the result from
 * LineItem; Cancel returns Cancel and leaves the clone unread. The sign of the amount is set only
 * by the vendor credit checkbox, because the numeric editors block the minus key.
 */
using SharedObjects;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Abstracts.General;
using Abstracts.AP;
using DevExpress.XtraEditors;

namespace APForms.Forms
{
    public partial class frmAPLineItemDetails : XtraForm
    {
        APInvoiceLineItemAbs _LineItem;
        public APInvoiceLineItemAbs LineItem
        {
            get { return _LineItem; }
        }
        List<AccountDisplayObjABS> _ExpenseGLAccounts;
        List<CostCenterDisplayObjABS> _CostCenters;
        public frmAPLineItemDetails(APInvoiceLineItemAbs oLineItem, List<AccountDisplayObjABS> lExpenseGLAccounts, List<CostCenterDisplayObjABS> lCostCenters)
        {
            InitializeComponent();
            this.Icon = Globals.Favicon;
            // Edits go to the object returned by Clone, not to oLineItem; LineItem exposes this
            // object to the caller.
            _LineItem = (APInvoiceLineItemAbs)oLineItem.Clone();
            _ExpenseGLAccounts = lExpenseGLAccounts;
            _CostCenters = lCostCenters;
            LoadForm();
        }

        private void LoadForm()
        {
            cboExpenseGLAccount.Properties.DataSource = _ExpenseGLAccounts;
            cboCostCenter.Properties.DataSource = _CostCenters;

            // These display members replace the "DisplayName" set in the designer, so the list
            // objects must have AccountName and Name properties.
            cboExpenseGLAccount.Properties.DisplayMember = "AccountName";
            cboCostCenter.Properties.DisplayMember = "Name";

            txtShortDescription.Text = _LineItem.ShortDesc;
            txtLongDescription.Text = _LineItem.LongDesc;
            txtVendorLineItemCode.EditValue = _LineItem.VendorCodeID;
            txtWorkOrderNumber.Text = _LineItem.WorkOrderNumber;
            cb1099Item.Checked = _LineItem.Is1099Item;
            cbVendorCredit.Checked = _LineItem.VendorCredit;

            if (_LineItem.ExpenseGLAccount != null)
            {
                // The lookup's value is the list object itself, not an ID, which is why
                // btnSave_Click casts EditValue back to the display type. If Find matches nothing
                // it returns null and the lookup stays empty.
                cboExpenseGLAccount.EditValue = _ExpenseGLAccounts.Find(s => s.AccountID == _LineItem.ExpenseGLAccount.AccountID);
            }
            if (_LineItem.CostCenter != null)
            {
                cboCostCenter.EditValue = _CostCenters.Find(s => s.CostCenterID == _LineItem.CostCenter.CostCenterID);
            }
            nudQuantity.EditValue = _LineItem.Quantity;
            txtUnitOfMeasure.EditValue = _LineItem.UnitOfMeasure;
            txtUnitPrice.EditValue = _LineItem.UnitPrice;
            txtAdjustment.EditValue = _LineItem.Adjustment;
            txtExtendedPrice.Text = _LineItem.Amount.ToString();

        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            // Setting DialogResult on a modal form closes it.
            this.DialogResult = DialogResult.Cancel;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            _LineItem.ShortDesc = txtShortDescription.Text;
            _LineItem.LongDesc = txtLongDescription.Text;
            _LineItem.VendorCodeID = (int)txtVendorLineItemCode.EditValue;
            _LineItem.WorkOrderNumber = txtWorkOrderNumber.Text;
            _LineItem.Is1099Item = cb1099Item.Checked;
            _LineItem.VendorCredit = cbVendorCredit.Checked;
            _LineItem.ExpenseGLAccount = (AccountDisplayObjABS)cboExpenseGLAccount.EditValue;
            _LineItem.CostCenter = (CostCenterDisplayObjABS)cboCostCenter.EditValue;
            _LineItem.Quantity = (decimal)nudQuantity.EditValue;
            _LineItem.UnitOfMeasure = txtUnitOfMeasure.Text;
            _LineItem.UnitPrice = (decimal)txtUnitPrice.EditValue;
            _LineItem.Adjustment = (decimal)txtAdjustment.EditValue;

            //Amount is calculated so just update value and save
            try
            {
                // This reads the grid value, so a sign set by the credit checkbox is kept. If
                // parsing throws, the fallback uses the edit value if it is a decimal and
                // otherwise keeps the current amount.
                _LineItem.Amount = decimal.Parse(txtExtendedPrice.EditValue.ToString());
            }
            catch
            {
                _LineItem.Amount = txtExtendedPrice.EditValue as decimal? ?? _LineItem.Amount;
            }

            this.DialogResult = DialogResult.OK;
        }

        private void cbVendorCredit_CheckedChanged(object sender, EventArgs e)
        {
            _LineItem.VendorCredit = cbVendorCredit.Checked;
            // Keeps Amount negative exactly when VendorCredit is set: 125.50 becomes -125.50 when
            // checked and 125.50 again when unchecked. A zero amount is left as it is.
            if (_LineItem.Amount > 0 && _LineItem.VendorCredit)
            {
                _LineItem.Amount = _LineItem.Amount * -1;
            }
            else if (_LineItem.Amount < 0 && !_LineItem.VendorCredit)
            {
                _LineItem.Amount = _LineItem.Amount * -1;
            }
            txtExtendedPrice.Text = _LineItem.Amount.ToString();
        }

        private void txtExtendedPrice_EditValueChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Quantity, unit price, adjustment and extended price all share this handler, so none of
        /// them can be typed negative.
        /// </summary>
        private void txtExtendedPrice_KeyDown(object sender, KeyEventArgs e)
        {
            // Suppress the minus key if it's been pressed 
            if (e.KeyCode == Keys.OemMinus || e.KeyCode == Keys.Subtract)
            {
                e.SuppressKeyPress = true;
            }
        }
    }
}
