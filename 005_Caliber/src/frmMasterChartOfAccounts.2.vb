Imports System.ComponentModel
Imports CaliberData
Imports Caliber.Common
Imports CaliberPrinting
Imports CaliberData.Enumerations
Imports CommonClasses.Globals
Imports CommonObjects
Imports CommonObjects.Enums
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports Newtonsoft.Json
Imports Serilog
Imports SharedObjects
Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMasterChartOfAccounts))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepTransfer = New System.Windows.Forms.ToolStripSeparator()
        Me.BankTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewActualBankBalanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewPendingTransactionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewBankStatementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepReports = New System.Windows.Forms.ToolStripSeparator()
        Me.mniReconcileTransactions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewReconciliationReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepCheckingReport = New System.Windows.Forms.ToolStripSeparator()
        Me.mniCheckRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropagateToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblProgress = New ControlsLib.DJProgressLabel()
        Me.pnlSearchResults = New System.Windows.Forms.Panel()
        Me.gcSearch = New DevExpress.XtraGrid.GridControl()
        Me.gvSearch = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbImport = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbView = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbHideShow = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbZeroByFiscalYear = New DevExpress.XtraBars.BarCheckItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.txtSearch = New DevExpress.XtraBars.BarEditItem()
        Me.SearchTextbox = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.tsbClear = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.BarToggleSwitchItem1 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchResults.SuspendLayout()
        CType(Me.gcSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTextbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.NewToolStripMenuItem, Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.sepTransfer, Me.BankTransferToolStripMenuItem, Me.ViewActualBankBalanceToolStripMenuItem, Me.ViewPendingTransactionsToolStripMenuItem, Me.ViewBankStatementToolStripMenuItem, Me.sepReports, Me.mniReconcileTransactions, Me.ViewReconciliationReportsToolStripMenuItem, Me.sepCheckingReport, Me.mniCheckRegister, Me.ToolStripMenuItem1, Me.PropagateToToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(221, 292)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'sepTransfer
        '
        Me.sepTransfer.Name = "sepTransfer"
        Me.sepTransfer.Size = New System.Drawing.Size(217, 6)
        '
        'BankTransferToolStripMenuItem
        '
        Me.BankTransferToolStripMenuItem.Name = "BankTransferToolStripMenuItem"
        Me.BankTransferToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.BankTransferToolStripMenuItem.Text = "Bank Transfer..."
        '
        'ViewActualBankBalanceToolStripMenuItem
        '
        Me.ViewActualBankBalanceToolStripMenuItem.Name = "ViewActualBankBalanceToolStripMenuItem"
        Me.ViewActualBankBalanceToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ViewActualBankBalanceToolStripMenuItem.Text = "View Actual Bank Balance"
        '
        'ViewPendingTransactionsToolStripMenuItem
        '
        Me.ViewPendingTransactionsToolStripMenuItem.Name = "ViewPendingTransactionsToolStripMenuItem"
        Me.ViewPendingTransactionsToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ViewPendingTransactionsToolStripMenuItem.Text = "View Pending Transactions"
        '
        'ViewBankStatementToolStripMenuItem
        '
        Me.ViewBankStatementToolStripMenuItem.Name = "ViewBankStatementToolStripMenuItem"
        Me.ViewBankStatementToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ViewBankStatementToolStripMenuItem.Text = "View Bank Statement"
        '
        'sepReports
        '
        Me.sepReports.Name = "sepReports"
        Me.sepReports.Size = New System.Drawing.Size(217, 6)
        '
        'mniReconcileTransactions
        '
        Me.mniReconcileTransactions.Name = "mniReconcileTransactions"
        Me.mniReconcileTransactions.Size = New System.Drawing.Size(220, 22)
        Me.mniReconcileTransactions.Text = "Reconcile Transactions"
        '
        'ViewReconciliationReportsToolStripMenuItem
        '
        Me.ViewReconciliationReportsToolStripMenuItem.Name = "ViewReconciliationReportsToolStripMenuItem"
        Me.ViewReconciliationReportsToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ViewReconciliationReportsToolStripMenuItem.Text = "View Reconciliation Reports"
        '
        'sepCheckingReport
        '
        Me.sepCheckingReport.Name = "sepCheckingReport"
        Me.sepCheckingReport.Size = New System.Drawing.Size(217, 6)
        '
        'mniCheckRegister
        '
        Me.mniCheckRegister.Name = "mniCheckRegister"
        Me.mniCheckRegister.Size = New System.Drawing.Size(220, 22)
        Me.mniCheckRegister.Text = "Check Register Report"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(217, 6)
        '
        'PropagateToToolStripMenuItem
        '
        Me.PropagateToToolStripMenuItem.Name = "PropagateToToolStripMenuItem"
        Me.PropagateToToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.PropagateToToolStripMenuItem.Text = "Propagate to..."
        '
        'ofd1
        '
        Me.ofd1.FileName = "OpenFileDialog1"
        '
        'lblProgress
        '
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Location = New System.Drawing.Point(299, 218)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(177, 42)
        Me.lblProgress.TabIndex = 4
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'pnlSearchResults
        '
        Me.pnlSearchResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearchResults.BackColor = System.Drawing.Color.White
        Me.pnlSearchResults.Controls.Add(Me.gcSearch)
        Me.pnlSearchResults.Location = New System.Drawing.Point(499, 31)
        Me.pnlSearchResults.Name = "pnlSearchResults"
        Me.pnlSearchResults.Size = New System.Drawing.Size(277, 122)
        Me.pnlSearchResults.TabIndex = 5
        Me.pnlSearchResults.Visible = False
        '
        'gcSearch
        '
        Me.gcSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcSearch.Location = New System.Drawing.Point(0, 0)
        Me.gcSearch.MainView = Me.gvSearch
        Me.gcSearch.MenuManager = Me.BarManager1
        Me.gcSearch.Name = "gcSearch"
        Me.gcSearch.Size = New System.Drawing.Size(277, 122)
        Me.gcSearch.TabIndex = 7
        Me.gcSearch.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSearch})
        '
        'gvSearch
        '
        Me.gvSearch.GridControl = Me.gcSearch
        Me.gvSearch.Name = "gvSearch"
        Me.gvSearch.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSearch.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSearch.OptionsBehavior.Editable = False
        Me.gvSearch.OptionsBehavior.ReadOnly = True
        Me.gvSearch.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSearch.OptionsView.EnableAppearanceOddRow = True
        Me.gvSearch.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvSearch.OptionsView.ShowGroupPanel = False
        Me.gvSearch.OptionsView.ShowIndicator = False
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbImport, Me.tsbView, Me.tsbPrint, Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.tsbHideShow, Me.tsbZeroByFiscalYear, Me.BarStaticItem1, Me.BarEditItem1, Me.BarToggleSwitchItem1, Me.txtSearch, Me.tsbClear, Me.BarEditItem2})
        Me.BarManager1.MaxItemId = 14
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.SearchTextbox, Me.RepositoryItemTextEdit2, Me.RepositoryItemLookUpEdit1})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbView), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHideShow, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbZeroByFiscalYear), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.txtSearch, "", False, True, True, 160), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbClear)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbImport
        '
        Me.tsbImport.Caption = "Import"
        Me.tsbImport.Glyph = CType(resources.GetObject("tsbImport.Glyph"), System.Drawing.Image)
        Me.tsbImport.Id = 0
        Me.tsbImport.LargeGlyph = CType(resources.GetObject("tsbImport.LargeGlyph"), System.Drawing.Image)
        Me.tsbImport.Name = "tsbImport"
        '
        'tsbView
        '
        Me.tsbView.Caption = "Open"
        Me.tsbView.Glyph = CType(resources.GetObject("tsbView.Glyph"), System.Drawing.Image)
        Me.tsbView.Id = 1
        Me.tsbView.LargeGlyph = CType(resources.GetObject("tsbView.LargeGlyph"), System.Drawing.Image)
        Me.tsbView.Name = "tsbView"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print Chart of Accounts"
        Me.tsbPrint.Glyph = CType(resources.GetObject("tsbPrint.Glyph"), System.Drawing.Image)
        Me.tsbPrint.Id = 2
        Me.tsbPrint.LargeGlyph = CType(resources.GetObject("tsbPrint.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New Account"
        Me.tsbNew.Glyph = CType(resources.GetObject("tsbNew.Glyph"), System.Drawing.Image)
        Me.tsbNew.Id = 3
        Me.tsbNew.LargeGlyph = CType(resources.GetObject("tsbNew.LargeGlyph"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Account"
        Me.tsbEdit.Glyph = CType(resources.GetObject("tsbEdit.Glyph"), System.Drawing.Image)
        Me.tsbEdit.Id = 4
        Me.tsbEdit.LargeGlyph = CType(resources.GetObject("tsbEdit.LargeGlyph"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Account"
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 5
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbHideShow
        '
        Me.tsbHideShow.Caption = "Show Inactive Accounts"
        Me.tsbHideShow.Glyph = CType(resources.GetObject("tsbHideShow.Glyph"), System.Drawing.Image)
        Me.tsbHideShow.Id = 6
        Me.tsbHideShow.LargeGlyph = CType(resources.GetObject("tsbHideShow.LargeGlyph"), System.Drawing.Image)
        Me.tsbHideShow.Name = "tsbHideShow"
        '
        'tsbZeroByFiscalYear
        '
        Me.tsbZeroByFiscalYear.Caption = "Show Fiscal Year Balance of Income/Expense Accounts"
        Me.tsbZeroByFiscalYear.Glyph = CType(resources.GetObject("tsbZeroByFiscalYear.Glyph"), System.Drawing.Image)
        Me.tsbZeroByFiscalYear.Id = 7
        Me.tsbZeroByFiscalYear.LargeGlyph = CType(resources.GetObject("tsbZeroByFiscalYear.LargeGlyph"), System.Drawing.Image)
        Me.tsbZeroByFiscalYear.Name = "tsbZeroByFiscalYear"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Caption = "Search:"
        Me.BarStaticItem1.Id = 8
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'txtSearch
        '
        Me.txtSearch.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.txtSearch.Caption = "Enter Account Number or Name"
        Me.txtSearch.Edit = Me.SearchTextbox
        Me.txtSearch.Id = 11
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Tag = "AccountNumber|AccountName"
        '
        'SearchTextbox
        '
        Me.SearchTextbox.AllowFocused = False
        Me.SearchTextbox.AutoHeight = False
        Me.SearchTextbox.Name = "SearchTextbox"
        '
        'tsbClear
        '
        Me.tsbClear.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbClear.Caption = "Clear Search"
        Me.tsbClear.Glyph = CType(resources.GetObject("tsbClear.Glyph"), System.Drawing.Image)
        Me.tsbClear.Id = 12
        Me.tsbClear.LargeGlyph = CType(resources.GetObject("tsbClear.LargeGlyph"), System.Drawing.Image)
        Me.tsbClear.Name = "tsbClear"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(776, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 466)
        Me.barDockControlBottom.Size = New System.Drawing.Size(776, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 435)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(776, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 435)
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.SearchTextbox
        Me.BarEditItem1.Id = 9
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'BarToggleSwitchItem1
        '
        Me.BarToggleSwitchItem1.Caption = "BarToggleSwitchItem1"
        Me.BarToggleSwitchItem1.Id = 10
        Me.BarToggleSwitchItem1.Name = "BarToggleSwitchItem1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemLookUpEdit1
        Me.BarEditItem2.Id = 13
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertGalleryImage("hide_16x16.png", "images/actions/hide_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/hide_16x16.png"), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "hide_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("show_16x16.png", "images/actions/show_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/show_16x16.png"), 1)
        Me.ImageCollection1.Images.SetKeyName(1, "show_16x16.png")
        '
        'gcMain
        '
        Me.gcMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 31)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(776, 435)
        Me.gcMain.TabIndex = 10
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsBehavior.ReadOnly = True
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'frmMasterChartOfAccounts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(776, 466)
        Me.Controls.Add(Me.pnlSearchResults)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMasterChartOfAccounts"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Master Chart of Accounts"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchResults.ResumeLayout(False)
        CType(Me.gcSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTextbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
