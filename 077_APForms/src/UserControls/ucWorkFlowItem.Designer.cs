namespace APForms.UserControls
{
    partial class ucWorkFlowItem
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
            this.chkComplete = new DevExpress.XtraEditors.CheckEdit();
            this.btnApprove = new DevExpress.XtraEditors.SimpleButton();
            this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_chkComplete = new DevExpress.XtraLayout.LayoutControlItem();
            this.lblStageName = new DevExpress.XtraLayout.SimpleLabelItem();
            this.lblXofY = new DevExpress.XtraLayout.SimpleLabelItem();
            this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.emptySpaceItem3 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.emptySpaceItem4 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.emptySpaceItem5 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.lci_btnApprove = new DevExpress.XtraLayout.LayoutControlItem();
            this.lblXofY2 = new DevExpress.XtraLayout.SimpleLabelItem();
            this.dtStageDate = new APForms.Controls.APInvoiceEntryDatePicker();
            this.layoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
            this.lcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkComplete.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_chkComplete)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStageName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblXofY)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnApprove)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblXofY2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtStageDate.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtStageDate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).BeginInit();
            this.SuspendLayout();
            // 
            // lcMain
            // 
            this.lcMain.AllowCustomization = false;
            this.lcMain.Controls.Add(this.dtStageDate);
            this.lcMain.Controls.Add(this.chkComplete);
            this.lcMain.Controls.Add(this.btnApprove);
            this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcMain.Location = new System.Drawing.Point(0, 0);
            this.lcMain.Name = "lcMain";
            this.lcMain.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(646, 222, 650, 400);
            this.lcMain.Root = this.lcgMain;
            this.lcMain.Size = new System.Drawing.Size(360, 44);
            this.lcMain.TabIndex = 0;
            // 
            // chkComplete
            // 
            this.chkComplete.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.chkComplete.Location = new System.Drawing.Point(2, 3);
            this.chkComplete.Name = "chkComplete";
            this.chkComplete.Properties.Caption = "";
            this.chkComplete.Properties.FullFocusRect = true;
            this.chkComplete.Size = new System.Drawing.Size(25, 19);
            this.chkComplete.StyleController = this.lcMain;
            this.chkComplete.TabIndex = 4;
            this.chkComplete.CheckedChanged += new System.EventHandler(this.chkComplete_CheckedChanged);
            // 
            // btnApprove
            // 
            this.btnApprove.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnApprove.ImageOptions.ImageUri.Uri = "Apply;Size16x16;Office2013";
            this.btnApprove.Location = new System.Drawing.Point(255, 2);
            this.btnApprove.Name = "btnApprove";
            this.btnApprove.Size = new System.Drawing.Size(76, 22);
            this.btnApprove.StyleController = this.lcMain;
            this.btnApprove.TabIndex = 6;
            this.btnApprove.Text = "Approvals";
            this.btnApprove.KeyDown += new System.Windows.Forms.KeyEventHandler(this.btnApprove_KeyDown);
            this.btnApprove.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.btnApprove_KeyPress);
            this.btnApprove.MouseClick += new System.Windows.Forms.MouseEventHandler(this.btnApprove_MouseClick);
            this.btnApprove.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.btnApprove_PreviewKeyDown);
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_chkComplete,
            this.lblStageName,
            this.lblXofY,
            this.layoutControlItem2,
            this.emptySpaceItem1,
            this.emptySpaceItem3,
            this.emptySpaceItem4,
            this.emptySpaceItem5,
            this.lci_btnApprove});
            this.lcgMain.Name = "Root";
            this.lcgMain.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgMain.Size = new System.Drawing.Size(360, 44);
            this.lcgMain.TextVisible = false;
            // 
            // lci_chkComplete
            // 
            this.lci_chkComplete.Control = this.chkComplete;
            this.lci_chkComplete.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.lci_chkComplete.FillControlToClientArea = false;
            this.lci_chkComplete.Location = new System.Drawing.Point(0, 0);
            this.lci_chkComplete.MaxSize = new System.Drawing.Size(29, 26);
            this.lci_chkComplete.MinSize = new System.Drawing.Size(29, 26);
            this.lci_chkComplete.Name = "lci_chkComplete";
            this.lci_chkComplete.Size = new System.Drawing.Size(29, 26);
            this.lci_chkComplete.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_chkComplete.TextSize = new System.Drawing.Size(0, 0);
            this.lci_chkComplete.TextVisible = false;
            // 
            // lblStageName
            // 
            this.lblStageName.AllowHotTrack = false;
            this.lblStageName.Location = new System.Drawing.Point(29, 0);
            this.lblStageName.MaxSize = new System.Drawing.Size(138, 26);
            this.lblStageName.MinSize = new System.Drawing.Size(138, 26);
            this.lblStageName.Name = "lblStageName";
            this.lblStageName.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 0);
            this.lblStageName.Size = new System.Drawing.Size(138, 26);
            this.lblStageName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lblStageName.TextSize = new System.Drawing.Size(90, 13);
            this.lblStageName.Click += new System.EventHandler(this.lblStageName_Click);
            // 
            // lblXofY
            // 
            this.lblXofY.AllowHotTrack = false;
            this.lblXofY.AppearanceItemCaption.Options.UseTextOptions = true;
            this.lblXofY.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top;
            this.lblXofY.Location = new System.Drawing.Point(29, 26);
            this.lblXofY.MaxSize = new System.Drawing.Size(138, 18);
            this.lblXofY.MinSize = new System.Drawing.Size(138, 18);
            this.lblXofY.Name = "lblXofY";
            this.lblXofY.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 0);
            this.lblXofY.Size = new System.Drawing.Size(138, 18);
            this.lblXofY.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lblXofY.TextSize = new System.Drawing.Size(90, 13);
            // 
            // emptySpaceItem1
            // 
            this.emptySpaceItem1.AllowHotTrack = false;
            this.emptySpaceItem1.Location = new System.Drawing.Point(333, 0);
            this.emptySpaceItem1.Name = "emptySpaceItem1";
            this.emptySpaceItem1.Size = new System.Drawing.Size(27, 26);
            this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
            // 
            // emptySpaceItem3
            // 
            this.emptySpaceItem3.AllowHotTrack = false;
            this.emptySpaceItem3.Location = new System.Drawing.Point(167, 26);
            this.emptySpaceItem3.MaxSize = new System.Drawing.Size(86, 18);
            this.emptySpaceItem3.MinSize = new System.Drawing.Size(86, 18);
            this.emptySpaceItem3.Name = "emptySpaceItem3";
            this.emptySpaceItem3.Size = new System.Drawing.Size(86, 18);
            this.emptySpaceItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.emptySpaceItem3.TextSize = new System.Drawing.Size(0, 0);
            // 
            // emptySpaceItem4
            // 
            this.emptySpaceItem4.AllowHotTrack = false;
            this.emptySpaceItem4.Location = new System.Drawing.Point(253, 26);
            this.emptySpaceItem4.MaxSize = new System.Drawing.Size(0, 18);
            this.emptySpaceItem4.MinSize = new System.Drawing.Size(10, 18);
            this.emptySpaceItem4.Name = "emptySpaceItem4";
            this.emptySpaceItem4.Size = new System.Drawing.Size(107, 18);
            this.emptySpaceItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.emptySpaceItem4.TextSize = new System.Drawing.Size(0, 0);
            // 
            // emptySpaceItem5
            // 
            this.emptySpaceItem5.AllowHotTrack = false;
            this.emptySpaceItem5.Location = new System.Drawing.Point(0, 26);
            this.emptySpaceItem5.MaxSize = new System.Drawing.Size(0, 18);
            this.emptySpaceItem5.MinSize = new System.Drawing.Size(10, 18);
            this.emptySpaceItem5.Name = "emptySpaceItem5";
            this.emptySpaceItem5.Size = new System.Drawing.Size(29, 18);
            this.emptySpaceItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.emptySpaceItem5.TextSize = new System.Drawing.Size(0, 0);
            // 
            // lci_btnApprove
            // 
            this.lci_btnApprove.Control = this.btnApprove;
            this.lci_btnApprove.Location = new System.Drawing.Point(253, 0);
            this.lci_btnApprove.MaxSize = new System.Drawing.Size(80, 26);
            this.lci_btnApprove.MinSize = new System.Drawing.Size(80, 26);
            this.lci_btnApprove.Name = "lci_btnApprove";
            this.lci_btnApprove.Size = new System.Drawing.Size(80, 26);
            this.lci_btnApprove.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_btnApprove.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnApprove.TextVisible = false;
            // 
            // lblXofY2
            // 
            this.lblXofY2.AllowHotTrack = false;
            this.lblXofY2.Location = new System.Drawing.Point(22, 17);
            this.lblXofY2.Name = "lblXofY2";
            this.lblXofY2.Size = new System.Drawing.Size(154, 22);
            this.lblXofY2.TextSize = new System.Drawing.Size(90, 13);
            // 
            // dtStageDate
            // 
            this.dtStageDate.EditValue = null;
            this.dtStageDate.Location = new System.Drawing.Point(169, 3);
            this.dtStageDate.MaximumSize = new System.Drawing.Size(84, 0);
            this.dtStageDate.MinimumSize = new System.Drawing.Size(78, 0);
            this.dtStageDate.Name = "dtStageDate";
            this.dtStageDate.OldValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtStageDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtStageDate.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dtStageDate.Properties.NullDate = new System.DateTime(1776, 7, 4, 0, 0, 0, 0);
            this.dtStageDate.SelectedValue = new System.DateTime(2000, 1, 1, 0, 0, 0, 0);
            this.dtStageDate.Size = new System.Drawing.Size(82, 20);
            this.dtStageDate.StyleController = this.lcMain;
            this.dtStageDate.TabIndex = 5;
            this.dtStageDate.InvalidValue += new DevExpress.XtraEditors.Controls.InvalidValueExceptionEventHandler(this.dtStageDate_InvalidValue);
            this.dtStageDate.EditValueChanged += new System.EventHandler(this.dtStageDate_EditValueChanged);
            this.dtStageDate.EditValueChanging += new DevExpress.XtraEditors.Controls.ChangingEventHandler(this.dtStageDate_EditValueChanging);
            this.dtStageDate.Click += new System.EventHandler(this.dtStageDate_Click);
            this.dtStageDate.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dtStageDate_KeyDown);
            this.dtStageDate.Validating += new System.ComponentModel.CancelEventHandler(this.dtStageDate_Validating);
            // 
            // layoutControlItem2
            // 
            this.layoutControlItem2.Control = this.dtStageDate;
            this.layoutControlItem2.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.layoutControlItem2.FillControlToClientArea = false;
            this.layoutControlItem2.Location = new System.Drawing.Point(167, 0);
            this.layoutControlItem2.MaxSize = new System.Drawing.Size(86, 26);
            this.layoutControlItem2.MinSize = new System.Drawing.Size(86, 26);
            this.layoutControlItem2.Name = "layoutControlItem2";
            this.layoutControlItem2.Size = new System.Drawing.Size(86, 26);
            this.layoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.layoutControlItem2.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem2.TextVisible = false;
            // 
            // ucWorkFlowItem
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange;
            this.Controls.Add(this.lcMain);
            this.MaximumSize = new System.Drawing.Size(360, 0);
            this.MinimumSize = new System.Drawing.Size(330, 44);
            this.Name = "ucWorkFlowItem";
            this.Size = new System.Drawing.Size(360, 44);
            this.EnabledChanged += new System.EventHandler(this.ucWorkFlowItem_EnabledChanged);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ucWorkFlowItem_KeyDown);
            this.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.ucWorkFlowItem_PreviewKeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
            this.lcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.chkComplete.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_chkComplete)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblStageName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblXofY)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnApprove)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblXofY2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtStageDate.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtStageDate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl lcMain;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
        private APForms.Controls.APInvoiceEntryDatePicker dtStageDate;
        private DevExpress.XtraEditors.CheckEdit chkComplete;
        private DevExpress.XtraLayout.LayoutControlItem lci_chkComplete;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem2;
        private DevExpress.XtraLayout.SimpleLabelItem lblStageName;
        private DevExpress.XtraLayout.SimpleLabelItem lblXofY;
        private DevExpress.XtraLayout.SimpleLabelItem lblXofY2;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem3;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem4;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem5;
        private DevExpress.XtraEditors.SimpleButton btnApprove;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnApprove;
    }
}
