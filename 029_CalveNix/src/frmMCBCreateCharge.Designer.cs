namespace CalveNix;

partial class frmMCBCreateCharge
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
        this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
        this.txtDescription = new DevExpress.XtraEditors.MemoEdit();
        this.pnlAmountFixed = new DevExpress.XtraEditors.PanelControl();
        this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
        this.txtFixedAmount = new DevExpress.XtraEditors.TextEdit();
        this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
        this.cmbBillingItems = new DevExpress.XtraEditors.LookUpEdit();
        this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
        this.cmbClients = new DevExpress.XtraEditors.LookUpEdit();
        this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
        this.btnSave = new DevExpress.XtraEditors.SimpleButton();
        this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
        this.pnlAmountPer = new DevExpress.XtraEditors.PanelControl();
        this.txtFloor = new DevExpress.XtraEditors.TextEdit();
        this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
        this.txtCalculatedTotal = new DevExpress.XtraEditors.TextEdit();
        this.labelControl11 = new DevExpress.XtraEditors.LabelControl();
        this.txtItemCount = new DevExpress.XtraEditors.TextEdit();
        this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
        this.txtAmountPer = new DevExpress.XtraEditors.TextEdit();
        this.lblAmountPer = new DevExpress.XtraEditors.LabelControl();
        this.cmbUsers = new DevExpress.XtraEditors.LookUpEdit();
        this.btnHistory = new DevExpress.XtraEditors.SimpleButton();
        ((System.ComponentModel.ISupportInitialize)(this.txtDescription.Properties)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.pnlAmountFixed)).BeginInit();
        this.pnlAmountFixed.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.txtFixedAmount.Properties)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.cmbBillingItems.Properties)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.cmbClients.Properties)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.pnlAmountPer)).BeginInit();
        this.pnlAmountPer.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.txtFloor.Properties)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.txtCalculatedTotal.Properties)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.txtItemCount.Properties)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.txtAmountPer.Properties)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.cmbUsers.Properties)).BeginInit();
        this.SuspendLayout();
        // 
        // labelControl5
        // 
        this.labelControl5.Location = new System.Drawing.Point(8, 155);
        this.labelControl5.Name = "labelControl5";
        this.labelControl5.Size = new System.Drawing.Size(32, 13);
        this.labelControl5.TabIndex = 42;
        this.labelControl5.Text = "Details";
        // 
        // txtDescription
        // 
        this.txtDescription.Location = new System.Drawing.Point(8, 172);
        this.txtDescription.Name = "txtDescription";
        this.txtDescription.Size = new System.Drawing.Size(524, 78);
        this.txtDescription.TabIndex = 35;
        // 
        // pnlAmountFixed
        // 
        this.pnlAmountFixed.Appearance.BackColor = System.Drawing.Color.Transparent;
        this.pnlAmountFixed.Appearance.Options.UseBackColor = true;
        this.pnlAmountFixed.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
        this.pnlAmountFixed.Controls.Add(this.labelControl4);
        this.pnlAmountFixed.Controls.Add(this.txtFixedAmount);
        this.pnlAmountFixed.Location = new System.Drawing.Point(5, 267);
        this.pnlAmountFixed.Name = "pnlAmountFixed";
        this.pnlAmountFixed.Size = new System.Drawing.Size(124, 48);
        this.pnlAmountFixed.TabIndex = 36;
        // 
        // labelControl4
        // 
        this.labelControl4.Location = new System.Drawing.Point(5, 0);
        this.labelControl4.Name = "labelControl4";
        this.labelControl4.Size = new System.Drawing.Size(37, 13);
        this.labelControl4.TabIndex = 9;
        this.labelControl4.Text = "Amount";
        // 
        // txtFixedAmount
        // 
        this.txtFixedAmount.Location = new System.Drawing.Point(3, 19);
        this.txtFixedAmount.Name = "txtFixedAmount";
        this.txtFixedAmount.Properties.EditFormat.FormatString = "n6";
        this.txtFixedAmount.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
        this.txtFixedAmount.Size = new System.Drawing.Size(100, 20);
        this.txtFixedAmount.TabIndex = 4;
        this.txtFixedAmount.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtAmount_KeyPress);
        // 
        // labelControl3
        // 
        this.labelControl3.Location = new System.Drawing.Point(8, 106);
        this.labelControl3.Name = "labelControl3";
        this.labelControl3.Size = new System.Drawing.Size(35, 13);
        this.labelControl3.TabIndex = 38;
        this.labelControl3.Text = "Charge";
        // 
        // cmbBillingItems
        // 
        this.cmbBillingItems.Location = new System.Drawing.Point(8, 123);
        this.cmbBillingItems.Name = "cmbBillingItems";
        this.cmbBillingItems.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
        new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
        this.cmbBillingItems.Size = new System.Drawing.Size(524, 20);
        this.cmbBillingItems.TabIndex = 34;
        this.cmbBillingItems.EditValueChanged += new System.EventHandler(this.cmbBillingItems_EditValueChanged);
        // 
        // labelControl2
        // 
        this.labelControl2.Location = new System.Drawing.Point(8, 56);
        this.labelControl2.Name = "labelControl2";
        this.labelControl2.Size = new System.Drawing.Size(27, 13);
        this.labelControl2.TabIndex = 37;
        this.labelControl2.Text = "Client";
        // 
        // cmbClients
        // 
        this.cmbClients.Location = new System.Drawing.Point(8, 73);
        this.cmbClients.Name = "cmbClients";
        this.cmbClients.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
        new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
        this.cmbClients.Size = new System.Drawing.Size(524, 20);
        this.cmbClients.TabIndex = 33;
        this.cmbClients.EditValueChanged += new System.EventHandler(this.cmbClients_EditValueChanged);
        // 
        // btnCancel
        // 
        this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16";
        this.btnCancel.Location = new System.Drawing.Point(457, 340);
        this.btnCancel.Name = "btnCancel";
        this.btnCancel.Size = new System.Drawing.Size(75, 28);
        this.btnCancel.TabIndex = 30;
        this.btnCancel.Text = "Close";
        this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
        // 
        // btnSave
        // 
        this.btnSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16";
        this.btnSave.Location = new System.Drawing.Point(376, 340);
        this.btnSave.Name = "btnSave";
        this.btnSave.Size = new System.Drawing.Size(75, 28);
        this.btnSave.TabIndex = 43;
        this.btnSave.Text = "Save";
        this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
        // 
        // labelControl1
        // 
        this.labelControl1.Location = new System.Drawing.Point(8, 5);
        this.labelControl1.Name = "labelControl1";
        this.labelControl1.Size = new System.Drawing.Size(54, 13);
        this.labelControl1.TabIndex = 32;
        this.labelControl1.Text = "Created By";
        // 
        // pnlAmountPer
        // 
        this.pnlAmountPer.Appearance.BackColor = System.Drawing.Color.Transparent;
        this.pnlAmountPer.Appearance.Options.UseBackColor = true;
        this.pnlAmountPer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
        this.pnlAmountPer.Controls.Add(this.txtFloor);
        this.pnlAmountPer.Controls.Add(this.labelControl7);
        this.pnlAmountPer.Controls.Add(this.txtCalculatedTotal);
        this.pnlAmountPer.Controls.Add(this.labelControl11);
        this.pnlAmountPer.Controls.Add(this.txtItemCount);
        this.pnlAmountPer.Controls.Add(this.labelControl6);
        this.pnlAmountPer.Controls.Add(this.txtAmountPer);
        this.pnlAmountPer.Controls.Add(this.lblAmountPer);
        this.pnlAmountPer.Location = new System.Drawing.Point(133, 267);
        this.pnlAmountPer.Name = "pnlAmountPer";
        this.pnlAmountPer.Size = new System.Drawing.Size(412, 48);
        this.pnlAmountPer.TabIndex = 39;
        this.pnlAmountPer.Visible = false;
        // 
        // txtFloor
        // 
        this.txtFloor.Location = new System.Drawing.Point(205, 21);
        this.txtFloor.Name = "txtFloor";
        this.txtFloor.Properties.EditFormat.FormatString = "n6";
        this.txtFloor.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
        this.txtFloor.Size = new System.Drawing.Size(95, 20);
        this.txtFloor.TabIndex = 16;
        this.txtFloor.EditValueChanged += new System.EventHandler(this.txtFloor_EditValueChanged);
        this.txtFloor.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtFloor_KeyPress);
        // 
        // labelControl7
        // 
        this.labelControl7.Location = new System.Drawing.Point(207, 2);
        this.labelControl7.Name = "labelControl7";
        this.labelControl7.Size = new System.Drawing.Size(24, 13);
        this.labelControl7.TabIndex = 17;
        this.labelControl7.Text = "Floor";
        // 
        // txtCalculatedTotal
        // 
        this.txtCalculatedTotal.Location = new System.Drawing.Point(306, 21);
        this.txtCalculatedTotal.Name = "txtCalculatedTotal";
        this.txtCalculatedTotal.Properties.EditFormat.FormatString = "n6";
        this.txtCalculatedTotal.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
        this.txtCalculatedTotal.Properties.ReadOnly = true;
        this.txtCalculatedTotal.Size = new System.Drawing.Size(95, 20);
        this.txtCalculatedTotal.TabIndex = 14;
        // 
        // labelControl11
        // 
        this.labelControl11.Location = new System.Drawing.Point(306, 0);
        this.labelControl11.Name = "labelControl11";
        this.labelControl11.Size = new System.Drawing.Size(64, 13);
        this.labelControl11.TabIndex = 15;
        this.labelControl11.Text = "Amount Total";
        // 
        // txtItemCount
        // 
        this.txtItemCount.Location = new System.Drawing.Point(104, 21);
        this.txtItemCount.Name = "txtItemCount";
        this.txtItemCount.Properties.EditFormat.FormatString = "n6";
        this.txtItemCount.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
        this.txtItemCount.Size = new System.Drawing.Size(95, 20);
        this.txtItemCount.TabIndex = 6;
        this.txtItemCount.EditValueChanged += new System.EventHandler(this.txtItemCount_EditValueChanged);
        this.txtItemCount.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtItemCount_KeyPress);
        // 
        // labelControl6
        // 
        this.labelControl6.Location = new System.Drawing.Point(104, 0);
        this.labelControl6.Name = "labelControl6";
        this.labelControl6.Size = new System.Drawing.Size(54, 13);
        this.labelControl6.TabIndex = 13;
        this.labelControl6.Text = "Item Count";
        // 
        // txtAmountPer
        // 
        this.txtAmountPer.Location = new System.Drawing.Point(3, 21);
        this.txtAmountPer.Name = "txtAmountPer";
        this.txtAmountPer.Properties.EditFormat.FormatString = "n6";
        this.txtAmountPer.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
        this.txtAmountPer.Size = new System.Drawing.Size(95, 20);
        this.txtAmountPer.TabIndex = 2;
        this.txtAmountPer.EditValueChanged += new System.EventHandler(this.txtAmountPer_EditValueChanged);
        this.txtAmountPer.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtAmount_KeyPress);
        // 
        // lblAmountPer
        // 
        this.lblAmountPer.Location = new System.Drawing.Point(3, 2);
        this.lblAmountPer.Name = "lblAmountPer";
        this.lblAmountPer.Size = new System.Drawing.Size(81, 13);
        this.lblAmountPer.TabIndex = 11;
        this.lblAmountPer.Text = "Amount Per Item";
        // 
        // cmbUsers
        // 
        this.cmbUsers.Location = new System.Drawing.Point(7, 21);
        this.cmbUsers.Name = "cmbUsers";
        this.cmbUsers.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
        new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
        this.cmbUsers.Size = new System.Drawing.Size(525, 20);
        this.cmbUsers.TabIndex = 49;
        // 
        // btnHistory
        // 
        this.btnHistory.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.btnHistory.ImageOptions.ImageUri.Uri = "Open2;Size16x16";
        this.btnHistory.Location = new System.Drawing.Point(8, 340);
        this.btnHistory.Name = "btnHistory";
        this.btnHistory.Size = new System.Drawing.Size(86, 28);
        this.btnHistory.TabIndex = 50;
        this.btnHistory.Text = "View History";
        this.btnHistory.Click += new System.EventHandler(this.btnHistory_Click);
        // 
        // frmMCBCreateCharge
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(545, 380);
        this.Controls.Add(this.btnHistory);
        this.Controls.Add(this.cmbUsers);
        this.Controls.Add(this.labelControl5);
        this.Controls.Add(this.txtDescription);
        this.Controls.Add(this.pnlAmountFixed);
        this.Controls.Add(this.labelControl3);
        this.Controls.Add(this.cmbBillingItems);
        this.Controls.Add(this.labelControl2);
        this.Controls.Add(this.cmbClients);
        this.Controls.Add(this.btnCancel);
        this.Controls.Add(this.btnSave);
        this.Controls.Add(this.labelControl1);
        this.Controls.Add(this.pnlAmountPer);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
        this.IconOptions.ShowIcon = false;
        this.Name = "frmMCBCreateCharge";
        this.Text = "Create Charge";
        this.Load += new System.EventHandler(this.frmMCBCreateCharge_Load);
        ((System.ComponentModel.ISupportInitialize)(this.txtDescription.Properties)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.pnlAmountFixed)).EndInit();
        this.pnlAmountFixed.ResumeLayout(false);
        this.pnlAmountFixed.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.txtFixedAmount.Properties)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.cmbBillingItems.Properties)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.cmbClients.Properties)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.pnlAmountPer)).EndInit();
        this.pnlAmountPer.ResumeLayout(false);
        this.pnlAmountPer.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.txtFloor.Properties)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.txtCalculatedTotal.Properties)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.txtItemCount.Properties)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.txtAmountPer.Properties)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.cmbUsers.Properties)).EndInit();
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    private DevExpress.XtraEditors.LabelControl labelControl5;
    private DevExpress.XtraEditors.MemoEdit txtDescription;
    private DevExpress.XtraEditors.PanelControl pnlAmountFixed;
    private DevExpress.XtraEditors.LabelControl labelControl4;
    private DevExpress.XtraEditors.TextEdit txtFixedAmount;
    private DevExpress.XtraEditors.LabelControl labelControl3;
    private DevExpress.XtraEditors.LookUpEdit cmbBillingItems;
    private DevExpress.XtraEditors.LabelControl labelControl2;
    private DevExpress.XtraEditors.LookUpEdit cmbClients;
    private DevExpress.XtraEditors.SimpleButton btnCancel;
    private DevExpress.XtraEditors.SimpleButton btnSave;
    private DevExpress.XtraEditors.LabelControl labelControl1;
    private DevExpress.XtraEditors.PanelControl pnlAmountPer;
    private DevExpress.XtraEditors.TextEdit txtCalculatedTotal;
    private DevExpress.XtraEditors.LabelControl labelControl11;
    private DevExpress.XtraEditors.TextEdit txtItemCount;
    private DevExpress.XtraEditors.LabelControl labelControl6;
    private DevExpress.XtraEditors.TextEdit txtAmountPer;
    private DevExpress.XtraEditors.LabelControl lblAmountPer;
    private DevExpress.XtraEditors.LookUpEdit cmbUsers;
    private DevExpress.XtraEditors.SimpleButton btnHistory;
    private DevExpress.XtraEditors.TextEdit txtFloor;
    private DevExpress.XtraEditors.LabelControl labelControl7;
}
