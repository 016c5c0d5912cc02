namespace APForms.UserControls
{
    partial class ucAPWFProcessInfo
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
            this.gcClients = new DevExpress.XtraGrid.GridControl();
            this.gvClients = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colAssigned = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colAssigned_cb = new DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit();
            this.colName = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gcStages = new DevExpress.XtraGrid.GridControl();
            this.gvStages = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colActive = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colStage = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colType = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colReqPrevious = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colApprovalCount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnSetMaster = new DevExpress.XtraEditors.SimpleButton();
            this.btnSwitchClientProcess = new DevExpress.XtraEditors.SimpleButton();
            this.btnEdit = new DevExpress.XtraEditors.SimpleButton();
            this.btnDelete = new DevExpress.XtraEditors.SimpleButton();
            this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lblProcessName = new DevExpress.XtraLayout.SimpleLabelItem();
            this.lci_btnSetMaster = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnEdit = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnDelete = new DevExpress.XtraLayout.LayoutControlItem();
            this.emptySpaceItem2 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.lci_Clients = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_Stages = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnSwitchClientProcess = new DevExpress.XtraLayout.LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
            this.lcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcClients)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvClients)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.colAssigned_cb)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcStages)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvStages)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProcessName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSetMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnEdit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnDelete)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_Clients)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_Stages)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSwitchClientProcess)).BeginInit();
            this.SuspendLayout();
            // 
            // lcMain
            // 
            this.lcMain.AllowCustomization = false;
            this.lcMain.Controls.Add(this.gcClients);
            this.lcMain.Controls.Add(this.gcStages);
            this.lcMain.Controls.Add(this.btnSetMaster);
            this.lcMain.Controls.Add(this.btnSwitchClientProcess);
            this.lcMain.Controls.Add(this.btnEdit);
            this.lcMain.Controls.Add(this.btnDelete);
            this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcMain.Location = new System.Drawing.Point(0, 0);
            this.lcMain.Name = "lcMain";
            this.lcMain.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(4831, 226, 650, 400);
            this.lcMain.Root = this.lcgMain;
            this.lcMain.Size = new System.Drawing.Size(673, 385);
            this.lcMain.TabIndex = 0;
            this.lcMain.Text = "layoutControl1";
            // 
            // gcClients
            // 
            this.gcClients.Location = new System.Drawing.Point(12, 202);
            this.gcClients.MainView = this.gvClients;
            this.gcClients.Name = "gcClients";
            this.gcClients.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.colAssigned_cb});
            this.gcClients.Size = new System.Drawing.Size(649, 171);
            this.gcClients.TabIndex = 5;
            this.gcClients.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvClients});
            // 
            // gvClients
            // 
            this.gvClients.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.gvClients.ColumnPanelRowHeight = 25;
            this.gvClients.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colAssigned,
            this.colName});
            this.gvClients.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus;
            this.gvClients.GridControl = this.gcClients;
            this.gvClients.Name = "gvClients";
            this.gvClients.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvClients.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvClients.OptionsDetail.EnableMasterViewMode = false;
            this.gvClients.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gvClients.OptionsView.EnableAppearanceOddRow = true;
            this.gvClients.OptionsView.ShowGroupPanel = false;
            this.gvClients.OptionsView.ShowIndicator = false;
            // 
            // colAssigned
            // 
            this.colAssigned.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.colAssigned.AppearanceHeader.Options.UseFont = true;
            this.colAssigned.AppearanceHeader.Options.UseTextOptions = true;
            this.colAssigned.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.colAssigned.Caption = "Assigned";
            this.colAssigned.ColumnEdit = this.colAssigned_cb;
            this.colAssigned.FieldName = "Selected";
            this.colAssigned.MaxWidth = 90;
            this.colAssigned.MinWidth = 90;
            this.colAssigned.Name = "colAssigned";
            this.colAssigned.OptionsFilter.AllowFilter = false;
            this.colAssigned.Visible = true;
            this.colAssigned.VisibleIndex = 0;
            this.colAssigned.Width = 90;
            // 
            // colAssigned_cb
            // 
            this.colAssigned_cb.AutoHeight = false;
            this.colAssigned_cb.Name = "colAssigned_cb";
            this.colAssigned_cb.CheckedChanged += new System.EventHandler(this.colAssigned_cb_CheckedChanged);
            this.colAssigned_cb.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.GridViewEdits_MouseWheel);
            // 
            // colName
            // 
            this.colName.AppearanceCell.Font = new System.Drawing.Font("Tahoma", 10F);
            this.colName.AppearanceCell.Options.UseFont = true;
            this.colName.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.colName.AppearanceHeader.Options.UseFont = true;
            this.colName.Caption = "Client";
            this.colName.FieldName = "DisplayName";
            this.colName.Name = "colName";
            this.colName.Visible = true;
            this.colName.VisibleIndex = 1;
            // 
            // gcStages
            // 
            this.gcStages.Location = new System.Drawing.Point(12, 69);
            this.gcStages.MainView = this.gvStages;
            this.gcStages.Name = "gcStages";
            this.gcStages.Size = new System.Drawing.Size(649, 129);
            this.gcStages.TabIndex = 5;
            this.gcStages.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvStages});
            // 
            // gvStages
            // 
            this.gvStages.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.gvStages.ColumnPanelRowHeight = 25;
            this.gvStages.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colActive,
            this.colStage,
            this.colType,
            this.colReqPrevious,
            this.colApprovalCount});
            this.gvStages.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus;
            this.gvStages.GridControl = this.gcStages;
            this.gvStages.Name = "gvStages";
            this.gvStages.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvStages.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvStages.OptionsBehavior.Editable = false;
            this.gvStages.OptionsCustomization.AllowColumnMoving = false;
            this.gvStages.OptionsCustomization.AllowFilter = false;
            this.gvStages.OptionsCustomization.AllowGroup = false;
            this.gvStages.OptionsCustomization.AllowSort = false;
            this.gvStages.OptionsDetail.EnableMasterViewMode = false;
            this.gvStages.OptionsMenu.EnableColumnMenu = false;
            this.gvStages.OptionsMenu.EnableGroupPanelMenu = false;
            this.gvStages.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gvStages.OptionsView.EnableAppearanceOddRow = true;
            this.gvStages.OptionsView.ShowGroupPanel = false;
            this.gvStages.OptionsView.ShowIndicator = false;
            // 
            // colActive
            // 
            this.colActive.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.colActive.AppearanceHeader.Options.UseFont = true;
            this.colActive.AppearanceHeader.Options.UseTextOptions = true;
            this.colActive.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.colActive.Caption = "Active";
            this.colActive.FieldName = "IsActive";
            this.colActive.MaxWidth = 75;
            this.colActive.MinWidth = 75;
            this.colActive.Name = "colActive";
            this.colActive.OptionsFilter.AllowFilter = false;
            this.colActive.Visible = true;
            this.colActive.VisibleIndex = 0;
            // 
            // colStage
            // 
            this.colStage.AppearanceCell.Font = new System.Drawing.Font("Tahoma", 10F);
            this.colStage.AppearanceCell.Options.UseFont = true;
            this.colStage.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.colStage.AppearanceHeader.Options.UseFont = true;
            this.colStage.Caption = "Stage";
            this.colStage.FieldName = "StageName";
            this.colStage.Name = "colStage";
            this.colStage.Visible = true;
            this.colStage.VisibleIndex = 1;
            this.colStage.Width = 271;
            // 
            // colType
            // 
            this.colType.Caption = "Type";
            this.colType.FieldName = "Type";
            this.colType.Name = "colType";
            this.colType.Visible = true;
            this.colType.VisibleIndex = 2;
            // 
            // colReqPrevious
            // 
            this.colReqPrevious.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F);
            this.colReqPrevious.AppearanceHeader.Options.UseFont = true;
            this.colReqPrevious.Caption = "Requires Previous Step";
            this.colReqPrevious.FieldName = "RequiresPrevious";
            this.colReqPrevious.Name = "colReqPrevious";
            this.colReqPrevious.Visible = true;
            this.colReqPrevious.VisibleIndex = 3;
            this.colReqPrevious.Width = 130;
            // 
            // colApprovalCount
            // 
            this.colApprovalCount.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F);
            this.colApprovalCount.AppearanceHeader.Options.UseFont = true;
            this.colApprovalCount.Caption = "Required Approvers";
            this.colApprovalCount.FieldName = "ActionCount";
            this.colApprovalCount.Name = "colApprovalCount";
            this.colApprovalCount.Visible = true;
            this.colApprovalCount.VisibleIndex = 4;
            this.colApprovalCount.Width = 145;
            // 
            // btnSetMaster
            // 
            this.btnSetMaster.Appearance.Font = new System.Drawing.Font("Tahoma", 12F);
            this.btnSetMaster.Appearance.Options.UseFont = true;
            this.btnSetMaster.Location = new System.Drawing.Point(12, 39);
            this.btnSetMaster.Name = "btnSetMaster";
            this.btnSetMaster.Size = new System.Drawing.Size(209, 26);
            this.btnSetMaster.StyleController = this.lcMain;
            this.btnSetMaster.TabIndex = 4;
            this.btnSetMaster.Text = "Set as Master";
            this.btnSetMaster.Click += new System.EventHandler(this.btnSetMaster_Click);
            // 
            // btnSwitchClientProcess
            // 
            this.btnSwitchClientProcess.Appearance.Font = new System.Drawing.Font("Tahoma", 12F);
            this.btnSwitchClientProcess.Appearance.Options.UseFont = true;
            this.btnSwitchClientProcess.Location = new System.Drawing.Point(225, 39);
            this.btnSwitchClientProcess.Name = "btnSwitchClientProcess";
            this.btnSwitchClientProcess.Size = new System.Drawing.Size(108, 26);
            this.btnSwitchClientProcess.StyleController = this.lcMain;
            this.btnSwitchClientProcess.TabIndex = 5;
            this.btnSwitchClientProcess.Text = "Assign Clients";
            this.btnSwitchClientProcess.Click += new System.EventHandler(this.btnSwitchClientProcess_Click);
            // 
            // btnEdit
            // 
            this.btnEdit.Appearance.Font = new System.Drawing.Font("Tahoma", 12F);
            this.btnEdit.Appearance.Options.UseFont = true;
            this.btnEdit.Location = new System.Drawing.Point(337, 39);
            this.btnEdit.Name = "btnEdit";
            this.btnEdit.Size = new System.Drawing.Size(94, 26);
            this.btnEdit.StyleController = this.lcMain;
            this.btnEdit.TabIndex = 6;
            this.btnEdit.Text = "Edit Process";
            this.btnEdit.Click += new System.EventHandler(this.btnEdit_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Appearance.Font = new System.Drawing.Font("Tahoma", 12F);
            this.btnDelete.Appearance.Options.UseFont = true;
            this.btnDelete.Location = new System.Drawing.Point(591, 39);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(70, 26);
            this.btnDelete.StyleController = this.lcMain;
            this.btnDelete.TabIndex = 7;
            this.btnDelete.Text = "Delete";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lblProcessName,
            this.lci_btnSetMaster,
            this.lci_btnEdit,
            this.lci_btnDelete,
            this.emptySpaceItem2,
            this.lci_Clients,
            this.lci_Stages,
            this.lci_btnSwitchClientProcess});
            this.lcgMain.Name = "Root";
            this.lcgMain.Size = new System.Drawing.Size(673, 385);
            this.lcgMain.TextVisible = false;
            // 
            // lblProcessName
            // 
            this.lblProcessName.AllowHotTrack = false;
            this.lblProcessName.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 14F);
            this.lblProcessName.AppearanceItemCaption.Options.UseFont = true;
            this.lblProcessName.CustomizationFormText = "LabellblProcessName";
            this.lblProcessName.Location = new System.Drawing.Point(0, 0);
            this.lblProcessName.Name = "lblProcessName";
            this.lblProcessName.Size = new System.Drawing.Size(653, 27);
            this.lblProcessName.Text = "Current Process: N/A";
            this.lblProcessName.TextSize = new System.Drawing.Size(176, 23);
            // 
            // lci_btnSetMaster
            // 
            this.lci_btnSetMaster.Control = this.btnSetMaster;
            this.lci_btnSetMaster.Location = new System.Drawing.Point(0, 27);
            this.lci_btnSetMaster.Name = "lci_btnSetMaster";
            this.lci_btnSetMaster.Size = new System.Drawing.Size(213, 30);
            this.lci_btnSetMaster.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnSetMaster.TextVisible = false;
            // 
            // lci_btnEdit
            // 
            this.lci_btnEdit.Control = this.btnEdit;
            this.lci_btnEdit.Location = new System.Drawing.Point(325, 27);
            this.lci_btnEdit.Name = "lci_btnEdit";
            this.lci_btnEdit.Size = new System.Drawing.Size(98, 30);
            this.lci_btnEdit.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnEdit.TextVisible = false;
            // 
            // lci_btnDelete
            // 
            this.lci_btnDelete.Control = this.btnDelete;
            this.lci_btnDelete.Location = new System.Drawing.Point(579, 27);
            this.lci_btnDelete.Name = "lci_btnDelete";
            this.lci_btnDelete.Size = new System.Drawing.Size(74, 30);
            this.lci_btnDelete.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnDelete.TextVisible = false;
            // 
            // emptySpaceItem2
            // 
            this.emptySpaceItem2.AllowHotTrack = false;
            this.emptySpaceItem2.Location = new System.Drawing.Point(423, 27);
            this.emptySpaceItem2.Name = "emptySpaceItem2";
            this.emptySpaceItem2.Size = new System.Drawing.Size(156, 30);
            this.emptySpaceItem2.TextSize = new System.Drawing.Size(0, 0);
            // 
            // lci_Clients
            // 
            this.lci_Clients.Control = this.gcClients;
            this.lci_Clients.Location = new System.Drawing.Point(0, 190);
            this.lci_Clients.Name = "lci_Clients";
            this.lci_Clients.Size = new System.Drawing.Size(653, 175);
            this.lci_Clients.TextSize = new System.Drawing.Size(0, 0);
            this.lci_Clients.TextVisible = false;
            this.lci_Clients.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // lci_Stages
            // 
            this.lci_Stages.Control = this.gcStages;
            this.lci_Stages.Location = new System.Drawing.Point(0, 57);
            this.lci_Stages.Name = "lci_Stages";
            this.lci_Stages.Size = new System.Drawing.Size(653, 133);
            this.lci_Stages.TextSize = new System.Drawing.Size(0, 0);
            this.lci_Stages.TextVisible = false;
            // 
            // lci_btnSwitchClientProcess
            // 
            this.lci_btnSwitchClientProcess.Control = this.btnSwitchClientProcess;
            this.lci_btnSwitchClientProcess.Location = new System.Drawing.Point(213, 27);
            this.lci_btnSwitchClientProcess.Name = "lci_btnSwitchClientProcess";
            this.lci_btnSwitchClientProcess.Size = new System.Drawing.Size(112, 30);
            this.lci_btnSwitchClientProcess.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnSwitchClientProcess.TextVisible = false;
            // 
            // ucAPWFProcessInfo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lcMain);
            this.Name = "ucAPWFProcessInfo";
            this.Size = new System.Drawing.Size(673, 385);
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
            this.lcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gcClients)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvClients)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.colAssigned_cb)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gcStages)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvStages)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProcessName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSetMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnEdit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnDelete)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_Clients)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_Stages)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnSwitchClientProcess)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl lcMain;
        private DevExpress.XtraEditors.SimpleButton btnSetMaster;
        private DevExpress.XtraEditors.SimpleButton btnSwitchClientProcess;
        private DevExpress.XtraEditors.SimpleButton btnEdit;
        private DevExpress.XtraEditors.SimpleButton btnDelete;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
        private DevExpress.XtraLayout.SimpleLabelItem lblProcessName;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnSetMaster;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnSwitchClientProcess;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnEdit;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnDelete;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem2;
        private DevExpress.XtraGrid.GridControl gcClients;
        private DevExpress.XtraGrid.Views.Grid.GridView gvClients;
        private DevExpress.XtraGrid.Columns.GridColumn colAssigned;
        private DevExpress.XtraGrid.Columns.GridColumn colName;
        private DevExpress.XtraGrid.GridControl gcStages;
        private DevExpress.XtraGrid.Views.Grid.GridView gvStages;
        private DevExpress.XtraGrid.Columns.GridColumn colActive;
        private DevExpress.XtraGrid.Columns.GridColumn colStage;
        private DevExpress.XtraGrid.Columns.GridColumn colReqPrevious;
        private DevExpress.XtraGrid.Columns.GridColumn colApprovalCount;
        private DevExpress.XtraLayout.LayoutControlItem lci_Stages;
        private DevExpress.XtraLayout.LayoutControlItem lci_Clients;
        private DevExpress.XtraGrid.Columns.GridColumn colType;
        private DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit colAssigned_cb;
    }
}
