Partial Class frmUnitList
    Inherits Common_Objects.ToolboxBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUnitList))
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiImport = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiView = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiToggle = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiMode = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDataManagementMode = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiConfigure = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colLotNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBlock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFilingNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewViolationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMaintenanceIssueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniArcRequest = New System.Windows.Forms.ToolStripMenuItem()
        Me.RentalSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.NewRentalApplicantToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiDriveOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenViolationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewViolationHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LinkToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoogleMapsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapQuestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZillowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 400)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(443, 32)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageList1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiImport, Me.bbiView, Me.bbiNew, Me.bbiEdit, Me.bbiDelete, Me.bbiMode, Me.bbiDataManagementMode, Me.bbiConfigure, Me.bbiPrint, Me.bbiToggle})
        Me.BarManager1.MaxItemId = 10
        '
        'Bar1
        '
        Me.Bar1.BarName = "toolbar"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiImport), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiView, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiToggle, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiMode), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDataManagementMode), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiConfigure), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrint)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "toolbar"
        '
        'bbiImport
        '
        Me.bbiImport.Caption = "Import Units"
        Me.bbiImport.Id = 0
        Me.bbiImport.ImageOptions.Image = CType(resources.GetObject("bbiImport.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiImport.ImageOptions.LargeImage = CType(resources.GetObject("bbiImport.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiImport.Name = "bbiImport"
        '
        'bbiView
        '
        Me.bbiView.Caption = "View Unit Info"
        Me.bbiView.Id = 1
        Me.bbiView.ImageOptions.ImageUri.Uri = "Preview"
        Me.bbiView.Name = "bbiView"
        '
        'bbiNew
        '
        Me.bbiNew.Caption = "Add New Unit"
        Me.bbiNew.Id = 2
        Me.bbiNew.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiNew.Name = "bbiNew"
        '
        'bbiEdit
        '
        Me.bbiEdit.Caption = "Edit Unit Info"
        Me.bbiEdit.Id = 3
        Me.bbiEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEdit.Name = "bbiEdit"
        '
        'bbiDelete
        '
        Me.bbiDelete.Caption = "Delete Unit"
        Me.bbiDelete.Id = 4
        Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        '
        'bbiToggle
        '
        Me.bbiToggle.Caption = "Violation Indicator"
        Me.bbiToggle.Id = 9
        Me.bbiToggle.ImageOptions.ImageIndex = 0
        Me.bbiToggle.Name = "bbiToggle"
        '
        'bbiMode
        '
        Me.bbiMode.Caption = "Switch to Maintenance Mode"
        Me.bbiMode.Id = 5
        Me.bbiMode.ImageOptions.Image = CType(resources.GetObject("bbiMode.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiMode.ImageOptions.LargeImage = CType(resources.GetObject("bbiMode.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiMode.Name = "bbiMode"
        '
        'bbiDataManagementMode
        '
        Me.bbiDataManagementMode.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiDataManagementMode.Caption = "Data Management Mode"
        Me.bbiDataManagementMode.Id = 6
        Me.bbiDataManagementMode.ImageOptions.ImageUri.Uri = "AddNewDataSource"
        Me.bbiDataManagementMode.Name = "bbiDataManagementMode"
        '
        'bbiConfigure
        '
        Me.bbiConfigure.Caption = "Configure Toolbox"
        Me.bbiConfigure.Id = 7
        Me.bbiConfigure.ImageOptions.ImageUri.Uri = "Customization"
        Me.bbiConfigure.Name = "bbiConfigure"
        '
        'bbiPrint
        '
        Me.bbiPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiPrint.Caption = "Print"
        Me.bbiPrint.Id = 8
        Me.bbiPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiPrint.Name = "bbiPrint"
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 432)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(443, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 432)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(443, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 432)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "Indicator_Gray.png")
        Me.ImageList1.Images.SetKeyName(1, "Indicator_Orange.png")
        Me.ImageList1.Images.SetKeyName(2, "Indicator_Plum.png")
        Me.ImageList1.Images.SetKeyName(3, "Indicator_Yellow.png")
        Me.ImageList1.Images.SetKeyName(4, "Indicator_Red.png")
        Me.ImageList1.Images.SetKeyName(5, "Indicator_All.png")
        '
        'dgMain
        '
        Me.dgMain.AllowGridPopupMenu = True
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToEditRows = False
        Me.dgMain.AllowUserToOrderColumns = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgMain.AutoSelectFirstRow = False
        Me.dgMain.AutoSizeColumnsMode = Nothing
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMain.ColumnHeadersHeightSizeMode = 0
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLotNumber, Me.colAddress, Me.colUnitNumber, Me.colBlock, Me.colFilingNumber})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = False
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = 0
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = True
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(443, 400)
        Me.dgMain.TabIndex = 52
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colLotNumber
        '
        Me.colLotNumber.HeaderText = "Lot #"
        Me.colLotNumber.Name = "colLotNumber"
        Me.colLotNumber.ReadOnly = True
        Me.colLotNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colAddress
        '
        Me.colAddress.HeaderText = "Address"
        Me.colAddress.Name = "colAddress"
        Me.colAddress.ReadOnly = True
        Me.colAddress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colUnitNumber
        '
        Me.colUnitNumber.HeaderText = "Unit #"
        Me.colUnitNumber.Name = "colUnitNumber"
        Me.colUnitNumber.ReadOnly = True
        Me.colUnitNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colBlock
        '
        Me.colBlock.HeaderText = "Block"
        Me.colBlock.Name = "colBlock"
        Me.colBlock.ReadOnly = True
        Me.colBlock.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colFilingNumber
        '
        Me.colFilingNumber.HeaderText = "Filing #"
        Me.colFilingNumber.Name = "colFilingNumber"
        Me.colFilingNumber.ReadOnly = True
        Me.colFilingNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewViolationToolStripMenuItem, Me.NewMaintenanceIssueToolStripMenuItem, Me.mniArcRequest, Me.RentalSeparator, Me.NewRentalApplicantToolStripMenuItem, Me.ToolStripSeparator4, Me.tsiDriveOrder, Me.ToolStripMenuItem1, Me.OpenViolationToolStripMenuItem, Me.ViewViolationHistoryToolStripMenuItem, Me.ToolStripMenuItem2, Me.LinkToToolStripMenuItem, Me.CloseMenuToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(215, 226)
        '
        'NewViolationToolStripMenuItem
        '
        Me.NewViolationToolStripMenuItem.Name = "NewViolationToolStripMenuItem"
        Me.NewViolationToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.NewViolationToolStripMenuItem.Text = "New Violation"
        '
        'NewMaintenanceIssueToolStripMenuItem
        '
        Me.NewMaintenanceIssueToolStripMenuItem.Name = "NewMaintenanceIssueToolStripMenuItem"
        Me.NewMaintenanceIssueToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.NewMaintenanceIssueToolStripMenuItem.Text = "New Maintenance Issue"
        '
        'mniArcRequest
        '
        Me.mniArcRequest.Name = "mniArcRequest"
        Me.mniArcRequest.Size = New System.Drawing.Size(214, 22)
        Me.mniArcRequest.Text = "New Architectural Request"
        '
        'RentalSeparator
        '
        Me.RentalSeparator.Name = "RentalSeparator"
        Me.RentalSeparator.Size = New System.Drawing.Size(211, 6)
        Me.RentalSeparator.Visible = False
        '
        'NewRentalApplicantToolStripMenuItem
        '
        Me.NewRentalApplicantToolStripMenuItem.Name = "NewRentalApplicantToolStripMenuItem"
        Me.NewRentalApplicantToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.NewRentalApplicantToolStripMenuItem.Text = "New Rental Applicant"
        Me.NewRentalApplicantToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(211, 6)
        '
        'tsiDriveOrder
        '
        Me.tsiDriveOrder.Name = "tsiDriveOrder"
        Me.tsiDriveOrder.Size = New System.Drawing.Size(214, 22)
        Me.tsiDriveOrder.Text = "Set Drive Order"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(211, 6)
        '
        'OpenViolationToolStripMenuItem
        '
        Me.OpenViolationToolStripMenuItem.Name = "OpenViolationToolStripMenuItem"
        Me.OpenViolationToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.OpenViolationToolStripMenuItem.Text = "Open Violation"
        '
        'ViewViolationHistoryToolStripMenuItem
        '
        Me.ViewViolationHistoryToolStripMenuItem.Name = "ViewViolationHistoryToolStripMenuItem"
        Me.ViewViolationHistoryToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.ViewViolationHistoryToolStripMenuItem.Text = "View Violation History"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(211, 6)
        '
        'LinkToToolStripMenuItem
        '
        Me.LinkToToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GoogleMapsToolStripMenuItem, Me.MapQuestToolStripMenuItem, Me.ZillowToolStripMenuItem})
        Me.LinkToToolStripMenuItem.Name = "LinkToToolStripMenuItem"
        Me.LinkToToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.LinkToToolStripMenuItem.Text = "Link to"
        '
        'GoogleMapsToolStripMenuItem
        '
        Me.GoogleMapsToolStripMenuItem.Name = "GoogleMapsToolStripMenuItem"
        Me.GoogleMapsToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.GoogleMapsToolStripMenuItem.Text = "Google Maps"
        '
        'MapQuestToolStripMenuItem
        '
        Me.MapQuestToolStripMenuItem.Name = "MapQuestToolStripMenuItem"
        Me.MapQuestToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.MapQuestToolStripMenuItem.Text = "MapQuest"
        '
        'ZillowToolStripMenuItem
        '
        Me.ZillowToolStripMenuItem.Name = "ZillowToolStripMenuItem"
        Me.ZillowToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ZillowToolStripMenuItem.Text = "Zillow"
        '
        'CloseMenuToolStripMenuItem
        '
        Me.CloseMenuToolStripMenuItem.Name = "CloseMenuToolStripMenuItem"
        Me.CloseMenuToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.CloseMenuToolStripMenuItem.Text = "Close Menu"
        '
        'ofd
        '
        Me.ofd.DefaultExt = "mdb"
        Me.ofd.FileName = "Tops.mdb"
        Me.ofd.Title = "Please select the Tops export file (TOPS.MDB)"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "C.png")
        Me.ImageList2.Images.SetKeyName(1, "M.png")
        '
        'frmUnitList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Name = "frmUnitList"
        Me.Size = New System.Drawing.Size(443, 432)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewViolationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewMaintenanceIssueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents mniArcRequest As System.Windows.Forms.ToolStripMenuItem
End Class
