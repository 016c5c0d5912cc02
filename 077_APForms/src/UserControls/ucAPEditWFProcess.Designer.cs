namespace APForms.UserControls
{
    partial class ucAPEditWFProcess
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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            DevExpress.XtraEditors.Controls.EditorButtonImageOptions editorButtonImageOptions1 = new DevExpress.XtraEditors.Controls.EditorButtonImageOptions();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject1 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject2 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject3 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject4 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.XtraEditors.Controls.EditorButtonImageOptions editorButtonImageOptions2 = new DevExpress.XtraEditors.Controls.EditorButtonImageOptions();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject5 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject6 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject7 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject8 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.XtraEditors.Controls.EditorButtonImageOptions editorButtonImageOptions3 = new DevExpress.XtraEditors.Controls.EditorButtonImageOptions();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject9 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject10 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject11 = new DevExpress.Utils.SerializableAppearanceObject();
            DevExpress.Utils.SerializableAppearanceObject serializableAppearanceObject12 = new DevExpress.Utils.SerializableAppearanceObject();
            this.lcMain = new DevExpress.XtraLayout.LayoutControl();
            this.gcInfo = new DevExpress.XtraGrid.GridControl();
            this.gvInfo = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colActive = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colStage = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colType = new DevExpress.XtraGrid.Columns.GridColumn();
            this.cbTypes = new DevExpress.XtraEditors.Repository.RepositoryItemComboBox();
            this.colReqPrevious = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colApprovalCount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colApprovalCountNUD = new DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit();
            this.colEdit = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnColEditStage = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
            this.colAdvanced = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colDelete = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnColDeleteStage = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
            this.btnColAdvancedEditStage = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
            this.btnAddStage = new DevExpress.XtraEditors.SimpleButton();
            this.txtProcessName = new DevExpress.XtraEditors.TextEdit();
            this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lci_gcMain = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_txtProcessName = new DevExpress.XtraLayout.LayoutControlItem();
            this.emptySpaceItem2 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.lci_BtnAddStage = new DevExpress.XtraLayout.LayoutControlItem();
            this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.lblProcessName = new DevExpress.XtraLayout.SimpleLabelItem();
            this.bmMain = new DevExpress.Utils.Behaviors.BehaviorManager(this.components);
            this.dragDropEvents1 = new DevExpress.Utils.DragDrop.DragDropEvents(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
            this.lcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbTypes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.colApprovalCountNUD)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnColEditStage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnColDeleteStage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnColAdvancedEditStage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtProcessName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_gcMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtProcessName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_BtnAddStage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProcessName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bmMain)).BeginInit();
            this.SuspendLayout();
            // 
            // lcMain
            // 
            this.lcMain.AllowCustomization = false;
            this.lcMain.Controls.Add(this.gcInfo);
            this.lcMain.Controls.Add(this.btnAddStage);
            this.lcMain.Controls.Add(this.txtProcessName);
            this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcMain.Location = new System.Drawing.Point(0, 0);
            this.lcMain.Name = "lcMain";
            this.lcMain.Root = this.lcgMain;
            this.lcMain.Size = new System.Drawing.Size(900, 400);
            this.lcMain.TabIndex = 0;
            this.lcMain.Text = "layoutControl1";
            // 
            // gcInfo
            // 
            this.gcInfo.Location = new System.Drawing.Point(12, 85);
            this.gcInfo.MainView = this.gvInfo;
            this.gcInfo.Name = "gcInfo";
            this.gcInfo.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.btnColEditStage,
            this.btnColAdvancedEditStage,
            this.btnColDeleteStage,
            this.colApprovalCountNUD,
            this.cbTypes});
            this.gcInfo.Size = new System.Drawing.Size(876, 303);
            this.gcInfo.TabIndex = 8;
            this.gcInfo.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvInfo});
            this.gcInfo.Click += new System.EventHandler(this.gcInfo_Click);
            this.gcInfo.DoubleClick += new System.EventHandler(this.gcInfo_DoubleClick);
            // 
            // gvInfo
            // 
            this.bmMain.SetBehaviors(this.gvInfo, new DevExpress.Utils.Behaviors.Behavior[] {
            DevExpress.Utils.DragDrop.DragDropBehavior.Create(typeof(DevExpress.XtraGrid.Extensions.ColumnViewDragDropSource), true, true, true, this.dragDropEvents1)});
            this.gvInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.gvInfo.ColumnPanelRowHeight = 25;
            this.gvInfo.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colActive,
            this.colStage,
            this.colType,
            this.colReqPrevious,
            this.colApprovalCount,
            this.colEdit,
            this.colAdvanced,
            this.colDelete});
            this.gvInfo.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus;
            this.gvInfo.GridControl = this.gcInfo;
            this.gvInfo.Name = "gvInfo";
            this.gvInfo.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvInfo.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvInfo.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.EditFormInplaceHideCurrentRow;
            this.gvInfo.OptionsCustomization.AllowColumnMoving = false;
            this.gvInfo.OptionsCustomization.AllowFilter = false;
            this.gvInfo.OptionsCustomization.AllowQuickHideColumns = false;
            this.gvInfo.OptionsCustomization.AllowSort = false;
            this.gvInfo.OptionsDetail.EnableMasterViewMode = false;
            this.gvInfo.OptionsFilter.AllowFilterEditor = false;
            this.gvInfo.OptionsMenu.EnableColumnMenu = false;
            this.gvInfo.OptionsNavigation.AutoFocusNewRow = true;
            this.gvInfo.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gvInfo.OptionsView.EnableAppearanceOddRow = true;
            this.gvInfo.OptionsView.ShowGroupPanel = false;
            this.gvInfo.RowCellStyle += new DevExpress.XtraGrid.Views.Grid.RowCellStyleEventHandler(this.gvInfo_RowCellStyle);
            this.gvInfo.CustomRowCellEdit += new DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventHandler(this.gvInfo_CustomRowCellEdit);
            this.gvInfo.ShowingEditor += new System.ComponentModel.CancelEventHandler(this.gvInfo_ShowingEditor);
            this.gvInfo.FocusedRowChanged += new DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler(this.gvInfo_FocusedRowChanged);
            this.gvInfo.BeforeLeaveRow += new DevExpress.XtraGrid.Views.Base.RowAllowEventHandler(this.gvInfo_BeforeLeaveRow);
            this.gvInfo.CustomRowFilter += new DevExpress.XtraGrid.Views.Base.RowFilterEventHandler(this.gvInfo_CustomRowFilter);
            this.gvInfo.DoubleClick += new System.EventHandler(this.gvInfo_DoubleClick);
            // 
            // colActive
            // 
            this.colActive.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.colActive.AppearanceHeader.Options.UseFont = true;
            this.colActive.AppearanceHeader.Options.UseTextOptions = true;
            this.colActive.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.colActive.Caption = "Active";
            this.colActive.FieldName = "IsActive";
            this.colActive.MaxWidth = 75;
            this.colActive.MinWidth = 75;
            this.colActive.Name = "colActive";
            this.colActive.OptionsColumn.AllowEdit = false;
            this.colActive.OptionsFilter.AllowFilter = false;
            this.colActive.Visible = true;
            this.colActive.VisibleIndex = 0;
            // 
            // colStage
            // 
            this.colStage.AppearanceCell.Font = new System.Drawing.Font("Tahoma", 10F);
            this.colStage.AppearanceCell.Options.UseFont = true;
            this.colStage.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.colStage.AppearanceHeader.Options.UseFont = true;
            this.colStage.Caption = "Stage";
            this.colStage.FieldName = "StageName";
            this.colStage.Name = "colStage";
            this.colStage.OptionsColumn.AllowEdit = false;
            this.colStage.Visible = true;
            this.colStage.VisibleIndex = 1;
            this.colStage.Width = 190;
            // 
            // colType
            // 
            this.colType.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F);
            this.colType.AppearanceHeader.Options.UseFont = true;
            this.colType.Caption = "Type";
            this.colType.ColumnEdit = this.cbTypes;
            this.colType.FieldName = "Type";
            this.colType.Name = "colType";
            this.colType.Visible = true;
            this.colType.VisibleIndex = 2;
            this.colType.Width = 77;
            // 
            // cbTypes
            // 
            this.cbTypes.AutoHeight = false;
            this.cbTypes.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cbTypes.Name = "cbTypes";
            this.cbTypes.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor;
            // 
            // colReqPrevious
            // 
            this.colReqPrevious.AppearanceCell.Options.UseTextOptions = true;
            this.colReqPrevious.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            this.colReqPrevious.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F);
            this.colReqPrevious.AppearanceHeader.Options.UseFont = true;
            this.colReqPrevious.Caption = "Requires Previous Step";
            this.colReqPrevious.FieldName = "RequiresPrevious";
            this.colReqPrevious.Name = "colReqPrevious";
            this.colReqPrevious.OptionsColumn.AllowEdit = false;
            this.colReqPrevious.Visible = true;
            this.colReqPrevious.VisibleIndex = 3;
            this.colReqPrevious.Width = 162;
            // 
            // colApprovalCount
            // 
            this.colApprovalCount.AppearanceHeader.Font = new System.Drawing.Font("Tahoma", 11.25F);
            this.colApprovalCount.AppearanceHeader.Options.UseFont = true;
            this.colApprovalCount.Caption = "Required Approvers";
            this.colApprovalCount.ColumnEdit = this.colApprovalCountNUD;
            this.colApprovalCount.DisplayFormat.FormatString = "n0";
            this.colApprovalCount.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.colApprovalCount.FieldName = "ActionCount";
            this.colApprovalCount.Name = "colApprovalCount";
            this.colApprovalCount.OptionsColumn.AllowEdit = false;
            this.colApprovalCount.Visible = true;
            this.colApprovalCount.VisibleIndex = 4;
            this.colApprovalCount.Width = 141;
            // 
            // colApprovalCountNUD
            // 
            this.colApprovalCountNUD.AutoHeight = false;
            this.colApprovalCountNUD.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.colApprovalCountNUD.DisplayFormat.FormatString = "n0";
            this.colApprovalCountNUD.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.colApprovalCountNUD.Mask.EditMask = "n0";
            this.colApprovalCountNUD.MaxValue = new decimal(new int[] {
            50,
            0,
            0,
            0});
            this.colApprovalCountNUD.MinValue = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.colApprovalCountNUD.Name = "colApprovalCountNUD";
            // 
            // colEdit
            // 
            this.colEdit.ColumnEdit = this.btnColEditStage;
            this.colEdit.Name = "colEdit";
            this.colEdit.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways;
            this.colEdit.Visible = true;
            this.colEdit.VisibleIndex = 5;
            this.colEdit.Width = 60;
            // 
            // btnColEditStage
            // 
            this.btnColEditStage.AutoHeight = false;
            editorButtonImageOptions1.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            editorButtonImageOptions1.ImageUri.Uri = "Edit;Size16x16";
            editorButtonImageOptions1.Location = DevExpress.XtraEditors.ImageLocation.Default;
            this.btnColEditStage.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Edit", -1, true, true, true, editorButtonImageOptions1, new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), serializableAppearanceObject1, serializableAppearanceObject2, serializableAppearanceObject3, serializableAppearanceObject4, "", null, null, DevExpress.Utils.ToolTipAnchor.Default)});
            this.btnColEditStage.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.btnColEditStage.Name = "btnColEditStage";
            this.btnColEditStage.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            this.btnColEditStage.Click += new System.EventHandler(this.btnColEditStage_Click);
            // 
            // colAdvanced
            // 
            this.colAdvanced.Name = "colAdvanced";
            this.colAdvanced.OptionsColumn.FixedWidth = true;
            this.colAdvanced.Visible = true;
            this.colAdvanced.VisibleIndex = 6;
            this.colAdvanced.Width = 87;
            // 
            // colDelete
            // 
            this.colDelete.ColumnEdit = this.btnColDeleteStage;
            this.colDelete.Name = "colDelete";
            this.colDelete.Visible = true;
            this.colDelete.VisibleIndex = 7;
            this.colDelete.Width = 68;
            // 
            // btnColDeleteStage
            // 
            this.btnColDeleteStage.AutoHeight = false;
            editorButtonImageOptions2.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            editorButtonImageOptions2.ImageUri.Uri = "Cancel;Size16x16";
            this.btnColDeleteStage.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Delete", -1, true, true, false, editorButtonImageOptions2, new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), serializableAppearanceObject5, serializableAppearanceObject6, serializableAppearanceObject7, serializableAppearanceObject8, "", null, null, DevExpress.Utils.ToolTipAnchor.Default)});
            this.btnColDeleteStage.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.btnColDeleteStage.Name = "btnColDeleteStage";
            this.btnColDeleteStage.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            this.btnColDeleteStage.Click += new System.EventHandler(this.btnColDeleteStage_Click);
            // 
            // btnColAdvancedEditStage
            // 
            this.btnColAdvancedEditStage.AutoHeight = false;
            this.btnColAdvancedEditStage.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Advanced", -1, true, true, false, editorButtonImageOptions3, new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), serializableAppearanceObject9, serializableAppearanceObject10, serializableAppearanceObject11, serializableAppearanceObject12, "", null, null, DevExpress.Utils.ToolTipAnchor.Default)});
            this.btnColAdvancedEditStage.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple;
            this.btnColAdvancedEditStage.Name = "btnColAdvancedEditStage";
            this.btnColAdvancedEditStage.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            this.btnColAdvancedEditStage.Click += new System.EventHandler(this.btnColAdvancedEditStage_Click);
            // 
            // btnAddStage
            // 
            this.btnAddStage.Appearance.Font = new System.Drawing.Font("Tahoma", 12F);
            this.btnAddStage.Appearance.Options.UseFont = true;
            this.btnAddStage.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnAddStage.ImageOptions.ImageUri.Uri = "Add;Size16x16";
            this.btnAddStage.Location = new System.Drawing.Point(708, 12);
            this.btnAddStage.Name = "btnAddStage";
            this.btnAddStage.Size = new System.Drawing.Size(180, 27);
            this.btnAddStage.StyleController = this.lcMain;
            this.btnAddStage.TabIndex = 6;
            this.btnAddStage.Text = "Add Stage";
            this.btnAddStage.Click += new System.EventHandler(this.btnAddStage_Click);
            // 
            // txtProcessName
            // 
            this.txtProcessName.Location = new System.Drawing.Point(12, 43);
            this.txtProcessName.Name = "txtProcessName";
            this.txtProcessName.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 11F);
            this.txtProcessName.Properties.Appearance.Options.UseFont = true;
            this.txtProcessName.Size = new System.Drawing.Size(876, 24);
            this.txtProcessName.StyleController = this.lcMain;
            this.txtProcessName.TabIndex = 4;
            this.txtProcessName.EditValueChanged += new System.EventHandler(this.txtProcessName_EditValueChanged);
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_gcMain,
            this.lci_txtProcessName,
            this.emptySpaceItem2,
            this.lci_BtnAddStage,
            this.emptySpaceItem1,
            this.lblProcessName});
            this.lcgMain.Name = "lcgMain";
            this.lcgMain.Size = new System.Drawing.Size(900, 400);
            this.lcgMain.TextVisible = false;
            // 
            // lci_gcMain
            // 
            this.lci_gcMain.Control = this.gcInfo;
            this.lci_gcMain.Location = new System.Drawing.Point(0, 73);
            this.lci_gcMain.Name = "lci_gcMain";
            this.lci_gcMain.Size = new System.Drawing.Size(880, 307);
            this.lci_gcMain.TextSize = new System.Drawing.Size(0, 0);
            this.lci_gcMain.TextVisible = false;
            // 
            // lci_txtProcessName
            // 
            this.lci_txtProcessName.Control = this.txtProcessName;
            this.lci_txtProcessName.Location = new System.Drawing.Point(0, 31);
            this.lci_txtProcessName.MinSize = new System.Drawing.Size(54, 24);
            this.lci_txtProcessName.Name = "lci_txtProcessName";
            this.lci_txtProcessName.Size = new System.Drawing.Size(880, 24);
            this.lci_txtProcessName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_txtProcessName.TextLocation = DevExpress.Utils.Locations.Right;
            this.lci_txtProcessName.TextSize = new System.Drawing.Size(0, 0);
            this.lci_txtProcessName.TextVisible = false;
            // 
            // emptySpaceItem2
            // 
            this.emptySpaceItem2.AllowHotTrack = false;
            this.emptySpaceItem2.Location = new System.Drawing.Point(131, 0);
            this.emptySpaceItem2.Name = "emptySpaceItem2";
            this.emptySpaceItem2.Size = new System.Drawing.Size(565, 31);
            this.emptySpaceItem2.TextSize = new System.Drawing.Size(0, 0);
            // 
            // lci_BtnAddStage
            // 
            this.lci_BtnAddStage.Control = this.btnAddStage;
            this.lci_BtnAddStage.Location = new System.Drawing.Point(696, 0);
            this.lci_BtnAddStage.MaxSize = new System.Drawing.Size(184, 31);
            this.lci_BtnAddStage.MinSize = new System.Drawing.Size(184, 31);
            this.lci_BtnAddStage.Name = "lci_BtnAddStage";
            this.lci_BtnAddStage.Size = new System.Drawing.Size(184, 31);
            this.lci_BtnAddStage.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_BtnAddStage.TextSize = new System.Drawing.Size(0, 0);
            this.lci_BtnAddStage.TextVisible = false;
            // 
            // emptySpaceItem1
            // 
            this.emptySpaceItem1.AllowHotTrack = false;
            this.emptySpaceItem1.Location = new System.Drawing.Point(0, 55);
            this.emptySpaceItem1.Name = "emptySpaceItem1";
            this.emptySpaceItem1.Size = new System.Drawing.Size(880, 18);
            this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
            // 
            // lblProcessName
            // 
            this.lblProcessName.AllowHotTrack = false;
            this.lblProcessName.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 14F);
            this.lblProcessName.AppearanceItemCaption.Options.UseFont = true;
            this.lblProcessName.Location = new System.Drawing.Point(0, 0);
            this.lblProcessName.MaxSize = new System.Drawing.Size(131, 31);
            this.lblProcessName.MinSize = new System.Drawing.Size(131, 31);
            this.lblProcessName.Name = "lblProcessName";
            this.lblProcessName.Size = new System.Drawing.Size(131, 31);
            this.lblProcessName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lblProcessName.Text = "Process Name:";
            this.lblProcessName.TextSize = new System.Drawing.Size(124, 23);
            // 
            // ucAPEditWFProcess
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lcMain);
            this.Name = "ucAPEditWFProcess";
            this.Size = new System.Drawing.Size(900, 400);
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
            this.lcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gcInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cbTypes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.colApprovalCountNUD)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnColEditStage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnColDeleteStage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnColAdvancedEditStage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtProcessName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_gcMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_txtProcessName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_BtnAddStage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProcessName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bmMain)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl lcMain;
        private DevExpress.XtraEditors.TextEdit txtProcessName;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtProcessName;
        private DevExpress.XtraEditors.SimpleButton btnAddStage;
        private DevExpress.XtraLayout.LayoutControlItem lci_BtnAddStage;
        private DevExpress.XtraGrid.GridControl gcInfo;
        private DevExpress.XtraGrid.Views.Grid.GridView gvInfo;
        private DevExpress.XtraGrid.Columns.GridColumn colActive;
        private DevExpress.XtraGrid.Columns.GridColumn colStage;
        private DevExpress.XtraGrid.Columns.GridColumn colReqPrevious;
        private DevExpress.XtraGrid.Columns.GridColumn colApprovalCount;
        private DevExpress.XtraGrid.Columns.GridColumn colEdit;
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit btnColEditStage;
        private DevExpress.XtraGrid.Columns.GridColumn colAdvanced;
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit btnColAdvancedEditStage;
        private DevExpress.XtraGrid.Columns.GridColumn colDelete;
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit btnColDeleteStage;
        private DevExpress.XtraLayout.LayoutControlItem lci_gcMain;
        private DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit colApprovalCountNUD;
        private DevExpress.Utils.Behaviors.BehaviorManager bmMain;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem2;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
        private DevExpress.XtraLayout.SimpleLabelItem lblProcessName;
        private DevExpress.XtraGrid.Columns.GridColumn colType;
        private DevExpress.XtraEditors.Repository.RepositoryItemComboBox cbTypes;
        private DevExpress.Utils.DragDrop.DragDropEvents dragDropEvents1;
    }
}
