Partial Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXArchitecturalViewer))
        pd = New PrintDialog()
        BarManager1 = New DevExpress.XtraBars.BarManager(components)
        Bar1 = New DevExpress.XtraBars.Bar()
        tsbNew = New DevExpress.XtraBars.BarButtonItem()
        tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        tsbAutoLoad = New DevExpress.XtraBars.BarButtonItem()
        tsbShowGridLines = New DevExpress.XtraBars.BarButtonItem()
        tsbArchitecturalLog = New DevExpress.XtraBars.BarButtonItem()
        tsbExportToExcel = New DevExpress.XtraBars.BarButtonItem()
        tsbDateFilter = New DevExpress.XtraBars.BarButtonItem()
        tsbStatusFilter = New DevExpress.XtraBars.BarButtonItem()
        tsbMiscFilter = New DevExpress.XtraBars.BarButtonItem()
        tsbBulkPrint = New DevExpress.XtraBars.BarButtonItem()
        tsbRunBulkPrint = New DevExpress.XtraBars.BarButtonItem()
        tsbReload = New DevExpress.XtraBars.BarButtonItem()
        Bar2 = New DevExpress.XtraBars.Bar()
        ReportToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        ArchitecturalLogToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        ExportToExcelToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        SettingsToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        AutoLoadToolStripMenuItemBase = New DevExpress.XtraBars.BarSubItem()
        AutoLoadToolStripMenuItem1 = New DevExpress.XtraBars.BarCheckItem()
        AutoLoadAtHomeLevelToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        ShowGridLinesToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        DisplayColumnsToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        SortByNameToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        FiltersToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        DateRangeToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        MiscellaneousToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        mniDetailFilter = New DevExpress.XtraBars.BarButtonItem()
        ResetFiltersToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        bbiBulkPrintMode = New DevExpress.XtraBars.BarCheckItem()
        bbiRunBulkPrint = New DevExpress.XtraBars.BarButtonItem()
        BtnArchitecturalSuiteManager = New DevExpress.XtraBars.BarButtonItem()
        StatusBar1 = New DevExpress.XtraBars.Bar()
        sbMain = New DevExpress.XtraBars.BarStaticItem()
        sbMain2 = New DevExpress.XtraBars.BarStaticItem()
        barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        BulkPrintToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        BulkPrintModeToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        RunToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        BarSubItem6 = New DevExpress.XtraBars.BarSubItem()
        AllowClosedItemsToBeBulkPrintedToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        StatusToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        bbiBulkPrint = New DevExpress.XtraBars.BarButtonItem()
        BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        gcMain = New ControlsLib.BMDataGridView()
        gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        ImageCollection1 = New DevExpress.Utils.ImageCollection(components)
        pbArcViewerHelp = New Windows.Forms.PictureBox()
        CType(BarManager1, ComponentModel.ISupportInitialize).BeginInit()
        CType(gcMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(gvMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(ImageCollection1, ComponentModel.ISupportInitialize).BeginInit()
        CType(pbArcViewerHelp, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' pd
        ' 
        pd.UseEXDialog = True
        ' 
        ' BarManager1
        ' 
        BarManager1.AllowShowToolbarsPopup = False
        BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Bar1, Bar2, StatusBar1})
        BarManager1.DockControls.Add(barDockControlTop)
        BarManager1.DockControls.Add(barDockControlBottom)
        BarManager1.DockControls.Add(barDockControlLeft)
        BarManager1.DockControls.Add(barDockControlRight)
        BarManager1.Form = Me
        BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {ReportToolStripMenuItem, SettingsToolStripMenuItem, FiltersToolStripMenuItem, BulkPrintToolStripMenuItem, ArchitecturalLogToolStripMenuItem, BarSubItem6, ExportToExcelToolStripMenuItem, AutoLoadToolStripMenuItemBase, AutoLoadToolStripMenuItem1, AutoLoadAtHomeLevelToolStripMenuItem, ShowGridLinesToolStripMenuItem, DisplayColumnsToolStripMenuItem, AllowClosedItemsToBeBulkPrintedToolStripMenuItem, DateRangeToolStripMenuItem, StatusToolStripMenuItem, MiscellaneousToolStripMenuItem, ResetFiltersToolStripMenuItem, BulkPrintModeToolStripMenuItem, RunToolStripMenuItem, tsbNew, tsbEdit, tsbDelete, tsbAutoLoad, tsbShowGridLines, tsbArchitecturalLog, tsbExportToExcel, tsbDateFilter, tsbStatusFilter, tsbMiscFilter, tsbBulkPrint, tsbRunBulkPrint, tsbReload, sbMain, sbMain2, BarSubItem1, BarSubItem2, BarSubItem3, SortByNameToolStripMenuItem, bbiBulkPrint, BarSubItem4, BarButtonItem1, bbiRunBulkPrint, bbiBulkPrintMode, mniDetailFilter, BarButtonItem2, BtnArchitecturalSuiteManager})
        BarManager1.MainMenu = Bar2
        BarManager1.MaxItemId = 48
        BarManager1.StatusBar = StatusBar1
        ' 
        ' Bar1
        ' 
        Bar1.BarName = "Tools"
        Bar1.DockCol = 0
        Bar1.DockRow = 1
        Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(tsbNew), New DevExpress.XtraBars.LinkPersistInfo(tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(tsbAutoLoad, True), New DevExpress.XtraBars.LinkPersistInfo(tsbShowGridLines), New DevExpress.XtraBars.LinkPersistInfo(tsbArchitecturalLog, True), New DevExpress.XtraBars.LinkPersistInfo(tsbExportToExcel), New DevExpress.XtraBars.LinkPersistInfo(tsbDateFilter, True), New DevExpress.XtraBars.LinkPersistInfo(tsbStatusFilter), New DevExpress.XtraBars.LinkPersistInfo(tsbMiscFilter, True), New DevExpress.XtraBars.LinkPersistInfo(tsbBulkPrint, True), New DevExpress.XtraBars.LinkPersistInfo(tsbRunBulkPrint), New DevExpress.XtraBars.LinkPersistInfo(tsbReload, True)})
        Bar1.OptionsBar.AllowQuickCustomization = False
        Bar1.OptionsBar.DrawDragBorder = False
        Bar1.OptionsBar.UseWholeRow = True
        Bar1.Text = "Tools"
        ' 
        ' tsbNew
        ' 
        tsbNew.Caption = "New Item"
        tsbNew.Id = 19
        tsbNew.ImageOptions.ImageUri.Uri = "AddItem"
        tsbNew.ImageOptions.LargeImage = CType(resources.GetObject("tsbNew.ImageOptions.LargeImage"), Image)
        tsbNew.Name = "tsbNew"
        ' 
        ' tsbEdit
        ' 
        tsbEdit.Caption = "Edit Item"
        tsbEdit.Enabled = False
        tsbEdit.Id = 20
        tsbEdit.ImageOptions.ImageUri.Uri = "Edit"
        tsbEdit.ImageOptions.LargeImage = CType(resources.GetObject("tsbEdit.ImageOptions.LargeImage"), Image)
        tsbEdit.Name = "tsbEdit"
        ' 
        ' tsbDelete
        ' 
        tsbDelete.Caption = "Delete Items"
        tsbDelete.Enabled = False
        tsbDelete.Id = 21
        tsbDelete.ImageOptions.ImageUri.Uri = "Delete"
        tsbDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsbDelete.ImageOptions.LargeImage"), Image)
        tsbDelete.Name = "tsbDelete"
        ' 
        ' tsbAutoLoad
        ' 
        tsbAutoLoad.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        tsbAutoLoad.Caption = "Auto Load"
        tsbAutoLoad.Id = 22
        tsbAutoLoad.ImageOptions.ImageUri.Uri = "Redo"
        tsbAutoLoad.ImageOptions.LargeImage = CType(resources.GetObject("tsbAutoLoad.ImageOptions.LargeImage"), Image)
        tsbAutoLoad.Name = "tsbAutoLoad"
        ' 
        ' tsbShowGridLines
        ' 
        tsbShowGridLines.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        tsbShowGridLines.Caption = "Show Grid Lines"
        tsbShowGridLines.Id = 23
        tsbShowGridLines.ImageOptions.ImageUri.Uri = "CustomizeGrid"
        tsbShowGridLines.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowGridLines.ImageOptions.LargeImage"), Image)
        tsbShowGridLines.Name = "tsbShowGridLines"
        ' 
        ' tsbArchitecturalLog
        ' 
        tsbArchitecturalLog.Caption = "Architectural Log"
        tsbArchitecturalLog.Id = 24
        tsbArchitecturalLog.ImageOptions.Image = CType(resources.GetObject("tsbArchitecturalLog.ImageOptions.Image"), Image)
        tsbArchitecturalLog.ImageOptions.ImageUri.Uri = "Listbox"
        tsbArchitecturalLog.ImageOptions.LargeImage = CType(resources.GetObject("tsbArchitecturalLog.ImageOptions.LargeImage"), Image)
        tsbArchitecturalLog.Name = "tsbArchitecturalLog"
        ' 
        ' tsbExportToExcel
        ' 
        tsbExportToExcel.Caption = "Export to Excel"
        tsbExportToExcel.Id = 25
        tsbExportToExcel.ImageOptions.Image = CType(resources.GetObject("tsbExportToExcel.ImageOptions.Image"), Image)
        tsbExportToExcel.Name = "tsbExportToExcel"
        ' 
        ' tsbDateFilter
        ' 
        tsbDateFilter.Caption = "Date Filters"
        tsbDateFilter.Id = 26
        tsbDateFilter.ImageOptions.ImageUri.Uri = "Today"
        tsbDateFilter.ImageOptions.LargeImage = CType(resources.GetObject("tsbDateFilter.ImageOptions.LargeImage"), Image)
        tsbDateFilter.Name = "tsbDateFilter"
        tsbDateFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        ' 
        ' tsbStatusFilter
        ' 
        tsbStatusFilter.Caption = "Status Filters"
        tsbStatusFilter.Id = 27
        tsbStatusFilter.ImageOptions.Image = CType(resources.GetObject("tsbStatusFilter.ImageOptions.Image"), Image)
        tsbStatusFilter.Name = "tsbStatusFilter"
        tsbStatusFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        ' 
        ' tsbMiscFilter
        ' 
        tsbMiscFilter.Caption = "Miscellaneous Filters"
        tsbMiscFilter.Id = 28
        tsbMiscFilter.ImageOptions.ImageUri.Uri = "Filter"
        tsbMiscFilter.ImageOptions.LargeImage = CType(resources.GetObject("tsbMiscFilter.ImageOptions.LargeImage"), Image)
        tsbMiscFilter.Name = "tsbMiscFilter"
        ' 
        ' tsbBulkPrint
        ' 
        tsbBulkPrint.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        tsbBulkPrint.Caption = "Bulk Print"
        tsbBulkPrint.Id = 29
        tsbBulkPrint.ImageOptions.ImageUri.Uri = "Print"
        tsbBulkPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbBulkPrint.ImageOptions.LargeImage"), Image)
        tsbBulkPrint.Name = "tsbBulkPrint"
        ' 
        ' tsbRunBulkPrint
        ' 
        tsbRunBulkPrint.Caption = "Run Bulk Print"
        tsbRunBulkPrint.Id = 30
        tsbRunBulkPrint.ImageOptions.Image = CType(resources.GetObject("tsbRunBulkPrint.ImageOptions.Image"), Image)
        tsbRunBulkPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbRunBulkPrint.ImageOptions.LargeImage"), Image)
        tsbRunBulkPrint.Name = "tsbRunBulkPrint"
        ' 
        ' tsbReload
        ' 
        tsbReload.Caption = "Reload"
        tsbReload.Id = 31
        tsbReload.ImageOptions.Image = CType(resources.GetObject("tsbReload.ImageOptions.Image"), Image)
        tsbReload.ImageOptions.LargeImage = CType(resources.GetObject("tsbReload.ImageOptions.LargeImage"), Image)
        tsbReload.Name = "tsbReload"
        ' 
        ' Bar2
        ' 
        Bar2.BarName = "Main menu"
        Bar2.DockCol = 0
        Bar2.DockRow = 0
        Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(ReportToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(SettingsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(FiltersToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(BarSubItem4), New DevExpress.XtraBars.LinkPersistInfo(BtnArchitecturalSuiteManager)})
        Bar2.OptionsBar.AllowQuickCustomization = False
        Bar2.OptionsBar.DisableClose = True
        Bar2.OptionsBar.DisableCustomization = True
        Bar2.OptionsBar.DrawDragBorder = False
        Bar2.OptionsBar.MultiLine = True
        Bar2.OptionsBar.UseWholeRow = True
        Bar2.Text = "Main menu"
        ' 
        ' ReportToolStripMenuItem
        ' 
        ReportToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        ReportToolStripMenuItem.Caption = "Report"
        ReportToolStripMenuItem.Id = 0
        ReportToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(ArchitecturalLogToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(ExportToExcelToolStripMenuItem)})
        ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        ' 
        ' ArchitecturalLogToolStripMenuItem
        ' 
        ArchitecturalLogToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        ArchitecturalLogToolStripMenuItem.Caption = "Architectural Log"
        ArchitecturalLogToolStripMenuItem.Id = 4
        ArchitecturalLogToolStripMenuItem.Name = "ArchitecturalLogToolStripMenuItem"
        ' 
        ' ExportToExcelToolStripMenuItem
        ' 
        ExportToExcelToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        ExportToExcelToolStripMenuItem.Caption = "Export to Excel"
        ExportToExcelToolStripMenuItem.Id = 6
        ExportToExcelToolStripMenuItem.Name = "ExportToExcelToolStripMenuItem"
        ' 
        ' SettingsToolStripMenuItem
        ' 
        SettingsToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        SettingsToolStripMenuItem.Caption = "Settings"
        SettingsToolStripMenuItem.Id = 1
        SettingsToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(AutoLoadToolStripMenuItemBase), New DevExpress.XtraBars.LinkPersistInfo(ShowGridLinesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(DisplayColumnsToolStripMenuItem, True), New DevExpress.XtraBars.LinkPersistInfo(SortByNameToolStripMenuItem)})
        SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        ' 
        ' AutoLoadToolStripMenuItemBase
        ' 
        AutoLoadToolStripMenuItemBase.Caption = "Auto Load"
        AutoLoadToolStripMenuItemBase.Id = 7
        AutoLoadToolStripMenuItemBase.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(AutoLoadToolStripMenuItem1), New DevExpress.XtraBars.LinkPersistInfo(AutoLoadAtHomeLevelToolStripMenuItem)})
        AutoLoadToolStripMenuItemBase.Name = "AutoLoadToolStripMenuItemBase"
        ' 
        ' AutoLoadToolStripMenuItem1
        ' 
        AutoLoadToolStripMenuItem1.Caption = "Auto Load"
        AutoLoadToolStripMenuItem1.Id = 8
        AutoLoadToolStripMenuItem1.Name = "AutoLoadToolStripMenuItem1"
        ' 
        ' AutoLoadAtHomeLevelToolStripMenuItem
        ' 
        AutoLoadAtHomeLevelToolStripMenuItem.Caption = "Exclude Home Level From Auto Load"
        AutoLoadAtHomeLevelToolStripMenuItem.Id = 9
        AutoLoadAtHomeLevelToolStripMenuItem.Name = "AutoLoadAtHomeLevelToolStripMenuItem"
        ' 
        ' ShowGridLinesToolStripMenuItem
        ' 
        ShowGridLinesToolStripMenuItem.Caption = "Show Grid Lines"
        ShowGridLinesToolStripMenuItem.Id = 10
        ShowGridLinesToolStripMenuItem.Name = "ShowGridLinesToolStripMenuItem"
        ' 
        ' DisplayColumnsToolStripMenuItem
        ' 
        DisplayColumnsToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        DisplayColumnsToolStripMenuItem.Caption = "Display Columns..."
        DisplayColumnsToolStripMenuItem.Id = 11
        DisplayColumnsToolStripMenuItem.Name = "DisplayColumnsToolStripMenuItem"
        DisplayColumnsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        ' 
        ' SortByNameToolStripMenuItem
        ' 
        SortByNameToolStripMenuItem.Caption = "Sort by Street Name"
        SortByNameToolStripMenuItem.Id = 39
        SortByNameToolStripMenuItem.Name = "SortByNameToolStripMenuItem"
        ' 
        ' FiltersToolStripMenuItem
        ' 
        FiltersToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        FiltersToolStripMenuItem.Caption = "Filters"
        FiltersToolStripMenuItem.Id = 2
        FiltersToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DateRangeToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(MiscellaneousToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(mniDetailFilter), New DevExpress.XtraBars.LinkPersistInfo(ResetFiltersToolStripMenuItem, True)})
        FiltersToolStripMenuItem.Name = "FiltersToolStripMenuItem"
        ' 
        ' DateRangeToolStripMenuItem
        ' 
        DateRangeToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        DateRangeToolStripMenuItem.Caption = "Date Range"
        DateRangeToolStripMenuItem.Id = 13
        DateRangeToolStripMenuItem.Name = "DateRangeToolStripMenuItem"
        DateRangeToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        ' 
        ' MiscellaneousToolStripMenuItem
        ' 
        MiscellaneousToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        MiscellaneousToolStripMenuItem.Caption = "Miscellaneous"
        MiscellaneousToolStripMenuItem.Id = 15
        MiscellaneousToolStripMenuItem.Name = "MiscellaneousToolStripMenuItem"
        ' 
        ' mniDetailFilter
        ' 
        mniDetailFilter.Caption = "Detail"
        mniDetailFilter.Id = 45
        mniDetailFilter.Name = "mniDetailFilter"
        ' 
        ' ResetFiltersToolStripMenuItem
        ' 
        ResetFiltersToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        ResetFiltersToolStripMenuItem.Caption = "Reset Filters"
        ResetFiltersToolStripMenuItem.Id = 16
        ResetFiltersToolStripMenuItem.Name = "ResetFiltersToolStripMenuItem"
        ' 
        ' BarSubItem4
        ' 
        BarSubItem4.Caption = "Bulk Print"
        BarSubItem4.Id = 41
        BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bbiBulkPrintMode), New DevExpress.XtraBars.LinkPersistInfo(bbiRunBulkPrint)})
        BarSubItem4.Name = "BarSubItem4"
        ' 
        ' bbiBulkPrintMode
        ' 
        bbiBulkPrintMode.Caption = "Bulk Print Mode"
        bbiBulkPrintMode.Id = 44
        bbiBulkPrintMode.Name = "bbiBulkPrintMode"
        ' 
        ' bbiRunBulkPrint
        ' 
        bbiRunBulkPrint.Caption = "Run"
        bbiRunBulkPrint.Id = 43
        bbiRunBulkPrint.Name = "bbiRunBulkPrint"
        ' 
        ' BtnArchitecturalSuiteManager
        ' 
        BtnArchitecturalSuiteManager.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        BtnArchitecturalSuiteManager.Border = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        BtnArchitecturalSuiteManager.Caption = "Enhanced Experience in Manager"
        BtnArchitecturalSuiteManager.Id = 47
        BtnArchitecturalSuiteManager.ImageOptions.Image = CType(resources.GetObject("BtnArchitecturalSuiteManager.ImageOptions.Image"), Image)
        BtnArchitecturalSuiteManager.ItemAppearance.Hovered.BackColor = Color.FromArgb(CByte(29), CByte(44), CByte(56))
        BtnArchitecturalSuiteManager.ItemAppearance.Hovered.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        BtnArchitecturalSuiteManager.ItemAppearance.Hovered.ForeColor = Color.White
        BtnArchitecturalSuiteManager.ItemAppearance.Hovered.Options.UseBackColor = True
        BtnArchitecturalSuiteManager.ItemAppearance.Hovered.Options.UseFont = True
        BtnArchitecturalSuiteManager.ItemAppearance.Hovered.Options.UseForeColor = True
        BtnArchitecturalSuiteManager.ItemAppearance.Normal.BackColor = Color.FromArgb(CByte(29), CByte(44), CByte(56))
        BtnArchitecturalSuiteManager.ItemAppearance.Normal.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        BtnArchitecturalSuiteManager.ItemAppearance.Normal.ForeColor = Color.White
        BtnArchitecturalSuiteManager.ItemAppearance.Normal.Options.UseBackColor = True
        BtnArchitecturalSuiteManager.ItemAppearance.Normal.Options.UseFont = True
        BtnArchitecturalSuiteManager.ItemAppearance.Normal.Options.UseForeColor = True
        BtnArchitecturalSuiteManager.ItemAppearance.Pressed.BackColor = Color.FromArgb(CByte(29), CByte(44), CByte(56))
        BtnArchitecturalSuiteManager.ItemAppearance.Pressed.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        BtnArchitecturalSuiteManager.ItemAppearance.Pressed.ForeColor = Color.White
        BtnArchitecturalSuiteManager.ItemAppearance.Pressed.Options.UseBackColor = True
        BtnArchitecturalSuiteManager.ItemAppearance.Pressed.Options.UseFont = True
        BtnArchitecturalSuiteManager.ItemAppearance.Pressed.Options.UseForeColor = True
        BtnArchitecturalSuiteManager.Name = "BtnArchitecturalSuiteManager"
        BtnArchitecturalSuiteManager.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        BtnArchitecturalSuiteManager.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        ' 
        ' StatusBar1
        ' 
        StatusBar1.BarName = "Status bar"
        StatusBar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        StatusBar1.DockCol = 0
        StatusBar1.DockRow = 0
        StatusBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        StatusBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(sbMain), New DevExpress.XtraBars.LinkPersistInfo(sbMain2)})
        StatusBar1.OptionsBar.AllowQuickCustomization = False
        StatusBar1.OptionsBar.DrawDragBorder = False
        StatusBar1.OptionsBar.UseWholeRow = True
        StatusBar1.Text = "Status bar"
        ' 
        ' sbMain
        ' 
        sbMain.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        sbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        sbMain.Caption = "sbMain"
        sbMain.Id = 32
        sbMain.Name = "sbMain"
        ' 
        ' sbMain2
        ' 
        sbMain2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        sbMain2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        sbMain2.Caption = "sbMain2"
        sbMain2.Id = 33
        sbMain2.Name = "sbMain2"
        ' 
        ' barDockControlTop
        ' 
        barDockControlTop.CausesValidation = False
        barDockControlTop.Dock = DockStyle.Top
        barDockControlTop.Location = New Point(0, 0)
        barDockControlTop.Manager = BarManager1
        barDockControlTop.Margin = New Padding(3, 2, 3, 2)
        barDockControlTop.Size = New Size(849, 53)
        ' 
        ' barDockControlBottom
        ' 
        barDockControlBottom.CausesValidation = False
        barDockControlBottom.Dock = DockStyle.Bottom
        barDockControlBottom.Location = New Point(0, 561)
        barDockControlBottom.Manager = BarManager1
        barDockControlBottom.Margin = New Padding(3, 2, 3, 2)
        barDockControlBottom.Size = New Size(849, 22)
        ' 
        ' barDockControlLeft
        ' 
        barDockControlLeft.CausesValidation = False
        barDockControlLeft.Dock = DockStyle.Left
        barDockControlLeft.Location = New Point(0, 53)
        barDockControlLeft.Manager = BarManager1
        barDockControlLeft.Margin = New Padding(3, 2, 3, 2)
        barDockControlLeft.Size = New Size(0, 508)
        ' 
        ' barDockControlRight
        ' 
        barDockControlRight.CausesValidation = False
        barDockControlRight.Dock = DockStyle.Right
        barDockControlRight.Location = New Point(849, 53)
        barDockControlRight.Manager = BarManager1
        barDockControlRight.Margin = New Padding(3, 2, 3, 2)
        barDockControlRight.Size = New Size(0, 508)
        ' 
        ' BulkPrintToolStripMenuItem
        ' 
        BulkPrintToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        BulkPrintToolStripMenuItem.Caption = "Bulk Print"
        BulkPrintToolStripMenuItem.Id = 3
        BulkPrintToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(BulkPrintModeToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(RunToolStripMenuItem)})
        BulkPrintToolStripMenuItem.Name = "BulkPrintToolStripMenuItem"
        ' 
        ' BulkPrintModeToolStripMenuItem
        ' 
        BulkPrintModeToolStripMenuItem.Caption = "Bulk Print Mode"
        BulkPrintModeToolStripMenuItem.Id = 17
        BulkPrintModeToolStripMenuItem.Name = "BulkPrintModeToolStripMenuItem"
        ' 
        ' RunToolStripMenuItem
        ' 
        RunToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        RunToolStripMenuItem.Caption = "Run"
        RunToolStripMenuItem.Id = 18
        RunToolStripMenuItem.Name = "RunToolStripMenuItem"
        ' 
        ' BarSubItem6
        ' 
        BarSubItem6.Caption = "Export to Excel"
        BarSubItem6.Id = 5
        BarSubItem6.Name = "BarSubItem6"
        ' 
        ' AllowClosedItemsToBeBulkPrintedToolStripMenuItem
        ' 
        AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Caption = "Allow Closed Items to be Bulk Printed"
        AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Id = 12
        AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Name = "AllowClosedItemsToBeBulkPrintedToolStripMenuItem"
        ' 
        ' StatusToolStripMenuItem
        ' 
        StatusToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        StatusToolStripMenuItem.Caption = "Status"
        StatusToolStripMenuItem.Id = 14
        StatusToolStripMenuItem.Name = "StatusToolStripMenuItem"
        ' 
        ' BarSubItem1
        ' 
        BarSubItem1.Caption = "View"
        BarSubItem1.Id = 36
        BarSubItem1.Name = "BarSubItem1"
        ' 
        ' BarSubItem2
        ' 
        BarSubItem2.Caption = "Close Selected Violations"
        BarSubItem2.Id = 37
        BarSubItem2.Name = "BarSubItem2"
        ' 
        ' BarSubItem3
        ' 
        BarSubItem3.Caption = "Why is this Violation Red?"
        BarSubItem3.Id = 38
        BarSubItem3.Name = "BarSubItem3"
        ' 
        ' bbiBulkPrint
        ' 
        bbiBulkPrint.Caption = "Bulk Print"
        bbiBulkPrint.Id = 40
        bbiBulkPrint.Name = "bbiBulkPrint"
        ' 
        ' BarButtonItem1
        ' 
        BarButtonItem1.Caption = "Bulk Print Mode"
        BarButtonItem1.Id = 42
        BarButtonItem1.Name = "BarButtonItem1"
        ' 
        ' BarButtonItem2
        ' 
        BarButtonItem2.Caption = "Detail Filters"
        BarButtonItem2.Id = 46
        BarButtonItem2.ImageOptions.ImageUri.Uri = "ListMultilevel"
        BarButtonItem2.Name = "BarButtonItem2"
        ' 
        ' gcMain
        ' 
        gcMain.Dock = DockStyle.Fill
        gcMain.EmbeddedNavigator.Margin = New Padding(3, 2, 3, 2)
        gcMain.ExtraViewSettingsString = ""
        gcMain.Location = New Point(0, 53)
        gcMain.MainView = gvMain
        gcMain.ManualLoading = False
        gcMain.Margin = New Padding(3, 2, 3, 2)
        gcMain.MenuManager = BarManager1
        gcMain.Name = "gcMain"
        gcMain.Size = New Size(849, 508)
        gcMain.TabIndex = 5
        gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gvMain})
        gcMain.ViewSettingsFolderName = "Caliber"
        ' 
        ' gvMain
        ' 
        gvMain.Appearance.Row.GradientMode = Drawing2D.LinearGradientMode.Vertical
        gvMain.FixedLineWidth = 3
        gvMain.GridControl = gcMain
        gvMain.Name = "gvMain"
        gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        gvMain.OptionsBehavior.Editable = False
        gvMain.OptionsEditForm.PopupEditFormWidth = 686
        gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        gvMain.OptionsView.ColumnAutoWidth = False
        gvMain.OptionsView.EnableAppearanceOddRow = True
        gvMain.OptionsView.ShowColumnHeaders = False
        gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        gvMain.OptionsView.ShowGroupPanel = False
        gvMain.OptionsView.ShowIndicator = False
        gvMain.RowHeight = 22
        ' 
        ' ImageCollection1
        ' 
        ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        ' 
        ' pbArcViewerHelp
        ' 
        pbArcViewerHelp.BackColor = Color.Transparent
        pbArcViewerHelp.Cursor = Cursors.Hand
        pbArcViewerHelp.Image = My.Resources.Resources.infoIcon
        pbArcViewerHelp.Location = New Point(254, 4)
        pbArcViewerHelp.Margin = New Padding(4)
        pbArcViewerHelp.Name = "pbArcViewerHelp"
        pbArcViewerHelp.Size = New Size(14, 14)
        pbArcViewerHelp.SizeMode = PictureBoxSizeMode.AutoSize
        pbArcViewerHelp.TabIndex = 126
        pbArcViewerHelp.TabStop = False
        pbArcViewerHelp.Tag = "77"
        ' 
        ' frmDXArchitecturalViewer
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(pbArcViewerHelp)
        Controls.Add(gcMain)
        Controls.Add(barDockControlLeft)
        Controls.Add(barDockControlRight)
        Controls.Add(barDockControlBottom)
        Controls.Add(barDockControlTop)
        Margin = New Padding(3, 2, 3, 2)
        Name = "frmDXArchitecturalViewer"
        Size = New Size(849, 583)
        CType(BarManager1, ComponentModel.ISupportInitialize).EndInit()
        CType(gcMain, ComponentModel.ISupportInitialize).EndInit()
        CType(gvMain, ComponentModel.ISupportInitialize).EndInit()
        CType(ImageCollection1, ComponentModel.ISupportInitialize).EndInit()
        CType(pbArcViewerHelp, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
