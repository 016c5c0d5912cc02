namespace APForms.UserControls
{
    partial class ucInvoiceLineItems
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
            this.components = new System.ComponentModel.Container();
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ucInvoiceLineItems));
            this.lcMain = new DevExpress.XtraLayout.LayoutControl();
            this.gcMain = new ControlsLib.BMDataGridView();
            this.gvMain = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.colDesc = new DevExpress.XtraGrid.Columns.GridColumn();
            this.txtShortDesc = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            this.colAccount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.cboAccounts = new DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit();
            this.colInfoButton = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnInfo = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
            this.colLongDesc = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colAmount = new DevExpress.XtraGrid.Columns.GridColumn();
            this.txtLineItemAmount = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            this.col1099 = new DevExpress.XtraGrid.Columns.GridColumn();
            this.chk1099 = new DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit();
            this.colVendorCredit = new DevExpress.XtraGrid.Columns.GridColumn();
            this.chkCredit = new DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit();
            this.colEdit = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnEdit = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
            this.colDelete = new DevExpress.XtraGrid.Columns.GridColumn();
            this.btnDelete = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
            this.colUnitPrice = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colExtendedPrice = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colQuantity = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colAdjustment = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colUnitOfMeasure = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colWorkOrder = new DevExpress.XtraGrid.Columns.GridColumn();
            this.colCostCenter = new DevExpress.XtraGrid.Columns.GridColumn();
            this.lueCostCenters = new DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit();
            this.colCode = new DevExpress.XtraGrid.Columns.GridColumn();
            this.txtCode = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
            this.colRentAddress = new DevExpress.XtraGrid.Columns.GridColumn();
            this.lueRentalAddresses = new DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit();
            this.colRentPostingCode = new DevExpress.XtraGrid.Columns.GridColumn();
            this.lueRentalPostingCodes = new DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit();
            this.popceBudgetInfo = new DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit();
            this.toolTipControllerMain = new DevExpress.Utils.ToolTipController(this.components);
            this.chkDisplayAllGLAccounts = new DevExpress.XtraEditors.CheckEdit();
            this.btnAddLineItem = new DevExpress.XtraEditors.SimpleButton();
            this.lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lcgLineItems = new DevExpress.XtraLayout.LayoutControlGroup();
            this.lblLineItems = new DevExpress.XtraLayout.SimpleLabelItem();
            this.lci_chkDisplayAllAccounts = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_btnAddLineItem = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_gcMain = new DevExpress.XtraLayout.LayoutControlItem();
            this.lblTotal = new DevExpress.XtraLayout.SimpleLabelItem();
            this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
            this.fopanBudgetInfo = new DevExpress.Utils.FlyoutPanel();
            this.lblFOPANRemainingAmount = new DevExpress.XtraEditors.LabelControl();
            this.fopanControllerBudgetInfo = new DevExpress.Utils.FlyoutPanelControl();
            this.lblFOPANActualAmount = new DevExpress.XtraEditors.LabelControl();
            this.lblFOPANBudgetAmount = new DevExpress.XtraEditors.LabelControl();
            this.lblFOPANAccountNumber = new DevExpress.XtraEditors.LabelControl();
            this.lblFOPANExpenseLabel = new DevExpress.XtraEditors.LabelControl();
            this.lblFOPANActual = new DevExpress.XtraEditors.LabelControl();
            this.lblFOPANBudget = new DevExpress.XtraEditors.LabelControl();
            this.lblFOPANAccountName = new DevExpress.XtraEditors.LabelControl();
            this.lblFOPANRemaining = new DevExpress.XtraEditors.LabelControl();
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).BeginInit();
            this.lcMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gcMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtShortDesc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboAccounts)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLineItemAmount)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chk1099)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCredit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnEdit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDelete)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lueCostCenters)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCode)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lueRentalAddresses)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lueRentalPostingCodes)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.popceBudgetInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkDisplayAllGLAccounts.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgLineItems)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblLineItems)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_chkDisplayAllAccounts)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnAddLineItem)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_gcMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTotal)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.fopanBudgetInfo)).BeginInit();
            this.fopanBudgetInfo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.fopanControllerBudgetInfo)).BeginInit();
            this.fopanControllerBudgetInfo.SuspendLayout();
            this.SuspendLayout();
            // 
            // lcMain
            // 
            this.lcMain.AllowCustomization = false;
            this.lcMain.Controls.Add(this.gcMain);
            this.lcMain.Controls.Add(this.chkDisplayAllGLAccounts);
            this.lcMain.Controls.Add(this.btnAddLineItem);
            this.lcMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lcMain.Location = new System.Drawing.Point(0, 0);
            this.lcMain.Name = "lcMain";
            this.lcMain.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(808, 28, 650, 400);
            this.lcMain.Root = this.lcgMain;
            this.lcMain.Size = new System.Drawing.Size(762, 306);
            this.lcMain.TabIndex = 0;
            this.lcMain.Text = "layoutControl1";
            // 
            // gcMain
            // 
            this.gcMain.ExtraViewSettingsString = "";
            this.gcMain.Location = new System.Drawing.Point(11, 57);
            this.gcMain.MainView = this.gvMain;
            this.gcMain.ManualLoading = true;
            this.gcMain.Name = "gcMain";
            this.gcMain.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.btnInfo,
            this.chk1099,
            this.chkCredit,
            this.btnEdit,
            this.btnDelete,
            this.txtLineItemAmount,
            this.cboAccounts,
            this.lueCostCenters,
            this.popceBudgetInfo,
            this.txtShortDesc,
            this.txtCode,
            this.lueRentalPostingCodes,
            this.lueRentalAddresses});
            this.gcMain.Size = new System.Drawing.Size(740, 218);
            this.gcMain.TabIndex = 4;
            this.gcMain.ToolTipController = this.toolTipControllerMain;
            this.gcMain.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvMain});
            this.gcMain.ViewSettingsFolderName = "Caliber";
            this.gcMain.Load += new System.EventHandler(this.gcMain_Load);
            this.gcMain.MouseMove += new System.Windows.Forms.MouseEventHandler(this.gcMain_MouseMove);
            // 
            // gvMain
            // 
            this.gvMain.Appearance.HeaderPanel.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gvMain.Appearance.HeaderPanel.Options.UseFont = true;
            this.gvMain.Appearance.Row.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.gvMain.Appearance.Row.Options.UseFont = true;
            this.gvMain.AutoFillColumn = this.colDesc;
            this.gvMain.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
            this.colAccount,
            this.colInfoButton,
            this.colDesc,
            this.colLongDesc,
            this.colAmount,
            this.col1099,
            this.colVendorCredit,
            this.colEdit,
            this.colDelete,
            this.colUnitPrice,
            this.colExtendedPrice,
            this.colQuantity,
            this.colAdjustment,
            this.colUnitOfMeasure,
            this.colWorkOrder,
            this.colCostCenter,
            this.colCode,
            this.colRentAddress,
            this.colRentPostingCode});
            this.gvMain.CustomizationFormBounds = new System.Drawing.Rectangle(841, 166, 260, 262);
            this.gvMain.GridControl = this.gcMain;
            this.gvMain.Name = "gvMain";
            this.gvMain.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.Click;
            this.gvMain.OptionsCustomization.AllowFilter = false;
            this.gvMain.OptionsCustomization.AllowSort = false;
            this.gvMain.OptionsFilter.AllowFilterEditor = false;
            this.gvMain.OptionsFind.AllowFindPanel = false;
            this.gvMain.OptionsMenu.EnableFooterMenu = false;
            this.gvMain.OptionsMenu.EnableGroupPanelMenu = false;
            this.gvMain.OptionsView.ColumnAutoWidth = false;
            this.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
            this.gvMain.OptionsView.ShowGroupPanel = false;
            this.gvMain.CustomDrawFooterCell += new DevExpress.XtraGrid.Views.Grid.FooterCellCustomDrawEventHandler(this.gvMain_CustomDrawFooterCell);
            this.gvMain.PopupMenuShowing += new DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventHandler(this.gvMain_PopupMenuShowing);
            this.gvMain.FocusedRowChanged += new DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler(this.gvMain_FocusedRowChanged);
            this.gvMain.FocusedColumnChanged += new DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventHandler(this.gvMain_FocusedColumnChanged);
            this.gvMain.CellValueChanged += new DevExpress.XtraGrid.Views.Base.CellValueChangedEventHandler(this.gvMain_CellValueChanged);
            this.gvMain.ValidateRow += new DevExpress.XtraGrid.Views.Base.ValidateRowEventHandler(this.gvMain_ValidateRow);
            this.gvMain.KeyDown += new System.Windows.Forms.KeyEventHandler(this.gvMain_KeyDown);
            this.gvMain.MouseDown += new System.Windows.Forms.MouseEventHandler(this.gvMain_MouseDown);
            this.gvMain.GotFocus += new System.EventHandler(this.gvMain_GotFocus);
            this.gvMain.ValidatingEditor += new DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventHandler(this.gvMain_ValidatingEditor);
            // 
            // colDesc
            // 
            this.colDesc.Caption = "Short Description";
            this.colDesc.ColumnEdit = this.txtShortDesc;
            this.colDesc.FieldName = "ShortDesc";
            this.colDesc.Name = "colDesc";
            this.colDesc.Visible = true;
            this.colDesc.VisibleIndex = 2;
            this.colDesc.Width = 79;
            // 
            // txtShortDesc
            // 
            this.txtShortDesc.AllowMouseWheel = false;
            this.txtShortDesc.AutoHeight = false;
            this.txtShortDesc.MaxLength = 200;
            this.txtShortDesc.Name = "txtShortDesc";
            this.txtShortDesc.EditValueChanged += new System.EventHandler(this.txtShortDesc_EditValueChanged);
            this.txtShortDesc.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.GridViewEdits_MouseWheel);
            // 
            // colAccount
            // 
            this.colAccount.Caption = "Expense GL Account";
            this.colAccount.ColumnEdit = this.cboAccounts;
            this.colAccount.FieldName = "ExpenseGLAccount";
            this.colAccount.MinWidth = 120;
            this.colAccount.Name = "colAccount";
            this.colAccount.OptionsColumn.AllowShowHide = false;
            this.colAccount.Visible = true;
            this.colAccount.VisibleIndex = 0;
            this.colAccount.Width = 129;
            // 
            // cboAccounts
            // 
            this.cboAccounts.AutoHeight = false;
            this.cboAccounts.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cboAccounts.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.cboAccounts.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayName", "Expense GL Account")});
            this.cboAccounts.Name = "cboAccounts";
            this.cboAccounts.NullText = "";
            this.cboAccounts.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.cboAccounts.ShowFooter = false;
            this.cboAccounts.ShowHeader = false;
            this.cboAccounts.ShowLines = false;
            this.cboAccounts.EditValueChanged += new System.EventHandler(this.cboAccounts_EditValueChanged);
            // 
            // colInfoButton
            // 
            this.colInfoButton.Caption = "Budget";
            this.colInfoButton.ColumnEdit = this.btnInfo;
            this.colInfoButton.MaxWidth = 50;
            this.colInfoButton.MinWidth = 50;
            this.colInfoButton.Name = "colInfoButton";
            this.colInfoButton.Visible = true;
            this.colInfoButton.VisibleIndex = 1;
            this.colInfoButton.Width = 50;
            // 
            // btnInfo
            // 
            this.btnInfo.AllowMouseWheel = false;
            this.btnInfo.AutoHeight = false;
            editorButtonImageOptions1.ImageUri.Uri = "Find;Size16x16";
            this.btnInfo.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, true, true, false, editorButtonImageOptions1, new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), serializableAppearanceObject1, serializableAppearanceObject2, serializableAppearanceObject3, serializableAppearanceObject4, "", null, null, DevExpress.Utils.ToolTipAnchor.Default)});
            this.btnInfo.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnInfo.Name = "btnInfo";
            this.btnInfo.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            this.btnInfo.ButtonClick += new DevExpress.XtraEditors.Controls.ButtonPressedEventHandler(this.btnInfo_ButtonClick);
            this.btnInfo.KeyUp += new System.Windows.Forms.KeyEventHandler(this.btnInfo_KeyUp);
            this.btnInfo.MouseLeave += new System.EventHandler(this.btnInfo_MouseLeave);
            this.btnInfo.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.GridViewEdits_MouseWheel);
            // 
            // colLongDesc
            // 
            this.colLongDesc.Caption = "Long Desc";
            this.colLongDesc.FieldName = "LongDesc";
            this.colLongDesc.Name = "colLongDesc";
            // 
            // colAmount
            // 
            this.colAmount.Caption = "Amount";
            this.colAmount.ColumnEdit = this.txtLineItemAmount;
            this.colAmount.FieldName = "Amount";
            this.colAmount.MaxWidth = 200;
            this.colAmount.MinWidth = 120;
            this.colAmount.Name = "colAmount";
            this.colAmount.OptionsColumn.AllowShowHide = false;
            this.colAmount.Summary.AddRange(new DevExpress.XtraGrid.GridSummaryItem[] {
            new DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Amount", "Total: {0:$0.00;($0.00)}")});
            this.colAmount.Visible = true;
            this.colAmount.VisibleIndex = 3;
            this.colAmount.Width = 120;
            // 
            // txtLineItemAmount
            // 
            this.txtLineItemAmount.AllowMouseWheel = false;
            this.txtLineItemAmount.AutoHeight = false;
            this.txtLineItemAmount.Mask.EditMask = "c";
            this.txtLineItemAmount.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric;
            this.txtLineItemAmount.Mask.UseMaskAsDisplayFormat = true;
            this.txtLineItemAmount.MaxLength = 21;
            this.txtLineItemAmount.Name = "txtLineItemAmount";
            this.txtLineItemAmount.EditValueChanged += new System.EventHandler(this.txtLineItemAmount_EditValueChanged);
            this.txtLineItemAmount.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtLineItemAmount_KeyDown);
            this.txtLineItemAmount.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.GridViewEdits_MouseWheel);
            // 
            // col1099
            // 
            this.col1099.Caption = "1099 Item";
            this.col1099.ColumnEdit = this.chk1099;
            this.col1099.FieldName = "Is1099Item";
            this.col1099.MaxWidth = 70;
            this.col1099.MinWidth = 70;
            this.col1099.Name = "col1099";
            this.col1099.Visible = true;
            this.col1099.VisibleIndex = 4;
            this.col1099.Width = 70;
            // 
            // chk1099
            // 
            this.chk1099.AutoHeight = false;
            this.chk1099.Name = "chk1099";
            this.chk1099.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.GridViewEdits_MouseWheel);
            // 
            // colVendorCredit
            // 
            this.colVendorCredit.Caption = "Vendor Credit";
            this.colVendorCredit.ColumnEdit = this.chkCredit;
            this.colVendorCredit.FieldName = "VendorCredit";
            this.colVendorCredit.MaxWidth = 90;
            this.colVendorCredit.MinWidth = 90;
            this.colVendorCredit.Name = "colVendorCredit";
            this.colVendorCredit.Visible = true;
            this.colVendorCredit.VisibleIndex = 5;
            this.colVendorCredit.Width = 90;
            // 
            // chkCredit
            // 
            this.chkCredit.AutoHeight = false;
            this.chkCredit.Name = "chkCredit";
            this.chkCredit.EditValueChanged += new System.EventHandler(this.chkCredit_EditValueChanged);
            this.chkCredit.MouseWheel += new System.Windows.Forms.MouseEventHandler(this.GridViewEdits_MouseWheel);
            // 
            // colEdit
            // 
            this.colEdit.Caption = "Details";
            this.colEdit.ColumnEdit = this.btnEdit;
            this.colEdit.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Right;
            this.colEdit.MaxWidth = 50;
            this.colEdit.MinWidth = 50;
            this.colEdit.Name = "colEdit";
            this.colEdit.OptionsColumn.AllowMove = false;
            this.colEdit.OptionsColumn.AllowShowHide = false;
            this.colEdit.OptionsColumn.ReadOnly = true;
            this.colEdit.Visible = true;
            this.colEdit.VisibleIndex = 10;
            this.colEdit.Width = 50;
            // 
            // btnEdit
            // 
            this.btnEdit.AutoHeight = false;
            editorButtonImageOptions2.ImageUri.Uri = "Edit;Size16x16";
            this.btnEdit.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, true, true, false, editorButtonImageOptions2, new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), serializableAppearanceObject5, serializableAppearanceObject6, serializableAppearanceObject7, serializableAppearanceObject8, "", null, null, DevExpress.Utils.ToolTipAnchor.Default)});
            this.btnEdit.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.btnEdit.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnEdit.Name = "btnEdit";
            this.btnEdit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            this.btnEdit.ButtonClick += new DevExpress.XtraEditors.Controls.ButtonPressedEventHandler(this.btnEdit_ButtonClick);
            // 
            // colDelete
            // 
            this.colDelete.Caption = "Delete";
            this.colDelete.ColumnEdit = this.btnDelete;
            this.colDelete.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Right;
            this.colDelete.MaxWidth = 45;
            this.colDelete.MinWidth = 45;
            this.colDelete.Name = "colDelete";
            this.colDelete.OptionsColumn.AllowMove = false;
            this.colDelete.OptionsColumn.AllowShowHide = false;
            this.colDelete.OptionsColumn.ReadOnly = true;
            this.colDelete.Visible = true;
            this.colDelete.VisibleIndex = 11;
            this.colDelete.Width = 45;
            // 
            // btnDelete
            // 
            this.btnDelete.AutoHeight = false;
            editorButtonImageOptions3.ImageUri.Uri = "Cancel;Size16x16";
            this.btnDelete.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, true, true, false, editorButtonImageOptions3, new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), serializableAppearanceObject9, serializableAppearanceObject10, serializableAppearanceObject11, serializableAppearanceObject12, "", null, null, DevExpress.Utils.ToolTipAnchor.Default)});
            this.btnDelete.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.btnDelete.LookAndFeel.UseDefaultLookAndFeel = false;
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            this.btnDelete.ButtonClick += new DevExpress.XtraEditors.Controls.ButtonPressedEventHandler(this.btnDelete_ButtonClick);
            // 
            // colUnitPrice
            // 
            this.colUnitPrice.Caption = "Unit Price";
            this.colUnitPrice.FieldName = "UnitPrice";
            this.colUnitPrice.Name = "colUnitPrice";
            // 
            // colExtendedPrice
            // 
            this.colExtendedPrice.Caption = "Extended Price";
            this.colExtendedPrice.Name = "colExtendedPrice";
            // 
            // colQuantity
            // 
            this.colQuantity.Caption = "Quantity";
            this.colQuantity.Name = "colQuantity";
            // 
            // colAdjustment
            // 
            this.colAdjustment.Caption = "Adjustment";
            this.colAdjustment.Name = "colAdjustment";
            // 
            // colUnitOfMeasure
            // 
            this.colUnitOfMeasure.Caption = "Unit of Measure";
            this.colUnitOfMeasure.Name = "colUnitOfMeasure";
            // 
            // colWorkOrder
            // 
            this.colWorkOrder.Caption = "Work Order Number";
            this.colWorkOrder.Name = "colWorkOrder";
            // 
            // colCostCenter
            // 
            this.colCostCenter.Caption = "Cost Center";
            this.colCostCenter.ColumnEdit = this.lueCostCenters;
            this.colCostCenter.FieldName = "CostCenter";
            this.colCostCenter.MaxWidth = 150;
            this.colCostCenter.MinWidth = 85;
            this.colCostCenter.Name = "colCostCenter";
            this.colCostCenter.Visible = true;
            this.colCostCenter.VisibleIndex = 6;
            this.colCostCenter.Width = 85;
            // 
            // lueCostCenters
            // 
            this.lueCostCenters.AutoHeight = false;
            this.lueCostCenters.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.lueCostCenters.CloseUpKey = new DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None);
            this.lueCostCenters.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name", "Cost Center")});
            this.lueCostCenters.DisplayMember = "Name";
            this.lueCostCenters.Name = "lueCostCenters";
            this.lueCostCenters.NullText = "NONE";
            this.lueCostCenters.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.lueCostCenters.ShowFooter = false;
            this.lueCostCenters.ShowHeader = false;
            this.lueCostCenters.ShowLines = false;
            this.lueCostCenters.EditValueChanged += new System.EventHandler(this.lueCostCenters_EditValueChanged);
            // 
            // colCode
            // 
            this.colCode.Caption = "Code";
            this.colCode.ColumnEdit = this.txtCode;
            this.colCode.FieldName = "VendorLICode";
            this.colCode.Name = "colCode";
            this.colCode.Visible = true;
            this.colCode.VisibleIndex = 7;
            // 
            // txtCode
            // 
            this.txtCode.AutoHeight = false;
            this.txtCode.Name = "txtCode";
            this.txtCode.EditValueChanged += new System.EventHandler(this.txtCode_EditValueChanged);
            // 
            // colRentAddress
            // 
            this.colRentAddress.Caption = "Rental Address";
            this.colRentAddress.ColumnEdit = this.lueRentalAddresses;
            this.colRentAddress.FieldName = "RentalOwner";
            this.colRentAddress.Name = "colRentAddress";
            this.colRentAddress.Visible = true;
            this.colRentAddress.VisibleIndex = 8;
            // 
            // lueRentalAddresses
            // 
            this.lueRentalAddresses.AutoHeight = false;
            this.lueRentalAddresses.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.lueRentalAddresses.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayText", "Contact")});
            this.lueRentalAddresses.DisplayMember = "DisplayText";
            this.lueRentalAddresses.Name = "lueRentalAddresses";
            this.lueRentalAddresses.NullText = "NONE";
            this.lueRentalAddresses.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.lueRentalAddresses.ShowFooter = false;
            this.lueRentalAddresses.ShowHeader = false;
            this.lueRentalAddresses.ShowLines = false;
            // 
            // colRentPostingCode
            // 
            this.colRentPostingCode.Caption = "Posting Code";
            this.colRentPostingCode.ColumnEdit = this.lueRentalPostingCodes;
            this.colRentPostingCode.FieldName = "RentalPostingCode";
            this.colRentPostingCode.Name = "colRentPostingCode";
            this.colRentPostingCode.Visible = true;
            this.colRentPostingCode.VisibleIndex = 9;
            // 
            // lueRentalPostingCodes
            // 
            this.lueRentalPostingCodes.AutoHeight = false;
            this.lueRentalPostingCodes.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.lueRentalPostingCodes.Columns.AddRange(new DevExpress.XtraEditors.Controls.LookUpColumnInfo[] {
            new DevExpress.XtraEditors.Controls.LookUpColumnInfo("PostingCodeString", "Posting Code")});
            this.lueRentalPostingCodes.DisplayMember = "PostingCodeString";
            this.lueRentalPostingCodes.Name = "lueRentalPostingCodes";
            this.lueRentalPostingCodes.NullText = "NONE";
            this.lueRentalPostingCodes.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith;
            this.lueRentalPostingCodes.ShowFooter = false;
            this.lueRentalPostingCodes.ShowHeader = false;
            this.lueRentalPostingCodes.ShowLines = false;
            // 
            // popceBudgetInfo
            // 
            this.popceBudgetInfo.Appearance.Image = ((System.Drawing.Image)(resources.GetObject("popceBudgetInfo.Appearance.Image")));
            this.popceBudgetInfo.Appearance.Options.UseImage = true;
            this.popceBudgetInfo.AutoHeight = false;
            this.popceBudgetInfo.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.popceBudgetInfo.ContextImageOptions.ImageUri.Uri = "Find;Size16x16";
            this.popceBudgetInfo.Name = "popceBudgetInfo";
            // 
            // toolTipControllerMain
            // 
            this.toolTipControllerMain.Appearance.Font = new System.Drawing.Font("Courier New", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.toolTipControllerMain.Appearance.Options.UseFont = true;
            this.toolTipControllerMain.AppearanceTitle.Font = new System.Drawing.Font("Courier New", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.toolTipControllerMain.AppearanceTitle.Options.UseFont = true;
            this.toolTipControllerMain.AutoPopDelay = 1000000;
            this.toolTipControllerMain.InitialDelay = 250;
            this.toolTipControllerMain.KeepWhileHovered = true;
            this.toolTipControllerMain.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip;
            this.toolTipControllerMain.GetActiveObjectInfo += new DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventHandler(this.toolTipControllerMain_GetActiveObjectInfo);
            // 
            // chkDisplayAllGLAccounts
            // 
            this.chkDisplayAllGLAccounts.Location = new System.Drawing.Point(11, 31);
            this.chkDisplayAllGLAccounts.Name = "chkDisplayAllGLAccounts";
            this.chkDisplayAllGLAccounts.Properties.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.chkDisplayAllGLAccounts.Properties.Appearance.Options.UseFont = true;
            this.chkDisplayAllGLAccounts.Properties.Caption = "Display All GL Accounts";
            this.chkDisplayAllGLAccounts.Size = new System.Drawing.Size(156, 20);
            this.chkDisplayAllGLAccounts.StyleController = this.lcMain;
            this.chkDisplayAllGLAccounts.TabIndex = 5;
            this.chkDisplayAllGLAccounts.CheckedChanged += new System.EventHandler(this.chkDisplayAllGLAccounts_CheckedChanged);
            // 
            // btnAddLineItem
            // 
            this.btnAddLineItem.Appearance.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnAddLineItem.Appearance.Options.UseFont = true;
            this.btnAddLineItem.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnAddLineItem.ImageOptions.ImageUri.Uri = "Add;Size16x16";
            this.btnAddLineItem.Location = new System.Drawing.Point(583, 21);
            this.btnAddLineItem.Name = "btnAddLineItem";
            this.btnAddLineItem.Size = new System.Drawing.Size(168, 22);
            this.btnAddLineItem.StyleController = this.lcMain;
            this.btnAddLineItem.TabIndex = 6;
            this.btnAddLineItem.Text = " Add Line Item";
            this.btnAddLineItem.Click += new System.EventHandler(this.btnAddLineItem_Click);
            this.btnAddLineItem.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.btnAddLineItem_KeyPress);
            this.btnAddLineItem.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.btnAddLineItem_PreviewKeyDown);
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lcgLineItems});
            this.lcgMain.Name = "Root";
            this.lcgMain.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgMain.Size = new System.Drawing.Size(762, 306);
            this.lcgMain.TextVisible = false;
            // 
            // lcgLineItems
            // 
            this.lcgLineItems.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lblLineItems,
            this.lci_chkDisplayAllAccounts,
            this.lci_btnAddLineItem,
            this.lci_gcMain,
            this.lblTotal,
            this.emptySpaceItem1});
            this.lcgLineItems.Location = new System.Drawing.Point(0, 0);
            this.lcgLineItems.Name = "lcgLineItems";
            this.lcgLineItems.Padding = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgLineItems.Size = new System.Drawing.Size(762, 306);
            this.lcgLineItems.Spacing = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgLineItems.TextVisible = false;
            // 
            // lblLineItems
            // 
            this.lblLineItems.AllowHotTrack = false;
            this.lblLineItems.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblLineItems.AppearanceItemCaption.Options.UseFont = true;
            this.lblLineItems.Location = new System.Drawing.Point(0, 0);
            this.lblLineItems.Name = "lblLineItems";
            this.lblLineItems.Size = new System.Drawing.Size(572, 20);
            this.lblLineItems.Text = "Line Items:";
            this.lblLineItems.TextSize = new System.Drawing.Size(70, 16);
            // 
            // lci_chkDisplayAllAccounts
            // 
            this.lci_chkDisplayAllAccounts.Control = this.chkDisplayAllGLAccounts;
            this.lci_chkDisplayAllAccounts.Location = new System.Drawing.Point(0, 20);
            this.lci_chkDisplayAllAccounts.MaxSize = new System.Drawing.Size(160, 26);
            this.lci_chkDisplayAllAccounts.MinSize = new System.Drawing.Size(160, 26);
            this.lci_chkDisplayAllAccounts.Name = "lci_chkDisplayAllAccounts";
            this.lci_chkDisplayAllAccounts.Size = new System.Drawing.Size(160, 26);
            this.lci_chkDisplayAllAccounts.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_chkDisplayAllAccounts.TextSize = new System.Drawing.Size(0, 0);
            this.lci_chkDisplayAllAccounts.TextVisible = false;
            // 
            // lci_btnAddLineItem
            // 
            this.lci_btnAddLineItem.Control = this.btnAddLineItem;
            this.lci_btnAddLineItem.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.lci_btnAddLineItem.Location = new System.Drawing.Point(572, 0);
            this.lci_btnAddLineItem.MaxSize = new System.Drawing.Size(172, 26);
            this.lci_btnAddLineItem.MinSize = new System.Drawing.Size(172, 26);
            this.lci_btnAddLineItem.Name = "lci_btnAddLineItem";
            this.lci_btnAddLineItem.Size = new System.Drawing.Size(172, 46);
            this.lci_btnAddLineItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_btnAddLineItem.TextSize = new System.Drawing.Size(0, 0);
            this.lci_btnAddLineItem.TextVisible = false;
            this.lci_btnAddLineItem.TrimClientAreaToControl = false;
            // 
            // lci_gcMain
            // 
            this.lci_gcMain.Control = this.gcMain;
            this.lci_gcMain.Location = new System.Drawing.Point(0, 46);
            this.lci_gcMain.Name = "lci_gcMain";
            this.lci_gcMain.Size = new System.Drawing.Size(744, 222);
            this.lci_gcMain.TextSize = new System.Drawing.Size(0, 0);
            this.lci_gcMain.TextVisible = false;
            // 
            // lblTotal
            // 
            this.lblTotal.AllowHotTrack = false;
            this.lblTotal.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblTotal.AppearanceItemCaption.Options.UseFont = true;
            this.lblTotal.AppearanceItemCaption.Options.UseTextOptions = true;
            this.lblTotal.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.lblTotal.Location = new System.Drawing.Point(0, 268);
            this.lblTotal.Name = "lblTotal";
            this.lblTotal.Size = new System.Drawing.Size(744, 20);
            this.lblTotal.Text = "Total: $0.00";
            this.lblTotal.TextSize = new System.Drawing.Size(70, 16);
            // 
            // emptySpaceItem1
            // 
            this.emptySpaceItem1.AllowHotTrack = false;
            this.emptySpaceItem1.Location = new System.Drawing.Point(160, 20);
            this.emptySpaceItem1.Name = "emptySpaceItem1";
            this.emptySpaceItem1.Size = new System.Drawing.Size(412, 26);
            this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
            // 
            // fopanBudgetInfo
            // 
            this.fopanBudgetInfo.AnimationRate = 75;
            this.fopanBudgetInfo.Controls.Add(this.lblFOPANRemainingAmount);
            this.fopanBudgetInfo.Controls.Add(this.fopanControllerBudgetInfo);
            this.fopanBudgetInfo.Controls.Add(this.lblFOPANRemaining);
            this.fopanBudgetInfo.Location = new System.Drawing.Point(99, 125);
            this.fopanBudgetInfo.Name = "fopanBudgetInfo";
            this.fopanBudgetInfo.Options.AnchorType = DevExpress.Utils.Win.PopupToolWindowAnchor.Manual;
            this.fopanBudgetInfo.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.Slide;
            this.fopanBudgetInfo.OptionsButtonPanel.ButtonPanelHeight = 25;
            this.fopanBudgetInfo.OptionsButtonPanel.ButtonPanelLocation = DevExpress.Utils.FlyoutPanelButtonPanelLocation.Bottom;
            this.fopanBudgetInfo.OptionsButtonPanel.ShowButtonPanel = true;
            this.fopanBudgetInfo.OwnerControl = this.gcMain;
            this.fopanBudgetInfo.Padding = new System.Windows.Forms.Padding(0, 0, 0, 25);
            this.fopanBudgetInfo.Size = new System.Drawing.Size(252, 150);
            this.fopanBudgetInfo.TabIndex = 1;
            this.fopanBudgetInfo.ButtonClick += new DevExpress.Utils.FlyoutPanelButtonClickEventHandler(this.fopanBudgetInfo_ButtonClick);
            this.fopanBudgetInfo.MouseLeave += new System.EventHandler(this.fopanBudgetInfo_MouseLeave);
            // 
            // lblFOPANRemainingAmount
            // 
            this.lblFOPANRemainingAmount.Appearance.Options.UseTextOptions = true;
            this.lblFOPANRemainingAmount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.lblFOPANRemainingAmount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None;
            this.lblFOPANRemainingAmount.Location = new System.Drawing.Point(110, 131);
            this.lblFOPANRemainingAmount.Name = "lblFOPANRemainingAmount";
            this.lblFOPANRemainingAmount.Size = new System.Drawing.Size(137, 13);
            this.lblFOPANRemainingAmount.TabIndex = 8;
            this.lblFOPANRemainingAmount.Text = "Not Set";
            // 
            // fopanControllerBudgetInfo
            // 
            this.fopanControllerBudgetInfo.Controls.Add(this.lblFOPANActualAmount);
            this.fopanControllerBudgetInfo.Controls.Add(this.lblFOPANBudgetAmount);
            this.fopanControllerBudgetInfo.Controls.Add(this.lblFOPANAccountNumber);
            this.fopanControllerBudgetInfo.Controls.Add(this.lblFOPANExpenseLabel);
            this.fopanControllerBudgetInfo.Controls.Add(this.lblFOPANActual);
            this.fopanControllerBudgetInfo.Controls.Add(this.lblFOPANBudget);
            this.fopanControllerBudgetInfo.Controls.Add(this.lblFOPANAccountName);
            this.fopanControllerBudgetInfo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.fopanControllerBudgetInfo.FlyoutPanel = this.fopanBudgetInfo;
            this.fopanControllerBudgetInfo.Location = new System.Drawing.Point(0, 0);
            this.fopanControllerBudgetInfo.Name = "fopanControllerBudgetInfo";
            this.fopanControllerBudgetInfo.Size = new System.Drawing.Size(252, 125);
            this.fopanControllerBudgetInfo.TabIndex = 0;
            // 
            // lblFOPANActualAmount
            // 
            this.lblFOPANActualAmount.Appearance.Options.UseTextOptions = true;
            this.lblFOPANActualAmount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.lblFOPANActualAmount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None;
            this.lblFOPANActualAmount.Location = new System.Drawing.Point(110, 101);
            this.lblFOPANActualAmount.Name = "lblFOPANActualAmount";
            this.lblFOPANActualAmount.Size = new System.Drawing.Size(137, 13);
            this.lblFOPANActualAmount.TabIndex = 7;
            this.lblFOPANActualAmount.Text = "Not Set";
            // 
            // lblFOPANBudgetAmount
            // 
            this.lblFOPANBudgetAmount.Appearance.Options.UseTextOptions = true;
            this.lblFOPANBudgetAmount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
            this.lblFOPANBudgetAmount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None;
            this.lblFOPANBudgetAmount.Location = new System.Drawing.Point(110, 82);
            this.lblFOPANBudgetAmount.Name = "lblFOPANBudgetAmount";
            this.lblFOPANBudgetAmount.Size = new System.Drawing.Size(137, 13);
            this.lblFOPANBudgetAmount.TabIndex = 6;
            this.lblFOPANBudgetAmount.Text = "Not Set";
            // 
            // lblFOPANAccountNumber
            // 
            this.lblFOPANAccountNumber.Location = new System.Drawing.Point(5, 34);
            this.lblFOPANAccountNumber.Name = "lblFOPANAccountNumber";
            this.lblFOPANAccountNumber.Size = new System.Drawing.Size(79, 13);
            this.lblFOPANAccountNumber.TabIndex = 5;
            this.lblFOPANAccountNumber.Text = "Account Number";
            // 
            // lblFOPANExpenseLabel
            // 
            this.lblFOPANExpenseLabel.Appearance.Font = new System.Drawing.Font("Tahoma", 11F);
            this.lblFOPANExpenseLabel.Appearance.Options.UseFont = true;
            this.lblFOPANExpenseLabel.Location = new System.Drawing.Point(18, 5);
            this.lblFOPANExpenseLabel.Name = "lblFOPANExpenseLabel";
            this.lblFOPANExpenseLabel.Size = new System.Drawing.Size(215, 18);
            this.lblFOPANExpenseLabel.TabIndex = 4;
            this.lblFOPANExpenseLabel.Text = "Expense GL Account Information";
            // 
            // lblFOPANActual
            // 
            this.lblFOPANActual.Location = new System.Drawing.Point(5, 101);
            this.lblFOPANActual.Name = "lblFOPANActual";
            this.lblFOPANActual.Size = new System.Drawing.Size(30, 13);
            this.lblFOPANActual.TabIndex = 2;
            this.lblFOPANActual.Text = "Actual";
            // 
            // lblFOPANBudget
            // 
            this.lblFOPANBudget.Location = new System.Drawing.Point(5, 82);
            this.lblFOPANBudget.Name = "lblFOPANBudget";
            this.lblFOPANBudget.Size = new System.Drawing.Size(97, 13);
            this.lblFOPANBudget.TabIndex = 1;
            this.lblFOPANBudget.Text = "Annual Budget 20XX";
            // 
            // lblFOPANAccountName
            // 
            this.lblFOPANAccountName.Location = new System.Drawing.Point(5, 53);
            this.lblFOPANAccountName.Name = "lblFOPANAccountName";
            this.lblFOPANAccountName.Size = new System.Drawing.Size(69, 13);
            this.lblFOPANAccountName.TabIndex = 0;
            this.lblFOPANAccountName.Text = "Account Name";
            // 
            // lblFOPANRemaining
            // 
            this.lblFOPANRemaining.Location = new System.Drawing.Point(5, 131);
            this.lblFOPANRemaining.Name = "lblFOPANRemaining";
            this.lblFOPANRemaining.Size = new System.Drawing.Size(49, 13);
            this.lblFOPANRemaining.TabIndex = 3;
            this.lblFOPANRemaining.Text = "Remaining";
            // 
            // ucInvoiceLineItems
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.fopanBudgetInfo);
            this.Controls.Add(this.lcMain);
            this.Name = "ucInvoiceLineItems";
            this.Size = new System.Drawing.Size(762, 306);
            this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.ucInvoiceLineItems_MouseMove);
            ((System.ComponentModel.ISupportInitialize)(this.lcMain)).EndInit();
            this.lcMain.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gcMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtShortDesc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboAccounts)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtLineItemAmount)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chk1099)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCredit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnEdit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnDelete)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lueCostCenters)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCode)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lueRentalAddresses)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lueRentalPostingCodes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.popceBudgetInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkDisplayAllGLAccounts.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lcgLineItems)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblLineItems)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_chkDisplayAllAccounts)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_btnAddLineItem)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_gcMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTotal)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.fopanBudgetInfo)).EndInit();
            this.fopanBudgetInfo.ResumeLayout(false);
            this.fopanBudgetInfo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.fopanControllerBudgetInfo)).EndInit();
            this.fopanControllerBudgetInfo.ResumeLayout(false);
            this.fopanControllerBudgetInfo.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl lcMain;
        private ControlsLib.BMDataGridView gcMain;
        private DevExpress.XtraGrid.Views.Grid.GridView gvMain;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
        private DevExpress.XtraLayout.LayoutControlItem lci_gcMain;
        private DevExpress.XtraEditors.CheckEdit chkDisplayAllGLAccounts;
        private DevExpress.XtraEditors.SimpleButton btnAddLineItem;
        private DevExpress.XtraLayout.LayoutControlItem lci_chkDisplayAllAccounts;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnAddLineItem;
        private DevExpress.XtraGrid.Columns.GridColumn colAccount;
        private DevExpress.XtraGrid.Columns.GridColumn colInfoButton;
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit btnInfo;
        private DevExpress.XtraGrid.Columns.GridColumn colDesc;
        private DevExpress.XtraGrid.Columns.GridColumn colAmount;
        private DevExpress.XtraGrid.Columns.GridColumn col1099;
        private DevExpress.XtraGrid.Columns.GridColumn colVendorCredit;
        private DevExpress.XtraGrid.Columns.GridColumn colEdit;
        private DevExpress.XtraGrid.Columns.GridColumn colDelete;
        private DevExpress.XtraLayout.SimpleLabelItem lblTotal;
        private DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit chk1099;
        private DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit chkCredit;
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit btnEdit;
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit btnDelete;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit txtLineItemAmount;
        private DevExpress.Utils.ToolTipController toolTipControllerMain;
        private DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit cboAccounts;
        private DevExpress.XtraGrid.Columns.GridColumn colUnitPrice;
        private DevExpress.XtraGrid.Columns.GridColumn colExtendedPrice;
        private DevExpress.XtraGrid.Columns.GridColumn colQuantity;
        private DevExpress.XtraGrid.Columns.GridColumn colAdjustment;
        private DevExpress.XtraGrid.Columns.GridColumn colUnitOfMeasure;
        private DevExpress.XtraGrid.Columns.GridColumn colWorkOrder;
        private DevExpress.XtraGrid.Columns.GridColumn colCostCenter;
        private DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit lueCostCenters;
        private DevExpress.XtraLayout.SimpleLabelItem lblLineItems;
        private DevExpress.XtraLayout.LayoutControlGroup lcgLineItems;
        private DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit popceBudgetInfo;
        private DevExpress.Utils.FlyoutPanel fopanBudgetInfo;
        private DevExpress.Utils.FlyoutPanelControl fopanControllerBudgetInfo;
        private DevExpress.XtraEditors.LabelControl lblFOPANAccountName;
        private DevExpress.XtraEditors.LabelControl lblFOPANRemaining;
        private DevExpress.XtraEditors.LabelControl lblFOPANActual;
        private DevExpress.XtraEditors.LabelControl lblFOPANBudget;
        private DevExpress.XtraEditors.LabelControl lblFOPANAccountNumber;
        private DevExpress.XtraEditors.LabelControl lblFOPANExpenseLabel;
        private DevExpress.XtraEditors.LabelControl lblFOPANRemainingAmount;
        private DevExpress.XtraEditors.LabelControl lblFOPANActualAmount;
        private DevExpress.XtraEditors.LabelControl lblFOPANBudgetAmount;
        private DevExpress.XtraGrid.Columns.GridColumn colLongDesc;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit txtShortDesc;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
        private DevExpress.XtraGrid.Columns.GridColumn colCode;
        private DevExpress.XtraEditors.Repository.RepositoryItemTextEdit txtCode;
        private DevExpress.XtraGrid.Columns.GridColumn colRentAddress;
        private DevExpress.XtraGrid.Columns.GridColumn colRentPostingCode;
        private DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit lueRentalAddresses;
        private DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit lueRentalPostingCodes;
    }
}
