Partial Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXViolationViewer))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowGridLines = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbViolationLog = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbExportToExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDateFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbStatusFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbMiscFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbBulkPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRunBulkPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbReload = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.ReportToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.ViolationLogToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.ExportToExcelToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.SettingsToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.AutoLoadToolStripMenuItemBase = New DevExpress.XtraBars.BarSubItem()
        Me.AutoLoadToolStripMenuItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.AutoLoadAtHomeLevelToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.ShowGridLinesToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.DisplayColumnsToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.AllowClosedItemsToBeBulkPrintedToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.SortByNameToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.FiltersToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.DateRangeToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.StatusToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.MiscellaneousToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.ResetFiltersToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.BulkPrintToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.BulkPrintModeToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.RunToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.BtnViolationSuiteManager = New DevExpress.XtraBars.BarButtonItem()
        Me.StatusBar1 = New DevExpress.XtraBars.Bar()
        Me.sbMain = New DevExpress.XtraBars.BarStaticItem()
        Me.sbMain2 = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarSubItem6 = New DevExpress.XtraBars.BarSubItem()
        Me.tsbAutoLoad = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.gcMain = New ControlsLib.BMDataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseSelectedViolationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.WhyIsThisItemRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMassAdvance = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pd = New System.Windows.Forms.PrintDialog()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.StatusBar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ReportToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.FiltersToolStripMenuItem, Me.BulkPrintToolStripMenuItem, Me.ViolationLogToolStripMenuItem, Me.BarSubItem6, Me.ExportToExcelToolStripMenuItem, Me.AutoLoadToolStripMenuItemBase, Me.AutoLoadToolStripMenuItem1, Me.AutoLoadAtHomeLevelToolStripMenuItem, Me.ShowGridLinesToolStripMenuItem, Me.DisplayColumnsToolStripMenuItem, Me.AllowClosedItemsToBeBulkPrintedToolStripMenuItem, Me.DateRangeToolStripMenuItem, Me.StatusToolStripMenuItem, Me.MiscellaneousToolStripMenuItem, Me.ResetFiltersToolStripMenuItem, Me.BulkPrintModeToolStripMenuItem, Me.RunToolStripMenuItem, Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.tsbAutoLoad, Me.tsbShowGridLines, Me.tsbViolationLog, Me.tsbExportToExcel, Me.tsbDateFilter, Me.tsbStatusFilter, Me.tsbMiscFilter, Me.tsbBulkPrint, Me.tsbRunBulkPrint, Me.tsbReload, Me.sbMain, Me.sbMain2, Me.BarSubItem1, Me.BarSubItem2, Me.BarSubItem3, Me.SortByNameToolStripMenuItem, Me.BtnViolationSuiteManager})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 41
        Me.BarManager1.StatusBar = Me.StatusBar1
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowGridLines, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViolationLog, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbExportToExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDateFilter, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbStatusFilter), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbMiscFilter), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbBulkPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRunBulkPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbReload, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "New Violation"
        Me.tsbNew.Id = 19
        Me.tsbNew.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNew.ImageOptions.LargeImage = CType(resources.GetObject("tsbNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Violation"
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Id = 20
        Me.tsbEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEdit.ImageOptions.LargeImage = CType(resources.GetObject("tsbEdit.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Violation"
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Id = 21
        Me.tsbDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsbDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbShowGridLines
        '
        Me.tsbShowGridLines.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbShowGridLines.Caption = "Show Grid Lines"
        Me.tsbShowGridLines.Id = 23
        Me.tsbShowGridLines.ImageOptions.Image = CType(resources.GetObject("tsbShowGridLines.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbShowGridLines.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowGridLines.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbShowGridLines.Name = "tsbShowGridLines"
        '
        'tsbViolationLog
        '
        Me.tsbViolationLog.Caption = "Violation Log"
        Me.tsbViolationLog.Id = 24
        Me.tsbViolationLog.ImageOptions.Image = CType(resources.GetObject("tsbViolationLog.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbViolationLog.ImageOptions.LargeImage = CType(resources.GetObject("tsbViolationLog.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbViolationLog.Name = "tsbViolationLog"
        '
        'tsbExportToExcel
        '
        Me.tsbExportToExcel.Caption = "Export to Excel"
        Me.tsbExportToExcel.Id = 25
        Me.tsbExportToExcel.ImageOptions.Image = CType(resources.GetObject("tsbExportToExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbExportToExcel.Name = "tsbExportToExcel"
        '
        'tsbDateFilter
        '
        Me.tsbDateFilter.Caption = "Date Filters"
        Me.tsbDateFilter.Id = 26
        Me.tsbDateFilter.ImageOptions.ImageUri.Uri = "Today"
        Me.tsbDateFilter.ImageOptions.LargeImage = CType(resources.GetObject("tsbDateFilter.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDateFilter.Name = "tsbDateFilter"
        '
        'tsbStatusFilter
        '
        Me.tsbStatusFilter.Caption = "Status Filters"
        Me.tsbStatusFilter.Id = 27
        Me.tsbStatusFilter.ImageOptions.Image = CType(resources.GetObject("tsbStatusFilter.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbStatusFilter.Name = "tsbStatusFilter"
        '
        'tsbMiscFilter
        '
        Me.tsbMiscFilter.Caption = "Miscellaneous Filters"
        Me.tsbMiscFilter.Id = 28
        Me.tsbMiscFilter.ImageOptions.ImageUri.Uri = "Filter"
        Me.tsbMiscFilter.ImageOptions.LargeImage = CType(resources.GetObject("tsbMiscFilter.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbMiscFilter.Name = "tsbMiscFilter"
        '
        'tsbBulkPrint
        '
        Me.tsbBulkPrint.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbBulkPrint.Caption = "Bulk Print"
        Me.tsbBulkPrint.Id = 29
        Me.tsbBulkPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbBulkPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbBulkPrint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbBulkPrint.Name = "tsbBulkPrint"
        '
        'tsbRunBulkPrint
        '
        Me.tsbRunBulkPrint.Caption = "Run Bulk Print"
        Me.tsbRunBulkPrint.Id = 30
        Me.tsbRunBulkPrint.ImageOptions.Image = CType(resources.GetObject("tsbRunBulkPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRunBulkPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbRunBulkPrint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRunBulkPrint.Name = "tsbRunBulkPrint"
        '
        'tsbReload
        '
        Me.tsbReload.Caption = "Reload"
        Me.tsbReload.Id = 31
        Me.tsbReload.ImageOptions.Image = CType(resources.GetObject("tsbReload.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbReload.ImageOptions.LargeImage = CType(resources.GetObject("tsbReload.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbReload.Name = "tsbReload"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ReportToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.SettingsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.FiltersToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.BulkPrintToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnViolationSuiteManager)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.ReportToolStripMenuItem.Caption = "Report"
        Me.ReportToolStripMenuItem.Id = 0
        Me.ReportToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ViolationLogToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ExportToExcelToolStripMenuItem, True)})
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        '
        'ViolationLogToolStripMenuItem
        '
        Me.ViolationLogToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.ViolationLogToolStripMenuItem.Caption = "Violation Log"
        Me.ViolationLogToolStripMenuItem.Id = 4
        Me.ViolationLogToolStripMenuItem.Name = "ViolationLogToolStripMenuItem"
        '
        'ExportToExcelToolStripMenuItem
        '
        Me.ExportToExcelToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.ExportToExcelToolStripMenuItem.Caption = "Export to Excel"
        Me.ExportToExcelToolStripMenuItem.Id = 6
        Me.ExportToExcelToolStripMenuItem.Name = "ExportToExcelToolStripMenuItem"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.SettingsToolStripMenuItem.Caption = "Settings"
        Me.SettingsToolStripMenuItem.Id = 1
        Me.SettingsToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.AutoLoadToolStripMenuItemBase), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowGridLinesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.DisplayColumnsToolStripMenuItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.AllowClosedItemsToBeBulkPrintedToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.SortByNameToolStripMenuItem)})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        '
        'AutoLoadToolStripMenuItemBase
        '
        Me.AutoLoadToolStripMenuItemBase.Caption = "Auto Load"
        Me.AutoLoadToolStripMenuItemBase.Id = 7
        Me.AutoLoadToolStripMenuItemBase.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.AutoLoadToolStripMenuItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.AutoLoadAtHomeLevelToolStripMenuItem)})
        Me.AutoLoadToolStripMenuItemBase.Name = "AutoLoadToolStripMenuItemBase"
        '
        'AutoLoadToolStripMenuItem1
        '
        Me.AutoLoadToolStripMenuItem1.Caption = "Auto Load"
        Me.AutoLoadToolStripMenuItem1.Id = 8
        Me.AutoLoadToolStripMenuItem1.Name = "AutoLoadToolStripMenuItem1"
        '
        'AutoLoadAtHomeLevelToolStripMenuItem
        '
        Me.AutoLoadAtHomeLevelToolStripMenuItem.Caption = "Exclude Home Level From Auto Load"
        Me.AutoLoadAtHomeLevelToolStripMenuItem.Id = 9
        Me.AutoLoadAtHomeLevelToolStripMenuItem.Name = "AutoLoadAtHomeLevelToolStripMenuItem"
        '
        'ShowGridLinesToolStripMenuItem
        '
        Me.ShowGridLinesToolStripMenuItem.Caption = "Show Grid Lines"
        Me.ShowGridLinesToolStripMenuItem.Id = 10
        Me.ShowGridLinesToolStripMenuItem.Name = "ShowGridLinesToolStripMenuItem"
        '
        'DisplayColumnsToolStripMenuItem
        '
        Me.DisplayColumnsToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.DisplayColumnsToolStripMenuItem.Caption = "Display Columns..."
        Me.DisplayColumnsToolStripMenuItem.Id = 11
        Me.DisplayColumnsToolStripMenuItem.Name = "DisplayColumnsToolStripMenuItem"
        Me.DisplayColumnsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'AllowClosedItemsToBeBulkPrintedToolStripMenuItem
        '
        Me.AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Caption = "Allow Closed Items to be Bulk Printed"
        Me.AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Id = 12
        Me.AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Name = "AllowClosedItemsToBeBulkPrintedToolStripMenuItem"
        '
        'SortByNameToolStripMenuItem
        '
        Me.SortByNameToolStripMenuItem.Caption = "Sort by Street Name"
        Me.SortByNameToolStripMenuItem.Id = 39
        Me.SortByNameToolStripMenuItem.Name = "SortByNameToolStripMenuItem"
        '
        'FiltersToolStripMenuItem
        '
        Me.FiltersToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.FiltersToolStripMenuItem.Caption = "Filters"
        Me.FiltersToolStripMenuItem.Id = 2
        Me.FiltersToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.DateRangeToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.StatusToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.MiscellaneousToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ResetFiltersToolStripMenuItem, True)})
        Me.FiltersToolStripMenuItem.Name = "FiltersToolStripMenuItem"
        '
        'DateRangeToolStripMenuItem
        '
        Me.DateRangeToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.DateRangeToolStripMenuItem.Caption = "Date Range"
        Me.DateRangeToolStripMenuItem.Id = 13
        Me.DateRangeToolStripMenuItem.Name = "DateRangeToolStripMenuItem"
        '
        'StatusToolStripMenuItem
        '
        Me.StatusToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.StatusToolStripMenuItem.Caption = "Status"
        Me.StatusToolStripMenuItem.Id = 14
        Me.StatusToolStripMenuItem.Name = "StatusToolStripMenuItem"
        '
        'MiscellaneousToolStripMenuItem
        '
        Me.MiscellaneousToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.MiscellaneousToolStripMenuItem.Caption = "Miscellaneous"
        Me.MiscellaneousToolStripMenuItem.Id = 15
        Me.MiscellaneousToolStripMenuItem.Name = "MiscellaneousToolStripMenuItem"
        '
        'ResetFiltersToolStripMenuItem
        '
        Me.ResetFiltersToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.ResetFiltersToolStripMenuItem.Caption = "Reset Filters"
        Me.ResetFiltersToolStripMenuItem.Id = 16
        Me.ResetFiltersToolStripMenuItem.Name = "ResetFiltersToolStripMenuItem"
        '
        'BulkPrintToolStripMenuItem
        '
        Me.BulkPrintToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.BulkPrintToolStripMenuItem.Caption = "Bulk Print"
        Me.BulkPrintToolStripMenuItem.Id = 3
        Me.BulkPrintToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BulkPrintModeToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.RunToolStripMenuItem)})
        Me.BulkPrintToolStripMenuItem.Name = "BulkPrintToolStripMenuItem"
        '
        'BulkPrintModeToolStripMenuItem
        '
        Me.BulkPrintModeToolStripMenuItem.Caption = "Bulk Print Mode"
        Me.BulkPrintModeToolStripMenuItem.Id = 17
        Me.BulkPrintModeToolStripMenuItem.Name = "BulkPrintModeToolStripMenuItem"
        '
        'RunToolStripMenuItem
        '
        Me.RunToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.RunToolStripMenuItem.Caption = "Run"
        Me.RunToolStripMenuItem.Id = 18
        Me.RunToolStripMenuItem.Name = "RunToolStripMenuItem"
        '
        'BtnViolationSuiteManager
        '
        Me.BtnViolationSuiteManager.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BtnViolationSuiteManager.Border = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.BtnViolationSuiteManager.Caption = "Enhanced Experience in Manager"
        Me.BtnViolationSuiteManager.Id = 40
        Me.BtnViolationSuiteManager.ImageOptions.Image = CType(resources.GetObject("BtnViolationSuiteManager.ImageOptions.Image"), System.Drawing.Image)
        Me.BtnViolationSuiteManager.ItemAppearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.BtnViolationSuiteManager.ItemAppearance.Hovered.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BtnViolationSuiteManager.ItemAppearance.Hovered.ForeColor = System.Drawing.Color.White
        Me.BtnViolationSuiteManager.ItemAppearance.Hovered.Options.UseBackColor = True
        Me.BtnViolationSuiteManager.ItemAppearance.Hovered.Options.UseFont = True
        Me.BtnViolationSuiteManager.ItemAppearance.Hovered.Options.UseForeColor = True
        Me.BtnViolationSuiteManager.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.BtnViolationSuiteManager.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BtnViolationSuiteManager.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BtnViolationSuiteManager.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BtnViolationSuiteManager.ItemAppearance.Normal.Options.UseFont = True
        Me.BtnViolationSuiteManager.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BtnViolationSuiteManager.ItemAppearance.Pressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(56, Byte), Integer))
        Me.BtnViolationSuiteManager.ItemAppearance.Pressed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BtnViolationSuiteManager.ItemAppearance.Pressed.ForeColor = System.Drawing.Color.White
        Me.BtnViolationSuiteManager.ItemAppearance.Pressed.Options.UseBackColor = True
        Me.BtnViolationSuiteManager.ItemAppearance.Pressed.Options.UseFont = True
        Me.BtnViolationSuiteManager.ItemAppearance.Pressed.Options.UseForeColor = True
        Me.BtnViolationSuiteManager.Name = "BtnViolationSuiteManager"
        Me.BtnViolationSuiteManager.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BtnViolationSuiteManager.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'StatusBar1
        '
        Me.StatusBar1.BarName = "Status bar"
        Me.StatusBar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.StatusBar1.DockCol = 0
        Me.StatusBar1.DockRow = 0
        Me.StatusBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.StatusBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbMain), New DevExpress.XtraBars.LinkPersistInfo(Me.sbMain2)})
        Me.StatusBar1.OptionsBar.AllowQuickCustomization = False
        Me.StatusBar1.OptionsBar.DrawDragBorder = False
        Me.StatusBar1.OptionsBar.UseWholeRow = True
        Me.StatusBar1.Text = "Status bar"
        '
        'sbMain
        '
        Me.sbMain.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.sbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbMain.Caption = "sbMain"
        Me.sbMain.Id = 32
        Me.sbMain.Name = "sbMain"
        '
        'sbMain2
        '
        Me.sbMain2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.sbMain2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbMain2.Caption = "sbMain2"
        Me.sbMain2.Id = 33
        Me.sbMain2.Name = "sbMain2"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 53)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 551)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 22)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 53)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 498)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 53)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 498)
        '
        'BarSubItem6
        '
        Me.BarSubItem6.Caption = "Export to Excel"
        Me.BarSubItem6.Id = 5
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'tsbAutoLoad
        '
        Me.tsbAutoLoad.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbAutoLoad.Caption = "Auto Load"
        Me.tsbAutoLoad.Id = 22
        Me.tsbAutoLoad.ImageOptions.Image = CType(resources.GetObject("tsbAutoLoad.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbAutoLoad.ImageOptions.LargeImage = CType(resources.GetObject("tsbAutoLoad.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbAutoLoad.Name = "tsbAutoLoad"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "View"
        Me.BarSubItem1.Id = 36
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Close Selected Violations"
        Me.BarSubItem2.Id = 37
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "Why is this Violation Red?"
        Me.BarSubItem3.Id = 38
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'gcMain
        '
        Me.gcMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.gcMain.ExtraViewSettingsString = ""
        Me.gcMain.Location = New System.Drawing.Point(0, 53)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.ManualLoading = False
        Me.gcMain.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(792, 498)
        Me.gcMain.TabIndex = 4
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        Me.gcMain.ViewSettingsFolderName = "Caliber"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewToolStripMenuItem, Me.CloseSelectedViolationsToolStripMenuItem, Me.sep1, Me.WhyIsThisItemRedToolStripMenuItem, Me.tsmiMassAdvance})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(212, 98)
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'CloseSelectedViolationsToolStripMenuItem
        '
        Me.CloseSelectedViolationsToolStripMenuItem.Name = "CloseSelectedViolationsToolStripMenuItem"
        Me.CloseSelectedViolationsToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.CloseSelectedViolationsToolStripMenuItem.Text = "Close Selected Violations"
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(208, 6)
        Me.sep1.Visible = False
        '
        'WhyIsThisItemRedToolStripMenuItem
        '
        Me.WhyIsThisItemRedToolStripMenuItem.Name = "WhyIsThisItemRedToolStripMenuItem"
        Me.WhyIsThisItemRedToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.WhyIsThisItemRedToolStripMenuItem.Text = "Why Is This Violation Red?"
        Me.WhyIsThisItemRedToolStripMenuItem.Visible = False
        '
        'tsmiMassAdvance
        '
        Me.tsmiMassAdvance.Enabled = False
        Me.tsmiMassAdvance.Name = "tsmiMassAdvance"
        Me.tsmiMassAdvance.Size = New System.Drawing.Size(211, 22)
        Me.tsmiMassAdvance.Text = "Mass Advance"
        Me.tsmiMassAdvance.Visible = False
        '
        'gvMain
        '
        Me.gvMain.Appearance.Row.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.gvMain.FixedLineWidth = 1
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsEditForm.PopupEditFormWidth = 686
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowColumnHeaders = False
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        Me.gvMain.RowHeight = 22
        '
        'pd
        '
        Me.pd.UseEXDialog = True
        '
        'pbHelp
        '
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = Global.Caliber.My.Resources.Resources.infoIcon
        Me.pbHelp.Location = New System.Drawing.Point(765, 10)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(2)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(14, 14)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 127
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'frmDXViolationViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmDXViolationViewer"
        Me.Size = New System.Drawing.Size(792, 573)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
