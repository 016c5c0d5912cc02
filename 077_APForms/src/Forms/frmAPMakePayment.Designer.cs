namespace APForms.Forms
{
    partial class frmAPMakePayment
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAPMakePayment));
            this.lcMain = new DevExpress.XtraLayout.LayoutControl();
            this.gcMain = new DevExpress.XtraGrid.GridControl();
            this.gvMain = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colCode = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDescription = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colExpenseAccount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCostCenter = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colAmount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colBalance = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colApply = new DevExpress.XtraGrid.Columns.GridColumn();
            this.txtMemo = new DevExpress.XtraEditors.TextEdit();
            this.btnChangeImage = new DevExpress.XtraEditors.SimpleButton();
            this.btnPostPrint = new DevExpress.XtraEditors.SimpleButton();
            this.btnClose = new DevExpress.XtraEditors.SimpleButton();
            this.btnRight = new DevExpress.XtraEditors.SimpleButton();
            this.btnLeft = new DevExpress.XtraEditors.SimpleButton();
            this.peImage = new DevExpress.XtraEditors.PictureEdit();
            this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_peImage = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnLeft = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnRight = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnClose = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnPostPrint = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnChangeImage = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtMemo = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem8 = new DevExpress.XtraLayout.LayoutControlItem();
            this.esiMiddle = new DevExpress.XtraLayout.EmptySpaceItem();
            this.esiLower = new DevExpress.XtraLayout.EmptySpaceItem();
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
            this.lcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMemo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.peImage.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_peImage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnLeft)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnRight)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnClose)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnPostPrint)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnChangeImage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtMemo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.esiMiddle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.esiLower)).BeginInit();
            this.SuspendLayout();
            // 
            // lcMain
            // 
            this.lcMain.Controls.Add(this.gcMain);
            this.lcMain.Controls.Add(this.txtMemo);
            this.lcMain.Controls.Add(this.btnChangeImage);
            this.lcMain.Controls.Add(this.btnPostPrint);
            this.lcMain.Controls.Add(this.btnClose);
            this.lcMain.Controls.Add(this.btnRight);
            this.lcMain.Controls.Add(this.btnLeft);
            this.lcMain.Controls.Add(this.peImage);
            this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcMain.Location = new System.Drawing.Point(0, 0);
            this.lcMain.Name = "lcMain";
            this.lcMain.Root = this.lcgMain;
            this.lcMain.Size = new System.Drawing.Size(707, 434);
            this.lcMain.TabIndex = 0;
            this.lcMain.Text = "layoutControl1";
            // 
            // gcMain
            // 
            this.gcMain.Location = new System.Drawing.Point(12, 186);
            this.gcMain.MainView = this.gvMain;
            this.gcMain.Name = "gcMain";
            this.gcMain.Size = new System.Drawing.Size(683, 210);
            this.gcMain.TabIndex = 11;
            this.gcMain.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvMain});
            // 
            // gvMain
            // 
            this.gvMain.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colCode,
            this.colDescription,
            this.colExpenseAccount,
            this.colCostCenter,
            this.colAmount,
            this.colBalance,
            this.colApply});
            this.gvMain.GridControl = this.gcMain;
            this.gvMain.Name = "gvMain";
            this.gvMain.OptionsBehavior.Editable = false;
            this.gvMain.OptionsView.ShowGroupPanel = false;
            // 
            // colCode
            // 
            this.colCode.Caption = "Code";
            this.colCode.Name = "colCode";
            this.colCode.Visible = true;
            this.colCode.VisibleIndex = 0;
            // 
            // colDescription
            // 
            this.colDescription.Caption = "Description";
            this.colDescription.FieldName = "ShortDesc";
            this.colDescription.Name = "colDescription";
            this.colDescription.Visible = true;
            this.colDescription.VisibleIndex = 1;
            // 
            // colExpenseAccount
            // 
            this.colExpenseAccount.Caption = "Expense GL Account";
            this.colExpenseAccount.FieldName = "ExpenseGLAccount";
            this.colExpenseAccount.Name = "colExpenseAccount";
            this.colExpenseAccount.Visible = true;
            this.colExpenseAccount.VisibleIndex = 2;
            // 
            // colCostCenter
            // 
            this.colCostCenter.Caption = "Cost Center";
            this.colCostCenter.FieldName = "CostCenter";
            this.colCostCenter.Name = "colCostCenter";
            this.colCostCenter.Visible = true;
            this.colCostCenter.VisibleIndex = 3;
            // 
            // colAmount
            // 
            this.colAmount.Caption = "Amount";
            this.colAmount.FieldName = "Amount";
            this.colAmount.Name = "colAmount";
            this.colAmount.Visible = true;
            this.colAmount.VisibleIndex = 4;
            // 
            // colBalance
            // 
            this.colBalance.Caption = "Balance";
            this.colBalance.Name = "colBalance";
            this.colBalance.Visible = true;
            this.colBalance.VisibleIndex = 5;
            // 
            // colApply
            // 
            this.colApply.Caption = "Apply";
            this.colApply.Name = "colApply";
            this.colApply.Visible = true;
            this.colApply.VisibleIndex = 6;
            // 
            // txtMemo
            // 
            this.txtMemo.Location = new System.Drawing.Point(81, 400);
            this.txtMemo.Name = "txtMemo";
            this.txtMemo.Size = new System.Drawing.Size(237, 20);
            this.txtMemo.StyleController = this.lcMain;
            this.txtMemo.TabIndex = 10;
            this.txtMemo.EditValueChanged += new System.EventHandler(this.txtMemo_EditValueChanged);
            this.txtMemo.Leave += new System.EventHandler(this.txtMemo_Leave);
            // 
            // btnChangeImage
            // 
            this.btnChangeImage.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnChangeImage.ImageOptions.ImageUri.Uri = "DoubleLast;Size16x16";
            this.btnChangeImage.Location = new System.Drawing.Point(322, 400);
            this.btnChangeImage.Name = "btnChangeImage";
            this.btnChangeImage.Size = new System.Drawing.Size(79, 22);
            this.btnChangeImage.StyleController = this.lcMain;
            this.btnChangeImage.TabIndex = 9;
            this.btnChangeImage.Text = "Show Stub";
            this.btnChangeImage.Click += new System.EventHandler(this.btnChangeImage_Click);
            // 
            // btnPostPrint
            // 
            this.btnPostPrint.Location = new System.Drawing.Point(405, 400);
            this.btnPostPrint.Name = "btnPostPrint";
            this.btnPostPrint.Size = new System.Drawing.Size(75, 22);
            this.btnPostPrint.StyleController = this.lcMain;
            this.btnPostPrint.TabIndex = 8;
            this.btnPostPrint.Text = "Post";
            // 
            // btnClose
            // 
            this.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnClose.ImageOptions.ImageUri.Uri = "Close;Size16x16";
            this.btnClose.Location = new System.Drawing.Point(609, 400);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(86, 22);
            this.btnClose.StyleController = this.lcMain;
            this.btnClose.TabIndex = 7;
            this.btnClose.Text = "Close";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnRight
            // 
            this.btnRight.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter;
            this.btnRight.ImageOptions.ImageUri.Uri = "DoubleNext;Size16x16";
            this.btnRight.Location = new System.Drawing.Point(619, 160);
            this.btnRight.Name = "btnRight";
            this.btnRight.Size = new System.Drawing.Size(76, 22);
            this.btnRight.StyleController = this.lcMain;
            this.btnRight.TabIndex = 6;
            this.btnRight.Text = "Right";
            // 
            // btnLeft
            // 
            this.btnLeft.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnLeft.ImageOptions.ImageUri.Uri = "DoublePrev;Size16x16";
            this.btnLeft.Location = new System.Drawing.Point(539, 160);
            this.btnLeft.Name = "btnLeft";
            this.btnLeft.Size = new System.Drawing.Size(76, 22);
            this.btnLeft.StyleController = this.lcMain;
            this.btnLeft.TabIndex = 5;
            this.btnLeft.Text = "Left";
            // 
            // peImage
            // 
            this.peImage.Location = new System.Drawing.Point(12, 28);
            this.peImage.Name = "peImage";
            this.peImage.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto;
            this.peImage.Size = new System.Drawing.Size(683, 128);
            this.peImage.StyleController = this.lcMain;
            this.peImage.TabIndex = 4;
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_peImage,
            this.lci_btnLeft,
            this.lci_btnRight,
            this.lci_btnClose,
            this.lci_btnPostPrint,
            this.lci_btnChangeImage,
            this.lci_txtMemo,
            this.layoutControlItem8,
            this.esiMiddle,
            this.esiLower});
            this.lcgMain.Name = "lcgMain";
            this.lcgMain.Size = new System.Drawing.Size(707, 434);
            this.lcgMain.TextVisible = false;
            // 
            // lci_peImage
            // 
            this.lci_peImage.Control = this.peImage;
            this.lci_peImage.Location = new System.Drawing.Point(0, 0);
            this.lci_peImage.Name = "lci_peImage";
            this.lci_peImage.Size = new System.Drawing.Size(687, 148);
            this.lci_peImage.Text = "Check Image:";
            this.lci_peImage.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_peImage.TextSize = new System.Drawing.Size(66, 13);
            // 
            // lci_btnLeft
            // 
            this.lci_btnLeft.Control = this.btnLeft;
            this.lci_btnLeft.Location = new System.Drawing.Point(527, 148);
            this.lci_btnLeft.Name = "lci_btnLeft";
            this.lci_btnLeft.Size = new System.Drawing.Size(80, 26);
            this.lci_btnLeft.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnLeft.TextVisible = false;
            // 
            // lci_btnRight
            // 
            this.lci_btnRight.Control = this.btnRight;
            this.lci_btnRight.Location = new System.Drawing.Point(607, 148);
            this.lci_btnRight.Name = "lci_btnRight";
            this.lci_btnRight.Size = new System.Drawing.Size(80, 26);
            this.lci_btnRight.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnRight.TextVisible = false;
            // 
            // lci_btnClose
            // 
            this.lci_btnClose.Control = this.btnClose;
            this.lci_btnClose.Location = new System.Drawing.Point(597, 388);
            this.lci_btnClose.Name = "lci_btnClose";
            this.lci_btnClose.Size = new System.Drawing.Size(90, 26);
            this.lci_btnClose.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnClose.TextVisible = false;
            // 
            // lci_btnPostPrint
            // 
            this.lci_btnPostPrint.Control = this.btnPostPrint;
            this.lci_btnPostPrint.Location = new System.Drawing.Point(393, 388);
            this.lci_btnPostPrint.Name = "lci_btnPostPrint";
            this.lci_btnPostPrint.Size = new System.Drawing.Size(79, 26);
            this.lci_btnPostPrint.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnPostPrint.TextVisible = false;
            // 
            // lci_btnChangeImage
            // 
            this.lci_btnChangeImage.Control = this.btnChangeImage;
            this.lci_btnChangeImage.Location = new System.Drawing.Point(310, 388);
            this.lci_btnChangeImage.Name = "lci_btnChangeImage";
            this.lci_btnChangeImage.Size = new System.Drawing.Size(83, 26);
            this.lci_btnChangeImage.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnChangeImage.TextVisible = false;
            // 
            // lci_txtMemo
            // 
            this.lci_txtMemo.Control = this.txtMemo;
            this.lci_txtMemo.Location = new System.Drawing.Point(0, 388);
            this.lci_txtMemo.Name = "lci_txtMemo";
            this.lci_txtMemo.Size = new System.Drawing.Size(310, 26);
            this.lci_txtMemo.Text = "Memo:";
            this.lci_txtMemo.TextSize = new System.Drawing.Size(66, 13);
            // 
            // layoutControlItem8
            // 
            this.layoutControlItem8.Control = this.gcMain;
            this.layoutControlItem8.Location = new System.Drawing.Point(0, 174);
            this.layoutControlItem8.Name = "layoutControlItem8";
            this.layoutControlItem8.Size = new System.Drawing.Size(687, 214);
            this.layoutControlItem8.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem8.TextVisible = false;
            // 
            // esiMiddle
            // 
            this.esiMiddle.AllowHotTrack = false;
            this.esiMiddle.Location = new System.Drawing.Point(0, 148);
            this.esiMiddle.Name = "esiMiddle";
            this.esiMiddle.Size = new System.Drawing.Size(527, 26);
            this.esiMiddle.TextSize = new System.Drawing.Size(0, 0);
            // 
            // esiLower
            // 
            this.esiLower.AllowHotTrack = false;
            this.esiLower.Location = new System.Drawing.Point(472, 388);
            this.esiLower.Name = "esiLower";
            this.esiLower.Size = new System.Drawing.Size(125, 26);
            this.esiLower.TextSize = new System.Drawing.Size(0, 0);
            // 
            // frmAPMakePayment
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(707, 434);
            this.Controls.Add(this.lcMain);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmAPMakePayment";
            this.Text = "Payment";
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
            this.lcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gcMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtMemo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.peImage.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_peImage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnLeft)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnRight)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnClose)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnPostPrint)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnChangeImage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtMemo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.esiMiddle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.esiLower)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl lcMain;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
        private DevExpress.XtraEditors.PictureEdit peImage;
        private DevExpress.XtraLayout.LayoutControlItem lci_peImage;
        private DevExpress.XtraGrid.GridControl gcMain;
        private DevExpress.XtraGrid.Views.Grid.GridView gvMain;
        private DevExpress.XtraEditors.TextEdit txtMemo;
        private DevExpress.XtraEditors.SimpleButton btnChangeImage;
        private DevExpress.XtraEditors.SimpleButton btnPostPrint;
        private DevExpress.XtraEditors.SimpleButton btnClose;
        private DevExpress.XtraEditors.SimpleButton btnRight;
        private DevExpress.XtraEditors.SimpleButton btnLeft;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnLeft;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnRight;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnClose;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnPostPrint;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnChangeImage;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtMemo;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem8;
        private DevExpress.XtraLayout.EmptySpaceItem esiMiddle;
        private DevExpress.XtraLayout.EmptySpaceItem esiLower;
        private DevExpress.XtraGrid.Columns.GridColumn colCode;
        private DevExpress.XtraGrid.Columns.GridColumn colDescription;
        private DevExpress.XtraGrid.Columns.GridColumn colExpenseAccount;
        private DevExpress.XtraGrid.Columns.GridColumn colCostCenter;
        private DevExpress.XtraGrid.Columns.GridColumn colAmount;
        private DevExpress.XtraGrid.Columns.GridColumn colBalance;
        private DevExpress.XtraGrid.Columns.GridColumn colApply;
    }
}
