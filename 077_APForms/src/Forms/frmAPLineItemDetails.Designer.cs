namespace APForms.Forms
{
    partial class frmAPLineItemDetails
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAPLineItemDetails));
            this.lcMain = new DevExpress.XtraLayout.LayoutControl();
            this.txtAdjustment = new DevExpress.XtraEditors.TextEdit();
            this.btnClose = new DevExpress.XtraEditors.SimpleButton();
            this.btnSave = new DevExpress.XtraEditors.SimpleButton();
            this.txtExtendedPrice = new DevExpress.XtraEditors.TextEdit();
            this.txtUnitPrice = new DevExpress.XtraEditors.TextEdit();
            this.txtUnitOfMeasure = new DevExpress.XtraEditors.TextEdit();
            this.nudQuantity = new DevExpress.XtraEditors.SpinEdit();
            this.cboCostCenter = new DevExpress.XtraEditors.LookUpEdit();
            this.cboExpenseGLAccount = new DevExpress.XtraEditors.LookUpEdit();
            this.cbVendorCredit = new DevExpress.XtraEditors.CheckEdit();
            this.cb1099Item = new DevExpress.XtraEditors.CheckEdit();
            this.txtWorkOrderNumber = new DevExpress.XtraEditors.TextEdit();
            this.txtVendorLineItemCode = new DevExpress.XtraEditors.TextEdit();
            this.txtLongDescription = new DevExpress.XtraEditors.MemoEdit();
            this.txtShortDescription = new DevExpress.XtraEditors.TextEdit();
            this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lcgDescriptions = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_txtShortDesc = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtLongDescription = new DevExpress.XtraLayout.LayoutControlItem();
            this.lcgVendorInfo = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_txtVendorLineItemCode = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtWorkOrderNumber = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cb1099Item = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbVendorCredit = new DevExpress.XtraLayout.LayoutControlItem();
            this.lcgAccountandCC = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_cboExpenseGLAccount = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cboCostCenter = new DevExpress.XtraLayout.LayoutControlItem();
            this.lcgMisc = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_nudQuantity = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtUnitOfMeasure = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtUnitPrice = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtExtendedPrice = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtAdjustment = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnSave = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnClose = new DevExpress.XtraLayout.LayoutControlItem();
            this.esi_Buttons = new DevExpress.XtraLayout.EmptySpaceItem();
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
            this.lcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtAdjustment.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtExtendedPrice.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUnitPrice.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUnitOfMeasure.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudQuantity.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboCostCenter.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboExpenseGLAccount.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbVendorCredit.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cb1099Item.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtWorkOrderNumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVendorLineItemCode.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLongDescription.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtShortDescription.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgDescriptions)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtShortDesc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtLongDescription)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgVendorInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtVendorLineItemCode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtWorkOrderNumber)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cb1099Item)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbVendorCredit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgAccountandCC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cboExpenseGLAccount)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cboCostCenter)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMisc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_nudQuantity)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtUnitOfMeasure)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtUnitPrice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtExtendedPrice)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtAdjustment)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSave)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnClose)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.esi_Buttons)).BeginInit();
            this.SuspendLayout();
            // 
            // lcMain
            // 
            this.lcMain.AllowCustomization = false;
            this.lcMain.Controls.Add(this.txtAdjustment);
            this.lcMain.Controls.Add(this.btnClose);
            this.lcMain.Controls.Add(this.btnSave);
            this.lcMain.Controls.Add(this.txtExtendedPrice);
            this.lcMain.Controls.Add(this.txtUnitPrice);
            this.lcMain.Controls.Add(this.txtUnitOfMeasure);
            this.lcMain.Controls.Add(this.nudQuantity);
            this.lcMain.Controls.Add(this.cboCostCenter);
            this.lcMain.Controls.Add(this.cboExpenseGLAccount);
            this.lcMain.Controls.Add(this.cbVendorCredit);
            this.lcMain.Controls.Add(this.cb1099Item);
            this.lcMain.Controls.Add(this.txtWorkOrderNumber);
            this.lcMain.Controls.Add(this.txtVendorLineItemCode);
            this.lcMain.Controls.Add(this.txtLongDescription);
            this.lcMain.Controls.Add(this.txtShortDescription);
            this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcMain.Location = new System.Drawing.Point(0, 0);
            this.lcMain.Name = "lcMain";
            this.lcMain.Root = this.lcgMain;
            this.lcMain.Size = new System.Drawing.Size(913, 296);
            this.lcMain.TabIndex = 0;
            this.lcMain.Text = "layoutControl1";
            // 
            // txtAdjustment
            // 
            this.txtAdjustment.Location = new System.Drawing.Point(546, 229);
            this.txtAdjustment.Name = "txtAdjustment";
            this.txtAdjustment.Properties.Mask.EditMask = "c";
            this.txtAdjustment.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric;
            this.txtAdjustment.Properties.Mask.UseMaskAsDisplayFormat = true;
            this.txtAdjustment.Size = new System.Drawing.Size(169, 20);
            this.txtAdjustment.StyleController = this.lcMain;
            this.txtAdjustment.TabIndex = 20;
            this.txtAdjustment.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtExtendedPrice_KeyDown);
            // 
            // btnClose
            // 
            this.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnClose.ImageOptions.ImageUri.Uri = "Close;Size16x16";
            this.btnClose.Location = new System.Drawing.Point(606, 260);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(295, 22);
            this.btnClose.StyleController = this.lcMain;
            this.btnClose.TabIndex = 18;
            this.btnClose.Text = "Cancel";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnSave
            // 
            this.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16";
            this.btnSave.Location = new System.Drawing.Point(310, 260);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(292, 22);
            this.btnSave.StyleController = this.lcMain;
            this.btnSave.TabIndex = 17;
            this.btnSave.Text = "Confirm Changes";
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // txtExtendedPrice
            // 
            this.txtExtendedPrice.Location = new System.Drawing.Point(719, 229);
            this.txtExtendedPrice.Name = "txtExtendedPrice";
            this.txtExtendedPrice.Properties.Mask.EditMask = "c";
            this.txtExtendedPrice.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric;
            this.txtExtendedPrice.Properties.Mask.UseMaskAsDisplayFormat = true;
            this.txtExtendedPrice.Size = new System.Drawing.Size(175, 20);
            this.txtExtendedPrice.StyleController = this.lcMain;
            this.txtExtendedPrice.TabIndex = 16;
            this.txtExtendedPrice.EditValueChanged += new System.EventHandler(this.txtExtendedPrice_EditValueChanged);
            this.txtExtendedPrice.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtExtendedPrice_KeyDown);
            // 
            // txtUnitPrice
            // 
            this.txtUnitPrice.Location = new System.Drawing.Point(370, 229);
            this.txtUnitPrice.Name = "txtUnitPrice";
            this.txtUnitPrice.Properties.Mask.EditMask = "c";
            this.txtUnitPrice.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric;
            this.txtUnitPrice.Properties.Mask.UseMaskAsDisplayFormat = true;
            this.txtUnitPrice.Size = new System.Drawing.Size(172, 20);
            this.txtUnitPrice.StyleController = this.lcMain;
            this.txtUnitPrice.TabIndex = 14;
            this.txtUnitPrice.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtExtendedPrice_KeyDown);
            // 
            // txtUnitOfMeasure
            // 
            this.txtUnitOfMeasure.Location = new System.Drawing.Point(195, 229);
            this.txtUnitOfMeasure.Name = "txtUnitOfMeasure";
            this.txtUnitOfMeasure.Size = new System.Drawing.Size(171, 20);
            this.txtUnitOfMeasure.StyleController = this.lcMain;
            this.txtUnitOfMeasure.TabIndex = 13;
            // 
            // nudQuantity
            // 
            this.nudQuantity.EditValue = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.nudQuantity.Location = new System.Drawing.Point(19, 229);
            this.nudQuantity.Name = "nudQuantity";
            this.nudQuantity.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.nudQuantity.Properties.MaxValue = new decimal(new int[] {
            -727379969,
            232,
            0,
            0});
            this.nudQuantity.Size = new System.Drawing.Size(172, 20);
            this.nudQuantity.StyleController = this.lcMain;
            this.nudQuantity.TabIndex = 12;
            this.nudQuantity.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtExtendedPrice_KeyDown);
            // 
            // cboCostCenter
            // 
            this.cboCostCenter.Location = new System.Drawing.Point(457, 175);
            this.cboCostCenter.Name = "cboCostCenter";
            this.cboCostCenter.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cboCostCenter.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Cost Center")});
            this.cboCostCenter.Properties.DisplayMember = "DisplayName";
            this.cboCostCenter.Properties.NullText = "NONE";
            this.cboCostCenter.Properties.ShowFooter = false;
            this.cboCostCenter.Properties.ShowHeader = false;
            this.cboCostCenter.Size = new System.Drawing.Size(437, 20);
            this.cboCostCenter.StyleController = this.lcMain;
            this.cboCostCenter.TabIndex = 11;
            // 
            // cboExpenseGLAccount
            // 
            this.cboExpenseGLAccount.Location = new System.Drawing.Point(19, 175);
            this.cboExpenseGLAccount.Name = "cboExpenseGLAccount";
            this.cboExpenseGLAccount.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cboExpenseGLAccount.Properties.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Account")});
            this.cboExpenseGLAccount.Properties.DisplayMember = "DisplayName";
            this.cboExpenseGLAccount.Properties.NullText = "";
            this.cboExpenseGLAccount.Properties.ShowFooter = false;
            this.cboExpenseGLAccount.Properties.ShowHeader = false;
            this.cboExpenseGLAccount.Size = new System.Drawing.Size(434, 20);
            this.cboExpenseGLAccount.StyleController = this.lcMain;
            this.cboExpenseGLAccount.TabIndex = 10;
            // 
            // cbVendorCredit
            // 
            this.cbVendorCredit.Location = new System.Drawing.Point(464, 122);
            this.cbVendorCredit.Name = "cbVendorCredit";
            this.cbVendorCredit.Properties.Caption = "Vendor Credit";
            this.cbVendorCredit.Size = new System.Drawing.Size(430, 19);
            this.cbVendorCredit.StyleController = this.lcMain;
            this.cbVendorCredit.TabIndex = 9;
            this.cbVendorCredit.CheckedChanged += new System.EventHandler(this.cbVendorCredit_CheckedChanged);
            // 
            // cb1099Item
            // 
            this.cb1099Item.Location = new System.Drawing.Point(464, 99);
            this.cb1099Item.Name = "cb1099Item";
            this.cb1099Item.Properties.Caption = "1099 Item";
            this.cb1099Item.Size = new System.Drawing.Size(430, 19);
            this.cb1099Item.StyleController = this.lcMain;
            this.cb1099Item.TabIndex = 8;
            // 
            // txtWorkOrderNumber
            // 
            this.txtWorkOrderNumber.Location = new System.Drawing.Point(464, 75);
            this.txtWorkOrderNumber.Name = "txtWorkOrderNumber";
            this.txtWorkOrderNumber.Size = new System.Drawing.Size(430, 20);
            this.txtWorkOrderNumber.StyleController = this.lcMain;
            this.txtWorkOrderNumber.TabIndex = 7;
            // 
            // txtVendorLineItemCode
            // 
            this.txtVendorLineItemCode.Enabled = false;
            this.txtVendorLineItemCode.Location = new System.Drawing.Point(464, 35);
            this.txtVendorLineItemCode.Name = "txtVendorLineItemCode";
            this.txtVendorLineItemCode.Size = new System.Drawing.Size(430, 20);
            this.txtVendorLineItemCode.StyleController = this.lcMain;
            this.txtVendorLineItemCode.TabIndex = 6;
            // 
            // txtLongDescription
            // 
            this.txtLongDescription.Location = new System.Drawing.Point(19, 75);
            this.txtLongDescription.Name = "txtLongDescription";
            this.txtLongDescription.Size = new System.Drawing.Size(427, 66);
            this.txtLongDescription.StyleController = this.lcMain;
            this.txtLongDescription.TabIndex = 5;
            // 
            // txtShortDescription
            // 
            this.txtShortDescription.Location = new System.Drawing.Point(19, 35);
            this.txtShortDescription.Name = "txtShortDescription";
            this.txtShortDescription.Size = new System.Drawing.Size(427, 20);
            this.txtShortDescription.StyleController = this.lcMain;
            this.txtShortDescription.TabIndex = 4;
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lcgDescriptions,
            this.lcgVendorInfo,
            this.lcgAccountandCC,
            this.lcgMisc,
            this.lci_btnSave,
            this.lci_btnClose,
            this.esi_Buttons});
            this.lcgMain.Name = "lcgMain";
            this.lcgMain.Size = new System.Drawing.Size(913, 296);
            this.lcgMain.TextVisible = false;
            // 
            // lcgDescriptions
            // 
            this.lcgDescriptions.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_txtShortDesc,
            this.lci_txtLongDescription});
            this.lcgDescriptions.Location = new System.Drawing.Point(0, 0);
            this.lcgDescriptions.Name = "lcgDescriptions";
            this.lcgDescriptions.Padding = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgDescriptions.Size = new System.Drawing.Size(445, 140);
            this.lcgDescriptions.Text = "Descriptions";
            this.lcgDescriptions.TextVisible = false;
            // 
            // lci_txtShortDesc
            // 
            this.lci_txtShortDesc.Control = this.txtShortDescription;
            this.lci_txtShortDesc.Location = new System.Drawing.Point(0, 0);
            this.lci_txtShortDesc.Name = "lci_txtShortDesc";
            this.lci_txtShortDesc.Size = new System.Drawing.Size(431, 40);
            this.lci_txtShortDesc.Text = "Description:";
            this.lci_txtShortDesc.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtShortDesc.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_txtLongDescription
            // 
            this.lci_txtLongDescription.Control = this.txtLongDescription;
            this.lci_txtLongDescription.Location = new System.Drawing.Point(0, 40);
            this.lci_txtLongDescription.Name = "lci_txtLongDescription";
            this.lci_txtLongDescription.Size = new System.Drawing.Size(431, 86);
            this.lci_txtLongDescription.Text = "Long Description:";
            this.lci_txtLongDescription.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtLongDescription.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lcgVendorInfo
            // 
            this.lcgVendorInfo.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_txtVendorLineItemCode,
            this.lci_txtWorkOrderNumber,
            this.lci_cb1099Item,
            this.lci_cbVendorCredit});
            this.lcgVendorInfo.Location = new System.Drawing.Point(445, 0);
            this.lcgVendorInfo.Name = "lcgVendorInfo";
            this.lcgVendorInfo.Padding = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgVendorInfo.Size = new System.Drawing.Size(448, 140);
            this.lcgVendorInfo.Text = "Vendor Info";
            this.lcgVendorInfo.TextVisible = false;
            // 
            // lci_txtVendorLineItemCode
            // 
            this.lci_txtVendorLineItemCode.Control = this.txtVendorLineItemCode;
            this.lci_txtVendorLineItemCode.Location = new System.Drawing.Point(0, 0);
            this.lci_txtVendorLineItemCode.Name = "lci_txtVendorLineItemCode";
            this.lci_txtVendorLineItemCode.Size = new System.Drawing.Size(434, 40);
            this.lci_txtVendorLineItemCode.Text = "Vendor Line Item Code:";
            this.lci_txtVendorLineItemCode.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtVendorLineItemCode.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_txtWorkOrderNumber
            // 
            this.lci_txtWorkOrderNumber.Control = this.txtWorkOrderNumber;
            this.lci_txtWorkOrderNumber.Location = new System.Drawing.Point(0, 40);
            this.lci_txtWorkOrderNumber.Name = "lci_txtWorkOrderNumber";
            this.lci_txtWorkOrderNumber.Size = new System.Drawing.Size(434, 40);
            this.lci_txtWorkOrderNumber.Text = "Work Order #:";
            this.lci_txtWorkOrderNumber.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtWorkOrderNumber.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_cb1099Item
            // 
            this.lci_cb1099Item.Control = this.cb1099Item;
            this.lci_cb1099Item.Location = new System.Drawing.Point(0, 80);
            this.lci_cb1099Item.Name = "lci_cb1099Item";
            this.lci_cb1099Item.Size = new System.Drawing.Size(434, 23);
            this.lci_cb1099Item.TextSize = new System.Drawing.Size(0, 0);
            this.lci_cb1099Item.TextVisible = false;
            // 
            // lci_cbVendorCredit
            // 
            this.lci_cbVendorCredit.Control = this.cbVendorCredit;
            this.lci_cbVendorCredit.Location = new System.Drawing.Point(0, 103);
            this.lci_cbVendorCredit.Name = "lci_cbVendorCredit";
            this.lci_cbVendorCredit.Size = new System.Drawing.Size(434, 23);
            this.lci_cbVendorCredit.TextSize = new System.Drawing.Size(0, 0);
            this.lci_cbVendorCredit.TextVisible = false;
            // 
            // lcgAccountandCC
            // 
            this.lcgAccountandCC.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_cboExpenseGLAccount,
            this.lci_cboCostCenter});
            this.lcgAccountandCC.Location = new System.Drawing.Point(0, 140);
            this.lcgAccountandCC.Name = "lcgAccountandCC";
            this.lcgAccountandCC.Padding = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgAccountandCC.Size = new System.Drawing.Size(893, 54);
            this.lcgAccountandCC.Text = "Account Info";
            this.lcgAccountandCC.TextVisible = false;
            // 
            // lci_cboExpenseGLAccount
            // 
            this.lci_cboExpenseGLAccount.Control = this.cboExpenseGLAccount;
            this.lci_cboExpenseGLAccount.Location = new System.Drawing.Point(0, 0);
            this.lci_cboExpenseGLAccount.Name = "lci_cboExpenseGLAccount";
            this.lci_cboExpenseGLAccount.Size = new System.Drawing.Size(438, 40);
            this.lci_cboExpenseGLAccount.Text = "Expense GL Account:";
            this.lci_cboExpenseGLAccount.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cboExpenseGLAccount.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_cboCostCenter
            // 
            this.lci_cboCostCenter.Control = this.cboCostCenter;
            this.lci_cboCostCenter.Location = new System.Drawing.Point(438, 0);
            this.lci_cboCostCenter.Name = "lci_cboCostCenter";
            this.lci_cboCostCenter.Size = new System.Drawing.Size(441, 40);
            this.lci_cboCostCenter.Text = "Cost Center:";
            this.lci_cboCostCenter.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_cboCostCenter.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lcgMisc
            // 
            this.lcgMisc.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_nudQuantity,
            this.lci_txtUnitOfMeasure,
            this.lci_txtUnitPrice,
            this.lci_txtExtendedPrice,
            this.lci_txtAdjustment});
            this.lcgMisc.Location = new System.Drawing.Point(0, 194);
            this.lcgMisc.Name = "lcgMisc";
            this.lcgMisc.Padding = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgMisc.Size = new System.Drawing.Size(893, 54);
            this.lcgMisc.Text = "Misc";
            this.lcgMisc.TextVisible = false;
            // 
            // lci_nudQuantity
            // 
            this.lci_nudQuantity.Control = this.nudQuantity;
            this.lci_nudQuantity.Location = new System.Drawing.Point(0, 0);
            this.lci_nudQuantity.Name = "lci_nudQuantity";
            this.lci_nudQuantity.Size = new System.Drawing.Size(176, 40);
            this.lci_nudQuantity.Text = "Quantity:";
            this.lci_nudQuantity.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_nudQuantity.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_txtUnitOfMeasure
            // 
            this.lci_txtUnitOfMeasure.Control = this.txtUnitOfMeasure;
            this.lci_txtUnitOfMeasure.Location = new System.Drawing.Point(176, 0);
            this.lci_txtUnitOfMeasure.Name = "lci_txtUnitOfMeasure";
            this.lci_txtUnitOfMeasure.Size = new System.Drawing.Size(175, 40);
            this.lci_txtUnitOfMeasure.Text = "Unit Of Measure:";
            this.lci_txtUnitOfMeasure.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtUnitOfMeasure.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_txtUnitPrice
            // 
            this.lci_txtUnitPrice.Control = this.txtUnitPrice;
            this.lci_txtUnitPrice.Location = new System.Drawing.Point(351, 0);
            this.lci_txtUnitPrice.Name = "lci_txtUnitPrice";
            this.lci_txtUnitPrice.Size = new System.Drawing.Size(176, 40);
            this.lci_txtUnitPrice.Text = "Unit Price:";
            this.lci_txtUnitPrice.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtUnitPrice.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_txtExtendedPrice
            // 
            this.lci_txtExtendedPrice.Control = this.txtExtendedPrice;
            this.lci_txtExtendedPrice.Location = new System.Drawing.Point(700, 0);
            this.lci_txtExtendedPrice.Name = "lci_txtExtendedPrice";
            this.lci_txtExtendedPrice.Size = new System.Drawing.Size(179, 40);
            this.lci_txtExtendedPrice.Text = "Extended Price:";
            this.lci_txtExtendedPrice.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtExtendedPrice.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_txtAdjustment
            // 
            this.lci_txtAdjustment.Control = this.txtAdjustment;
            this.lci_txtAdjustment.Location = new System.Drawing.Point(527, 0);
            this.lci_txtAdjustment.Name = "lci_txtAdjustment";
            this.lci_txtAdjustment.Size = new System.Drawing.Size(173, 40);
            this.lci_txtAdjustment.Text = "Adjustment:";
            this.lci_txtAdjustment.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_txtAdjustment.TextSize = new System.Drawing.Size(113, 13);
            // 
            // lci_btnSave
            // 
            this.lci_btnSave.Control = this.btnSave;
            this.lci_btnSave.Location = new System.Drawing.Point(298, 248);
            this.lci_btnSave.Name = "lci_btnSave";
            this.lci_btnSave.Size = new System.Drawing.Size(296, 28);
            this.lci_btnSave.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnSave.TextVisible = false;
            // 
            // lci_btnClose
            // 
            this.lci_btnClose.Control = this.btnClose;
            this.lci_btnClose.Location = new System.Drawing.Point(594, 248);
            this.lci_btnClose.Name = "lci_btnClose";
            this.lci_btnClose.Size = new System.Drawing.Size(299, 28);
            this.lci_btnClose.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnClose.TextVisible = false;
            // 
            // esi_Buttons
            // 
            this.esi_Buttons.AllowHotTrack = false;
            this.esi_Buttons.Location = new System.Drawing.Point(0, 248);
            this.esi_Buttons.Name = "esi_Buttons";
            this.esi_Buttons.Size = new System.Drawing.Size(298, 28);
            this.esi_Buttons.TextSize = new System.Drawing.Size(0, 0);
            // 
            // frmAPLineItemDetails
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(913, 296);
            this.Controls.Add(this.lcMain);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmAPLineItemDetails";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Invoice Line Item Details";
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
            this.lcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtAdjustment.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtExtendedPrice.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUnitPrice.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUnitOfMeasure.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudQuantity.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboCostCenter.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboExpenseGLAccount.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbVendorCredit.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cb1099Item.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtWorkOrderNumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVendorLineItemCode.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLongDescription.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtShortDescription.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgDescriptions)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtShortDesc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtLongDescription)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgVendorInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtVendorLineItemCode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtWorkOrderNumber)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cb1099Item)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbVendorCredit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgAccountandCC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cboExpenseGLAccount)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cboCostCenter)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMisc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_nudQuantity)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtUnitOfMeasure)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtUnitPrice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtExtendedPrice)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtAdjustment)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSave)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnClose)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.esi_Buttons)).EndInit();
            this.ResumeLayout(false);

        }

        private DevExpress.XtraLayout.LayoutControl lcMain;
        private DevExpress.XtraEditors.TextEdit txtExtendedPrice;
        private DevExpress.XtraEditors.TextEdit txtUnitPrice;
        private DevExpress.XtraEditors.TextEdit txtUnitOfMeasure;
        private DevExpress.XtraEditors.SpinEdit nudQuantity;
        private DevExpress.XtraEditors.LookUpEdit cboCostCenter;
        private DevExpress.XtraEditors.LookUpEdit cboExpenseGLAccount;
        private DevExpress.XtraEditors.CheckEdit cbVendorCredit;
        private DevExpress.XtraEditors.CheckEdit cb1099Item;
        private DevExpress.XtraEditors.TextEdit txtWorkOrderNumber;
        private DevExpress.XtraEditors.TextEdit txtVendorLineItemCode;
        private DevExpress.XtraEditors.MemoEdit txtLongDescription;
        private DevExpress.XtraEditors.TextEdit txtShortDescription;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
        private DevExpress.XtraLayout.LayoutControlGroup lcgDescriptions;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtShortDesc;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtLongDescription;
        private DevExpress.XtraLayout.LayoutControlGroup lcgVendorInfo;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtVendorLineItemCode;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtWorkOrderNumber;
        private DevExpress.XtraLayout.LayoutControlItem lci_cb1099Item;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbVendorCredit;
        private DevExpress.XtraLayout.LayoutControlGroup lcgAccountandCC;
        private DevExpress.XtraLayout.LayoutControlItem lci_cboExpenseGLAccount;
        private DevExpress.XtraLayout.LayoutControlItem lci_cboCostCenter;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMisc;
        private DevExpress.XtraLayout.LayoutControlItem lci_nudQuantity;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtUnitOfMeasure;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtUnitPrice;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtExtendedPrice;
        private DevExpress.XtraEditors.SimpleButton btnClose;
        private DevExpress.XtraEditors.SimpleButton btnSave;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnSave;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnClose;
        private DevExpress.XtraLayout.EmptySpaceItem esi_Buttons;
        private DevExpress.XtraEditors.TextEdit txtAdjustment;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtAdjustment;
    }
}
