namespace EmailFormsLibrary.Forms
{
    partial class frmPropagate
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
            this.components = new System.ComponentModel.Container();
            this.grpFrom = new DevExpress.XtraEditors.GroupControl();
            this.chkBody = new DevExpress.XtraEditors.CheckEdit();
            this.chkSubject = new DevExpress.XtraEditors.CheckEdit();
            this.chkReturnReceipt = new DevExpress.XtraEditors.CheckEdit();
            this.chkCc = new DevExpress.XtraEditors.CheckEdit();
            this.chkReplyTo = new DevExpress.XtraEditors.CheckEdit();
            this.chkFrom = new DevExpress.XtraEditors.CheckEdit();
            this.cboEmailTypes = new DevExpress.XtraEditors.ComboBoxEdit();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.grpTo = new DevExpress.XtraEditors.GroupControl();
            this.clstGlobal = new DevExpress.XtraEditors.CheckedListBoxControl();
            this.chkGlobal = new DevExpress.XtraEditors.CheckEdit();
            this.chkLocal = new DevExpress.XtraEditors.CheckEdit();
            this.clstLocal = new DevExpress.XtraEditors.CheckedListBoxControl();
            this.btnPropagate = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.popupMenu1 = new DevExpress.XtraBars.PopupMenu(this.components);
            this.barManager1 = new DevExpress.XtraBars.BarManager(this.components);
            this.barDockControlTop = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
            this.barDockControlRight = new DevExpress.XtraBars.BarDockControl();
            this.barCheckAll = new DevExpress.XtraBars.BarButtonItem();
            this.barUncheckAll = new DevExpress.XtraBars.BarButtonItem();
            ((System.ComponentModel.ISupportInitialize)(this.grpFrom)).BeginInit();
            this.grpFrom.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkBody.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSubject.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkReturnReceipt.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCc.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkReplyTo.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFrom.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboEmailTypes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpTo)).BeginInit();
            this.grpTo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.clstGlobal)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGlobal.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkLocal.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clstLocal)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.popupMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).BeginInit();
            this.SuspendLayout();
            // 
            // grpFrom
            // 
            this.grpFrom.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.grpFrom.Controls.Add(this.chkBody);
            this.grpFrom.Controls.Add(this.chkSubject);
            this.grpFrom.Controls.Add(this.chkReturnReceipt);
            this.grpFrom.Controls.Add(this.chkCc);
            this.grpFrom.Controls.Add(this.chkReplyTo);
            this.grpFrom.Controls.Add(this.chkFrom);
            this.grpFrom.Controls.Add(this.cboEmailTypes);
            this.grpFrom.Controls.Add(this.labelControl1);
            this.grpFrom.Location = new System.Drawing.Point(12, 12);
            this.grpFrom.Name = "grpFrom";
            this.grpFrom.Size = new System.Drawing.Size(226, 274);
            this.grpFrom.TabIndex = 0;
            this.grpFrom.Text = "From (local)";
            // 
            // chkBody
            // 
            this.chkBody.EditValue = true;
            this.chkBody.Location = new System.Drawing.Point(14, 190);
            this.chkBody.Name = "chkBody";
            this.chkBody.Properties.AutoWidth = true;
            this.chkBody.Properties.Caption = "Body";
            this.chkBody.Size = new System.Drawing.Size(46, 19);
            this.chkBody.TabIndex = 8;
            // 
            // chkSubject
            // 
            this.chkSubject.EditValue = true;
            this.chkSubject.Location = new System.Drawing.Point(14, 165);
            this.chkSubject.Name = "chkSubject";
            this.chkSubject.Properties.AutoWidth = true;
            this.chkSubject.Properties.Caption = "Subject";
            this.chkSubject.Size = new System.Drawing.Size(58, 19);
            this.chkSubject.TabIndex = 7;
            // 
            // chkReturnReceipt
            // 
            this.chkReturnReceipt.EditValue = true;
            this.chkReturnReceipt.Location = new System.Drawing.Point(14, 140);
            this.chkReturnReceipt.Name = "chkReturnReceipt";
            this.chkReturnReceipt.Properties.AutoWidth = true;
            this.chkReturnReceipt.Properties.Caption = "Return Receipt";
            this.chkReturnReceipt.Size = new System.Drawing.Size(94, 19);
            this.chkReturnReceipt.TabIndex = 6;
            // 
            // chkCc
            // 
            this.chkCc.EditValue = true;
            this.chkCc.Location = new System.Drawing.Point(14, 115);
            this.chkCc.Name = "chkCc";
            this.chkCc.Properties.AutoWidth = true;
            this.chkCc.Properties.Caption = "Cc Addresses";
            this.chkCc.Size = new System.Drawing.Size(87, 19);
            this.chkCc.TabIndex = 5;
            // 
            // chkReplyTo
            // 
            this.chkReplyTo.EditValue = true;
            this.chkReplyTo.Location = new System.Drawing.Point(14, 90);
            this.chkReplyTo.Name = "chkReplyTo";
            this.chkReplyTo.Properties.AutoWidth = true;
            this.chkReplyTo.Properties.Caption = "Reply-To";
            this.chkReplyTo.Size = new System.Drawing.Size(65, 19);
            this.chkReplyTo.TabIndex = 4;
            // 
            // chkFrom
            // 
            this.chkFrom.EditValue = true;
            this.chkFrom.Location = new System.Drawing.Point(14, 65);
            this.chkFrom.Name = "chkFrom";
            this.chkFrom.Properties.AutoWidth = true;
            this.chkFrom.Properties.Caption = "From";
            this.chkFrom.Size = new System.Drawing.Size(46, 19);
            this.chkFrom.TabIndex = 3;
            // 
            // cboEmailTypes
            // 
            this.cboEmailTypes.Location = new System.Drawing.Point(75, 29);
            this.cboEmailTypes.Name = "cboEmailTypes";
            this.cboEmailTypes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cboEmailTypes.Properties.DropDownRows = 9;
            this.cboEmailTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            this.cboEmailTypes.Size = new System.Drawing.Size(140, 20);
            this.cboEmailTypes.TabIndex = 2;
            this.cboEmailTypes.SelectedIndexChanged += new System.EventHandler(this.cboEmailTypes_SelectedIndexChanged);
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(14, 32);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(55, 13);
            this.labelControl1.TabIndex = 0;
            this.labelControl1.Text = "Email Type:";
            // 
            // grpTo
            // 
            this.grpTo.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.grpTo.Controls.Add(this.clstGlobal);
            this.grpTo.Controls.Add(this.chkGlobal);
            this.grpTo.Controls.Add(this.chkLocal);
            this.grpTo.Controls.Add(this.clstLocal);
            this.grpTo.Location = new System.Drawing.Point(255, 12);
            this.grpTo.Name = "grpTo";
            this.grpTo.Size = new System.Drawing.Size(379, 274);
            this.grpTo.TabIndex = 1;
            this.grpTo.Text = "To";
            // 
            // clstGlobal
            // 
            this.clstGlobal.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.clstGlobal.CheckOnClick = true;
            this.clstGlobal.Enabled = false;
            this.clstGlobal.Items.AddRange(new DevExpress.XtraEditors.Controls.CheckedListBoxItem[] {
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("0", "Alert"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("1", "Compliance"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("2", "Maintenance"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("3", "Delinquency"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("4", "Statement"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("5", "Architectural"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("6", "Escrow Documents"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("7", "Email Alerts")});
            this.clstGlobal.Location = new System.Drawing.Point(210, 55);
            this.clstGlobal.Name = "clstGlobal";
            this.barManager1.SetPopupContextMenu(this.clstGlobal, this.popupMenu1);
            this.clstGlobal.Size = new System.Drawing.Size(155, 206);
            this.clstGlobal.TabIndex = 7;
            this.clstGlobal.CustomItemDisplayText += new DevExpress.XtraEditors.CustomItemDisplayTextEventHandler(this.clstLocal_CustomItemDisplayText);
            // 
            // chkGlobal
            // 
            this.chkGlobal.Location = new System.Drawing.Point(194, 30);
            this.chkGlobal.Name = "chkGlobal";
            this.chkGlobal.Properties.AutoWidth = true;
            this.chkGlobal.Properties.Caption = "Global Settings";
            this.chkGlobal.Size = new System.Drawing.Size(93, 19);
            this.chkGlobal.TabIndex = 6;
            this.chkGlobal.CheckedChanged += new System.EventHandler(this.chkGlobal_CheckedChanged);
            // 
            // chkLocal
            // 
            this.chkLocal.Location = new System.Drawing.Point(14, 30);
            this.chkLocal.Name = "chkLocal";
            this.chkLocal.Properties.AutoWidth = true;
            this.chkLocal.Properties.Caption = "Local Settings";
            this.chkLocal.Size = new System.Drawing.Size(88, 19);
            this.chkLocal.TabIndex = 4;
            this.chkLocal.CheckedChanged += new System.EventHandler(this.chkLocal_CheckedChanged);
            // 
            // clstLocal
            // 
            this.clstLocal.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left)));
            this.clstLocal.CheckOnClick = true;
            this.clstLocal.Enabled = false;
            this.clstLocal.Items.AddRange(new DevExpress.XtraEditors.Controls.CheckedListBoxItem[] {
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("0", "Alert"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("1", "Compliance"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("2", "Maintenance"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("3", "Delinquency"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("4", "Statement"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("5", "Architectural"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("6", "Escrow Documents"),
            new DevExpress.XtraEditors.Controls.CheckedListBoxItem("7", "Email Alerts")});
            this.clstLocal.Location = new System.Drawing.Point(31, 55);
            this.clstLocal.Name = "clstLocal";
            this.barManager1.SetPopupContextMenu(this.clstLocal, this.popupMenu1);
            this.clstLocal.Size = new System.Drawing.Size(155, 206);
            this.clstLocal.TabIndex = 0;
            this.clstLocal.CustomItemDisplayText += new DevExpress.XtraEditors.CustomItemDisplayTextEventHandler(this.clstLocal_CustomItemDisplayText);
            // 
            // btnPropagate
            // 
            this.btnPropagate.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnPropagate.Location = new System.Drawing.Point(478, 297);
            this.btnPropagate.Name = "btnPropagate";
            this.btnPropagate.Size = new System.Drawing.Size(75, 23);
            this.btnPropagate.TabIndex = 2;
            this.btnPropagate.Text = "Propagate";
            this.btnPropagate.Click += new System.EventHandler(this.btnPropagate_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.Location = new System.Drawing.Point(559, 297);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 23);
            this.btnCancel.TabIndex = 3;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // popupMenu1
            // 
            this.popupMenu1.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.barCheckAll),
            new DevExpress.XtraBars.LinkPersistInfo(this.barUncheckAll)});
            this.popupMenu1.Manager = this.barManager1;
            this.popupMenu1.Name = "popupMenu1";
            this.popupMenu1.CloseUp += new System.EventHandler(this.popupMenu1_CloseUp);
            // 
            // barManager1
            // 
            this.barManager1.DockControls.Add(this.barDockControlTop);
            this.barManager1.DockControls.Add(this.barDockControlBottom);
            this.barManager1.DockControls.Add(this.barDockControlLeft);
            this.barManager1.DockControls.Add(this.barDockControlRight);
            this.barManager1.Form = this;
            this.barManager1.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.barCheckAll,
            this.barUncheckAll});
            this.barManager1.MaxItemId = 2;
            this.barManager1.QueryShowPopupMenu += new DevExpress.XtraBars.QueryShowPopupMenuEventHandler(this.barManager1_QueryShowPopupMenu);
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.barDockControlTop.Location = new System.Drawing.Point(0, 0);
            this.barDockControlTop.Manager = this.barManager1;
            this.barDockControlTop.Size = new System.Drawing.Size(647, 0);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.CausesValidation = false;
            this.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 332);
            this.barDockControlBottom.Manager = this.barManager1;
            this.barDockControlBottom.Size = new System.Drawing.Size(647, 0);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 0);
            this.barDockControlLeft.Manager = this.barManager1;
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 332);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(647, 0);
            this.barDockControlRight.Manager = this.barManager1;
            this.barDockControlRight.Size = new System.Drawing.Size(0, 332);
            // 
            // barCheckAll
            // 
            this.barCheckAll.Caption = "Check All";
            this.barCheckAll.Id = 0;
            this.barCheckAll.Name = "barCheckAll";
            this.barCheckAll.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barCheckAll_ItemClick);
            // 
            // barUncheckAll
            // 
            this.barUncheckAll.Caption = "Uncheck All";
            this.barUncheckAll.Id = 1;
            this.barUncheckAll.Name = "barUncheckAll";
            this.barUncheckAll.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barUncheckAll_ItemClick);
            // 
            // frmPropagate
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(647, 332);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnPropagate);
            this.Controls.Add(this.grpTo);
            this.Controls.Add(this.grpFrom);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Name = "frmPropagate";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Propagate Email Settings";
            this.Load += new System.EventHandler(this.frmPropagate_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grpFrom)).EndInit();
            this.grpFrom.ResumeLayout(false);
            this.grpFrom.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkBody.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSubject.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkReturnReceipt.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCc.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkReplyTo.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFrom.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboEmailTypes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grpTo)).EndInit();
            this.grpTo.ResumeLayout(false);
            this.grpTo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.clstGlobal)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkGlobal.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkLocal.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clstLocal)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.popupMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.barManager1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private DevExpress.XtraEditors.GroupControl grpFrom;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.CheckEdit chkBody;
        private DevExpress.XtraEditors.CheckEdit chkSubject;
        private DevExpress.XtraEditors.CheckEdit chkReturnReceipt;
        private DevExpress.XtraEditors.CheckEdit chkCc;
        private DevExpress.XtraEditors.CheckEdit chkReplyTo;
        private DevExpress.XtraEditors.CheckEdit chkFrom;
        private DevExpress.XtraEditors.ComboBoxEdit cboEmailTypes;
        private DevExpress.XtraEditors.GroupControl grpTo;
        private DevExpress.XtraEditors.CheckEdit chkGlobal;
        private DevExpress.XtraEditors.CheckEdit chkLocal;
        private DevExpress.XtraEditors.CheckedListBoxControl clstLocal;
        private DevExpress.XtraEditors.CheckedListBoxControl clstGlobal;
        private DevExpress.XtraEditors.SimpleButton btnPropagate;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraBars.PopupMenu popupMenu1;
        private DevExpress.XtraBars.BarButtonItem barCheckAll;
        private DevExpress.XtraBars.BarButtonItem barUncheckAll;
        private DevExpress.XtraBars.BarManager barManager1;
        private DevExpress.XtraBars.BarDockControl barDockControlTop;
        private DevExpress.XtraBars.BarDockControl barDockControlBottom;
        private DevExpress.XtraBars.BarDockControl barDockControlLeft;
        private DevExpress.XtraBars.BarDockControl barDockControlRight;
    }
}
