Partial Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchViewer))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.fBVH = New Caliber.frmBVHierarchy()
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.fBVF = New Caliber.frmBVFilters()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenTransactionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReverseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cClient = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cPostingDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cUnitAccountNum = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cRefNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cOwner = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cAmount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cLastName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar5 = New DevExpress.XtraBars.Bar()
        Me.bbiCheckALl = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiUncheckALl = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiReverseChecked = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiViewBatchReport = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiShowEntireBatch = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.lblText = New System.Windows.Forms.Label()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitAccountNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRefNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOwner = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastName1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sbMain = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbAmount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlMain)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1182, 630)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 31)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1182, 630)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.SplitContainerControl1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain.Size = New System.Drawing.Size(1182, 630)
        Me.pnlMain.TabIndex = 0
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(4, 4)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.fBVH)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SplitContainerControl2)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1174, 622)
        Me.SplitContainerControl1.SplitterPosition = 199
        Me.SplitContainerControl1.TabIndex = 7
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'fBVH
        '
        Me.fBVH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fBVH.Location = New System.Drawing.Point(0, 0)
        Me.fBVH.Margin = New System.Windows.Forms.Padding(4)
        Me.fBVH.Name = "fBVH"
        Me.fBVH.SelDateType = Caliber.frmBVHierarchy.DateType.ProcessedDate
        Me.fBVH.SelEnd = New Date(CType(0, Long))
        Me.fBVH.SelStart = New Date(CType(0, Long))
        Me.fBVH.SelType = Caliber.frmBVHierarchy.SelectionType.Management
        Me.fBVH.Size = New System.Drawing.Size(199, 622)
        Me.fBVH.TabIndex = 0
        '
        'fBVF
        '
        Me.fBVF.PreSelectSince90Days = True
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Horizontal = False
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.fBVF)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.gcMain)
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.lblText)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(970, 622)
        Me.SplitContainerControl2.SplitterPosition = 40
        Me.SplitContainerControl2.TabIndex = 3
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'fBVF
        '
        Me.fBVF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fBVF.Location = New System.Drawing.Point(0, 0)
        Me.fBVF.Margin = New System.Windows.Forms.Padding(4)
        Me.fBVF.Name = "fBVF"
        Me.fBVF.Size = New System.Drawing.Size(970, 40)
        Me.fBVF.TabIndex = 0
        '
        'gcMain
        '
        Me.gcMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 23)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(970, 554)
        Me.gcMain.TabIndex = 4
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenTransactionToolStripMenuItem, Me.ReverseToolStripMenuItem, Me.ViewCheckToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(174, 70)
        '
        'OpenTransactionToolStripMenuItem
        '
        Me.OpenTransactionToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OpenTransactionToolStripMenuItem.Name = "OpenTransactionToolStripMenuItem"
        Me.OpenTransactionToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.OpenTransactionToolStripMenuItem.Text = "Open Transaction"
        '
        'ReverseToolStripMenuItem
        '
        Me.ReverseToolStripMenuItem.Name = "ReverseToolStripMenuItem"
        Me.ReverseToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ReverseToolStripMenuItem.Text = "Reverse"
        '
        'ViewCheckToolStripMenuItem
        '
        Me.ViewCheckToolStripMenuItem.Name = "ViewCheckToolStripMenuItem"
        Me.ViewCheckToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ViewCheckToolStripMenuItem.Text = "View Check"
        '
        'gvMain
        '
        Me.gvMain.AutoFillColumn = Me.cDescription
        Me.gvMain.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cClient, Me.cPostingDate, Me.cUnitAccountNum, Me.cRefNumber, Me.cOwner, Me.cDescription, Me.cAmount, Me.cLastName1})
        Me.gvMain.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowGroupExpandAnimation = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.KeepGroupExpandedOnSorting = False
        Me.gvMain.OptionsCustomization.AllowGroup = False
        Me.gvMain.OptionsCustomization.AllowMergedGrouping = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsDetail.EnableMasterViewMode = False
        Me.gvMain.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvMain.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsSelection.MultiSelect = True
        Me.gvMain.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gvMain.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvMain.OptionsView.BestFitMode = DevExpress.XtraGrid.Views.Grid.GridBestFitMode.Full
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'cDescription
        '
        Me.cDescription.Caption = "Description"
        Me.cDescription.FieldName = "Description"
        Me.cDescription.Name = "cDescription"
        Me.cDescription.OptionsColumn.AllowEdit = False
        Me.cDescription.Visible = True
        Me.cDescription.VisibleIndex = 6
        '
        'cClient
        '
        Me.cClient.Caption = "Client"
        Me.cClient.FieldName = "ClientName"
        Me.cClient.Name = "cClient"
        Me.cClient.OptionsColumn.AllowEdit = False
        Me.cClient.Visible = True
        Me.cClient.VisibleIndex = 1
        '
        'cPostingDate
        '
        Me.cPostingDate.Caption = "Posting Date"
        Me.cPostingDate.DisplayFormat.FormatString = "MM/dd/yyyy"
        Me.cPostingDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.cPostingDate.FieldName = "PostingDate"
        Me.cPostingDate.Name = "cPostingDate"
        Me.cPostingDate.OptionsColumn.AllowEdit = False
        Me.cPostingDate.Visible = True
        Me.cPostingDate.VisibleIndex = 2
        '
        'cUnitAccountNum
        '
        Me.cUnitAccountNum.Caption = "Unit Account #"
        Me.cUnitAccountNum.FieldName = "AccountNumber"
        Me.cUnitAccountNum.Name = "cUnitAccountNum"
        Me.cUnitAccountNum.OptionsColumn.AllowEdit = False
        Me.cUnitAccountNum.Visible = True
        Me.cUnitAccountNum.VisibleIndex = 3
        '
        'cRefNumber
        '
        Me.cRefNumber.Caption = "Ref #"
        Me.cRefNumber.FieldName = "RefNumber"
        Me.cRefNumber.Name = "cRefNumber"
        Me.cRefNumber.OptionsColumn.AllowEdit = False
        Me.cRefNumber.Visible = True
        Me.cRefNumber.VisibleIndex = 4
        '
        'cOwner
        '
        Me.cOwner.Caption = "Owner"
        Me.cOwner.FieldName = "DisplayName"
        Me.cOwner.Name = "cOwner"
        Me.cOwner.OptionsColumn.AllowEdit = False
        Me.cOwner.Visible = True
        Me.cOwner.VisibleIndex = 5
        '
        'cAmount
        '
        Me.cAmount.AppearanceCell.Options.UseTextOptions = True
        Me.cAmount.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.cAmount.AppearanceHeader.Options.UseTextOptions = True
        Me.cAmount.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.cAmount.Caption = "Amount"
        Me.cAmount.DisplayFormat.FormatString = "c2"
        Me.cAmount.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.cAmount.FieldName = "Amount"
        Me.cAmount.Name = "cAmount"
        Me.cAmount.OptionsColumn.AllowEdit = False
        Me.cAmount.OptionsColumn.AllowMove = False
        Me.cAmount.Visible = True
        Me.cAmount.VisibleIndex = 7
        '
        'cLastName1
        '
        Me.cLastName1.Caption = "LastName1"
        Me.cLastName1.FieldName = "LastName1"
        Me.cLastName1.Name = "cLastName1"
        Me.cLastName1.OptionsColumn.AllowEdit = False
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar5})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.DockWindowTabFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.BarStaticItem2, Me.BarStaticItem3, Me.bbiCheckALl, Me.bbiUncheckALl, Me.bbiReverseChecked, Me.bbiViewBatchReport, Me.bbiShowEntireBatch})
        Me.BarManager1.MaxItemId = 8
        '
        'Bar5
        '
        Me.Bar5.BarName = "Custom 6"
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 0
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCheckALl), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiUncheckALl), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiReverseChecked), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiViewBatchReport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiShowEntireBatch)})
        Me.Bar5.OptionsBar.AllowQuickCustomization = False
        Me.Bar5.OptionsBar.DisableCustomization = True
        Me.Bar5.OptionsBar.DrawDragBorder = False
        Me.Bar5.OptionsBar.UseWholeRow = True
        Me.Bar5.Text = "Custom 6"
        '
        'bbiCheckALl
        '
        Me.bbiCheckALl.AccessibleName = "tsbCheckAll"
        Me.bbiCheckALl.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiCheckALl.Caption = "Check All"
        Me.bbiCheckALl.Hint = "Check All"
        Me.bbiCheckALl.Id = 3
        Me.bbiCheckALl.ImageOptions.Image = CType(resources.GetObject("bbiCheckALl.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiCheckALl.Name = "bbiCheckALl"
        Me.bbiCheckALl.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.bbiCheckALl.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbiUncheckALl
        '
        Me.bbiUncheckALl.AccessibleName = "tsbUncheckAll"
        Me.bbiUncheckALl.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiUncheckALl.Caption = "Uncheck All"
        Me.bbiUncheckALl.Hint = "Uncheck All"
        Me.bbiUncheckALl.Id = 4
        Me.bbiUncheckALl.ImageOptions.Image = CType(resources.GetObject("bbiUncheckALl.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiUncheckALl.Name = "bbiUncheckALl"
        Me.bbiUncheckALl.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.bbiUncheckALl.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbiReverseChecked
        '
        Me.bbiReverseChecked.AccessibleName = "tsbReverseChecked"
        Me.bbiReverseChecked.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiReverseChecked.Caption = "Reverse All Checked Transactions"
        Me.bbiReverseChecked.Enabled = False
        Me.bbiReverseChecked.Hint = "Reverse All Checked Transactions"
        Me.bbiReverseChecked.Id = 1
        Me.bbiReverseChecked.ImageOptions.Image = CType(resources.GetObject("bbiReverseChecked.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiReverseChecked.ImageOptions.ImageUri.Uri = "Reset"
        Me.bbiReverseChecked.Name = "bbiReverseChecked"
        Me.bbiReverseChecked.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiViewBatchReport
        '
        Me.bbiViewBatchReport.AccessibleName = "tsbViewBatchReport"
        Me.bbiViewBatchReport.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiViewBatchReport.Caption = "View Batch Report"
        Me.bbiViewBatchReport.Hint = "View Batch Report"
        Me.bbiViewBatchReport.Id = 0
        Me.bbiViewBatchReport.ImageOptions.Image = CType(resources.GetObject("bbiViewBatchReport.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiViewBatchReport.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiViewBatchReport.Name = "bbiViewBatchReport"
        Me.bbiViewBatchReport.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiShowEntireBatch
        '
        Me.bbiShowEntireBatch.AccessibleName = "tsbShowEntireBatch"
        Me.bbiShowEntireBatch.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiShowEntireBatch.Caption = "Show Entire Batch"
        Me.bbiShowEntireBatch.Hint = "Show Entire Batch"
        Me.bbiShowEntireBatch.Id = 2
        Me.bbiShowEntireBatch.ImageOptions.Image = CType(resources.GetObject("bbiShowEntireBatch.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiShowEntireBatch.ImageOptions.ImageUri.Uri = "Find"
        Me.bbiShowEntireBatch.Name = "bbiShowEntireBatch"
        Me.bbiShowEntireBatch.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1182, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 683)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1182, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 652)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1182, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 652)
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AccessibleName = "sbMain"
        Me.BarStaticItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Hint = Nothing
        Me.BarStaticItem1.Id = 5
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AccessibleName = "sbCount"
        Me.BarStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.Hint = Nothing
        Me.BarStaticItem2.Id = 6
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.AccessibleName = "sbAmount"
        Me.BarStaticItem3.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarStaticItem3.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem3.Hint = Nothing
        Me.BarStaticItem3.Id = 7
        Me.BarStaticItem3.Name = "BarStaticItem3"
        Me.BarStaticItem3.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'lblText
        '
        Me.lblText.AutoEllipsis = True
        Me.lblText.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(0, 0)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(970, 23)
        Me.lblText.TabIndex = 3
        Me.lblText.Text = "Batch Information"
        '
        'colCheck
        '
        Me.colCheck.HeaderText = "Select"
        Me.colCheck.MinimumWidth = 20
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 20
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        '
        'colUnitAccountNum
        '
        Me.colUnitAccountNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnitAccountNum.HeaderText = "Unit Account #"
        Me.colUnitAccountNum.Name = "colUnitAccountNum"
        Me.colUnitAccountNum.ReadOnly = True
        '
        'colRefNumber
        '
        Me.colRefNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colRefNumber.HeaderText = "Ref #"
        Me.colRefNumber.Name = "colRefNumber"
        Me.colRefNumber.ReadOnly = True
        '
        'colOwner
        '
        Me.colOwner.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOwner.HeaderText = "Owner"
        Me.colOwner.Name = "colOwner"
        Me.colOwner.ReadOnly = True
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        '
        'colLastName1
        '
        Me.colLastName1.HeaderText = ""
        Me.colLastName1.Name = "colLastName1"
        Me.colLastName1.Visible = False
        Me.colLastName1.Width = 19
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbMain, Me.sbCount, Me.sbAmount})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 661)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(1182, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbMain
        '
        Me.sbMain.AutoSize = False
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Size = New System.Drawing.Size(1167, 17)
        Me.sbMain.Spring = True
        Me.sbMain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sbCount
        '
        Me.sbCount.Name = "sbCount"
        Me.sbCount.Size = New System.Drawing.Size(0, 17)
        Me.sbCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'sbAmount
        '
        Me.sbAmount.Name = "sbAmount"
        Me.sbAmount.Size = New System.Drawing.Size(0, 17)
        Me.sbAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PropertiesHS.png")
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'frmBatchViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1182, 683)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBatchViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Batch Viewer"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
