namespace APForms.UserControls
{
    partial class ucAPWFAdditionalOptions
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

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.lcMain = new DevExpress.XtraLayout.LayoutControl();
            this.cbHomeownerRefundsAdvancedToReadyToPay = new DevExpress.XtraEditors.CheckEdit();
            this.cbAutoCheckUponFinalApproval = new DevExpress.XtraEditors.CheckEdit();
            this.cbAllowBoardApprovalManual = new DevExpress.XtraEditors.CheckEdit();
            this.cbAutoCheckPostToGL = new DevExpress.XtraEditors.CheckEdit();
            this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_cbAutoCheckPostToGL = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbAllowBoardApprovalManual = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbAutoCheckUponFinalApproval = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_cbHomeownerRefundsAdvancedToReadyToPay = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
            this.lcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cbHomeownerRefundsAdvancedToReadyToPay.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbAutoCheckUponFinalApproval.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbAllowBoardApprovalManual.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbAutoCheckPostToGL.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbAutoCheckPostToGL)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbAllowBoardApprovalManual)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbAutoCheckUponFinalApproval)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbHomeownerRefundsAdvancedToReadyToPay)).BeginInit();
            this.SuspendLayout();
            // 
            // lcMain
            // 
            this.lcMain.AllowCustomization = false;
            this.lcMain.Controls.Add(this.cbHomeownerRefundsAdvancedToReadyToPay);
            this.lcMain.Controls.Add(this.cbAutoCheckUponFinalApproval);
            this.lcMain.Controls.Add(this.cbAllowBoardApprovalManual);
            this.lcMain.Controls.Add(this.cbAutoCheckPostToGL);
            this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcMain.Location = new System.Drawing.Point(0, 0);
            this.lcMain.Name = "lcMain";
            this.lcMain.Root = this.lcgMain;
            this.lcMain.Size = new System.Drawing.Size(496, 132);
            this.lcMain.TabIndex = 0;
            this.lcMain.Text = "layoutControl1";
            // 
            // cbHomeownerRefundsAdvancedToReadyToPay
            // 
            this.cbHomeownerRefundsAdvancedToReadyToPay.Location = new System.Drawing.Point(12, 81);
            this.cbHomeownerRefundsAdvancedToReadyToPay.Name = "cbHomeownerRefundsAdvancedToReadyToPay";
            this.cbHomeownerRefundsAdvancedToReadyToPay.Properties.Caption = "Homeowner refunds should be advanced to 'Ready to Pay'";
            this.cbHomeownerRefundsAdvancedToReadyToPay.Size = new System.Drawing.Size(472, 19);
            this.cbHomeownerRefundsAdvancedToReadyToPay.StyleController = this.lcMain;
            this.cbHomeownerRefundsAdvancedToReadyToPay.TabIndex = 7;
            this.cbHomeownerRefundsAdvancedToReadyToPay.CheckedChanged += new System.EventHandler(this.cbShared_CheckedChanged);
            // 
            // cbAutoCheckUponFinalApproval
            // 
            this.cbAutoCheckUponFinalApproval.Location = new System.Drawing.Point(12, 58);
            this.cbAutoCheckUponFinalApproval.Name = "cbAutoCheckUponFinalApproval";
            this.cbAutoCheckUponFinalApproval.Properties.Caption = "Auto check upon final approval";
            this.cbAutoCheckUponFinalApproval.Size = new System.Drawing.Size(472, 19);
            this.cbAutoCheckUponFinalApproval.StyleController = this.lcMain;
            this.cbAutoCheckUponFinalApproval.TabIndex = 6;
            this.cbAutoCheckUponFinalApproval.CheckedChanged += new System.EventHandler(this.cbShared_CheckedChanged);
            // 
            // cbAllowBoardApprovalManual
            // 
            this.cbAllowBoardApprovalManual.Location = new System.Drawing.Point(12, 35);
            this.cbAllowBoardApprovalManual.Name = "cbAllowBoardApprovalManual";
            this.cbAllowBoardApprovalManual.Properties.Caption = "Allow board approval to be manually initiated on an invoice by invoice basis";
            this.cbAllowBoardApprovalManual.Size = new System.Drawing.Size(472, 19);
            this.cbAllowBoardApprovalManual.StyleController = this.lcMain;
            this.cbAllowBoardApprovalManual.TabIndex = 5;
            this.cbAllowBoardApprovalManual.CheckedChanged += new System.EventHandler(this.cbShared_CheckedChanged);
            // 
            // cbAutoCheckPostToGL
            // 
            this.cbAutoCheckPostToGL.Location = new System.Drawing.Point(12, 12);
            this.cbAutoCheckPostToGL.Name = "cbAutoCheckPostToGL";
            this.cbAutoCheckPostToGL.Properties.Caption = "Auto Check 'Post to GL' checkbox";
            this.cbAutoCheckPostToGL.Size = new System.Drawing.Size(472, 19);
            this.cbAutoCheckPostToGL.StyleController = this.lcMain;
            this.cbAutoCheckPostToGL.TabIndex = 4;
            this.cbAutoCheckPostToGL.CheckedChanged += new System.EventHandler(this.cbShared_CheckedChanged);
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_cbAutoCheckPostToGL,
            this.lci_cbAllowBoardApprovalManual,
            this.lci_cbAutoCheckUponFinalApproval,
            this.lci_cbHomeownerRefundsAdvancedToReadyToPay});
            this.lcgMain.Name = "lcgMain";
            this.lcgMain.Size = new System.Drawing.Size(496, 132);
            this.lcgMain.TextVisible = false;
            // 
            // lci_cbAutoCheckPostToGL
            // 
            this.lci_cbAutoCheckPostToGL.Control = this.cbAutoCheckPostToGL;
            this.lci_cbAutoCheckPostToGL.Location = new System.Drawing.Point(0, 0);
            this.lci_cbAutoCheckPostToGL.Name = "lci_cbAutoCheckPostToGL";
            this.lci_cbAutoCheckPostToGL.Size = new System.Drawing.Size(476, 23);
            this.lci_cbAutoCheckPostToGL.TextSize = new System.Drawing.Size(0, 0);
            this.lci_cbAutoCheckPostToGL.TextVisible = false;
            // 
            // lci_cbAllowBoardApprovalManual
            // 
            this.lci_cbAllowBoardApprovalManual.Control = this.cbAllowBoardApprovalManual;
            this.lci_cbAllowBoardApprovalManual.Location = new System.Drawing.Point(0, 23);
            this.lci_cbAllowBoardApprovalManual.Name = "lci_cbAllowBoardApprovalManual";
            this.lci_cbAllowBoardApprovalManual.Size = new System.Drawing.Size(476, 23);
            this.lci_cbAllowBoardApprovalManual.TextSize = new System.Drawing.Size(0, 0);
            this.lci_cbAllowBoardApprovalManual.TextVisible = false;
            // 
            // lci_cbAutoCheckUponFinalApproval
            // 
            this.lci_cbAutoCheckUponFinalApproval.Control = this.cbAutoCheckUponFinalApproval;
            this.lci_cbAutoCheckUponFinalApproval.Location = new System.Drawing.Point(0, 46);
            this.lci_cbAutoCheckUponFinalApproval.Name = "lci_cbAutoCheckUponFinalApproval";
            this.lci_cbAutoCheckUponFinalApproval.Size = new System.Drawing.Size(476, 23);
            this.lci_cbAutoCheckUponFinalApproval.TextSize = new System.Drawing.Size(0, 0);
            this.lci_cbAutoCheckUponFinalApproval.TextVisible = false;
            // 
            // lci_cbHomeownerRefundsAdvancedToReadyToPay
            // 
            this.lci_cbHomeownerRefundsAdvancedToReadyToPay.Control = this.cbHomeownerRefundsAdvancedToReadyToPay;
            this.lci_cbHomeownerRefundsAdvancedToReadyToPay.Location = new System.Drawing.Point(0, 69);
            this.lci_cbHomeownerRefundsAdvancedToReadyToPay.Name = "lci_cbHomeownerRefundsAdvancedToReadyToPay";
            this.lci_cbHomeownerRefundsAdvancedToReadyToPay.Size = new System.Drawing.Size(476, 43);
            this.lci_cbHomeownerRefundsAdvancedToReadyToPay.TextSize = new System.Drawing.Size(0, 0);
            this.lci_cbHomeownerRefundsAdvancedToReadyToPay.TextVisible = false;
            // 
            // ucAPWFAdditionalOptions
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lcMain);
            this.Name = "ucAPWFAdditionalOptions";
            this.Size = new System.Drawing.Size(496, 132);
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
            this.lcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.cbHomeownerRefundsAdvancedToReadyToPay.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbAutoCheckUponFinalApproval.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbAllowBoardApprovalManual.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbAutoCheckPostToGL.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbAutoCheckPostToGL)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbAllowBoardApprovalManual)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbAutoCheckUponFinalApproval)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_cbHomeownerRefundsAdvancedToReadyToPay)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl lcMain;
        private DevExpress.XtraEditors.CheckEdit cbHomeownerRefundsAdvancedToReadyToPay;
        private DevExpress.XtraEditors.CheckEdit cbAutoCheckUponFinalApproval;
        private DevExpress.XtraEditors.CheckEdit cbAllowBoardApprovalManual;
        private DevExpress.XtraEditors.CheckEdit cbAutoCheckPostToGL;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbAutoCheckPostToGL;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbAllowBoardApprovalManual;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbAutoCheckUponFinalApproval;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbHomeownerRefundsAdvancedToReadyToPay;
    }
}
