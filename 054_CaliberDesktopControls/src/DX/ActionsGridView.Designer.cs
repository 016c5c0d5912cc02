using DevExpress.XtraLayout;

namespace Caliber.Desktop.Controls.DX
{
    partial class ActionsGridView
    {
        private System.ComponentModel.IContainer components;
        private ControlsLib.BMDataGridView gcActions;
        private DevExpress.XtraGrid.Views.Grid.GridView gvActions;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumnActionTakenDate;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumnAction;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumnDescription;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumnUser;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumnReversalID;
        private LayoutControl lcActions;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
        private DevExpress.XtraLayout.LayoutControlItem gcActionsitem;
        private DevExpress.XtraGrid.Columns.GridColumn gridColumnDateCreated;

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
            this.gcActions = new ControlsLib.BMDataGridView();
            this.gvActions = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.gridColumnDescription = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumnActionTakenDate = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumnAction = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumnUser = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumnReversalID = new DevExpress.XtraGrid.Columns.GridColumn();
            this.gridColumnDateCreated = new DevExpress.XtraGrid.Columns.GridColumn();
            lcActions = new LayoutControl();
            layoutControlGroup1 = new LayoutControlGroup();
            gcActionsitem = new LayoutControlItem();
            ((System.ComponentModel.ISupportInitialize)(this.gcActions)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvActions)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(lcActions)).BeginInit();
            lcActions.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(layoutControlGroup1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(gcActionsitem)).BeginInit();
            this.SuspendLayout();
            // 
            // gcActions
            // 
            this.gcActions.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right;
            this.gcActions.ExtraViewSettingsString = "";
            this.gcActions.Location = new System.Drawing.Point(0, 0);
            this.gcActions.MainView = this.gvActions;
            this.gcActions.ManualLoading = false;
            this.gcActions.Name = "gcActions";
            this.gcActions.Size = new System.Drawing.Size(677, 201);
            this.gcActions.TabIndex = 0;
            this.gcActions.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvActions});
            this.gcActions.ViewSettingsFolderName = "Caliber";
            // 
            // gvActions
            // 
            this.gvActions.AutoFillColumn = this.gridColumnDescription;
            this.gvActions.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.gridColumnActionTakenDate,
            this.gridColumnAction,
            this.gridColumnDescription,
            this.gridColumnUser,
            this.gridColumnReversalID,
            this.gridColumnDateCreated});
            this.gvActions.GridControl = this.gcActions;
            this.gvActions.Name = "gvActions";
            this.gvActions.OptionsCustomization.AllowColumnMoving = false;
            this.gvActions.OptionsCustomization.AllowGroup = false;
            this.gvActions.OptionsCustomization.AllowQuickHideColumns = false;
            this.gvActions.OptionsFilter.AllowAutoFilterConditionChange = DevExpress.Utils.DefaultBoolean.False;
            this.gvActions.OptionsFilter.AllowFilterEditor = false;
            this.gvActions.OptionsLayout.Columns.AddNewColumns = false;
            this.gvActions.OptionsLayout.Columns.RemoveOldColumns = false;
            this.gvActions.OptionsMenu.ShowAutoFilterRowItem = false;
            this.gvActions.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gvActions.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden;
            this.gvActions.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
            this.gvActions.OptionsView.ShowGroupPanel = false;
            this.gvActions.RowCellStyle += new DevExpress.XtraGrid.Views.Grid.RowCellStyleEventHandler(this.gvActions_RowCellStyle);
            this.gvActions.PopupMenuShowing += new DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventHandler(this.gvActions_PopupMenuShowing);
            this.gvActions.FocusedRowChanged += new DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler(this.gvActions_FocusedRowChanged);
            // 
            // gridColumnDescription
            // 
            this.gridColumnDescription.Caption = "Description";
            this.gridColumnDescription.FieldName = "ActionText";
            this.gridColumnDescription.Name = "gridColumnDescription";
            this.gridColumnDescription.OptionsColumn.AllowEdit = false;
            this.gridColumnDescription.OptionsColumn.ShowInCustomizationForm = false;
            this.gridColumnDescription.OptionsColumn.ShowInExpressionEditor = false;
            this.gridColumnDescription.Visible = true;
            this.gridColumnDescription.VisibleIndex = 2;
            // 
            // gridColumnActionTakenDate
            // 
            this.gridColumnActionTakenDate.Caption = "Date";
            this.gridColumnActionTakenDate.DisplayFormat.FormatString = "MM/dd/yyyy";
            this.gridColumnActionTakenDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime;
            this.gridColumnActionTakenDate.FieldName = "ActionTakenDate";
            this.gridColumnActionTakenDate.MaxWidth = 90;
            this.gridColumnActionTakenDate.MinWidth = 90;
            this.gridColumnActionTakenDate.Name = "gridColumnActionTakenDate";
            this.gridColumnActionTakenDate.OptionsColumn.AllowEdit = false;
            this.gridColumnActionTakenDate.OptionsColumn.ShowInCustomizationForm = false;
            this.gridColumnActionTakenDate.OptionsColumn.ShowInExpressionEditor = false;
            this.gridColumnActionTakenDate.Visible = true;
            this.gridColumnActionTakenDate.VisibleIndex = 0;
            this.gridColumnActionTakenDate.Width = 90;
            // 
            // gridColumnAction
            // 
            this.gridColumnAction.Caption = "Action";
            this.gridColumnAction.FieldName = "ActionType";
            this.gridColumnAction.Name = "gridColumnAction";
            this.gridColumnAction.OptionsColumn.AllowEdit = false;
            this.gridColumnAction.OptionsColumn.ShowInCustomizationForm = false;
            this.gridColumnAction.OptionsColumn.ShowInExpressionEditor = false;
            this.gridColumnAction.Visible = true;
            this.gridColumnAction.VisibleIndex = 1;
            // 
            // gridColumnUser
            // 
            this.gridColumnUser.Caption = "User";
            this.gridColumnUser.FieldName = "TakenByUsername";
            this.gridColumnUser.Name = "gridColumnUser";
            this.gridColumnUser.OptionsColumn.AllowEdit = false;
            this.gridColumnUser.OptionsColumn.ShowInCustomizationForm = false;
            this.gridColumnUser.OptionsColumn.ShowInExpressionEditor = false;
            this.gridColumnUser.Visible = true;
            this.gridColumnUser.VisibleIndex = 3;
            // 
            // gridColumnReversalID
            // 
            this.gridColumnReversalID.Caption = "Reversal";
            this.gridColumnReversalID.FieldName = "ReversalID";
            this.gridColumnReversalID.Name = "gridColumnReversalID";
            this.gridColumnReversalID.OptionsColumn.AllowEdit = false;
            this.gridColumnReversalID.OptionsColumn.ShowInCustomizationForm = false;
            this.gridColumnReversalID.OptionsColumn.ShowInExpressionEditor = false;
            // 
            // gridColumnDateCreated
            // 
            this.gridColumnDateCreated.Caption = "Date Created";
            this.gridColumnDateCreated.FieldName = "DateCreated";
            this.gridColumnDateCreated.Name = "gridColumnDateCreated";
            this.gridColumnDateCreated.Visible = true;
            this.gridColumnDateCreated.VisibleIndex = 4;
            // 
            // lcActions
            // 
            lcActions.Controls.Add(this.gcActions);
            lcActions.Dock = System.Windows.Forms.DockStyle.Fill;
            lcActions.Location = new System.Drawing.Point(0, 0);
            lcActions.Name = "lcActions";
            lcActions.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(723, 0, 650, 400);
            lcActions.Root = layoutControlGroup1;
            lcActions.Size = new System.Drawing.Size(677, 201);
            lcActions.TabIndex = 3;
            // 
            // layoutControlGroup1
            // 
            layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            layoutControlGroup1.GroupBordersVisible = false;
            layoutControlGroup1.Items.AddRange(new BaseLayoutItem[] {
            gcActionsitem});
            layoutControlGroup1.Name = "Root";
            layoutControlGroup1.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            layoutControlGroup1.Size = new System.Drawing.Size(677, 201);
            layoutControlGroup1.TextVisible = false;
            // 
            // gcActionsitem
            // 
            gcActionsitem.Control = this.gcActions;
            gcActionsitem.Location = new System.Drawing.Point(0, 0);
            gcActionsitem.Name = "gcActionsitem";
            gcActionsitem.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            gcActionsitem.Size = new System.Drawing.Size(677, 201);
            gcActionsitem.TextSize = new System.Drawing.Size(0, 0);
            gcActionsitem.TextVisible = false;
            // 
            // ActionsGridView
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(lcActions);
            this.Name = "ActionsGridView";
            this.Size = new System.Drawing.Size(677, 201);
            ((System.ComponentModel.ISupportInitialize)(this.gcActions)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvActions)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lcActions)).EndInit();
            lcActions.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(layoutControlGroup1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(gcActionsitem)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion
    }
}
