Partial Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyViewer))
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.bwDelinquencyLog = New System.ComponentModel.BackgroundWorker()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblViewType = New System.Windows.Forms.Label()
        Me.dgSimple = New ControlsLib.BMDataGridView()
        Me.gvSimple = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dgComplex = New ControlsLib.BMDataGridView()
        Me.gvComplex = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar4 = New DevExpress.XtraBars.Bar()
        Me.bbsbMain = New DevExpress.XtraBars.BarStaticItem()
        Me.bbsbMain2 = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar5 = New DevExpress.XtraBars.Bar()
        Me.bbiNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiAutoLoadTSB = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiExportToExcelTSB = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiMiscFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiReload = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSwitchView = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar6 = New DevExpress.XtraBars.Bar()
        Me.bbiReportToolStripMenuItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbiExportToExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem18 = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenu2 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.bbiAutoLoad = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiExcludeHome = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem21 = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenu3 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbiMiscellaneousToolStripMenuItem = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiResetFilters = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.bbpbMain = New DevExpress.XtraBars.BarEditItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelinquencyLogTSB = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelinquencyLog = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem16 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDisplayColums = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelViewerHelp = New DevExpress.XtraBars.BarButtonItem()
        Me.pbDelViewerHelp = New System.Windows.Forms.PictureBox()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSimple, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSimple, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgComplex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvComplex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDelViewerHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.TransparentColor = System.Drawing.Color.Magenta
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'bwDelinquencyLog
        '
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "")
        Me.ImageList2.Images.SetKeyName(5, "")
        Me.ImageList2.Images.SetKeyName(6, "document.png")
        Me.ImageList2.Images.SetKeyName(7, "userAccounts.bmp")
        '
        'Timer1
        '
        '
        'lblViewType
        '
        Me.lblViewType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblViewType.AutoSize = True
        Me.lblViewType.BackColor = System.Drawing.Color.Transparent
        Me.lblViewType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblViewType.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblViewType.Location = New System.Drawing.Point(960, 42)
        Me.lblViewType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblViewType.Name = "lblViewType"
        Me.lblViewType.Size = New System.Drawing.Size(142, 32)
        Me.lblViewType.TabIndex = 45
        Me.lblViewType.Text = "Simple View"
        '
        'dgSimple
        '
        Me.dgSimple.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSimple.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgSimple.ExtraViewSettingsString = ""
        Me.dgSimple.Location = New System.Drawing.Point(0, 0)
        Me.dgSimple.MainView = Me.gvSimple
        Me.dgSimple.ManualLoading = False
        Me.dgSimple.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgSimple.Name = "dgSimple"
        Me.dgSimple.Size = New System.Drawing.Size(1188, 860)
        Me.dgSimple.TabIndex = 46
        Me.dgSimple.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSimple})
        Me.dgSimple.ViewSettingsFolderName = "Caliber"
        '
        'gvSimple
        '
        Me.gvSimple.ActiveFilterEnabled = False
        Me.gvSimple.ChildGridLevelName = "Items"
        Me.gvSimple.DetailHeight = 525
        Me.gvSimple.FixedLineWidth = 3
        Me.gvSimple.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvSimple.GridControl = Me.dgSimple
        Me.gvSimple.Name = "gvSimple"
        Me.gvSimple.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSimple.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSimple.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSimple.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSimple.OptionsBehavior.Editable = False
        Me.gvSimple.OptionsCustomization.AllowFilter = False
        Me.gvSimple.OptionsCustomization.AllowGroup = False
        Me.gvSimple.OptionsDetail.DetailMode = DevExpress.XtraGrid.Views.Grid.DetailMode.Embedded
        Me.gvSimple.OptionsDetail.EnableDetailToolTip = True
        Me.gvSimple.OptionsDetail.ShowDetailTabs = False
        Me.gvSimple.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSimple.OptionsSelection.UseIndicatorForSelection = False
        Me.gvSimple.OptionsView.ColumnAutoWidth = False
        Me.gvSimple.OptionsView.EnableAppearanceOddRow = True
        Me.gvSimple.OptionsView.ShowDetailButtons = False
        Me.gvSimple.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvSimple.OptionsView.ShowGroupPanel = False
        Me.gvSimple.OptionsView.ShowIndicator = False
        Me.gvSimple.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSimple.RowHeight = 33
        '
        'dgComplex
        '
        Me.dgComplex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgComplex.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgComplex.ExtraViewSettingsString = ""
        Me.dgComplex.Location = New System.Drawing.Point(0, 0)
        Me.dgComplex.MainView = Me.gvComplex
        Me.dgComplex.ManualLoading = False
        Me.dgComplex.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgComplex.Name = "dgComplex"
        Me.dgComplex.Size = New System.Drawing.Size(1188, 860)
        Me.dgComplex.TabIndex = 47
        Me.dgComplex.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvComplex})
        Me.dgComplex.ViewSettingsFolderName = "Caliber"
        '
        'gvComplex
        '
        Me.gvComplex.ActiveFilterEnabled = False
        Me.gvComplex.ChildGridLevelName = "Items"
        Me.gvComplex.DetailHeight = 525
        Me.gvComplex.FixedLineWidth = 3
        Me.gvComplex.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvComplex.GridControl = Me.dgComplex
        Me.gvComplex.Name = "gvComplex"
        Me.gvComplex.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvComplex.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvComplex.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvComplex.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvComplex.OptionsBehavior.Editable = False
        Me.gvComplex.OptionsCustomization.AllowFilter = False
        Me.gvComplex.OptionsCustomization.AllowGroup = False
        Me.gvComplex.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvComplex.OptionsSelection.UseIndicatorForSelection = False
        Me.gvComplex.OptionsView.EnableAppearanceOddRow = True
        Me.gvComplex.OptionsView.ShowGroupPanel = False
        Me.gvComplex.OptionsView.ShowIndicator = False
        Me.gvComplex.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvComplex.RowHeight = 33
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar4, Me.Bar5, Me.Bar6})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbsbMain, Me.bbpbMain, Me.bbsbMain2, Me.bbiNew, Me.bbiEdit, Me.bbiDelete, Me.bbiAutoLoadTSB, Me.BarButtonItem5, Me.bbiDelinquencyLogTSB, Me.bbiExportToExcelTSB, Me.bbiMiscFilter, Me.bbiReload, Me.bbiSwitchView, Me.bbiDelinquencyLog, Me.bbiExportToExcel, Me.bbiReportToolStripMenuItem, Me.bbiAutoLoad, Me.bbiExcludeHome, Me.BarSubItem1, Me.BarButtonItem16, Me.bbiDisplayColums, Me.BarButtonItem18, Me.bbiMiscellaneousToolStripMenuItem, Me.bbiResetFilters, Me.BarButtonItem21, Me.BarButtonItem1, Me.bbiDelViewerHelp})
        Me.BarManager1.MainMenu = Me.Bar6
        Me.BarManager1.MaxItemId = 27
        Me.BarManager1.StatusBar = Me.Bar4
        '
        'Bar4
        '
        Me.Bar4.BarName = "Custom 5"
        Me.Bar4.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar4.DockCol = 0
        Me.Bar4.DockRow = 0
        Me.Bar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbsbMain), New DevExpress.XtraBars.LinkPersistInfo(Me.bbsbMain2)})
        Me.Bar4.OptionsBar.AllowQuickCustomization = False
        Me.Bar4.OptionsBar.DrawDragBorder = False
        Me.Bar4.OptionsBar.UseWholeRow = True
        Me.Bar4.Text = "Custom 5"
        '
        'bbsbMain
        '
        Me.bbsbMain.AccessibleName = "sbMain"
        Me.bbsbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbsbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.bbsbMain.Hint = Nothing
        Me.bbsbMain.Id = 16
        Me.bbsbMain.Name = "bbsbMain"
        Me.bbsbMain.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbsbMain2
        '
        Me.bbsbMain2.AccessibleName = "sbMain2"
        Me.bbsbMain2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbsbMain2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.bbsbMain2.Hint = Nothing
        Me.bbsbMain2.Id = 18
        Me.bbsbMain2.Name = "bbsbMain2"
        Me.bbsbMain2.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'Bar5
        '
        Me.Bar5.BarName = "Custom 6"
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 1
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNew), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAutoLoadTSB, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiExportToExcelTSB), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiMiscFilter, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiReload, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSwitchView)})
        Me.Bar5.OptionsBar.AllowQuickCustomization = False
        Me.Bar5.OptionsBar.DisableCustomization = True
        Me.Bar5.OptionsBar.DrawDragBorder = False
        Me.Bar5.OptionsBar.UseWholeRow = True
        Me.Bar5.Text = "Custom 6"
        '
        'bbiNew
        '
        Me.bbiNew.AccessibleName = "tsbNew"
        Me.bbiNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiNew.Caption = "New Delinquency"
        Me.bbiNew.Enabled = False
        Me.bbiNew.Hint = "New Delinquency"
        Me.bbiNew.Id = 7
        Me.bbiNew.ImageOptions.Image = CType(resources.GetObject("bbiNew.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiNew.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiNew.Name = "bbiNew"
        Me.bbiNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiEdit
        '
        Me.bbiEdit.AccessibleName = "tsbEdit"
        Me.bbiEdit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiEdit.Caption = "Edit Delinquency"
        Me.bbiEdit.Enabled = False
        Me.bbiEdit.Hint = "Edit Delinquency"
        Me.bbiEdit.Id = 8
        Me.bbiEdit.ImageOptions.Image = CType(resources.GetObject("bbiEdit.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEdit.Name = "bbiEdit"
        Me.bbiEdit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiDelete
        '
        Me.bbiDelete.AccessibleName = "tsbDelete"
        Me.bbiDelete.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiDelete.Caption = "Delete Delinquency"
        Me.bbiDelete.Enabled = False
        Me.bbiDelete.Hint = "Delete Delinquency"
        Me.bbiDelete.Id = 9
        Me.bbiDelete.ImageOptions.Image = CType(resources.GetObject("bbiDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        Me.bbiDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiAutoLoadTSB
        '
        Me.bbiAutoLoadTSB.AccessibleName = "tsbAutoLoad"
        Me.bbiAutoLoadTSB.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiAutoLoadTSB.Caption = "Auto Load"
        Me.bbiAutoLoadTSB.Hint = "Auto Load"
        Me.bbiAutoLoadTSB.Id = 10
        Me.bbiAutoLoadTSB.ImageOptions.Image = CType(resources.GetObject("bbiAutoLoadTSB.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiAutoLoadTSB.ImageOptions.ImageUri.Uri = "Redo"
        Me.bbiAutoLoadTSB.Name = "bbiAutoLoadTSB"
        Me.bbiAutoLoadTSB.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiExportToExcelTSB
        '
        Me.bbiExportToExcelTSB.AccessibleName = "tsbExportToExcel"
        Me.bbiExportToExcelTSB.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiExportToExcelTSB.Caption = "Export To Excel"
        Me.bbiExportToExcelTSB.Hint = "Export To Excel"
        Me.bbiExportToExcelTSB.Id = 12
        Me.bbiExportToExcelTSB.ImageOptions.Image = CType(resources.GetObject("bbiExportToExcelTSB.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiExportToExcelTSB.Name = "bbiExportToExcelTSB"
        Me.bbiExportToExcelTSB.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiMiscFilter
        '
        Me.bbiMiscFilter.AccessibleName = "tsbMiscFilter"
        Me.bbiMiscFilter.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiMiscFilter.Caption = "Miscellaneous Filters"
        Me.bbiMiscFilter.Hint = "Miscellaneous Filters"
        Me.bbiMiscFilter.Id = 13
        Me.bbiMiscFilter.ImageOptions.Image = CType(resources.GetObject("bbiMiscFilter.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiMiscFilter.ImageOptions.ImageUri.Uri = "Filter"
        Me.bbiMiscFilter.Name = "bbiMiscFilter"
        Me.bbiMiscFilter.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiReload
        '
        Me.bbiReload.AccessibleName = "tsbReload"
        Me.bbiReload.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiReload.Caption = "Reload"
        Me.bbiReload.Hint = "Reload"
        Me.bbiReload.Id = 14
        Me.bbiReload.ImageOptions.Image = CType(resources.GetObject("bbiReload.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiReload.ImageOptions.ImageUri.Uri = "Refresh"
        Me.bbiReload.Name = "bbiReload"
        Me.bbiReload.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiSwitchView
        '
        Me.bbiSwitchView.AccessibleName = "tsbSwitchView"
        Me.bbiSwitchView.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiSwitchView.Caption = "Switch to Simple View"
        Me.bbiSwitchView.Hint = "Switch to Simple View"
        Me.bbiSwitchView.Id = 15
        Me.bbiSwitchView.ImageOptions.Image = CType(resources.GetObject("bbiSwitchView.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiSwitchView.Name = "bbiSwitchView"
        Me.bbiSwitchView.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'Bar6
        '
        Me.Bar6.BarName = "Custom 7"
        Me.Bar6.DockCol = 0
        Me.Bar6.DockRow = 0
        Me.Bar6.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar6.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiReportToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem18), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem21)})
        Me.Bar6.OptionsBar.AllowQuickCustomization = False
        Me.Bar6.OptionsBar.DisableCustomization = True
        Me.Bar6.OptionsBar.DrawDragBorder = False
        Me.Bar6.OptionsBar.MultiLine = True
        Me.Bar6.OptionsBar.UseWholeRow = True
        Me.Bar6.Text = "Custom 7"
        '
        'bbiReportToolStripMenuItem
        '
        Me.bbiReportToolStripMenuItem.AccessibleName = "ReportToolStripMenuItem"
        Me.bbiReportToolStripMenuItem.ActAsDropDown = True
        Me.bbiReportToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiReportToolStripMenuItem.AllowDrawArrow = False
        Me.bbiReportToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.bbiReportToolStripMenuItem.Caption = "Report"
        Me.bbiReportToolStripMenuItem.DropDownControl = Me.PopupMenu1
        Me.bbiReportToolStripMenuItem.Hint = Nothing
        Me.bbiReportToolStripMenuItem.Id = 0
        Me.bbiReportToolStripMenuItem.Name = "bbiReportToolStripMenuItem"
        Me.bbiReportToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiExportToExcel, True)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'bbiExportToExcel
        '
        Me.bbiExportToExcel.AccessibleName = "ExportToExcelToolStripMenuItem"
        Me.bbiExportToExcel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiExportToExcel.Caption = "Export to Excel"
        Me.bbiExportToExcel.Hint = Nothing
        Me.bbiExportToExcel.Id = 2
        Me.bbiExportToExcel.Name = "bbiExportToExcel"
        Me.bbiExportToExcel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem18
        '
        Me.BarButtonItem18.AccessibleName = "SettingsToolStripMenuItem"
        Me.BarButtonItem18.ActAsDropDown = True
        Me.BarButtonItem18.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem18.AllowDrawArrow = False
        Me.BarButtonItem18.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem18.Caption = "Settings"
        Me.BarButtonItem18.DropDownControl = Me.PopupMenu2
        Me.BarButtonItem18.Hint = Nothing
        Me.BarButtonItem18.Id = 23
        Me.BarButtonItem18.Name = "BarButtonItem18"
        Me.BarButtonItem18.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'PopupMenu2
        '
        Me.PopupMenu2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1)})
        Me.PopupMenu2.Manager = Me.BarManager1
        Me.PopupMenu2.Name = "PopupMenu2"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.AccessibleName = "AutoLoadToolStripMenuItemBase"
        Me.BarSubItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarSubItem1.Caption = "Auto Load"
        Me.BarSubItem1.Hint = Nothing
        Me.BarSubItem1.Id = 20
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAutoLoad), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiExcludeHome)})
        Me.BarSubItem1.Name = "BarSubItem1"
        Me.BarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiAutoLoad
        '
        Me.bbiAutoLoad.AccessibleName = "AutoLoadToolStripMenuItem1"
        Me.bbiAutoLoad.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiAutoLoad.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiAutoLoad.Caption = "Auto Load"
        Me.bbiAutoLoad.Hint = Nothing
        Me.bbiAutoLoad.Id = 3
        Me.bbiAutoLoad.Name = "bbiAutoLoad"
        Me.bbiAutoLoad.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiExcludeHome
        '
        Me.bbiExcludeHome.AccessibleName = "ExcludeHomeLevelFromAutoLoadToolStripMenuItem"
        Me.bbiExcludeHome.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiExcludeHome.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiExcludeHome.Caption = "Exclude Home Level From Auto Load"
        Me.bbiExcludeHome.Hint = Nothing
        Me.bbiExcludeHome.Id = 21
        Me.bbiExcludeHome.Name = "bbiExcludeHome"
        Me.bbiExcludeHome.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem21
        '
        Me.BarButtonItem21.AccessibleName = "FiltersToolStripMenuItem"
        Me.BarButtonItem21.ActAsDropDown = True
        Me.BarButtonItem21.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem21.AllowDrawArrow = False
        Me.BarButtonItem21.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem21.Caption = "Filters"
        Me.BarButtonItem21.DropDownControl = Me.PopupMenu3
        Me.BarButtonItem21.Hint = Nothing
        Me.BarButtonItem21.Id = 24
        Me.BarButtonItem21.Name = "BarButtonItem21"
        Me.BarButtonItem21.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'PopupMenu3
        '
        Me.PopupMenu3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiMiscellaneousToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiResetFilters, True)})
        Me.PopupMenu3.Manager = Me.BarManager1
        Me.PopupMenu3.Name = "PopupMenu3"
        '
        'bbiMiscellaneousToolStripMenuItem
        '
        Me.bbiMiscellaneousToolStripMenuItem.AccessibleName = "MiscellaneousToolStripMenuItem"
        Me.bbiMiscellaneousToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiMiscellaneousToolStripMenuItem.Caption = "Miscellaneous"
        Me.bbiMiscellaneousToolStripMenuItem.Hint = Nothing
        Me.bbiMiscellaneousToolStripMenuItem.Id = 5
        Me.bbiMiscellaneousToolStripMenuItem.Name = "bbiMiscellaneousToolStripMenuItem"
        Me.bbiMiscellaneousToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiResetFilters
        '
        Me.bbiResetFilters.AccessibleName = "ResetFiltersToolStripMenuItem"
        Me.bbiResetFilters.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiResetFilters.Caption = "Reset Filters"
        Me.bbiResetFilters.Hint = Nothing
        Me.bbiResetFilters.Id = 6
        Me.bbiResetFilters.Name = "bbiResetFilters"
        Me.bbiResetFilters.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1188, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 860)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1188, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 860)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1188, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 860)
        '
        'bbpbMain
        '
        Me.bbpbMain.AccessibleName = "pbMain"
        Me.bbpbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbpbMain.Edit = Me.RepositoryItemProgressBar1
        Me.bbpbMain.EditValue = 0
        Me.bbpbMain.Hint = Nothing
        Me.bbpbMain.Id = 17
        Me.bbpbMain.Name = "bbpbMain"
        Me.bbpbMain.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.AccessibleName = "tsbShowGridLines"
        Me.BarButtonItem5.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem5.Caption = "Show Gridlines"
        Me.BarButtonItem5.Hint = "Show Gridlines"
        Me.BarButtonItem5.Id = 19
        Me.BarButtonItem5.ImageOptions.Image = CType(resources.GetObject("BarButtonItem5.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem5.Name = "BarButtonItem5"
        Me.BarButtonItem5.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiDelinquencyLogTSB
        '
        Me.bbiDelinquencyLogTSB.AccessibleName = "tsbDelinquencyLog"
        Me.bbiDelinquencyLogTSB.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiDelinquencyLogTSB.Caption = "Delinquency Log"
        Me.bbiDelinquencyLogTSB.Hint = "Delinquency Log"
        Me.bbiDelinquencyLogTSB.Id = 11
        Me.bbiDelinquencyLogTSB.ImageOptions.Image = CType(resources.GetObject("bbiDelinquencyLogTSB.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiDelinquencyLogTSB.Name = "bbiDelinquencyLogTSB"
        Me.bbiDelinquencyLogTSB.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiDelinquencyLog
        '
        Me.bbiDelinquencyLog.AccessibleName = "ViolationLogToolStripMenuItem"
        Me.bbiDelinquencyLog.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiDelinquencyLog.Caption = "Delinquency Log"
        Me.bbiDelinquencyLog.Hint = Nothing
        Me.bbiDelinquencyLog.Id = 1
        Me.bbiDelinquencyLog.Name = "bbiDelinquencyLog"
        Me.bbiDelinquencyLog.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem16
        '
        Me.BarButtonItem16.AccessibleName = "ShowGridLinesToolStripMenuItem"
        Me.BarButtonItem16.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem16.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem16.Caption = "Show Grid Lines"
        Me.BarButtonItem16.Hint = Nothing
        Me.BarButtonItem16.Id = 22
        Me.BarButtonItem16.Name = "BarButtonItem16"
        Me.BarButtonItem16.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiDisplayColums
        '
        Me.bbiDisplayColums.AccessibleName = "DisplayColumnsToolStripMenuItem"
        Me.bbiDisplayColums.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiDisplayColums.Caption = "Display Columns..."
        Me.bbiDisplayColums.Hint = Nothing
        Me.bbiDisplayColums.Id = 4
        Me.bbiDisplayColums.Name = "bbiDisplayColums"
        Me.bbiDisplayColums.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 25
        Me.BarButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'bbiDelViewerHelp
        '
        Me.bbiDelViewerHelp.Caption = "Help"
        Me.bbiDelViewerHelp.Id = 26
        Me.bbiDelViewerHelp.ImageOptions.Image = CType(resources.GetObject("bbiDelViewerHelp.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiDelViewerHelp.ImageOptions.LargeImage = CType(resources.GetObject("bbiDelViewerHelp.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiDelViewerHelp.Name = "bbiDelViewerHelp"
        '
        'pbDelViewerHelp
        '
        Me.pbDelViewerHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbDelViewerHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbDelViewerHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbDelViewerHelp.Image = My.Resources.Resources.infoIcon
        Me.pbDelViewerHelp.Location = New System.Drawing.Point(1160, 4)
        Me.pbDelViewerHelp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pbDelViewerHelp.Name = "pbDelViewerHelp"
        Me.pbDelViewerHelp.Size = New System.Drawing.Size(17, 17)
        Me.pbDelViewerHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbDelViewerHelp.TabIndex = 125
        Me.pbDelViewerHelp.TabStop = False
        Me.pbDelViewerHelp.Tag = "77"
        '
        'frmDelinquencyViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.pbDelViewerHelp)
        Me.Controls.Add(Me.dgComplex)
        Me.Controls.Add(Me.dgSimple)
        Me.Controls.Add(Me.lblViewType)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmDelinquencyViewer"
        Me.Size = New System.Drawing.Size(1188, 860)
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSimple, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSimple, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgComplex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvComplex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDelViewerHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
