using APForms.Controls;
using DevExpress.XtraEditors;
using System;
using System.Windows.Forms;
using System.ComponentModel;
namespace APForms.UserControls {
    partial class ucInvoiceInfo {
        #region Component Designer generated code
        public void ShowOrHideStatusControls(bool bShowRejected, bool bShowOnHold) {
            if (!bShowRejected && !bShowOnHold) {
                lcgStatusChecks.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            } else {
                lcgStatusChecks.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            }
            if (bShowRejected) {
                lciChkRejected.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                lciDTPRejected.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            } else {
                lciChkRejected.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                lciDTPRejected.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }
            if (bShowOnHold) {
                lcichkOnHold.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                lciDTPOnHold.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
            } else {
                lcichkOnHold.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                lciDTPOnHold.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }
        }
        #region UI Events
        private void cbPaymentGLAccounts_EditValueChanged(object sender, EventArgs e) {
            SelectedAccountChanged();
            CallEditMade();
        }
        private void txtInvoiceNumber_EditValueChanged(object sender, EventArgs e) {
            CallEditMade();
        }
        private void txtPONumber_EditValueChanged(object sender, EventArgs e) {
            CallEditMade();
        }
        private void txtRefNumber_EditValueChanged(object sender, EventArgs e) {
            CallEditMade();
        }
        private void dtpInvoiceDate_EditValueChanged(object sender, EventArgs e) {
            CallEditMade();
        }
        private void dtpDueDate_EditValueChanged(object sender, EventArgs e) {
            CallEditMade();
        }
        private void dtpRejected_EditValueChanged(object sender, EventArgs e) {
            DateTime comparisonTime = new DateTime(2000, 1, 1);
            if (dtpRejected.EditValue != null) {
                comparisonTime = (DateTime)dtpRejected.EditValue;
            }
            if (!this.chkRejected.Checked && comparisonTime != new DateTime(2000, 1, 1)) {
                chkRejected.Checked = true;
            }
            CallEditMade();
        }
        private void dtpOnHold_EditValueChanged(object sender, EventArgs e) {
            DateTime comparisonTime = new DateTime(2000, 1, 1);
            if (dtpOnHold.EditValue != null) {
                comparisonTime = (DateTime)dtpOnHold.EditValue;
            }
            if (!this.chkOnHold.Checked && comparisonTime != new DateTime(2000, 1, 1)) {
                chkOnHold.Checked = true;
            }
            CallEditMade();
        }
        private void cbCostCenters_EditValueChanged(object sender, EventArgs e) {
            CallEditMade();
        }
        private void dtpPaymentDate_EditValueChanged(object sender, System.EventArgs e) {
            CallEditMade();
        }
        private void txtCheckNumber_EditValueChanged(object sender, System.EventArgs e) {
            CallEditMade();
        }
        private void chkCombinePayments_CheckedChanged(object sender, System.EventArgs e) {
            CallEditMade();
        }
        private void cbPaymentTerms_EditValueChanged(object sender, System.EventArgs e) {
            CallEditMade();
        }
        private void cbClients_Closed(object sender, DevExpress.XtraEditors.Controls.ClosedEventArgs e) {
            if (e.CloseMode != DevExpress.XtraEditors.PopupCloseMode.Normal) {
                return;
            }
            if (_ManualSetClient == true) {
                return;
            }
            try {
                _ManualSetClient = true;
                Abstracts.AP.APClientDisplayAbs selectedClient = GetSelectedClient();
                cbClientCodes.EditValue = selectedClient;
                ValidateControls();
                FilterCostCenters();
                FilterGLAccounts();
                FilterPayees();
                FilterPaymentMethods();
            } finally {
                CallClientChanged();
                _ManualSetClient = false;
            }
        }
        private void cbPayees_Closed(object sender, DevExpress.XtraEditors.Controls.ClosedEventArgs e) {
            if (e.CloseMode != DevExpress.XtraEditors.PopupCloseMode.Normal) {
                return;
            }
            if (_ManualSetPayee == true) {
                return;
            }
            try {
                _ManualSetPayee = true;
                Abstracts.AP.APPayeeAbs selectedPayee = ((Abstracts.AP.APPayeeAbs)cbPayees.EditValue);
                cbPayeeCodes.EditValue = selectedPayee;
                FilterVendorMessages();
                ValidateControls();
            } finally {
                _ManualSetPayee = false;
                CallPayeeChanged();
            }
        }
        private void OpenLookupEditEditorOnKeydown(object sender, KeyEventArgs e) {
            LookUpEdit combo = ((LookUpEdit)sender);
            if (e.KeyData == Keys.Down || e.KeyData == Keys.Up) {
                if (combo.IsPopupOpen == false) {
                    ManuallyOpenPopup_THREADSAFE(combo);
                    e.Handled = true;
                }
            }
        }
        private void OpenLookUpEditEditorOnMouseWheel(object sender, MouseEventArgs e) {
            if (sender.GetType() != typeof(LookUpEdit)) {
                return;
            }
            ManuallyOpenPopup_THREADSAFE((LookUpEdit)sender);
        }
        private void cbClientCodes_Closed(object sender, DevExpress.XtraEditors.Controls.ClosedEventArgs e) {
            if (e.CloseMode != DevExpress.XtraEditors.PopupCloseMode.Normal) {
                return;
            }
            if (_ManualSetClient == true) {
                return;
            }
            try {
                _ManualSetClient = true;
                Abstracts.AP.APClientDisplayAbs selectedClient = (Abstracts.AP.APClientDisplayAbs)cbClientCodes.EditValue;
                cbClients.EditValue = selectedClient;
                ValidateControls();
                FilterCostCenters();
                FilterGLAccounts();
                FilterPayees();
                FilterPaymentMethods();
            } finally {
                CallClientChanged();
                _ManualSetClient = false;
            }
        }
        private void cbPayeeCodes_Closed(object sender, DevExpress.XtraEditors.Controls.ClosedEventArgs e) {
            if (e.CloseMode != DevExpress.XtraEditors.PopupCloseMode.Normal) {
                return;
            }
            if (_ManualSetPayee == true) {
                return;
            }
            try {
                if (((Abstracts.AP.APPayeeTypeDisplayObjABS)(this.cbPayeeTypes.EditValue)).PayeeType != AlmeVo.Enums.ObjectTypes.Vendor) {
                    return;
                }
                _ManualSetPayee = true;
                Abstracts.AP.APPayeeAbs selectedPayee = ((Abstracts.AP.APPayeeAbs)cbPayeeCodes.EditValue);
                cbPayees.EditValue = selectedPayee;
                FilterVendorMessages();
                ValidateControls();
            } finally {
                _ManualSetPayee = false;
                CallPayeeChanged();
            }
        }
        #region Duplicate Checking
        private void txtInvoiceNumber_Leave(object sender, EventArgs e) {
            CheckInvoiceForDuplicates();
        }
        private void CheckInvoiceForDuplicates() {
            Abstracts.AP.APClientDisplayAbs selectedClient = (Abstracts.AP.APClientDisplayAbs)cbClients.EditValue;
            Abstracts.AP.APPayeeAbs selectedPayee = ((Abstracts.AP.APPayeeAbs)cbPayees.EditValue);
            if (selectedClient == null || selectedPayee == null || string.IsNullOrWhiteSpace(txtInvoiceNumber.Text)) {
                return;
            }
            if (selectedPayee.PayeeType == AlmeVo.Enums.ObjectTypes.Vendor && txtInvoiceNumber.Text.ToLower() == "refund") {
                return;
            }
            CheckInvoiceNumberForDuplicates?.Invoke(selectedClient.ClientID, selectedPayee.PayeeID, selectedPayee.PayeeType, txtInvoiceNumber.Text);
        }
        #endregion
        #endregion
        private void dtpPaymentDate_Validating(object sender, System.ComponentModel.CancelEventArgs e) {
            System.DateTime dtpInvoiceDate = this.dtpInvoiceDate.DateTime;
            System.DateTime dtpPaymentDate = this.dtpPaymentDate.DateTime;
            if (dtpInvoiceDate == DateTime.Parse("1/1/00")) {
                dtpInvoiceDate = DateTime.Today;
            }
            if (dtpPaymentDate.Date < dtpInvoiceDate.Date) {
                e.Cancel = true;
            }
        }
        private void dtpPaymentDate_InvalidValue(object sender, DevExpress.XtraEditors.Controls.InvalidValueExceptionEventArgs e) {
            e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.NoAction;
            DevExpress.XtraEditors.XtraMessageBox.Show("Payment date cannot occur before invoice date. Please select a valid payment date.", "Invalid Payment Date", MessageBoxButtons.OK, MessageBoxIcon.Error);
            dtpPaymentDate.EditValue = null;
            dtpPaymentDate.ShowPopup();
            return;
        }
        #endregion
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
