namespace CalveNix.MCBCharges
{
    partial class frmMCBPendingCharges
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
            this.deDateInitRange = new DevExpress.XtraEditors.DateEdit();
            this.deDateEndRange = new DevExpress.XtraEditors.DateEdit();
            this.dgItems = new ControlsLib.BMDataGridView();
            this.gvItems = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.cmbStatus = new DevExpress.XtraEditors.LookUpEdit();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.cmbBillingTypes = new DevExpress.XtraEditors.LookUpEdit();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.cmbClients = new DevExpress.XtraEditors.LookUpEdit();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.cmbUsers = new DevExpress.XtraEditors.LookUpEdit();
            this.btnReadyToPost = new DevExpress.XtraEditors.SimpleButton();
            this.btnFinish = new DevExpress.XtraEditors.SimpleButton();
            this.btnPendingReview = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.lblTotalItemsSelected = new DevExpress.XtraEditors.LabelControl();
            this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
            ((System.ComponentModel.ISupportInitialize)(this.deDateInitRange.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.deDateInitRange.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.deDateEndRange.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.deDateEndRange.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgItems)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvItems)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbStatus.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbBillingTypes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbClients.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUsers.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // deDateInitRange
            // 
            this.deDateInitRange.EditValue = null;
            this.deDateInitRange.Location = new System.Drawing.Point(12, 35);
            this.deDateInitRange.Name = "deDateInitRange";
            this.deDateInitRange.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.False;
            this.deDateInitRange.Properties.AutoHeight = false;
            this.deDateInitRange.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deDateInitRange.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deDateInitRange.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Fluent;
            this.deDateInitRange.Properties.MaskSettings.Set("mask", "d");
            this.deDateInitRange.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.False;
            this.deDateInitRange.Size = new System.Drawing.Size(100, 24);
            this.deDateInitRange.TabIndex = 2;
            this.deDateInitRange.UpdateSelectionWhenNavigating = true;
            this.deDateInitRange.EditValueChanged += new System.EventHandler(this.deDatesRange_EditValueChanged);
            // 
            // deDateEndRange
            // 
            this.deDateEndRange.EditValue = null;
            this.deDateEndRange.Location = new System.Drawing.Point(130, 35);
            this.deDateEndRange.Name = "deDateEndRange";
            this.deDateEndRange.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.False;
            this.deDateEndRange.Properties.AutoHeight = false;
            this.deDateEndRange.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deDateEndRange.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.deDateEndRange.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Fluent;
            this.deDateEndRange.Properties.MaskSettings.Set("mask", "d");
            this.deDateEndRange.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.False;
            this.deDateEndRange.Size = new System.Drawing.Size(100, 24);
            this.deDateEndRange.TabIndex = 2;
            this.deDateEndRange.UpdateSelectionWhenNavigating = true;
            this.deDateEndRange.EditValueChanged += new System.EventHandler(this.deDatesRange_EditValueChanged);
            // 
            // dgItems
            // 
            this.dgItems.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgItems.ExtraViewSettingsString = "";
            this.dgItems.Location = new System.Drawing.Point(12, 81);
            this.dgItems.MainView = this.gvItems;
            this.dgItems.ManualLoading = false;
            this.dgItems.Name = "dgItems";
            this.dgItems.Size = new System.Drawing.Size(989, 533);
            this.dgItems.TabIndex = 1;
            this.dgItems.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvItems});
            this.dgItems.ViewSettingsFolderName = "Caliber";
            // 
            // gvItems
            // 
            this.gvItems.ActiveFilterEnabled = false;
            this.gvItems.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            this.gvItems.GridControl = this.dgItems;
            this.gvItems.Name = "gvItems";
            this.gvItems.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.OptionsCustomization.AllowGroup = false;
            this.gvItems.OptionsDetail.ShowDetailTabs = false;
            this.gvItems.OptionsSelection.CheckBoxSelectorColumnWidth = 31;
            this.gvItems.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.True;
            this.gvItems.OptionsView.EnableAppearanceOddRow = true;
            this.gvItems.OptionsView.ShowDetailButtons = false;
            this.gvItems.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
            this.gvItems.OptionsView.ShowGroupExpandCollapseButtons = false;
            this.gvItems.OptionsView.ShowGroupPanel = false;
            this.gvItems.OptionsView.ShowIndicator = false;
            this.gvItems.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.DoubleClick += new System.EventHandler(this.gvItems_DoubleClick);
            this.gvItems.CellValueChanged += new DevExpress.XtraGrid.Views.Base.CellValueChangedEventHandler(this.gvItems_CellValueChanged);
            this.gvItems.Click += new System.EventHandler(this.gvClients_Click);
            // 
            // labelControl4
            // 
            this.labelControl4.Location = new System.Drawing.Point(12, 19);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Size = new System.Drawing.Size(24, 13);
            this.labelControl4.TabIndex = 10;
            this.labelControl4.Text = "From";
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(130, 19);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(10, 13);
            this.labelControl1.TabIndex = 11;
            this.labelControl1.Text = "to";
            // 
            // cmbStatus
            // 
            this.cmbStatus.Location = new System.Drawing.Point(563, 39);
            this.cmbStatus.Name = "cmbStatus";
            this.cmbStatus.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbStatus.Properties.DropDownRows = 5;
            this.cmbStatus.Size = new System.Drawing.Size(139, 20);
            this.cmbStatus.TabIndex = 50;
            this.cmbStatus.EditValueChanged += new System.EventHandler(this.cmb_EditValueChanged);
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(563, 19);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(31, 13);
            this.labelControl2.TabIndex = 51;
            this.labelControl2.Text = "Status";
            // 
            // cmbBillingTypes
            // 
            this.cmbBillingTypes.Location = new System.Drawing.Point(724, 39);
            this.cmbBillingTypes.Name = "cmbBillingTypes";
            this.cmbBillingTypes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbBillingTypes.Size = new System.Drawing.Size(125, 20);
            this.cmbBillingTypes.TabIndex = 52;
            this.cmbBillingTypes.EditValueChanged += new System.EventHandler(this.cmb_EditValueChanged);
            // 
            // labelControl3
            // 
            this.labelControl3.Location = new System.Drawing.Point(724, 19);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Size = new System.Drawing.Size(53, 13);
            this.labelControl3.TabIndex = 53;
            this.labelControl3.Text = "Billing Type";
            // 
            // labelControl5
            // 
            this.labelControl5.Location = new System.Drawing.Point(401, 19);
            this.labelControl5.Name = "labelControl5";
            this.labelControl5.Size = new System.Drawing.Size(27, 13);
            this.labelControl5.TabIndex = 55;
            this.labelControl5.Text = "Client";
            // 
            // cmbClients
            // 
            this.cmbClients.Location = new System.Drawing.Point(401, 37);
            this.cmbClients.Name = "cmbClients";
            this.cmbClients.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbClients.Size = new System.Drawing.Size(139, 20);
            this.cmbClients.TabIndex = 54;
            this.cmbClients.EditValueChanged += new System.EventHandler(this.cmb_EditValueChanged);
            // 
            // labelControl6
            // 
            this.labelControl6.Location = new System.Drawing.Point(875, 17);
            this.labelControl6.Name = "labelControl6";
            this.labelControl6.Size = new System.Drawing.Size(22, 13);
            this.labelControl6.TabIndex = 57;
            this.labelControl6.Text = "User";
            // 
            // cmbUsers
            // 
            this.cmbUsers.Location = new System.Drawing.Point(875, 39);
            this.cmbUsers.Name = "cmbUsers";
            this.cmbUsers.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbUsers.Size = new System.Drawing.Size(125, 20);
            this.cmbUsers.TabIndex = 56;
            this.cmbUsers.EditValueChanged += new System.EventHandler(this.cmb_EditValueChanged);
            // 
            // btnReadyToPost
            // 
            this.btnReadyToPost.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnReadyToPost.Enabled = false;
            this.btnReadyToPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter;
            this.btnReadyToPost.ImageOptions.ImageUri.Uri = "Forward;Size16x16";
            this.btnReadyToPost.Location = new System.Drawing.Point(731, 638);
            this.btnReadyToPost.Name = "btnReadyToPost";
            this.btnReadyToPost.Size = new System.Drawing.Size(132, 28);
            this.btnReadyToPost.TabIndex = 59;
            this.btnReadyToPost.Text = "Ready to Post ";
            this.btnReadyToPost.Click += new System.EventHandler(this.btnApprove_Click);
            // 
            // btnFinish
            // 
            this.btnFinish.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnFinish.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter;
            this.btnFinish.ImageOptions.ImageUri.Uri = "Apply;Size16x16";
            this.btnFinish.Location = new System.Drawing.Point(868, 638);
            this.btnFinish.Name = "btnFinish";
            this.btnFinish.Size = new System.Drawing.Size(132, 28);
            this.btnFinish.TabIndex = 59;
            this.btnFinish.Text = "Finish ";
            this.btnFinish.Click += new System.EventHandler(this.btnFinish_Click);
            // 
            // btnPendingReview
            // 
            this.btnPendingReview.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnPendingReview.Enabled = false;
            this.btnPendingReview.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnPendingReview.ImageOptions.ImageUri.Uri = "Backward;Size16x16";
            this.btnPendingReview.Location = new System.Drawing.Point(589, 638);
            this.btnPendingReview.Name = "btnPendingReview";
            this.btnPendingReview.Size = new System.Drawing.Size(137, 28);
            this.btnPendingReview.TabIndex = 60;
            this.btnPendingReview.Text = "  Pending Review";
            this.btnPendingReview.Click += new System.EventHandler(this.btnPendingReview_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnCancel.Enabled = false;
            this.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16";
            this.btnCancel.Location = new System.Drawing.Point(12, 638);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(113, 28);
            this.btnCancel.TabIndex = 61;
            this.btnCancel.Text = "Cancel Charges";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // lblTotalItemsSelected
            // 
            this.lblTotalItemsSelected.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.lblTotalItemsSelected.Appearance.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
            this.lblTotalItemsSelected.Appearance.Options.UseFont = true;
            this.lblTotalItemsSelected.Location = new System.Drawing.Point(445, 644);
            this.lblTotalItemsSelected.Name = "lblTotalItemsSelected";
            this.lblTotalItemsSelected.Size = new System.Drawing.Size(8, 16);
            this.lblTotalItemsSelected.TabIndex = 62;
            this.lblTotalItemsSelected.Text = "0";
            // 
            // labelControl7
            // 
            this.labelControl7.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.labelControl7.Appearance.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
            this.labelControl7.Appearance.Options.UseFont = true;
            this.labelControl7.Location = new System.Drawing.Point(468, 644);
            this.labelControl7.Name = "labelControl7";
            this.labelControl7.Size = new System.Drawing.Size(113, 16);
            this.labelControl7.TabIndex = 63;
            this.labelControl7.Text = "Charges Selected";
            // 
            // frmMCBPendingCharges
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1013, 678);
            this.Controls.Add(this.labelControl7);
            this.Controls.Add(this.lblTotalItemsSelected);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnPendingReview);
            this.Controls.Add(this.btnReadyToPost);
            this.Controls.Add(this.btnFinish);
            this.Controls.Add(this.labelControl6);
            this.Controls.Add(this.cmbUsers);
            this.Controls.Add(this.labelControl5);
            this.Controls.Add(this.cmbClients);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.cmbBillingTypes);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.cmbStatus);
            this.Controls.Add(this.labelControl1);
            this.Controls.Add(this.labelControl4);
            this.Controls.Add(this.deDateInitRange);
            this.Controls.Add(this.deDateEndRange);
            this.Controls.Add(this.dgItems);
            this.IconOptions.ShowIcon = false;
            this.Name = "frmMCBPendingCharges";
            this.Text = "Pending Charges";
            this.Load += new System.EventHandler(this.frmMCBPendingCharges_Load);
            ((System.ComponentModel.ISupportInitialize)(this.deDateInitRange.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.deDateInitRange.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.deDateEndRange.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.deDateEndRange.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgItems)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvItems)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbStatus.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbBillingTypes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbClients.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbUsers.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private DevExpress.XtraEditors.DateEdit deDateInitRange;
        private DevExpress.XtraEditors.DateEdit deDateEndRange;
        private ControlsLib.BMDataGridView dgItems;
        private DevExpress.XtraGrid.Views.Grid.GridView gvItems;
        private DevExpress.XtraEditors.LabelControl labelControl4;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.LookUpEdit cmbStatus;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.LookUpEdit cmbBillingTypes;
        private DevExpress.XtraEditors.LabelControl labelControl3;
        private DevExpress.XtraEditors.LabelControl labelControl5;
        private DevExpress.XtraEditors.LookUpEdit cmbClients;
        private DevExpress.XtraEditors.LabelControl labelControl6;
        private DevExpress.XtraEditors.LookUpEdit cmbUsers;
        private DevExpress.XtraEditors.SimpleButton btnReadyToPost;
        private DevExpress.XtraEditors.SimpleButton btnFinish;
        private DevExpress.XtraEditors.SimpleButton btnPendingReview;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.LabelControl lblTotalItemsSelected;
        private DevExpress.XtraEditors.LabelControl labelControl7;
    }
}
