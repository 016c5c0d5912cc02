Partial Class frmDXMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXMain))
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbImport = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbGroupByName = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbShowHideInactiveVendors = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSave = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSearch = New DevExpress.XtraBars.BarCheckItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.mnuFile = New DevExpress.XtraBars.BarSubItem()
        Me.mnuNewVendor = New DevExpress.XtraBars.BarSubItem()
        Me.mnuImport = New DevExpress.XtraBars.BarSubItem()
        Me.mnuExport = New DevExpress.XtraBars.BarSubItem()
        Me.mnuToXML = New DevExpress.XtraBars.BarSubItem()
        Me.mnuVendorIDListToExcel = New DevExpress.XtraBars.BarSubItem()
        Me.mnuSave = New DevExpress.XtraBars.BarSubItem()
        Me.mnuPrint = New DevExpress.XtraBars.BarSubItem()
        Me.mnuPrintVendorList = New DevExpress.XtraBars.BarSubItem()
        Me.mnuPrintSelectedVendor = New DevExpress.XtraBars.BarSubItem()
        Me.mnuClose = New DevExpress.XtraBars.BarSubItem()
        Me.mnuEdit = New DevExpress.XtraBars.BarSubItem()
        Me.mnuDelete = New DevExpress.XtraBars.BarSubItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.cmnuNewVendor = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuImport = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuExport = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuToXML = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuVendorIDListToExcel = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuDelete = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuSave = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuPrint = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuPrintVendorList = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuPrintSelectedVendor = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuPrintVendorPaymentInvoiceReport = New DevExpress.XtraBars.BarSubItem()
        Me.cmnuGroupByVendorName = New DevExpress.XtraBars.BarCheckItem()
        Me.pnlSearch = New DevExpress.XtraEditors.PanelControl()
        Me.pbGear = New DevExpress.XtraEditors.PictureEdit()
        Me.pbClear = New DevExpress.XtraEditors.PictureEdit()
        Me.lblRows = New System.Windows.Forms.Label()
        Me.txtActivityType = New DevExpress.XtraEditors.TextEdit()
        Me.txtVendor = New DevExpress.XtraEditors.TextEdit()
        Me.lblActivityType = New System.Windows.Forms.Label()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.tvMain = New DevExpress.XtraTreeList.TreeList()
        Me.CompanyName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uVend = New ucVendorInfo()
        Me.pnlSearchResults = New DevExpress.XtraEditors.PanelControl()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearch.SuspendLayout()
        CType(Me.pbGear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbClear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivityType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVendor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchResults.SuspendLayout()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.mnuFile, Me.mnuEdit, Me.tsbImport, Me.tsbGroupByName, Me.tsbShowHideInactiveVendors, Me.tsbNew, Me.tsbDelete, Me.tsbSave, Me.tsbPrint, Me.BarButtonItem6, Me.tsbSearch, Me.mnuNewVendor, Me.mnuImport, Me.mnuExport, Me.mnuSave, Me.mnuPrint, Me.mnuClose, Me.mnuDelete, Me.mnuToXML, Me.mnuVendorIDListToExcel, Me.mnuPrintVendorList, Me.mnuPrintSelectedVendor, Me.cmnuNewVendor, Me.cmnuImport, Me.cmnuExport, Me.cmnuDelete, Me.cmnuSave, Me.cmnuPrint, Me.cmnuGroupByVendorName, Me.cmnuPrintVendorList, Me.cmnuPrintSelectedVendor, Me.cmnuPrintVendorPaymentInvoiceReport, Me.cmnuToXML, Me.cmnuVendorIDListToExcel})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 34
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 1
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbImport), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbGroupByName), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowHideInactiveVendors), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSave, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSearch, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbImport
        '
        Me.tsbImport.Caption = "Import Vendors"
        Me.tsbImport.Glyph = CType(resources.GetObject("tsbImport.Glyph"), System.Drawing.Image)
        Me.tsbImport.Id = 2
        Me.tsbImport.LargeGlyph = CType(resources.GetObject("tsbImport.LargeGlyph"), System.Drawing.Image)
        Me.tsbImport.Name = "tsbImport"
        '
        'tsbGroupByName
        '
        Me.tsbGroupByName.Caption = "Group By Vendor Name"
        Me.tsbGroupByName.Glyph = CType(resources.GetObject("tsbGroupByName.Glyph"), System.Drawing.Image)
        Me.tsbGroupByName.Id = 3
        Me.tsbGroupByName.LargeGlyph = CType(resources.GetObject("tsbGroupByName.LargeGlyph"), System.Drawing.Image)
        Me.tsbGroupByName.Name = "tsbGroupByName"
        '
        'tsbShowHideInactiveVendors
        '
        Me.tsbShowHideInactiveVendors.Caption = "Show Inactive Vendors"
        Me.tsbShowHideInactiveVendors.Glyph = CType(resources.GetObject("tsbShowHideInactiveVendors.Glyph"), System.Drawing.Image)
        Me.tsbShowHideInactiveVendors.Id = 4
        Me.tsbShowHideInactiveVendors.LargeGlyph = CType(resources.GetObject("tsbShowHideInactiveVendors.LargeGlyph"), System.Drawing.Image)
        Me.tsbShowHideInactiveVendors.Name = "tsbShowHideInactiveVendors"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New Vendor"
        Me.tsbNew.Glyph = CType(resources.GetObject("tsbNew.Glyph"), System.Drawing.Image)
        Me.tsbNew.Id = 5
        Me.tsbNew.LargeGlyph = CType(resources.GetObject("tsbNew.LargeGlyph"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Vendor"
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 6
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbSave
        '
        Me.tsbSave.Caption = "Save"
        Me.tsbSave.Glyph = CType(resources.GetObject("tsbSave.Glyph"), System.Drawing.Image)
        Me.tsbSave.Id = 7
        Me.tsbSave.LargeGlyph = CType(resources.GetObject("tsbSave.LargeGlyph"), System.Drawing.Image)
        Me.tsbSave.Name = "tsbSave"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print Vendor List"
        Me.tsbPrint.Glyph = CType(resources.GetObject("tsbPrint.Glyph"), System.Drawing.Image)
        Me.tsbPrint.Id = 8
        Me.tsbPrint.LargeGlyph = CType(resources.GetObject("tsbPrint.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'tsbSearch
        '
        Me.tsbSearch.Caption = "Show Search Panel"
        Me.tsbSearch.Glyph = CType(resources.GetObject("tsbSearch.Glyph"), System.Drawing.Image)
        Me.tsbSearch.Id = 10
        Me.tsbSearch.LargeGlyph = CType(resources.GetObject("tsbSearch.LargeGlyph"), System.Drawing.Image)
        Me.tsbSearch.Name = "tsbSearch"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFile), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEdit)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'mnuFile
        '
        Me.mnuFile.Caption = "File"
        Me.mnuFile.Id = 0
        Me.mnuFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuNewVendor), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuImport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuExport), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSave, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuClose, True)})
        Me.mnuFile.Name = "mnuFile"
        '
        'mnuNewVendor
        '
        Me.mnuNewVendor.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuNewVendor.Caption = "New Vendor"
        Me.mnuNewVendor.Id = 11
        Me.mnuNewVendor.Name = "mnuNewVendor"
        '
        'mnuImport
        '
        Me.mnuImport.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuImport.Caption = "Import"
        Me.mnuImport.Id = 12
        Me.mnuImport.Name = "mnuImport"
        '
        'mnuExport
        '
        Me.mnuExport.Caption = "Export"
        Me.mnuExport.Id = 13
        Me.mnuExport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuToXML), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuVendorIDListToExcel)})
        Me.mnuExport.Name = "mnuExport"
        '
        'mnuToXML
        '
        Me.mnuToXML.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuToXML.Caption = "to XML"
        Me.mnuToXML.Id = 18
        Me.mnuToXML.Name = "mnuToXML"
        '
        'mnuVendorIDListToExcel
        '
        Me.mnuVendorIDListToExcel.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuVendorIDListToExcel.Caption = "VendorID List to Excel"
        Me.mnuVendorIDListToExcel.Id = 19
        Me.mnuVendorIDListToExcel.Name = "mnuVendorIDListToExcel"
        '
        'mnuSave
        '
        Me.mnuSave.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuSave.Caption = "Save"
        Me.mnuSave.Id = 14
        Me.mnuSave.Name = "mnuSave"
        '
        'mnuPrint
        '
        Me.mnuPrint.Caption = "Print"
        Me.mnuPrint.Id = 15
        Me.mnuPrint.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuPrintVendorList), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuPrintSelectedVendor)})
        Me.mnuPrint.Name = "mnuPrint"
        '
        'mnuPrintVendorList
        '
        Me.mnuPrintVendorList.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuPrintVendorList.Caption = "Vendor List"
        Me.mnuPrintVendorList.Id = 20
        Me.mnuPrintVendorList.Name = "mnuPrintVendorList"
        '
        'mnuPrintSelectedVendor
        '
        Me.mnuPrintSelectedVendor.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuPrintSelectedVendor.Caption = "Selected Vendor"
        Me.mnuPrintSelectedVendor.Id = 21
        Me.mnuPrintSelectedVendor.Name = "mnuPrintSelectedVendor"
        '
        'mnuClose
        '
        Me.mnuClose.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuClose.Caption = "Close"
        Me.mnuClose.Id = 16
        Me.mnuClose.Name = "mnuClose"
        '
        'mnuEdit
        '
        Me.mnuEdit.Caption = "Edit"
        Me.mnuEdit.Id = 1
        Me.mnuEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuDelete)})
        Me.mnuEdit.Name = "mnuEdit"
        '
        'mnuDelete
        '
        Me.mnuDelete.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.mnuDelete.Caption = "Delete"
        Me.mnuDelete.Id = 17
        Me.mnuDelete.Name = "mnuDelete"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 53)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 647)
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 53)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 594)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 53)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 594)
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "Show Search Pa"
        Me.BarButtonItem6.Id = 9
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'cmnuNewVendor
        '
        Me.cmnuNewVendor.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuNewVendor.Caption = "New Vendor"
        Me.cmnuNewVendor.Id = 22
        Me.cmnuNewVendor.Name = "cmnuNewVendor"
        '
        'cmnuImport
        '
        Me.cmnuImport.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuImport.Caption = "Import"
        Me.cmnuImport.Id = 23
        Me.cmnuImport.Name = "cmnuImport"
        '
        'cmnuExport
        '
        Me.cmnuExport.Caption = "Export"
        Me.cmnuExport.Id = 24
        Me.cmnuExport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuToXML), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuVendorIDListToExcel)})
        Me.cmnuExport.Name = "cmnuExport"
        '
        'cmnuToXML
        '
        Me.cmnuToXML.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuToXML.Caption = "to XML"
        Me.cmnuToXML.Id = 32
        Me.cmnuToXML.Name = "cmnuToXML"
        '
        'cmnuVendorIDListToExcel
        '
        Me.cmnuVendorIDListToExcel.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuVendorIDListToExcel.Caption = "VendorID List to Excel"
        Me.cmnuVendorIDListToExcel.Id = 33
        Me.cmnuVendorIDListToExcel.Name = "cmnuVendorIDListToExcel"
        '
        'cmnuDelete
        '
        Me.cmnuDelete.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuDelete.Caption = "Delete"
        Me.cmnuDelete.Id = 25
        Me.cmnuDelete.Name = "cmnuDelete"
        '
        'cmnuSave
        '
        Me.cmnuSave.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuSave.Caption = "Save"
        Me.cmnuSave.Id = 26
        Me.cmnuSave.Name = "cmnuSave"
        '
        'cmnuPrint
        '
        Me.cmnuPrint.Caption = "Print"
        Me.cmnuPrint.Id = 27
        Me.cmnuPrint.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuPrintVendorList), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuPrintSelectedVendor), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuPrintVendorPaymentInvoiceReport)})
        Me.cmnuPrint.Name = "cmnuPrint"
        '
        'cmnuPrintVendorList
        '
        Me.cmnuPrintVendorList.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuPrintVendorList.Caption = "Vendor List"
        Me.cmnuPrintVendorList.Id = 29
        Me.cmnuPrintVendorList.Name = "cmnuPrintVendorList"
        '
        'cmnuPrintSelectedVendor
        '
        Me.cmnuPrintSelectedVendor.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuPrintSelectedVendor.Caption = "Selected Vendor"
        Me.cmnuPrintSelectedVendor.Id = 30
        Me.cmnuPrintSelectedVendor.Name = "cmnuPrintSelectedVendor"
        '
        'cmnuPrintVendorPaymentInvoiceReport
        '
        Me.cmnuPrintVendorPaymentInvoiceReport.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmnuPrintVendorPaymentInvoiceReport.Caption = "Vendor Payment/Invoice Report"
        Me.cmnuPrintVendorPaymentInvoiceReport.Id = 31
        Me.cmnuPrintVendorPaymentInvoiceReport.Name = "cmnuPrintVendorPaymentInvoiceReport"
        '
        'cmnuGroupByVendorName
        '
        Me.cmnuGroupByVendorName.Caption = "Group by Vendor Name"
        Me.cmnuGroupByVendorName.Id = 28
        Me.cmnuGroupByVendorName.Name = "cmnuGroupByVendorName"
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.pbGear)
        Me.pnlSearch.Controls.Add(Me.pbClear)
        Me.pnlSearch.Controls.Add(Me.lblRows)
        Me.pnlSearch.Controls.Add(Me.txtActivityType)
        Me.pnlSearch.Controls.Add(Me.txtVendor)
        Me.pnlSearch.Controls.Add(Me.lblActivityType)
        Me.pnlSearch.Controls.Add(Me.lblVendor)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 53)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(792, 55)
        Me.pnlSearch.TabIndex = 4
        '
        'pbGear
        '
        Me.pbGear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbGear.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbGear.EditValue = resources.GetObject("pbGear.EditValue")
        Me.pbGear.Location = New System.Drawing.Point(767, 2)
        Me.pbGear.MenuManager = Me.BarManager1
        Me.pbGear.Name = "pbGear"
        Me.pbGear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbGear.Properties.Appearance.Options.UseBackColor = True
        Me.pbGear.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbGear.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbGear.Properties.ZoomAccelerationFactor = 1.0R
        Me.pbGear.Size = New System.Drawing.Size(20, 20)
        Me.pbGear.TabIndex = 126
        Me.pbGear.ToolTip = "Configure data entry area"
        '
        'pbClear
        '
        Me.pbClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbClear.EditValue = resources.GetObject("pbClear.EditValue")
        Me.pbClear.Location = New System.Drawing.Point(745, 2)
        Me.pbClear.MenuManager = Me.BarManager1
        Me.pbClear.Name = "pbClear"
        Me.pbClear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbClear.Properties.Appearance.Options.UseBackColor = True
        Me.pbClear.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbClear.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbClear.Properties.ZoomAccelerationFactor = 1.0R
        Me.pbClear.Size = New System.Drawing.Size(20, 20)
        Me.pbClear.TabIndex = 125
        Me.pbClear.ToolTip = "Clear data entry area"
        '
        'lblRows
        '
        Me.lblRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRows.BackColor = System.Drawing.Color.Transparent
        Me.lblRows.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.lblRows.Location = New System.Drawing.Point(700, 39)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(89, 13)
        Me.lblRows.TabIndex = 109
        Me.lblRows.Text = "Rows = 0"
        Me.lblRows.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtActivityType
        '
        Me.txtActivityType.Location = New System.Drawing.Point(277, 25)
        Me.txtActivityType.Name = "txtActivityType"
        Me.txtActivityType.Size = New System.Drawing.Size(135, 20)
        Me.txtActivityType.TabIndex = 108
        Me.txtActivityType.Tag = "ActivityTypes"
        '
        'txtVendor
        '
        Me.txtVendor.Location = New System.Drawing.Point(8, 25)
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.Size = New System.Drawing.Size(263, 20)
        Me.txtVendor.TabIndex = 107
        Me.txtVendor.Tag = "CompanyName|Location|DBA|VendorCode|EIN|StateTaxID|SSN"
        '
        'lblActivityType
        '
        Me.lblActivityType.AutoSize = True
        Me.lblActivityType.BackColor = System.Drawing.Color.Transparent
        Me.lblActivityType.Location = New System.Drawing.Point(274, 9)
        Me.lblActivityType.Name = "lblActivityType"
        Me.lblActivityType.Size = New System.Drawing.Size(74, 13)
        Me.lblActivityType.TabIndex = 106
        Me.lblActivityType.Text = "Activity Type:"
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.BackColor = System.Drawing.Color.Transparent
        Me.lblVendor.Location = New System.Drawing.Point(5, 9)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(232, 13)
        Me.lblVendor.TabIndex = 105
        Me.lblVendor.Text = "Vendor Name / Location / DBA / Code / Tax ID / SSN:"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 108)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.tvMain)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.uVend)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(792, 539)
        Me.SplitContainerControl1.SplitterPosition = 283
        Me.SplitContainerControl1.TabIndex = 5
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'tvMain
        '
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.CompanyName})
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsBehavior.ReadOnly = True
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.ShowButtons = False
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsMenu.ShowExpandCollapseItems = False
        Me.tvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraTreeList.ShowFilterPanelMode.Never
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.OptionsView.ShowRoot = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.Size = New System.Drawing.Size(283, 539)
        Me.tvMain.TabIndex = 0
        Me.tvMain.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.Percent50
        '
        'CompanyName
        '
        Me.CompanyName.Caption = "Vendors"
        Me.CompanyName.FieldName = "CompanyDisplayName"
        Me.CompanyName.Name = "CompanyName"
        Me.CompanyName.OptionsColumn.AllowEdit = False
        Me.CompanyName.OptionsColumn.AllowMove = False
        Me.CompanyName.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.CompanyName.OptionsColumn.AllowSize = False
        Me.CompanyName.OptionsColumn.AllowSort = False
        Me.CompanyName.OptionsColumn.ReadOnly = True
        Me.CompanyName.OptionsFilter.AllowFilter = False
        Me.CompanyName.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.CompanyName.Visible = True
        Me.CompanyName.VisibleIndex = 0
        '
        'uVend
        '
        Me.uVend.Appearance.ForeColor = System.Drawing.Color.Black
        Me.uVend.Appearance.Options.UseForeColor = True
        Me.uVend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uVend.GroupID = 0
        Me.uVend.Location = New System.Drawing.Point(0, 0)
        Me.uVend.Name = "uVend"
        Me.uVend.Size = New System.Drawing.Size(504, 539)
        Me.uVend.TabIndex = 0
        Me.uVend.TrackInsurance = False
        '
        'pnlSearchResults
        '
        Me.pnlSearchResults.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlSearchResults.Appearance.Options.UseBackColor = True
        Me.pnlSearchResults.Controls.Add(Me.gcMain)
        Me.pnlSearchResults.Location = New System.Drawing.Point(100, 100)
        Me.pnlSearchResults.Name = "pnlSearchResults"
        Me.pnlSearchResults.Size = New System.Drawing.Size(200, 100)
        Me.pnlSearchResults.TabIndex = 6
        Me.pnlSearchResults.Visible = False
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(2, 2)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.MenuManager = Me.BarManager1
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(196, 96)
        Me.gcMain.TabIndex = 0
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
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowDetailButtons = False
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuNewVendor), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuImport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuExport), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuSave), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cmnuGroupByVendorName, True)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'frmDXMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 647)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.pnlSearchResults)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDXMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Vendor Management"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        CType(Me.pbGear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbClear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivityType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVendor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearchResults.ResumeLayout(False)
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
