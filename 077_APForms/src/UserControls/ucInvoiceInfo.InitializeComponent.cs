/*
 * Builds the invoice entry panel by creating its editors, placing them in captioned layout groups
 * and wiring their events to handlers.
 */
namespace APForms.UserControls
{
    using System.Drawing;
    using System.Windows.Forms;
    using System;
    using APStatic;
    using APApplicationLayer;
    using System.Collections.Generic;
    using APUtilities.Interfaces;
    using DevExpress.XtraEditors;
    using Caliber.Exceptions;
    using static DevExpress.XtraEditors.PopupBaseEdit;
    using DevExpress.XtraLayout;

    public partial class ucInvoiceInfo : XtraUserControl, ISaveable
    {
        /// <summary>
        /// Initialization and layout stay suspended until every property is set, so the layout is
        /// computed once at the end; payment-term and vendor-info items start hidden.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ucInvoiceInfo));
            this.lcMain = new DevExpress.XtraLayout.LayoutControl();
            this.dtpOnHold = new APForms.Controls.APInvoiceEntryDatePicker();
            this.dtpRejected = new APForms.Controls.APInvoiceEntryDatePicker();
            this.chkRejected = new DevExpress.XtraEditors.CheckEdit();
            this.chkOnHold = new DevExpress.XtraEditors.CheckEdit();
            this.dtpDueDate = new APForms.Controls.APInvoiceEntryDatePicker();
            this.dtpInvoiceDate = new APForms.Controls.APInvoiceEntryDatePicker();
            this.cbPayeeTypes = new DevExpress.XtraEditors.LookUpEdit();
            this.cbClients = new DevExpress.XtraEditors.LookUpEdit();
            this.cbClientCodes = new DevExpress.XtraEditors.LookUpEdit();
            this.cbPayeeCodes = new DevExpress.XtraEditors.LookUpEdit();
            this.cbPaymentTerms = new DevExpress.XtraEditors.LookUpEdit();
            this.cbPaymentMethods = new DevExpress.XtraEditors.LookUpEdit();
            this.cbCostCenters = new DevExpress.XtraEditors.LookUpEdit();
            this.cbPaymentGLAccounts = new DevExpress.XtraEditors.LookUpEdit();
            this.cbPayees = new DevExpress.XtraEditors.LookUpEdit();
            this.txtInvoiceNumber = new DevExpress.XtraEditors.TextEdit();
            this.txtPONumber = new DevExpress.XtraEditors.TextEdit();
            this.dtpPaymentDate = new DevExpress.XtraEditors.DateEdit();
            this.txtCheckNumber = new DevExpress.XtraEditors.TextEdit();
            this.btnViewVendors = new DevExpress.XtraEditors.SimpleButton();
            this.chkCombinePayments = new DevExpress.XtraEditors.CheckEdit();
            this.btnSwapClientControls = new DevExpress.XtraEditors.SimpleButton();
            this.btn_SwapVendorControls = new DevExpress.XtraEditors.SimpleButton();
            this.txtRefNumber = new DevExpress.XtraEditors.TextEdit();
            this.btnInsurance = new DevExpress.XtraEditors.SimpleButton();
            this.btn1099 = new DevExpress.XtraEditors.SimpleButton();
            this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lcgPaymentControls = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_cbPaymentMethods = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbPaymentGLAccounts = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_chkCombinePayments = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_dtpPaymentDate = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtCheckNumber = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbPaymentTerms = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbCostCenters = new DevExpress.XtraLayout.LayoutControlItem();
            this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.emptySpaceItem3 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.emptySpaceItem4 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.lcg_ClientInfo = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_cbClients = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnSwapClientControls = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbClienCodes = new DevExpress.XtraLayout.LayoutControlItem();
            this.lcg_Payees = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lcg_VendorCodesMessages = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_btnInsurance = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btn1099 = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbPayeeTypes = new DevExpress.XtraLayout.LayoutControlItem();
            this.esi_PayeeType = new DevExpress.XtraLayout.EmptySpaceItem();
            this.lci_btnViewVendors = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbPayees = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbPayeeCode = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnSwapVendorControls = new DevExpress.XtraLayout.LayoutControlItem();
            this.emptySpaceItem2 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.lcg_InvoicePO = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_txtPONumber = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtRefNumber = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtInvoiceNumber = new DevExpress.XtraLayout.LayoutControlItem();
            this.lcgStatusChecks = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lciChkRejected = new DevExpress.XtraLayout.LayoutControlItem();
            this.lcichkOnHold = new DevExpress.XtraLayout.LayoutControlItem();
            this.lciDTPRejected = new DevExpress.XtraLayout.LayoutControlItem();
            this.lciDTPOnHold = new DevExpress.XtraLayout.LayoutControlItem();
            this.lcgDates = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lciInvoiceDate = new DevExpress.XtraLayout.LayoutControlItem();
            this.lciDueDate = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
            this.lcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dtpOnHold.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpOnHold.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpRejected.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpRejected.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRejected.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkOnHold.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpDueDate.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpDueDate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpInvoiceDate.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpInvoiceDate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPayeeTypes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbClients.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbClientCodes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPayeeCodes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPaymentTerms.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPaymentMethods.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbCostCenters.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPaymentGLAccounts.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPayees.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtInvoiceNumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPONumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpPaymentDate.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpPaymentDate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCheckNumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCombinePayments.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRefNumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgPaymentControls)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPaymentMethods)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPaymentGLAccounts)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_chkCombinePayments)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_dtpPaymentDate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtCheckNumber)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPaymentTerms)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbCostCenters)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcg_ClientInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbClients)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSwapClientControls)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbClienCodes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcg_Payees)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcg_VendorCodesMessages)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnInsurance)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btn1099)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPayeeTypes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.esi_PayeeType)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnViewVendors)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPayees)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPayeeCode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSwapVendorControls)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcg_InvoicePO)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtPONumber)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtRefNumber)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtInvoiceNumber)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgStatusChecks)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciChkRejected)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcichkOnHold)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciDTPRejected)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciDTPOnHold)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgDates)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciInvoiceDate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciDueDate)).BeginInit();
            this.SuspendLayout();
            // 
            // lcMain
            // 
            this.lcMain.AllowCustomization = false;
            this.lcMain.Controls.Add(this.dtpOnHold);
            this.lcMain.Controls.Add(this.dtpRejected);
            this.lcMain.Controls.Add(this.chkRejected);
            this.lcMain.Controls.Add(this.chkOnHold);
            this.lcMain.Controls.Add(this.dtpDueDate);
            this.lcMain.Controls.Add(this.dtpInvoiceDate);
            this.lcMain.Controls.Add(this.cbPayeeTypes);
            this.lcMain.Controls.Add(this.cbClients);
            this.lcMain.Controls.Add(this.cbClientCodes);
            this.lcMain.Controls.Add(this.cbPayeeCodes);
            this.lcMain.Controls.Add(this.cbPaymentTerms);
            this.lcMain.Controls.Add(this.cbPaymentMethods);
            this.lcMain.Controls.Add(this.cbCostCenters);
            this.lcMain.Controls.Add(this.cbPaymentGLAccounts);
            this.lcMain.Controls.Add(this.cbPayees);
            this.lcMain.Controls.Add(this.txtInvoiceNumber);
            this.lcMain.Controls.Add(this.txtPONumber);
            this.lcMain.Controls.Add(this.dtpPaymentDate);
            this.lcMain.Controls.Add(this.txtCheckNumber);
            this.lcMain.Controls.Add(this.btnViewVendors);
            this.lcMain.Controls.Add(this.chkCombinePayments);
            this.lcMain.Controls.Add(this.btnSwapClientControls);
            this.lcMain.Controls.Add(this.btn_SwapVendorControls);
            this.lcMain.Controls.Add(this.txtRefNumber);
            this.lcMain.Controls.Add(this.btnInsurance);
            this.lcMain.Controls.Add(this.btn1099);
            this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcMain.Location = new System.Drawing.Point(0, 0);
            this.lcMain.Name = "lcMain";
            this.lcMain.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(278, 226, 650, 400);
            this.lcMain.OptionsFocus.EnableAutoTabOrder = false;
            this.lcMain.OptionsView.UseDefaultDragAndDropRendering = false;
            this.lcMain.Root = this.lcgMain;
            this.lcMain.Size = new System.Drawing.Size(802, 372);
            this.lcMain.TabIndex = 0;
            this.lcMain.Text = "layoutControl1";
            // 
            // dtpOnHold
            // 
            this.dtpOnHold.EditValue = null;
            this.dtpOnHold.Location = new System.Drawing.Point(707, 51);
            this.dtpOnHold.Name = "dtpOnHold";
            this.dtpOnHold.OldValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpOnHold.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpOnHold.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpOnHold.SelectedValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpOnHold.Size = new System.Drawing.Size(86, 20);
            this.dtpOnHold.StyleController = this.lcMain;
            this.dtpOnHold.TabIndex = 16;
            this.dtpOnHold.EditValueChanged += new System.EventHandler(this.dtpOnHold_EditValueChanged);
            // 
            // dtpRejected
            // 
            this.dtpRejected.EditValue = null;
            this.dtpRejected.Location = new System.Drawing.Point(707, 27);
            this.dtpRejected.Name = "dtpRejected";
            this.dtpRejected.OldValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpRejected.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpRejected.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpRejected.SelectedValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpRejected.Size = new System.Drawing.Size(86, 20);
            this.dtpRejected.StyleController = this.lcMain;
            this.dtpRejected.TabIndex = 14;
            this.dtpRejected.EditValueChanged += new System.EventHandler(this.dtpRejected_EditValueChanged);
            // 
            // chkRejected
            // 
            this.chkRejected.Location = new System.Drawing.Point(637, 27);
            this.chkRejected.Name = "chkRejected";
            this.chkRejected.Properties.Caption = "Rejected";
            this.chkRejected.Size = new System.Drawing.Size(66, 19);
            this.chkRejected.StyleController = this.lcMain;
            this.chkRejected.TabIndex = 13;
            this.chkRejected.CheckedChanged += new System.EventHandler(this.chkRejected_CheckedChanged);
            // 
            // chkOnHold
            // 
            this.chkOnHold.Location = new System.Drawing.Point(637, 51);
            this.chkOnHold.Name = "chkOnHold";
            this.chkOnHold.Properties.Caption = "On Hold";
            this.chkOnHold.Size = new System.Drawing.Size(66, 19);
            this.chkOnHold.StyleController = this.lcMain;
            this.chkOnHold.TabIndex = 15;
            this.chkOnHold.CheckedChanged += new System.EventHandler(this.chkOnHold_CheckedChanged);
            // 
            // dtpDueDate
            // 
            this.dtpDueDate.EditValue = null;
            this.dtpDueDate.Location = new System.Drawing.Point(533, 86);
            this.dtpDueDate.Name = "dtpDueDate";
            this.dtpDueDate.OldValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpDueDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpDueDate.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpDueDate.SelectedValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpDueDate.Size = new System.Drawing.Size(86, 20);
            this.dtpDueDate.StyleController = this.lcMain;
            this.dtpDueDate.TabIndex = 12;
            this.dtpDueDate.EditValueChanged += new System.EventHandler(this.dtpDueDate_EditValueChanged);
            // 
            // dtpInvoiceDate
            // 
            this.dtpInvoiceDate.EditValue = null;
            this.dtpInvoiceDate.Location = new System.Drawing.Point(533, 46);
            this.dtpInvoiceDate.Name = "dtpInvoiceDate";
            this.dtpInvoiceDate.OldValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpInvoiceDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpInvoiceDate.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpInvoiceDate.SelectedValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpInvoiceDate.Size = new System.Drawing.Size(86, 20);
            this.dtpInvoiceDate.StyleController = this.lcMain;
            this.dtpInvoiceDate.TabIndex = 11;
            this.dtpInvoiceDate.EditValueChanged += new System.EventHandler(this.dtpInvoiceDate_EditValueChanged);
            // 
            // cbPayeeTypes
            // 
            this.cbPayeeTypes.Location = new System.Drawing.Point(9, 168);
            this.cbPayeeTypes.Name = "cbPayeeTypes";
            this.cbPayeeTypes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbPayeeTypes.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbPayeeTypes.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Payee Type")});
            this.cbPayeeTypes.Properties.DisplayMember = "DisplayName";
            this.cbPayeeTypes.Properties.DropDownRows = 4;
            this.cbPayeeTypes.Properties.KeyMember = "PayeeType";
            this.cbPayeeTypes.Properties.NullText = "";
            this.cbPayeeTypes.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbPayeeTypes.Properties.ShowFooter = false;
            this.cbPayeeTypes.Properties.ShowHeader = false;
            this.cbPayeeTypes.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbPayeeTypes.Size = new System.Drawing.Size(154, 20);
            this.cbPayeeTypes.StyleController = this.lcMain;
            this.cbPayeeTypes.TabIndex = 3;
            this.cbPayeeTypes.EditValueChanged += new System.EventHandler(this.cbPayeeTypes_EditValueChanged);
            // 
            // cbClients
            // 
            this.cbClients.Location = new System.Drawing.Point(9, 46);
            this.cbClients.Name = "cbClients";
            this.cbClients.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbClients.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbClients.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Client")});
            this.cbClients.Properties.NullText = "";
            this.cbClients.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbClients.Properties.ShowFooter = false;
            this.cbClients.Properties.ShowHeader = false;
            this.cbClients.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbClients.Size = new System.Drawing.Size(171, 20);
            this.cbClients.StyleController = this.lcMain;
            this.cbClients.TabIndex = 0;
            this.cbClients.Closed += new DevExpress.XtraEditors.Controls.ClosedEventHandler(this.cbClients_Closed);
            this.cbClients.EditValueChanged += new System.EventHandler(this.ClientEditValueChanged);
            this.cbClients.KeyDown += new System.Windows.Forms.KeyEventHandler(this.OpenLookupEditEditorOnKeydown);
            // 
            // cbClientCodes
            // 
            this.cbClientCodes.Location = new System.Drawing.Point(184, 46);
            this.cbClientCodes.MaximumSize = new System.Drawing.Size(120, 0);
            this.cbClientCodes.Name = "cbClientCodes";
            this.cbClientCodes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbClientCodes.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbClientCodes.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("ClientCode", "Client Code:")});
            this.cbClientCodes.Properties.DisplayMember = "ClientCode";
            this.cbClientCodes.Properties.NullText = "";
            this.cbClientCodes.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbClientCodes.Properties.ShowFooter = false;
            this.cbClientCodes.Properties.ShowHeader = false;
            this.cbClientCodes.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbClientCodes.Size = new System.Drawing.Size(81, 20);
            this.cbClientCodes.StyleController = this.lcMain;
            this.cbClientCodes.TabIndex = 1;
            this.cbClientCodes.Closed += new DevExpress.XtraEditors.Controls.ClosedEventHandler(this.cbClientCodes_Closed);
            this.cbClientCodes.EditValueChanged += new System.EventHandler(this.ClientEditValueChanged);
            this.cbClientCodes.KeyDown += new System.Windows.Forms.KeyEventHandler(this.OpenLookupEditEditorOnKeydown);
            // 
            // cbPayeeCodes
            // 
            this.cbPayeeCodes.Location = new System.Drawing.Point(296, 208);
            this.cbPayeeCodes.Name = "cbPayeeCodes";
            this.cbPayeeCodes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbPayeeCodes.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbPayeeCodes.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("PayeeCode", "Payee Code")});
            this.cbPayeeCodes.Properties.DisplayMember = "PayeeCode";
            this.cbPayeeCodes.Properties.NullText = "";
            this.cbPayeeCodes.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbPayeeCodes.Properties.ShowFooter = false;
            this.cbPayeeCodes.Properties.ShowHeader = false;
            this.cbPayeeCodes.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbPayeeCodes.Size = new System.Drawing.Size(121, 20);
            this.cbPayeeCodes.StyleController = this.lcMain;
            this.cbPayeeCodes.TabIndex = 6;
            this.cbPayeeCodes.Closed += new DevExpress.XtraEditors.Controls.ClosedEventHandler(this.cbPayeeCodes_Closed);
            this.cbPayeeCodes.EditValueChanged += new System.EventHandler(this.cbPayeeCodes_EditValueChanged);
            this.cbPayeeCodes.KeyDown += new System.Windows.Forms.KeyEventHandler(this.OpenLookupEditEditorOnKeydown);
            // 
            // cbPaymentTerms
            // 
            this.cbPaymentTerms.Location = new System.Drawing.Point(642, 332);
            this.cbPaymentTerms.Name = "cbPaymentTerms";
            this.cbPaymentTerms.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbPaymentTerms.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbPaymentTerms.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Payment Term")});
            this.cbPaymentTerms.Properties.NullText = "";
            this.cbPaymentTerms.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbPaymentTerms.Properties.ShowFooter = false;
            this.cbPaymentTerms.Properties.ShowHeader = false;
            this.cbPaymentTerms.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbPaymentTerms.Size = new System.Drawing.Size(151, 20);
            this.cbPaymentTerms.StyleController = this.lcMain;
            this.cbPaymentTerms.TabIndex = 23;
            this.cbPaymentTerms.EditValueChanged += new System.EventHandler(this.cbPaymentTerms_EditValueChanged);
            // 
            // cbPaymentMethods
            // 
            this.cbPaymentMethods.Location = new System.Drawing.Point(9, 332);
            this.cbPaymentMethods.Name = "cbPaymentMethods";
            this.cbPaymentMethods.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbPaymentMethods.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbPaymentMethods.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Payment Method")});
            this.cbPaymentMethods.Properties.NullText = "";
            this.cbPaymentMethods.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbPaymentMethods.Properties.ShowFooter = false;
            this.cbPaymentMethods.Properties.ShowHeader = false;
            this.cbPaymentMethods.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbPaymentMethods.Size = new System.Drawing.Size(225, 20);
            this.cbPaymentMethods.StyleController = this.lcMain;
            this.cbPaymentMethods.TabIndex = 20;
            this.cbPaymentMethods.EditValueChanged += new System.EventHandler(this.cbPaymentMethods_EditValueChanged);
            // 
            // cbCostCenters
            // 
            this.cbCostCenters.Location = new System.Drawing.Point(238, 285);
            this.cbCostCenters.Name = "cbCostCenters";
            this.cbCostCenters.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbCostCenters.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbCostCenters.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name", "Cost Center")});
            this.cbCostCenters.Properties.DisplayMember = "Name";
            this.cbCostCenters.Properties.NullText = "";
            this.cbCostCenters.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbCostCenters.Properties.ShowFooter = false;
            this.cbCostCenters.Properties.ShowHeader = false;
            this.cbCostCenters.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbCostCenters.Size = new System.Drawing.Size(246, 20);
            this.cbCostCenters.StyleController = this.lcMain;
            this.cbCostCenters.TabIndex = 18;
            this.cbCostCenters.EditValueChanged += new System.EventHandler(this.cbCostCenters_EditValueChanged);
            // 
            // cbPaymentGLAccounts
            // 
            this.cbPaymentGLAccounts.Location = new System.Drawing.Point(9, 285);
            this.cbPaymentGLAccounts.Name = "cbPaymentGLAccounts";
            this.cbPaymentGLAccounts.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbPaymentGLAccounts.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbPaymentGLAccounts.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Account")});
            this.cbPaymentGLAccounts.Properties.NullText = "";
            this.cbPaymentGLAccounts.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbPaymentGLAccounts.Properties.ShowFooter = false;
            this.cbPaymentGLAccounts.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbPaymentGLAccounts.Size = new System.Drawing.Size(225, 20);
            this.cbPaymentGLAccounts.StyleController = this.lcMain;
            this.cbPaymentGLAccounts.TabIndex = 17;
            this.cbPaymentGLAccounts.EditValueChanged += new System.EventHandler(this.cbPaymentGLAccounts_EditValueChanged);
            // 
            // cbPayees
            // 
            this.cbPayees.Location = new System.Drawing.Point(9, 208);
            this.cbPayees.Name = "cbPayees";
            this.cbPayees.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbPayees.Properties.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cbPayees.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Payee")});
            this.cbPayees.Properties.NullText = "";
            this.cbPayees.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cbPayees.Properties.ShowFooter = false;
            this.cbPayees.Properties.ShowHeader = false;
            this.cbPayees.Properties.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.OpenLookUpEditEditorOnMouseWheel);
            this.cbPayees.Size = new System.Drawing.Size(283, 20);
            this.cbPayees.StyleController = this.lcMain;
            this.cbPayees.TabIndex = 5;
            this.cbPayees.Closed += new DevExpress.XtraEditors.Controls.ClosedEventHandler(this.cbPayees_Closed);
            this.cbPayees.EditValueChanged += new System.EventHandler(this.cbPayees_EditValueChanged);
            this.cbPayees.KeyDown += new System.Windows.Forms.KeyEventHandler(this.OpenLookupEditEditorOnKeydown);
            // 
            // txtInvoiceNumber
            // 
            this.txtInvoiceNumber.Location = new System.Drawing.Point(313, 48);
            this.txtInvoiceNumber.MaximumSize = new System.Drawing.Size(200, 0);
            this.txtInvoiceNumber.MinimumSize = new System.Drawing.Size(10, 20);
            this.txtInvoiceNumber.Name = "txtInvoiceNumber";
            this.txtInvoiceNumber.Size = new System.Drawing.Size(200, 20);
            this.txtInvoiceNumber.StyleController = this.lcMain;
            this.txtInvoiceNumber.TabIndex = 8;
            this.txtInvoiceNumber.EditValueChanged += new System.EventHandler(this.txtInvoiceNumber_EditValueChanged);
            this.txtInvoiceNumber.Leave += new System.EventHandler(this.txtInvoiceNumber_Leave);
            // 
            // txtPONumber
            // 
            this.txtPONumber.Location = new System.Drawing.Point(313, 91);
            this.txtPONumber.Name = "txtPONumber";
            this.txtPONumber.Size = new System.Drawing.Size(98, 20);
            this.txtPONumber.StyleController = this.lcMain;
            this.txtPONumber.TabIndex = 9;
            this.txtPONumber.EditValueChanged += new System.EventHandler(this.txtPONumber_EditValueChanged);
            // 
            // dtpPaymentDate
            // 
            this.dtpPaymentDate.EditValue = null;
            this.dtpPaymentDate.Location = new System.Drawing.Point(238, 332);
            this.dtpPaymentDate.Name = "dtpPaymentDate";
            this.dtpPaymentDate.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.False;
            this.dtpPaymentDate.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.True;
            this.dtpPaymentDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpPaymentDate.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtpPaymentDate.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered;
            this.dtpPaymentDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret;
            this.dtpPaymentDate.Properties.NullDate = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtpPaymentDate.Size = new System.Drawing.Size(121, 20);
            this.dtpPaymentDate.StyleController = this.lcMain;
            this.dtpPaymentDate.TabIndex = 21;
            this.dtpPaymentDate.InvalidValue += new DevExpress.XtraEditors.Controls.InvalidValueExceptionEventHandler(this.dtpPaymentDate_InvalidValue);
            this.dtpPaymentDate.EditValueChanged += new System.EventHandler(this.dtpPaymentDate_EditValueChanged);
            this.dtpPaymentDate.Validating += new System.ComponentModel.CancelEventHandler(this.dtpPaymentDate_Validating);
            // 
            // txtCheckNumber
            // 
            this.txtCheckNumber.Location = new System.Drawing.Point(363, 332);
            this.txtCheckNumber.Name = "txtCheckNumber";
            this.txtCheckNumber.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.txtCheckNumber.Properties.Mask.EditMask = "\\d+";
            this.txtCheckNumber.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx;
            this.txtCheckNumber.Properties.Mask.UseMaskAsDisplayFormat = true;
            this.txtCheckNumber.Size = new System.Drawing.Size(121, 20);
            this.txtCheckNumber.StyleController = this.lcMain;
            this.txtCheckNumber.TabIndex = 22;
            this.txtCheckNumber.EditValueChanged += new System.EventHandler(this.txtCheckNumber_EditValueChanged);
            // 
            // btnViewVendors
            // 
            this.btnViewVendors.ImageOptions.ImageUri.Uri = "Find;Size16x16";
            this.btnViewVendors.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnViewVendors.Location = new System.Drawing.Point(167, 165);
            this.btnViewVendors.MaximumSize = new System.Drawing.Size(23, 20);
            this.btnViewVendors.Name = "btnViewVendors";
            this.btnViewVendors.Size = new System.Drawing.Size(23, 20);
            this.btnViewVendors.StyleController = this.lcMain;
            this.btnViewVendors.TabIndex = 4;
            this.btnViewVendors.TabStop = false;
            this.btnViewVendors.ToolTip = "View Vendors";
            this.btnViewVendors.Click += new System.EventHandler(this.btnViewVendors_Click);
            // 
            // chkCombinePayments
            // 
            this.chkCombinePayments.EditValue = true;
            this.chkCombinePayments.Location = new System.Drawing.Point(498, 287);
            this.chkCombinePayments.Name = "chkCombinePayments";
            this.chkCombinePayments.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 10F);
            this.chkCombinePayments.Properties.Appearance.Options.UseFont = true;
            this.chkCombinePayments.Properties.Caption = "Combine with other payments";
            this.chkCombinePayments.Size = new System.Drawing.Size(209, 20);
            this.chkCombinePayments.StyleController = this.lcMain;
            this.chkCombinePayments.TabIndex = 19;
            this.chkCombinePayments.CheckedChanged += new System.EventHandler(this.chkCombinePayments_CheckedChanged);
            // 
            // btnSwapClientControls
            // 
            this.btnSwapClientControls.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btnSwapClientControls.ImageOptions.Image")));
            this.btnSwapClientControls.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btnSwapClientControls.ImageOptions.SvgImageSize = new System.Drawing.Size(16, 16);
            this.btnSwapClientControls.Location = new System.Drawing.Point(269, 45);
            this.btnSwapClientControls.MaximumSize = new System.Drawing.Size(23, 20);
            this.btnSwapClientControls.Name = "btnSwapClientControls";
            this.btnSwapClientControls.Size = new System.Drawing.Size(23, 20);
            this.btnSwapClientControls.StyleController = this.lcMain;
            this.btnSwapClientControls.TabIndex = 2;
            this.btnSwapClientControls.TabStop = false;
            this.btnSwapClientControls.ToolTip = "Swap Client Controls";
            this.btnSwapClientControls.Click += new System.EventHandler(this.btnSwapClientControls_Click);
            // 
            // btn_SwapVendorControls
            // 
            this.btn_SwapVendorControls.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("btn_SwapVendorControls.ImageOptions.Image")));
            this.btn_SwapVendorControls.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter;
            this.btn_SwapVendorControls.ImageOptions.SvgImageSize = new System.Drawing.Size(16, 16);
            this.btn_SwapVendorControls.Location = new System.Drawing.Point(421, 208);
            this.btn_SwapVendorControls.MaximumSize = new System.Drawing.Size(23, 20);
            this.btn_SwapVendorControls.Name = "btn_SwapVendorControls";
            this.btn_SwapVendorControls.Size = new System.Drawing.Size(23, 20);
            this.btn_SwapVendorControls.StyleController = this.lcMain;
            this.btn_SwapVendorControls.TabIndex = 7;
            this.btn_SwapVendorControls.TabStop = false;
            this.btn_SwapVendorControls.ToolTip = "Swap Vendor Controls";
            this.btn_SwapVendorControls.Click += new System.EventHandler(this.btn_SwapVendorControls_Click);
            // 
            // txtRefNumber
            // 
            this.txtRefNumber.Location = new System.Drawing.Point(415, 91);
            this.txtRefNumber.Name = "txtRefNumber";
            this.txtRefNumber.Size = new System.Drawing.Size(98, 20);
            this.txtRefNumber.StyleController = this.lcMain;
            this.txtRefNumber.TabIndex = 10;
            this.txtRefNumber.EditValueChanged += new System.EventHandler(this.txtRefNumber_EditValueChanged);
            // 
            // btnInsurance
            // 
            this.btnInsurance.Appearance.BackColor = System.Drawing.Color.Red;
            this.btnInsurance.Appearance.BorderColor = System.Drawing.Color.Black;
            this.btnInsurance.Appearance.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnInsurance.Appearance.ForeColor = System.Drawing.Color.White;
            this.btnInsurance.Appearance.Options.UseBackColor = true;
            this.btnInsurance.Appearance.Options.UseBorderColor = true;
            this.btnInsurance.Appearance.Options.UseFont = true;
            this.btnInsurance.Appearance.Options.UseForeColor = true;
            this.btnInsurance.Location = new System.Drawing.Point(588, 179);
            this.btnInsurance.MaximumSize = new System.Drawing.Size(98, 37);
            this.btnInsurance.Name = "btnInsurance";
            this.btnInsurance.Size = new System.Drawing.Size(98, 37);
            this.btnInsurance.StyleController = this.lcMain;
            this.btnInsurance.TabIndex = 32;
            this.btnInsurance.TabStop = false;
            this.btnInsurance.Text = "Insurance\r\nMissing";
            this.btnInsurance.Click += new System.EventHandler(this.btnInsurance_Click);
            // 
            // btn1099
            // 
            this.btn1099.Appearance.BorderColor = System.Drawing.Color.Black;
            this.btn1099.Appearance.Font = new System.Drawing.Font("Tahoma", 10F);
            this.btn1099.Appearance.Options.UseBorderColor = true;
            this.btn1099.Appearance.Options.UseFont = true;
            this.btn1099.Location = new System.Drawing.Point(690, 179);
            this.btn1099.MaximumSize = new System.Drawing.Size(91, 37);
            this.btn1099.Name = "btn1099";
            this.btn1099.Size = new System.Drawing.Size(91, 37);
            this.btn1099.StyleController = this.lcMain;
            this.btn1099.TabIndex = 33;
            this.btn1099.TabStop = false;
            this.btn1099.Text = "1099\r\nVendor";
            this.btn1099.Click += new System.EventHandler(this.btn1099_Click);
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lcgPaymentControls,
            this.lcg_ClientInfo,
            this.lcg_Payees,
            this.lcg_InvoicePO,
            this.lcgStatusChecks,
            this.lcgDates});
            this.lcgMain.Name = "Root";
            this.lcgMain.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgMain.Size = new System.Drawing.Size(802, 372);
            this.lcgMain.TextVisible = false;
            // 
            // lcgPaymentControls
            // 
            this.lcgPaymentControls.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_cbPaymentMethods,
            this.lci_cbPaymentGLAccounts,
            this.lci_chkCombinePayments,
            this.lci_dtpPaymentDate,
            this.lci_txtCheckNumber,
            this.lci_cbPaymentTerms,
            this.lci_cbCostCenters,
            this.emptySpaceItem1,
            this.emptySpaceItem3,
            this.emptySpaceItem4});
            this.lcgPaymentControls.Location = new System.Drawing.Point(0, 237);
            this.lcgPaymentControls.Name = "lcgPaymentControls";
            this.lcgPaymentControls.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
            this.lcgPaymentControls.Size = new System.Drawing.Size(802, 135);
            this.lcgPaymentControls.Spacing = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgPaymentControls.Text = "Payment Options:";
            // 
            // lci_cbPaymentMethods
            // 
            this.lci_cbPaymentMethods.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_cbPaymentMethods.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbPaymentMethods.Control = this.cbPaymentMethods;
            this.lci_cbPaymentMethods.Location = new System.Drawing.Point(0, 47);
            this.lci_cbPaymentMethods.MaxSize = new System.Drawing.Size(229, 53);
            this.lci_cbPaymentMethods.MinSize = new System.Drawing.Size(229, 53);
            this.lci_cbPaymentMethods.Name = "lci_cbPaymentMethods";
            this.lci_cbPaymentMethods.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4);
            this.lci_cbPaymentMethods.Size = new System.Drawing.Size(229, 56);
            this.lci_cbPaymentMethods.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_cbPaymentMethods.Text = "Payment Method:";
            this.lci_cbPaymentMethods.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbPaymentMethods.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lci_cbPaymentGLAccounts
            // 
            this.lci_cbPaymentGLAccounts.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_cbPaymentGLAccounts.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbPaymentGLAccounts.Control = this.cbPaymentGLAccounts;
            this.lci_cbPaymentGLAccounts.Location = new System.Drawing.Point(0, 0);
            this.lci_cbPaymentGLAccounts.Name = "lci_cbPaymentGLAccounts";
            this.lci_cbPaymentGLAccounts.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4);
            this.lci_cbPaymentGLAccounts.Size = new System.Drawing.Size(229, 47);
            this.lci_cbPaymentGLAccounts.Text = "Payment GL Account:";
            this.lci_cbPaymentGLAccounts.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbPaymentGLAccounts.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lci_chkCombinePayments
            // 
            this.lci_chkCombinePayments.Control = this.chkCombinePayments;
            this.lci_chkCombinePayments.ControlAlignment = System.Drawing.ContentAlignment.BottomLeft;
            this.lci_chkCombinePayments.Location = new System.Drawing.Point(489, 0);
            this.lci_chkCombinePayments.Name = "lci_chkCombinePayments";
            this.lci_chkCombinePayments.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 20, 2);
            this.lci_chkCombinePayments.Size = new System.Drawing.Size(213, 47);
            this.lci_chkCombinePayments.TextSize = new System.Drawing.Size(0, 0);
            this.lci_chkCombinePayments.TextVisible = false;
            this.lci_chkCombinePayments.TrimClientAreaToControl = false;
            // 
            // lci_dtpPaymentDate
            // 
            this.lci_dtpPaymentDate.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_dtpPaymentDate.AppearanceItemCaption.Options.UseFont = true;
            this.lci_dtpPaymentDate.Control = this.dtpPaymentDate;
            this.lci_dtpPaymentDate.Location = new System.Drawing.Point(229, 47);
            this.lci_dtpPaymentDate.MaxSize = new System.Drawing.Size(125, 55);
            this.lci_dtpPaymentDate.MinSize = new System.Drawing.Size(125, 55);
            this.lci_dtpPaymentDate.Name = "lci_dtpPaymentDate";
            this.lci_dtpPaymentDate.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4);
            this.lci_dtpPaymentDate.Size = new System.Drawing.Size(125, 56);
            this.lci_dtpPaymentDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_dtpPaymentDate.Text = "Payment Date:";
            this.lci_dtpPaymentDate.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_dtpPaymentDate.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lci_txtCheckNumber
            // 
            this.lci_txtCheckNumber.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_txtCheckNumber.AppearanceItemCaption.Options.UseFont = true;
            this.lci_txtCheckNumber.Control = this.txtCheckNumber;
            this.lci_txtCheckNumber.Location = new System.Drawing.Point(354, 47);
            this.lci_txtCheckNumber.MaxSize = new System.Drawing.Size(125, 55);
            this.lci_txtCheckNumber.MinSize = new System.Drawing.Size(125, 55);
            this.lci_txtCheckNumber.Name = "lci_txtCheckNumber";
            this.lci_txtCheckNumber.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4);
            this.lci_txtCheckNumber.Size = new System.Drawing.Size(125, 56);
            this.lci_txtCheckNumber.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_txtCheckNumber.Text = "Check Number:";
            this.lci_txtCheckNumber.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtCheckNumber.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lci_cbPaymentTerms
            // 
            this.lci_cbPaymentTerms.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_cbPaymentTerms.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbPaymentTerms.Control = this.cbPaymentTerms;
            this.lci_cbPaymentTerms.Location = new System.Drawing.Point(633, 47);
            this.lci_cbPaymentTerms.Name = "lci_cbPaymentTerms";
            this.lci_cbPaymentTerms.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4);
            this.lci_cbPaymentTerms.Size = new System.Drawing.Size(155, 56);
            this.lci_cbPaymentTerms.Text = "Payment Term:";
            this.lci_cbPaymentTerms.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbPaymentTerms.TextSize = new System.Drawing.Size(121, 16);
            this.lci_cbPaymentTerms.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // lci_cbCostCenters
            // 
            this.lci_cbCostCenters.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_cbCostCenters.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbCostCenters.Control = this.cbCostCenters;
            this.lci_cbCostCenters.Location = new System.Drawing.Point(229, 0);
            this.lci_cbCostCenters.Name = "lci_cbCostCenters";
            this.lci_cbCostCenters.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 4);
            this.lci_cbCostCenters.Size = new System.Drawing.Size(250, 47);
            this.lci_cbCostCenters.Text = "Cost Center:";
            this.lci_cbCostCenters.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbCostCenters.TextSize = new System.Drawing.Size(121, 16);
            // 
            // emptySpaceItem1
            // 
            this.emptySpaceItem1.AllowHotTrack = false;
            this.emptySpaceItem1.Location = new System.Drawing.Point(479, 0);
            this.emptySpaceItem1.Name = "emptySpaceItem1";
            this.emptySpaceItem1.Size = new System.Drawing.Size(10, 47);
            this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
            // 
            // emptySpaceItem3
            // 
            this.emptySpaceItem3.AllowHotTrack = false;
            this.emptySpaceItem3.Location = new System.Drawing.Point(479, 47);
            this.emptySpaceItem3.Name = "emptySpaceItem3";
            this.emptySpaceItem3.Size = new System.Drawing.Size(154, 56);
            this.emptySpaceItem3.TextSize = new System.Drawing.Size(0, 0);
            // 
            // emptySpaceItem4
            // 
            this.emptySpaceItem4.AllowHotTrack = false;
            this.emptySpaceItem4.Location = new System.Drawing.Point(702, 0);
            this.emptySpaceItem4.Name = "emptySpaceItem4";
            this.emptySpaceItem4.Size = new System.Drawing.Size(86, 47);
            this.emptySpaceItem4.TextSize = new System.Drawing.Size(0, 0);
            // 
            // lcg_ClientInfo
            // 
            this.lcg_ClientInfo.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_cbClients,
            this.lci_btnSwapClientControls,
            this.lci_cbClienCodes});
            this.lcg_ClientInfo.Location = new System.Drawing.Point(0, 0);
            this.lcg_ClientInfo.Name = "lcg_ClientInfo";
            this.lcg_ClientInfo.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
            this.lcg_ClientInfo.Size = new System.Drawing.Size(302, 122);
            this.lcg_ClientInfo.Spacing = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcg_ClientInfo.Text = "Client:";
            // 
            // lci_cbClients
            // 
            this.lci_cbClients.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_cbClients.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbClients.Control = this.cbClients;
            this.lci_cbClients.ControlAlignment = System.Drawing.ContentAlignment.TopCenter;
            this.lci_cbClients.Location = new System.Drawing.Point(0, 0);
            this.lci_cbClients.MinSize = new System.Drawing.Size(125, 43);
            this.lci_cbClients.Name = "lci_cbClients";
            this.lci_cbClients.Size = new System.Drawing.Size(175, 90);
            this.lci_cbClients.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_cbClients.Text = "Client:";
            this.lci_cbClients.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbClients.TextSize = new System.Drawing.Size(121, 16);
            this.lci_cbClients.TrimClientAreaToControl = false;
            // 
            // lci_btnSwapClientControls
            // 
            this.lci_btnSwapClientControls.Control = this.btnSwapClientControls;
            this.lci_btnSwapClientControls.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.lci_btnSwapClientControls.CustomizationFormText = "lci_btnViewVendors";
            this.lci_btnSwapClientControls.Location = new System.Drawing.Point(260, 0);
            this.lci_btnSwapClientControls.MaxSize = new System.Drawing.Size(28, 43);
            this.lci_btnSwapClientControls.MinSize = new System.Drawing.Size(28, 43);
            this.lci_btnSwapClientControls.Name = "lci_btnSwapClientControls";
            this.lci_btnSwapClientControls.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, -3, 2);
            this.lci_btnSwapClientControls.Size = new System.Drawing.Size(28, 90);
            this.lci_btnSwapClientControls.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_btnSwapClientControls.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnSwapClientControls.TextVisible = false;
            this.lci_btnSwapClientControls.TrimClientAreaToControl = false;
            // 
            // lci_cbClienCodes
            // 
            this.lci_cbClienCodes.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_cbClienCodes.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbClienCodes.Control = this.cbClientCodes;
            this.lci_cbClienCodes.Location = new System.Drawing.Point(175, 0);
            this.lci_cbClienCodes.MinSize = new System.Drawing.Size(78, 1);
            this.lci_cbClienCodes.Name = "lci_cbClienCodes";
            this.lci_cbClienCodes.Size = new System.Drawing.Size(85, 90);
            this.lci_cbClienCodes.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_cbClienCodes.Text = "Client Code:";
            this.lci_cbClienCodes.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbClienCodes.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lcg_Payees
            // 
            this.lcg_Payees.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lcg_VendorCodesMessages,
            this.lci_cbPayeeTypes,
            this.esi_PayeeType,
            this.lci_btnViewVendors,
            this.lci_cbPayees,
            this.lci_cbPayeeCode,
            this.lci_btnSwapVendorControls,
            this.emptySpaceItem2});
            this.lcg_Payees.Location = new System.Drawing.Point(0, 122);
            this.lcg_Payees.Name = "lcg_Payees";
            this.lcg_Payees.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
            this.lcg_Payees.Size = new System.Drawing.Size(802, 115);
            this.lcg_Payees.Spacing = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcg_Payees.Text = "Payee:";
            // 
            // lcg_VendorCodesMessages
            // 
            this.lcg_VendorCodesMessages.CustomizationFormText = "Notifications:";
            this.lcg_VendorCodesMessages.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_btnInsurance,
            this.lci_btn1099});
            this.lcg_VendorCodesMessages.Location = new System.Drawing.Point(567, 0);
            this.lcg_VendorCodesMessages.Name = "lcg_VendorCodesMessages";
            this.lcg_VendorCodesMessages.Size = new System.Drawing.Size(221, 83);
            this.lcg_VendorCodesMessages.Text = "Vendor Info:";
            this.lcg_VendorCodesMessages.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // lci_btnInsurance
            // 
            this.lci_btnInsurance.Control = this.btnInsurance;
            this.lci_btnInsurance.Location = new System.Drawing.Point(0, 0);
            this.lci_btnInsurance.MaxSize = new System.Drawing.Size(102, 41);
            this.lci_btnInsurance.MinSize = new System.Drawing.Size(102, 41);
            this.lci_btnInsurance.Name = "lci_btnInsurance";
            this.lci_btnInsurance.Size = new System.Drawing.Size(102, 41);
            this.lci_btnInsurance.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_btnInsurance.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnInsurance.TextVisible = false;
            // 
            // lci_btn1099
            // 
            this.lci_btn1099.Control = this.btn1099;
            this.lci_btn1099.Location = new System.Drawing.Point(102, 0);
            this.lci_btn1099.MaxSize = new System.Drawing.Size(95, 41);
            this.lci_btn1099.MinSize = new System.Drawing.Size(95, 41);
            this.lci_btn1099.Name = "lci_btn1099";
            this.lci_btn1099.Size = new System.Drawing.Size(95, 41);
            this.lci_btn1099.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_btn1099.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btn1099.TextVisible = false;
            // 
            // lci_cbPayeeTypes
            // 
            this.lci_cbPayeeTypes.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lci_cbPayeeTypes.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbPayeeTypes.Control = this.cbPayeeTypes;
            this.lci_cbPayeeTypes.Location = new System.Drawing.Point(0, 0);
            this.lci_cbPayeeTypes.MaxSize = new System.Drawing.Size(158, 40);
            this.lci_cbPayeeTypes.MinSize = new System.Drawing.Size(158, 40);
            this.lci_cbPayeeTypes.Name = "lci_cbPayeeTypes";
            this.lci_cbPayeeTypes.Size = new System.Drawing.Size(158, 40);
            this.lci_cbPayeeTypes.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_cbPayeeTypes.Text = "Payee Type:";
            this.lci_cbPayeeTypes.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbPayeeTypes.TextSize = new System.Drawing.Size(121, 16);
            // 
            // esi_PayeeType
            // 
            this.esi_PayeeType.AllowHotTrack = false;
            this.esi_PayeeType.Location = new System.Drawing.Point(186, 0);
            this.esi_PayeeType.Name = "esi_PayeeType";
            this.esi_PayeeType.Size = new System.Drawing.Size(254, 40);
            this.esi_PayeeType.TextSize = new System.Drawing.Size(0, 0);
            // 
            // lci_btnViewVendors
            // 
            this.lci_btnViewVendors.Control = this.btnViewVendors;
            this.lci_btnViewVendors.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.lci_btnViewVendors.Location = new System.Drawing.Point(158, 0);
            this.lci_btnViewVendors.MaxSize = new System.Drawing.Size(28, 40);
            this.lci_btnViewVendors.MinSize = new System.Drawing.Size(28, 40);
            this.lci_btnViewVendors.Name = "lci_btnViewVendors";
            this.lci_btnViewVendors.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 18, 2);
            this.lci_btnViewVendors.Size = new System.Drawing.Size(28, 40);
            this.lci_btnViewVendors.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_btnViewVendors.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnViewVendors.TextVisible = false;
            // 
            // lci_cbPayees
            // 
            this.lci_cbPayees.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_cbPayees.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbPayees.Control = this.cbPayees;
            this.lci_cbPayees.Location = new System.Drawing.Point(0, 40);
            this.lci_cbPayees.MaxSize = new System.Drawing.Size(287, 43);
            this.lci_cbPayees.MinSize = new System.Drawing.Size(287, 43);
            this.lci_cbPayees.Name = "lci_cbPayees";
            this.lci_cbPayees.Size = new System.Drawing.Size(287, 43);
            this.lci_cbPayees.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_cbPayees.Text = "Vendor:";
            this.lci_cbPayees.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbPayees.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lci_cbPayeeCode
            // 
            this.lci_cbPayeeCode.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_cbPayeeCode.AppearanceItemCaption.Options.UseFont = true;
            this.lci_cbPayeeCode.Control = this.cbPayeeCodes;
            this.lci_cbPayeeCode.Location = new System.Drawing.Point(287, 40);
            this.lci_cbPayeeCode.MaxSize = new System.Drawing.Size(125, 43);
            this.lci_cbPayeeCode.MinSize = new System.Drawing.Size(125, 43);
            this.lci_cbPayeeCode.Name = "lci_cbPayeeCode";
            this.lci_cbPayeeCode.Size = new System.Drawing.Size(125, 43);
            this.lci_cbPayeeCode.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_cbPayeeCode.Text = "Vendor Code:";
            this.lci_cbPayeeCode.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cbPayeeCode.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lci_btnSwapVendorControls
            // 
            this.lci_btnSwapVendorControls.Control = this.btn_SwapVendorControls;
            this.lci_btnSwapVendorControls.CustomizationFormText = "lci_btnViewVendors";
            this.lci_btnSwapVendorControls.Location = new System.Drawing.Point(412, 40);
            this.lci_btnSwapVendorControls.MaxSize = new System.Drawing.Size(28, 43);
            this.lci_btnSwapVendorControls.MinSize = new System.Drawing.Size(28, 43);
            this.lci_btnSwapVendorControls.Name = "lci_btnSwapVendorControls";
            this.lci_btnSwapVendorControls.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 21, -5);
            this.lci_btnSwapVendorControls.Size = new System.Drawing.Size(28, 43);
            this.lci_btnSwapVendorControls.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_btnSwapVendorControls.Text = "lci_btnViewVendors";
            this.lci_btnSwapVendorControls.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnSwapVendorControls.TextVisible = false;
            // 
            // emptySpaceItem2
            // 
            this.emptySpaceItem2.AllowHotTrack = false;
            this.emptySpaceItem2.Location = new System.Drawing.Point(440, 0);
            this.emptySpaceItem2.Name = "emptySpaceItem2";
            this.emptySpaceItem2.Size = new System.Drawing.Size(127, 83);
            this.emptySpaceItem2.TextSize = new System.Drawing.Size(0, 0);
            // 
            // lcg_InvoicePO
            // 
            this.lcg_InvoicePO.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_txtPONumber,
            this.lci_txtRefNumber,
            this.lci_txtInvoiceNumber});
            this.lcg_InvoicePO.Location = new System.Drawing.Point(302, 0);
            this.lcg_InvoicePO.Name = "lcg_InvoicePO";
            this.lcg_InvoicePO.Padding = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcg_InvoicePO.Size = new System.Drawing.Size(222, 122);
            this.lcg_InvoicePO.Spacing = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcg_InvoicePO.Text = "Reference Info:";
            // 
            // lci_txtPONumber
            // 
            this.lci_txtPONumber.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_txtPONumber.AppearanceItemCaption.Options.UseFont = true;
            this.lci_txtPONumber.Control = this.txtPONumber;
            this.lci_txtPONumber.Location = new System.Drawing.Point(0, 43);
            this.lci_txtPONumber.MaxSize = new System.Drawing.Size(102, 43);
            this.lci_txtPONumber.MinSize = new System.Drawing.Size(102, 43);
            this.lci_txtPONumber.Name = "lci_txtPONumber";
            this.lci_txtPONumber.Size = new System.Drawing.Size(102, 43);
            this.lci_txtPONumber.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_txtPONumber.Text = "P.O. Number:";
            this.lci_txtPONumber.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtPONumber.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lci_txtRefNumber
            // 
            this.lci_txtRefNumber.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_txtRefNumber.AppearanceItemCaption.Options.UseFont = true;
            this.lci_txtRefNumber.Control = this.txtRefNumber;
            this.lci_txtRefNumber.CustomizationFormText = "Ref Number:";
            this.lci_txtRefNumber.Location = new System.Drawing.Point(102, 43);
            this.lci_txtRefNumber.MaxSize = new System.Drawing.Size(102, 43);
            this.lci_txtRefNumber.MinSize = new System.Drawing.Size(102, 43);
            this.lci_txtRefNumber.Name = "lci_txtRefNumber";
            this.lci_txtRefNumber.Size = new System.Drawing.Size(102, 43);
            this.lci_txtRefNumber.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_txtRefNumber.Text = "Ref Number:";
            this.lci_txtRefNumber.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtRefNumber.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lci_txtInvoiceNumber
            // 
            this.lci_txtInvoiceNumber.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lci_txtInvoiceNumber.AppearanceItemCaption.Options.UseFont = true;
            this.lci_txtInvoiceNumber.Control = this.txtInvoiceNumber;
            this.lci_txtInvoiceNumber.Location = new System.Drawing.Point(0, 0);
            this.lci_txtInvoiceNumber.MaxSize = new System.Drawing.Size(204, 43);
            this.lci_txtInvoiceNumber.MinSize = new System.Drawing.Size(204, 43);
            this.lci_txtInvoiceNumber.Name = "lci_txtInvoiceNumber";
            this.lci_txtInvoiceNumber.Padding = new DevExpress.XtraLayout.Utils.Padding(2, -9, 2, 2);
            this.lci_txtInvoiceNumber.Size = new System.Drawing.Size(204, 43);
            this.lci_txtInvoiceNumber.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_txtInvoiceNumber.Text = "Invoice Number:";
            this.lci_txtInvoiceNumber.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtInvoiceNumber.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lcgStatusChecks
            // 
            this.lcgStatusChecks.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lciChkRejected,
            this.lcichkOnHold,
            this.lciDTPRejected,
            this.lciDTPOnHold});
            this.lcgStatusChecks.Location = new System.Drawing.Point(628, 0);
            this.lcgStatusChecks.Name = "lcgStatusChecks";
            this.lcgStatusChecks.Padding = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgStatusChecks.Size = new System.Drawing.Size(174, 122);
            this.lcgStatusChecks.Text = "Statuses:";
            // 
            // lciChkRejected
            // 
            this.lciChkRejected.Control = this.chkRejected;
            this.lciChkRejected.Location = new System.Drawing.Point(0, 0);
            this.lciChkRejected.Name = "lciChkRejected";
            this.lciChkRejected.Size = new System.Drawing.Size(70, 24);
            this.lciChkRejected.TextSize = new System.Drawing.Size(0, 0);
            this.lciChkRejected.TextVisible = false;
            // 
            // lcichkOnHold
            // 
            this.lcichkOnHold.Control = this.chkOnHold;
            this.lcichkOnHold.Location = new System.Drawing.Point(0, 24);
            this.lcichkOnHold.MaxSize = new System.Drawing.Size(70, 66);
            this.lcichkOnHold.MinSize = new System.Drawing.Size(70, 66);
            this.lcichkOnHold.Name = "lcichkOnHold";
            this.lcichkOnHold.Size = new System.Drawing.Size(70, 66);
            this.lcichkOnHold.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lcichkOnHold.TextSize = new System.Drawing.Size(0, 0);
            this.lcichkOnHold.TextVisible = false;
            // 
            // lciDTPRejected
            // 
            this.lciDTPRejected.Control = this.dtpRejected;
            this.lciDTPRejected.Location = new System.Drawing.Point(70, 0);
            this.lciDTPRejected.Name = "lciDTPRejected";
            this.lciDTPRejected.Size = new System.Drawing.Size(90, 24);
            this.lciDTPRejected.TextSize = new System.Drawing.Size(0, 0);
            this.lciDTPRejected.TextVisible = false;
            // 
            // lciDTPOnHold
            // 
            this.lciDTPOnHold.Control = this.dtpOnHold;
            this.lciDTPOnHold.Location = new System.Drawing.Point(70, 24);
            this.lciDTPOnHold.MaxSize = new System.Drawing.Size(90, 66);
            this.lciDTPOnHold.MinSize = new System.Drawing.Size(90, 66);
            this.lciDTPOnHold.Name = "lciDTPOnHold";
            this.lciDTPOnHold.Size = new System.Drawing.Size(90, 66);
            this.lciDTPOnHold.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lciDTPOnHold.TextSize = new System.Drawing.Size(0, 0);
            this.lciDTPOnHold.TextVisible = false;
            // 
            // lcgDates
            // 
            this.lcgDates.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lciInvoiceDate,
            this.lciDueDate});
            this.lcgDates.Location = new System.Drawing.Point(524, 0);
            this.lcgDates.Name = "lcgDates";
            this.lcgDates.Padding = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgDates.Size = new System.Drawing.Size(104, 122);
            this.lcgDates.Text = "Dates:";
            // 
            // lciInvoiceDate
            // 
            this.lciInvoiceDate.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lciInvoiceDate.AppearanceItemCaption.Options.UseFont = true;
            this.lciInvoiceDate.Control = this.dtpInvoiceDate;
            this.lciInvoiceDate.Location = new System.Drawing.Point(0, 0);
            this.lciInvoiceDate.MaxSize = new System.Drawing.Size(90, 40);
            this.lciInvoiceDate.MinSize = new System.Drawing.Size(90, 40);
            this.lciInvoiceDate.Name = "lciInvoiceDate";
            this.lciInvoiceDate.Size = new System.Drawing.Size(90, 40);
            this.lciInvoiceDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lciInvoiceDate.Text = "Invoice Date:";
            this.lciInvoiceDate.TextLocation = DevExpress.Utils.Locations.Top;
            this.lciInvoiceDate.TextSize = new System.Drawing.Size(121, 16);
            // 
            // lciDueDate
            // 
            this.lciDueDate.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lciDueDate.AppearanceItemCaption.Options.UseFont = true;
            this.lciDueDate.Control = this.dtpDueDate;
            this.lciDueDate.Location = new System.Drawing.Point(0, 40);
            this.lciDueDate.MaxSize = new System.Drawing.Size(90, 50);
            this.lciDueDate.MinSize = new System.Drawing.Size(90, 50);
            this.lciDueDate.Name = "lciDueDate";
            this.lciDueDate.Size = new System.Drawing.Size(90, 50);
            this.lciDueDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lciDueDate.Text = "Due Date:";
            this.lciDueDate.TextLocation = DevExpress.Utils.Locations.Top;
            this.lciDueDate.TextSize = new System.Drawing.Size(121, 16);
            // 
            // ucInvoiceInfo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lcMain);
            this.MinimumSize = new System.Drawing.Size(798, 332);
            this.Name = "ucInvoiceInfo";
            this.Size = new System.Drawing.Size(802, 372);
            this.Load += new System.EventHandler(this.ucInvoiceInfo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
            this.lcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dtpOnHold.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpOnHold.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpRejected.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpRejected.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkRejected.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkOnHold.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpDueDate.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpDueDate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpInvoiceDate.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpInvoiceDate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPayeeTypes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbClients.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbClientCodes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPayeeCodes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPaymentTerms.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPaymentMethods.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbCostCenters.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPaymentGLAccounts.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbPayees.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtInvoiceNumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPONumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpPaymentDate.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtpPaymentDate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCheckNumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCombinePayments.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRefNumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgPaymentControls)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPaymentMethods)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPaymentGLAccounts)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_chkCombinePayments)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_dtpPaymentDate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtCheckNumber)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPaymentTerms)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbCostCenters)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcg_ClientInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbClients)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSwapClientControls)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbClienCodes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcg_Payees)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcg_VendorCodesMessages)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnInsurance)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btn1099)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPayeeTypes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.esi_PayeeType)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnViewVendors)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPayees)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbPayeeCode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSwapVendorControls)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcg_InvoicePO)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtPONumber)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtRefNumber)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtInvoiceNumber)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgStatusChecks)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciChkRejected)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcichkOnHold)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciDTPRejected)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciDTPOnHold)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgDates)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciInvoiceDate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lciDueDate)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
