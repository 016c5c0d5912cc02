Partial Class frmDXMainTreeView
    Inherits DevExpress.XtraEditors.XtraUserControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXMainTreeView))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbImport = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbExpandAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbCollapseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowHideInactiveClients = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowHideHierarchicalView = New DevExpress.XtraBars.BarCheckItem()
        Me.sbMain = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.cmuAddNewDivision = New DevExpress.XtraBars.BarSubItem()
        Me.cmuAddNewClient = New DevExpress.XtraBars.BarSubItem()
        Me.cmuAddNewCorporateClient = New DevExpress.XtraBars.BarSubItem()
        Me.cmuAddNewGroup = New DevExpress.XtraBars.BarSubItem()
        Me.cmuDelete = New DevExpress.XtraBars.BarSubItem()
        Me.cmuReportRunner = New DevExpress.XtraBars.BarSubItem()
        Me.cmuManageReportGroups = New DevExpress.XtraBars.BarSubItem()
        Me.cmuRunReportGroup = New DevExpress.XtraBars.BarSubItem()
        Me.cmuRunAdHocReportGroup = New DevExpress.XtraBars.BarSubItem()
        Me.cmuPDFReportViewer = New DevExpress.XtraBars.BarSubItem()
        Me.cmuPrintAddressLabels = New DevExpress.XtraBars.BarSubItem()
        Me.cmuEmailAlert = New DevExpress.XtraBars.BarSubItem()
        Me.cmuSendLetter = New DevExpress.XtraBars.BarSubItem()
        Me.cmuGenerateSignInSheet = New DevExpress.XtraBars.BarSubItem()
        Me.cmuEnableDragDrop = New DevExpress.XtraBars.BarSubItem()
        Me.cmuCopyClient2 = New DevExpress.XtraBars.BarSubItem()
        Me.cmuAddGroup = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuEmailPreviousReports = New DevExpress.XtraBars.BarButtonItem()
        Me.tvMain = New DevExpress.XtraTreeList.TreeList()
        Me.colDataHierarchy = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colHiddenValue = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.popMenuAll = New DevExpress.XtraBars.PopupMenu(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popMenuAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbImport, Me.tsbExpandAll, Me.tsbCollapseAll, Me.tsbRefresh, Me.tsbShowHideInactiveClients, Me.tsbShowHideHierarchicalView, Me.cmuAddNewDivision, Me.cmuAddNewClient, Me.cmuAddNewCorporateClient, Me.cmuAddNewGroup, Me.cmuDelete, Me.cmuReportRunner, Me.cmuPrintAddressLabels, Me.cmuEmailAlert, Me.cmuSendLetter, Me.cmuGenerateSignInSheet, Me.cmuEnableDragDrop, Me.cmuCopyClient2, Me.cmuManageReportGroups, Me.cmuRunReportGroup, Me.cmuRunAdHocReportGroup, Me.cmuPDFReportViewer, Me.cmuAddGroup, Me.sbMain, Me.BarSubItem1, Me.cmnuEmailPreviousReports})
        Me.BarManager1.MaxItemId = 25
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbExpandAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRefresh, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowHideInactiveClients, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowHideHierarchicalView), New DevExpress.XtraBars.LinkPersistInfo(Me.sbMain)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbImport
        '
        Me.tsbImport.Caption = "Import Associations"
        Me.tsbImport.Id = 0
        Me.tsbImport.ImageOptions.Image = CType(resources.GetObject("tsbImport.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbImport.ImageOptions.LargeImage = CType(resources.GetObject("tsbImport.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbImport.Name = "tsbImport"
        '
        'tsbExpandAll
        '
        Me.tsbExpandAll.Caption = "Expand All"
        Me.tsbExpandAll.Id = 1
        Me.tsbExpandAll.ImageOptions.Image = CType(resources.GetObject("tsbExpandAll.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbExpandAll.ImageOptions.LargeImage = CType(resources.GetObject("tsbExpandAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbExpandAll.Name = "tsbExpandAll"
        '
        'tsbCollapseAll
        '
        Me.tsbCollapseAll.Caption = "Collapse All"
        Me.tsbCollapseAll.Id = 2
        Me.tsbCollapseAll.ImageOptions.Image = CType(resources.GetObject("tsbCollapseAll.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbCollapseAll.ImageOptions.LargeImage = CType(resources.GetObject("tsbCollapseAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbCollapseAll.Name = "tsbCollapseAll"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.Caption = "Refresh"
        Me.tsbRefresh.Id = 3
        Me.tsbRefresh.ImageOptions.Image = CType(resources.GetObject("tsbRefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRefresh.ImageOptions.LargeImage = CType(resources.GetObject("tsbRefresh.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRefresh.Name = "tsbRefresh"
        '
        'tsbShowHideInactiveClients
        '
        Me.tsbShowHideInactiveClients.Caption = "Hide Inactive Clients"
        Me.tsbShowHideInactiveClients.Id = 4
        Me.tsbShowHideInactiveClients.ImageOptions.Image = CType(resources.GetObject("tsbShowHideInactiveClients.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbShowHideInactiveClients.ImageOptions.ImageUri.Uri = "Show"
        Me.tsbShowHideInactiveClients.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowHideInactiveClients.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbShowHideInactiveClients.Name = "tsbShowHideInactiveClients"
        '
        'tsbShowHideHierarchicalView
        '
        Me.tsbShowHideHierarchicalView.Caption = "Show Hierarchical View"
        Me.tsbShowHideHierarchicalView.Id = 5
        Me.tsbShowHideHierarchicalView.ImageOptions.Image = CType(resources.GetObject("tsbShowHideHierarchicalView.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbShowHideHierarchicalView.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowHideHierarchicalView.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbShowHideHierarchicalView.Name = "tsbShowHideHierarchicalView"
        '
        'sbMain
        '
        Me.sbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.sbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbMain.Id = 22
        Me.sbMain.Name = "sbMain"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(273, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 505)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(273, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 505)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(273, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 505)
        '
        'cmuAddNewDivision
        '
        Me.cmuAddNewDivision.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuAddNewDivision.Caption = "Add New Division (i.e. office/area/manager)"
        Me.cmuAddNewDivision.Id = 6
        Me.cmuAddNewDivision.Name = "cmuAddNewDivision"
        '
        'cmuAddNewClient
        '
        Me.cmuAddNewClient.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuAddNewClient.Caption = "Add New Client (i.e. association/property)"
        Me.cmuAddNewClient.Id = 7
        Me.cmuAddNewClient.Name = "cmuAddNewClient"
        '
        'cmuAddNewCorporateClient
        '
        Me.cmuAddNewCorporateClient.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuAddNewCorporateClient.Caption = "Add New Corporate Client"
        Me.cmuAddNewCorporateClient.Id = 12
        Me.cmuAddNewCorporateClient.Name = "cmuAddNewCorporateClient"
        '
        'cmuAddNewGroup
        '
        Me.cmuAddNewGroup.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuAddNewGroup.Caption = "Add New Group (i.e. neighborhood/tract/parcel)"
        Me.cmuAddNewGroup.Id = 8
        Me.cmuAddNewGroup.Name = "cmuAddNewGroup"
        '
        'cmuDelete
        '
        Me.cmuDelete.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuDelete.Caption = "Delete"
        Me.cmuDelete.Id = 9
        Me.cmuDelete.Name = "cmuDelete"
        '
        'cmuReportRunner
        '
        Me.cmuReportRunner.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[True]
        Me.cmuReportRunner.Caption = "Report Runner™"
        Me.cmuReportRunner.Id = 10
        Me.cmuReportRunner.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.cmuManageReportGroups), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuRunReportGroup), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuRunAdHocReportGroup), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuPDFReportViewer)})
        Me.cmuReportRunner.Name = "cmuReportRunner"
        '
        'cmuManageReportGroups
        '
        Me.cmuManageReportGroups.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuManageReportGroups.Caption = "Manage Report Groups"
        Me.cmuManageReportGroups.Id = 17
        Me.cmuManageReportGroups.Name = "cmuManageReportGroups"
        '
        'cmuRunReportGroup
        '
        Me.cmuRunReportGroup.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuRunReportGroup.Caption = "Run Report Group"
        Me.cmuRunReportGroup.Id = 18
        Me.cmuRunReportGroup.Name = "cmuRunReportGroup"
        '
        'cmuRunAdHocReportGroup
        '
        Me.cmuRunAdHocReportGroup.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuRunAdHocReportGroup.Caption = "Run Ad-Hoc Report Group"
        Me.cmuRunAdHocReportGroup.Id = 19
        Me.cmuRunAdHocReportGroup.Name = "cmuRunAdHocReportGroup"
        '
        'cmuPDFReportViewer
        '
        Me.cmuPDFReportViewer.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuPDFReportViewer.Caption = "PDF Report Viewer"
        Me.cmuPDFReportViewer.Id = 20
        Me.cmuPDFReportViewer.Name = "cmuPDFReportViewer"
        '
        'cmuPrintAddressLabels
        '
        Me.cmuPrintAddressLabels.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuPrintAddressLabels.Caption = "Print Address Labels"
        Me.cmuPrintAddressLabels.Id = 11
        Me.cmuPrintAddressLabels.Name = "cmuPrintAddressLabels"
        '
        'cmuEmailAlert
        '
        Me.cmuEmailAlert.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuEmailAlert.Caption = "Email Alert"
        Me.cmuEmailAlert.Id = 12
        Me.cmuEmailAlert.Name = "cmuEmailAlert"
        '
        'cmuSendLetter
        '
        Me.cmuSendLetter.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuSendLetter.Caption = "Send Letter"
        Me.cmuSendLetter.Id = 13
        Me.cmuSendLetter.Name = "cmuSendLetter"
        '
        'cmuGenerateSignInSheet
        '
        Me.cmuGenerateSignInSheet.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuGenerateSignInSheet.Caption = "Generate Sign-in Sheet"
        Me.cmuGenerateSignInSheet.Id = 14
        Me.cmuGenerateSignInSheet.Name = "cmuGenerateSignInSheet"
        '
        'cmuEnableDragDrop
        '
        Me.cmuEnableDragDrop.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuEnableDragDrop.Caption = "Enable Drag/Drop"
        Me.cmuEnableDragDrop.Enabled = False
        Me.cmuEnableDragDrop.Id = 15
        Me.cmuEnableDragDrop.Name = "cmuEnableDragDrop"
        '
        'cmuCopyClient2
        '
        Me.cmuCopyClient2.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuCopyClient2.Caption = "Copy this Client to New Client"
        Me.cmuCopyClient2.Id = 16
        Me.cmuCopyClient2.Name = "cmuCopyClient2"
        Me.cmuCopyClient2.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'cmuAddGroup
        '
        Me.cmuAddGroup.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmuAddGroup.Caption = "Add New Group (i.e. neighborhood/tract/parcel)"
        Me.cmuAddGroup.Id = 21
        Me.cmuAddGroup.Name = "cmuAddGroup"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Emails"
        Me.BarSubItem1.Id = 23
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.cmuEmailAlert), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuEmailPreviousReports)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'cmnuEmailPreviousReports
        '
        Me.cmnuEmailPreviousReports.Caption = "View Previous Reports"
        Me.cmnuEmailPreviousReports.Id = 24
        Me.cmnuEmailPreviousReports.Name = "cmnuEmailPreviousReports"
        '
        'tvMain
        '
        Me.tvMain.AllowDrop = True
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colDataHierarchy, Me.colHiddenValue})
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsMenu.EnableColumnMenu = False
        Me.tvMain.OptionsMenu.ShowExpandCollapseItems = False
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.Size = New System.Drawing.Size(273, 505)
        Me.tvMain.StateImageList = Me.ImageCollection1
        Me.tvMain.TabIndex = 4
        '
        'colDataHierarchy
        '
        Me.colDataHierarchy.Caption = "Data Hierarchy"
        Me.colDataHierarchy.FieldName = "Data Hierarchy"
        Me.colDataHierarchy.MinWidth = 34
        Me.colDataHierarchy.Name = "colDataHierarchy"
        Me.colDataHierarchy.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.colDataHierarchy.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.colDataHierarchy.Visible = True
        Me.colDataHierarchy.VisibleIndex = 0
        Me.colDataHierarchy.Width = 93
        '
        'colHiddenValue
        '
        Me.colHiddenValue.Caption = "colHiddenValue"
        Me.colHiddenValue.FieldName = "colHiddenValue"
        Me.colHiddenValue.MinWidth = 34
        Me.colHiddenValue.Name = "colHiddenValue"
        Me.colHiddenValue.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.colHiddenValue.Width = 93
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertGalleryImage("feature_16x16.png", "images/support/feature_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/support/feature_16x16.png"), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "feature_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("geopoint_16x16.png", "images/maps/geopoint_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/maps/geopoint_16x16.png"), 1)
        Me.ImageCollection1.Images.SetKeyName(1, "geopoint_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("boposition2_16x16.png", "images/business%20objects/boposition2_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/business%20objects/boposition2_16x16.png"), 2)
        Me.ImageCollection1.Images.SetKeyName(2, "boposition2_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("home_16x16.png", "office2013/navigation/home_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("office2013/navigation/home_16x16.png"), 3)
        Me.ImageCollection1.Images.SetKeyName(3, "home_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("nestedsizelegend_16x16.png", "images/maps/nestedsizelegend_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/maps/nestedsizelegend_16x16.png"), 4)
        Me.ImageCollection1.Images.SetKeyName(4, "nestedsizelegend_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("packageproduct_16x16.png", "images/support/packageproduct_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/support/packageproduct_16x16.png"), 5)
        Me.ImageCollection1.Images.SetKeyName(5, "packageproduct_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("product_16x16.png", "images/support/product_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/support/product_16x16.png"), 6)
        Me.ImageCollection1.Images.SetKeyName(6, "product_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("projectdirectory_16x16.png", "images/programming/projectdirectory_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/programming/projectdirectory_16x16.png"), 7)
        Me.ImageCollection1.Images.SetKeyName(7, "projectdirectory_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("cube_16x16.png", "images/function%20library/cube_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/function%20library/cube_16x16.png"), 8)
        Me.ImageCollection1.Images.SetKeyName(8, "cube_16x16.png")
        '
        'ofd
        '
        Me.ofd.DefaultExt = "mdb"
        Me.ofd.FileName = "CommFile.mdb"
        Me.ofd.Title = "Please select the Tops export file (COMMFILE.MDB)"
        '
        'popMenuAll
        '
        Me.popMenuAll.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.cmuAddNewDivision), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuAddNewClient), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuAddNewCorporateClient), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuAddNewGroup), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuReportRunner, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuPrintAddressLabels, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuSendLetter), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuGenerateSignInSheet), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuEnableDragDrop, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cmuCopyClient2)})
        Me.popMenuAll.Manager = Me.BarManager1
        Me.popMenuAll.Name = "popMenuAll"
        '
        'frmDXMainTreeView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.tvMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmDXMainTreeView"
        Me.Size = New System.Drawing.Size(273, 536)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popMenuAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl

End Class
