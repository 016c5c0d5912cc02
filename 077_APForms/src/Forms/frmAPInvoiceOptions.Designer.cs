namespace APForms.Forms
{
  partial class frmAPInvoiceOptions
  {
    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.IContainer components = null;

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    protected override void Dispose(bool disposing)
    {
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #region Windows Form Designer generated code

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAPInvoiceOptions));
      this.lcMain = new DevExpress.XtraLayout.LayoutControl();
      this.chkHideVendorCodesBox = new DevExpress.XtraEditors.CheckEdit();
      this.chkHideClientCodeBox = new DevExpress.XtraEditors.CheckEdit();
      this.btnSave = new DevExpress.XtraEditors.SimpleButton();
      this.btnExit = new DevExpress.XtraEditors.SimpleButton();
      this.chkEnterAsTab = new DevExpress.XtraEditors.CheckEdit();
      this.chkVendorAddressDropDown = new DevExpress.XtraEditors.CheckEdit();
      this.chkMemorizedPopup = new DevExpress.XtraEditors.CheckEdit();
      this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
      this.lci_chkMemorizedPopup = new DevExpress.XtraLayout.LayoutControlItem();
      this.esiOne = new DevExpress.XtraLayout.EmptySpaceItem();
      this.lci_chkVendorAddressDropDown = new DevExpress.XtraLayout.LayoutControlItem();
      this.lci_chkEnterAsTab = new DevExpress.XtraLayout.LayoutControlItem();
      this.lci_BtnExit = new DevExpress.XtraLayout.LayoutControlItem();
      this.lci_BtnSave = new DevExpress.XtraLayout.LayoutControlItem();
      this.esiTwo = new DevExpress.XtraLayout.EmptySpaceItem();
      this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
      this.layoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
      ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
      this.lcMain.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.chkHideVendorCodesBox.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkHideClientCodeBox.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkEnterAsTab.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkVendorAddressDropDown.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkMemorizedPopup.Properties)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_chkMemorizedPopup)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.esiOne)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_chkVendorAddressDropDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_chkEnterAsTab)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_BtnExit)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_BtnSave)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.esiTwo)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).BeginInit();
      this.SuspendLayout();
      // 
      // lcMain
      // 
      this.lcMain.AllowCustomization = false;
      this.lcMain.Controls.Add(this.chkHideVendorCodesBox);
      this.lcMain.Controls.Add(this.chkHideClientCodeBox);
      this.lcMain.Controls.Add(this.btnSave);
      this.lcMain.Controls.Add(this.btnExit);
      this.lcMain.Controls.Add(this.chkEnterAsTab);
      this.lcMain.Controls.Add(this.chkVendorAddressDropDown);
      this.lcMain.Controls.Add(this.chkMemorizedPopup);
      this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
      this.lcMain.Location = new System.Drawing.Point(0, 0);
      this.lcMain.Name = "lcMain";
      this.lcMain.Root = this.lcgMain;
      this.lcMain.Size = new System.Drawing.Size(303, 181);
      this.lcMain.TabIndex = 0;
      this.lcMain.Text = "layoutControl1";
      // 
      // chkHideVendorCodesBox
      // 
      this.chkHideVendorCodesBox.Location = new System.Drawing.Point(12, 81);
      this.chkHideVendorCodesBox.Name = "chkHideVendorCodesBox";
      this.chkHideVendorCodesBox.Properties.Caption = "Hide Vendor Codes Box";
      this.chkHideVendorCodesBox.Size = new System.Drawing.Size(279, 19);
      this.chkHideVendorCodesBox.StyleController = this.lcMain;
      this.chkHideVendorCodesBox.TabIndex = 10;
      this.chkHideVendorCodesBox.CheckedChanged += new System.EventHandler(this.chkHideVendorCodesBox_CheckedChanged);
      // 
      // chkHideClientCodeBox
      // 
      this.chkHideClientCodeBox.Location = new System.Drawing.Point(12, 58);
      this.chkHideClientCodeBox.Name = "chkHideClientCodeBox";
      this.chkHideClientCodeBox.Properties.Caption = "Hide Client Codes Box";
      this.chkHideClientCodeBox.Size = new System.Drawing.Size(279, 19);
      this.chkHideClientCodeBox.StyleController = this.lcMain;
      this.chkHideClientCodeBox.TabIndex = 9;
      this.chkHideClientCodeBox.CheckedChanged += new System.EventHandler(this.chkHideClientCodeBox_CheckedChanged);
      // 
      // btnSave
      // 
      this.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
      this.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16";
      this.btnSave.Location = new System.Drawing.Point(168, 147);
      this.btnSave.Name = "btnSave";
      this.btnSave.Size = new System.Drawing.Size(58, 22);
      this.btnSave.StyleController = this.lcMain;
      this.btnSave.TabIndex = 8;
      this.btnSave.Text = "Save";
      this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
      // 
      // btnExit
      // 
      this.btnExit.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
      this.btnExit.ImageOptions.ImageUri.Uri = "Close;Size16x16";
      this.btnExit.Location = new System.Drawing.Point(230, 147);
      this.btnExit.Name = "btnExit";
      this.btnExit.Size = new System.Drawing.Size(61, 22);
      this.btnExit.StyleController = this.lcMain;
      this.btnExit.TabIndex = 7;
      this.btnExit.Text = "Exit";
      this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
      // 
      // chkEnterAsTab
      // 
      this.chkEnterAsTab.Location = new System.Drawing.Point(12, 104);
      this.chkEnterAsTab.Name = "chkEnterAsTab";
      this.chkEnterAsTab.Properties.Caption = "Use Enter key as Tab key";
      this.chkEnterAsTab.Size = new System.Drawing.Size(279, 19);
      this.chkEnterAsTab.StyleController = this.lcMain;
      this.chkEnterAsTab.TabIndex = 6;
      this.chkEnterAsTab.CheckedChanged += new System.EventHandler(this.chkEnterAsTab_CheckedChanged);
      // 
      // chkVendorAddressDropDown
      // 
      this.chkVendorAddressDropDown.Location = new System.Drawing.Point(12, 35);
      this.chkVendorAddressDropDown.Name = "chkVendorAddressDropDown";
      this.chkVendorAddressDropDown.Properties.Caption = "Show vendor address in vendor drop down";
      this.chkVendorAddressDropDown.Size = new System.Drawing.Size(279, 19);
      this.chkVendorAddressDropDown.StyleController = this.lcMain;
      this.chkVendorAddressDropDown.TabIndex = 5;
      this.chkVendorAddressDropDown.CheckedChanged += new System.EventHandler(this.chkVendorAddressDropDown_CheckedChanged);
      // 
      // chkMemorizedPopup
      // 
      this.chkMemorizedPopup.Location = new System.Drawing.Point(12, 12);
      this.chkMemorizedPopup.Name = "chkMemorizedPopup";
      this.chkMemorizedPopup.Properties.Caption = "Allow memorized invoice auto popup";
      this.chkMemorizedPopup.Size = new System.Drawing.Size(279, 19);
      this.chkMemorizedPopup.StyleController = this.lcMain;
      this.chkMemorizedPopup.TabIndex = 4;
      this.chkMemorizedPopup.CheckedChanged += new System.EventHandler(this.chkMemorizedPopup_CheckedChanged);
      // 
      // lcgMain
      // 
      this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
      this.lcgMain.GroupBordersVisible = false;
      this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_chkMemorizedPopup,
            this.esiOne,
            this.lci_chkVendorAddressDropDown,
            this.lci_BtnExit,
            this.lci_BtnSave,
            this.esiTwo,
            this.layoutControlItem1,
            this.layoutControlItem2,
            this.lci_chkEnterAsTab});
      this.lcgMain.Name = "lcgMain";
      this.lcgMain.Size = new System.Drawing.Size(303, 181);
      this.lcgMain.TextVisible = false;
      // 
      // lci_chkMemorizedPopup
      // 
      this.lci_chkMemorizedPopup.Control = this.chkMemorizedPopup;
      this.lci_chkMemorizedPopup.Location = new System.Drawing.Point(0, 0);
      this.lci_chkMemorizedPopup.Name = "lci_chkMemorizedPopup";
      this.lci_chkMemorizedPopup.Size = new System.Drawing.Size(283, 23);
      this.lci_chkMemorizedPopup.TextSize = new System.Drawing.Size(0, 0);
      this.lci_chkMemorizedPopup.TextVisible = false;
      // 
      // esiOne
      // 
      this.esiOne.AllowHotTrack = false;
      this.esiOne.Location = new System.Drawing.Point(0, 115);
      this.esiOne.Name = "esiOne";
      this.esiOne.Size = new System.Drawing.Size(283, 20);
      this.esiOne.TextSize = new System.Drawing.Size(0, 0);
      // 
      // lci_chkVendorAddressDropDown
      // 
      this.lci_chkVendorAddressDropDown.Control = this.chkVendorAddressDropDown;
      this.lci_chkVendorAddressDropDown.Location = new System.Drawing.Point(0, 23);
      this.lci_chkVendorAddressDropDown.Name = "lci_chkVendorAddressDropDown";
      this.lci_chkVendorAddressDropDown.Size = new System.Drawing.Size(283, 23);
      this.lci_chkVendorAddressDropDown.TextSize = new System.Drawing.Size(0, 0);
      this.lci_chkVendorAddressDropDown.TextVisible = false;
      // 
      // lci_chkEnterAsTab
      // 
      this.lci_chkEnterAsTab.Control = this.chkEnterAsTab;
      this.lci_chkEnterAsTab.Location = new System.Drawing.Point(0, 92);
      this.lci_chkEnterAsTab.Name = "lci_chkEnterAsTab";
      this.lci_chkEnterAsTab.Size = new System.Drawing.Size(283, 23);
      this.lci_chkEnterAsTab.TextSize = new System.Drawing.Size(0, 0);
      this.lci_chkEnterAsTab.TextVisible = false;
      // 
      // lci_BtnExit
      // 
      this.lci_BtnExit.Control = this.btnExit;
      this.lci_BtnExit.Location = new System.Drawing.Point(218, 135);
      this.lci_BtnExit.Name = "lci_BtnExit";
      this.lci_BtnExit.Size = new System.Drawing.Size(65, 26);
      this.lci_BtnExit.TextSize = new System.Drawing.Size(0, 0);
      this.lci_BtnExit.TextVisible = false;
      // 
      // lci_BtnSave
      // 
      this.lci_BtnSave.Control = this.btnSave;
      this.lci_BtnSave.Location = new System.Drawing.Point(156, 135);
      this.lci_BtnSave.Name = "lci_BtnSave";
      this.lci_BtnSave.Size = new System.Drawing.Size(62, 26);
      this.lci_BtnSave.TextSize = new System.Drawing.Size(0, 0);
      this.lci_BtnSave.TextVisible = false;
      // 
      // esiTwo
      // 
      this.esiTwo.AllowHotTrack = false;
      this.esiTwo.Location = new System.Drawing.Point(0, 135);
      this.esiTwo.Name = "esiTwo";
      this.esiTwo.Size = new System.Drawing.Size(156, 26);
      this.esiTwo.TextSize = new System.Drawing.Size(0, 0);
      // 
      // layoutControlItem1
      // 
      this.layoutControlItem1.Control = this.chkHideClientCodeBox;
      this.layoutControlItem1.Location = new System.Drawing.Point(0, 46);
      this.layoutControlItem1.Name = "layoutControlItem1";
      this.layoutControlItem1.Size = new System.Drawing.Size(283, 23);
      this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
      this.layoutControlItem1.TextVisible = false;
      // 
      // layoutControlItem2
      // 
      this.layoutControlItem2.Control = this.chkHideVendorCodesBox;
      this.layoutControlItem2.Location = new System.Drawing.Point(0, 69);
      this.layoutControlItem2.Name = "layoutControlItem2";
      this.layoutControlItem2.Size = new System.Drawing.Size(283, 23);
      this.layoutControlItem2.TextSize = new System.Drawing.Size(0, 0);
      this.layoutControlItem2.TextVisible = false;
      // 
      // frmAPInvoiceOptions
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.ClientSize = new System.Drawing.Size(303, 181);
      this.Controls.Add(this.lcMain);
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.Name = "frmAPInvoiceOptions";
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
      this.Text = "Invoice Entry Form Settings";
      this.Load += new System.EventHandler(this.frmAPInvoiceOptions_Load);
      ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
      this.lcMain.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.chkHideVendorCodesBox.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkHideClientCodeBox.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkEnterAsTab.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkVendorAddressDropDown.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.chkMemorizedPopup.Properties)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_chkMemorizedPopup)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.esiOne)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_chkVendorAddressDropDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_chkEnterAsTab)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_BtnExit)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.lci_BtnSave)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.esiTwo)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).EndInit();
      this.ResumeLayout(false);

    }

    #endregion

    private DevExpress.XtraLayout.LayoutControl lcMain;
    private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
    private DevExpress.XtraEditors.SimpleButton btnSave;
    private DevExpress.XtraEditors.SimpleButton btnExit;
    private DevExpress.XtraEditors.CheckEdit chkEnterAsTab;
    private DevExpress.XtraEditors.CheckEdit chkVendorAddressDropDown;
    private DevExpress.XtraEditors.CheckEdit chkMemorizedPopup;
    private DevExpress.XtraLayout.LayoutControlItem lci_chkMemorizedPopup;
    private DevExpress.XtraLayout.EmptySpaceItem esiOne;
    private DevExpress.XtraLayout.LayoutControlItem lci_chkVendorAddressDropDown;
    private DevExpress.XtraLayout.LayoutControlItem lci_chkEnterAsTab;
    private DevExpress.XtraLayout.LayoutControlItem lci_BtnExit;
    private DevExpress.XtraLayout.LayoutControlItem lci_BtnSave;
    private DevExpress.XtraLayout.EmptySpaceItem esiTwo;
    private DevExpress.XtraEditors.CheckEdit chkHideVendorCodesBox;
    private DevExpress.XtraEditors.CheckEdit chkHideClientCodeBox;
    private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
    private DevExpress.XtraLayout.LayoutControlItem layoutControlItem2;
  }
}
