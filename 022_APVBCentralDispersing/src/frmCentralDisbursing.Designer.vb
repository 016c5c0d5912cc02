Partial Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCentralDisbursing))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepReports = New System.Windows.Forms.ToolStripSeparator()
        Me.mniReconcileTransactions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewReconciliationReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepCheckingReport = New System.Windows.Forms.ToolStripSeparator()
        Me.mniCheckRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlCOAContainer = New System.Windows.Forms.Panel()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbViewDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrintDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbBatchJEDX = New DevExpress.XtraBars.BarButtonItem()
        Me.msMain = New DevExpress.XtraBars.Bar()
        Me.msMainFile = New DevExpress.XtraBars.BarButtonItem()
        Me.popFile = New DevExpress.XtraBars.PopupMenu()
        Me.popMainClose = New DevExpress.XtraBars.BarButtonItem()
        Me.msMainEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.popEdit = New DevExpress.XtraBars.PopupMenu()
        Me.popEditCentral = New DevExpress.XtraBars.BarButtonItem()
        Me.popEditVendorClient = New DevExpress.XtraBars.BarButtonItem()
        Me.msMainView = New DevExpress.XtraBars.BarButtonItem()
        Me.popView = New DevExpress.XtraBars.PopupMenu()
        Me.popViewPriorTransfer = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.dgPendingTransfers = New ControlsLib.DJWindowsDataGridView()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayee = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnViewTransfers = New ControlsLib.DJButton()
        Me.dgPendingPayments = New ControlsLib.DJWindowsDataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPreviewPayments = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlTransContainer = New System.Windows.Forms.Panel()
        Me.btnViewProcessedTransfers = New ControlsLib.DJButton()
        Me.pnlPaymentsContainer = New System.Windows.Forms.Panel()
        Me.btnViewPayments = New ControlsLib.DJButton()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmMain.SuspendLayout()
        Me.pnlCOAContainer.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPendingTransfers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnViewTransfers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPendingPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPreviewPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTransContainer.SuspendLayout()
        CType(Me.btnViewProcessedTransfers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPaymentsContainer.SuspendLayout()
        CType(Me.btnViewPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(633, 152)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 34
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCode, Me.colName, Me.colType, Me.colBalance})
        Me.dgMain.ContextMenuStrip = Me.cmMain
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(0, 30)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.ReadOnly = True
        Me.dgMain.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(710, 136)
        Me.dgMain.TabIndex = 36
        '
        'colCode
        '
        Me.colCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCode.HeaderText = "Code"
        Me.colCode.Name = "colCode"
        Me.colCode.ReadOnly = True
        Me.colCode.Width = 56
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        '
        'colType
        '
        Me.colType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 55
        '
        'colBalance
        '
        Me.colBalance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colBalance.DefaultCellStyle = DataGridViewCellStyle5
        Me.colBalance.HeaderText = "Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.ReadOnly = True
        Me.colBalance.Width = 68
        '
        'cmMain
        '
        Me.cmMain.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {CType(Me.OpenToolStripMenuItem, System.Windows.Forms.ToolStripItem), CType(Me.NewToolStripMenuItem, System.Windows.Forms.ToolStripItem), CType(Me.EditToolStripMenuItem, System.Windows.Forms.ToolStripItem), CType(Me.DeleteToolStripMenuItem, System.Windows.Forms.ToolStripItem), CType(Me.sepReports, System.Windows.Forms.ToolStripItem), CType(Me.mniReconcileTransactions, System.Windows.Forms.ToolStripItem), CType(Me.ViewReconciliationReportsToolStripMenuItem, System.Windows.Forms.ToolStripItem), CType(Me.sepCheckingReport, System.Windows.Forms.ToolStripItem), CType(Me.mniCheckRegister, System.Windows.Forms.ToolStripItem)})
        Me.cmMain.Name = "ContextMenuStrip1"
        Me.cmMain.Size = New System.Drawing.Size(221, 170)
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
        Me.DeleteToolStripMenuItem.Visible = False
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
        'pnlCOAContainer
        '
        Me.pnlCOAContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCOAContainer.BackColor = System.Drawing.Color.Transparent
        Me.pnlCOAContainer.Controls.Add(Me.dgMain)
        Me.pnlCOAContainer.Controls.Add(Me.tsMainContainer)
        Me.pnlCOAContainer.Location = New System.Drawing.Point(12, 28)
        Me.pnlCOAContainer.Name = "pnlCOAContainer"
        Me.pnlCOAContainer.Size = New System.Drawing.Size(710, 166)
        Me.pnlCOAContainer.TabIndex = 37
        '
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsMainContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsMainContainer.Manager = Me.barMain
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(710, 30)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain, Me.msMain})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsMainContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbViewDX, Me.tsbPrintDX, Me.tsbEditDX, Me.tsbBatchJEDX, Me.msMainFile, Me.msMainEdit, Me.msMainView, Me.popMainClose, Me.popEditCentral, Me.popEditVendorClient, Me.popViewPriorTransfer})
        Me.barMain.MainMenu = Me.msMain
        Me.barMain.MaxItemId = 11
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbBatchJEDX)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.StandaloneBarDockControl = Me.tsMainContainer
        Me.tsMain.Text = "Tools"
        '
        'tsbViewDX
        '
        Me.tsbViewDX.Caption = "Open"
        Me.tsbViewDX.Enabled = False
        Me.tsbViewDX.Id = 0
        Me.tsbViewDX.ImageOptions.ImageUri.Uri = "Find"
        Me.tsbViewDX.Name = "tsbViewDX"
        '
        'tsbPrintDX
        '
        Me.tsbPrintDX.Caption = "Print Chart of Accounts"
        Me.tsbPrintDX.Id = 1
        Me.tsbPrintDX.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbPrintDX.Name = "tsbPrintDX"
        Me.tsbPrintDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tsbEditDX
        '
        Me.tsbEditDX.Caption = "Edit Account"
        Me.tsbEditDX.Enabled = False
        Me.tsbEditDX.Id = 2
        Me.tsbEditDX.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditDX.Name = "tsbEditDX"
        '
        'tsbBatchJEDX
        '
        Me.tsbBatchJEDX.AccessibleName = "tsbBatchJEDX"
        Me.tsbBatchJEDX.Caption = "Enter Batch Journal Entries"
        Me.tsbBatchJEDX.Id = 3
        Me.tsbBatchJEDX.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbBatchJEDX.Name = "tsbBatchJEDX"
        '
        'msMain
        '
        Me.msMain.BarName = "Main menu"
        Me.msMain.DockCol = 0
        Me.msMain.DockRow = 0
        Me.msMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.msMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.msMainFile), New DevExpress.XtraBars.LinkPersistInfo(Me.msMainEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.msMainView)})
        Me.msMain.OptionsBar.AllowQuickCustomization = False
        Me.msMain.OptionsBar.DisableCustomization = True
        Me.msMain.OptionsBar.DrawDragBorder = False
        Me.msMain.OptionsBar.MultiLine = True
        Me.msMain.OptionsBar.UseWholeRow = True
        Me.msMain.Text = "Main menu"
        '
        'msMainFile
        '
        Me.msMainFile.ActAsDropDown = True
        Me.msMainFile.AllowDrawArrow = False
        Me.msMainFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.msMainFile.Caption = "File"
        Me.msMainFile.DropDownControl = Me.popFile
        Me.msMainFile.Id = 4
        Me.msMainFile.Name = "msMainFile"
        '
        'popFile
        '
        Me.popFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popMainClose)})
        Me.popFile.Manager = Me.barMain
        Me.popFile.Name = "popFile"
        '
        'popMainClose
        '
        Me.popMainClose.Caption = "Close"
        Me.popMainClose.Id = 7
        Me.popMainClose.Name = "popMainClose"
        '
        'msMainEdit
        '
        Me.msMainEdit.ActAsDropDown = True
        Me.msMainEdit.AllowDrawArrow = False
        Me.msMainEdit.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.msMainEdit.Caption = "Edit"
        Me.msMainEdit.DropDownControl = Me.popEdit
        Me.msMainEdit.Id = 5
        Me.msMainEdit.Name = "msMainEdit"
        '
        'popEdit
        '
        Me.popEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popEditCentral), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditVendorClient)})
        Me.popEdit.Manager = Me.barMain
        Me.popEdit.Name = "popEdit"
        '
        'popEditCentral
        '
        Me.popEditCentral.Caption = "Central Disbursing Settings"
        Me.popEditCentral.Id = 8
        Me.popEditCentral.Name = "popEditCentral"
        '
        'popEditVendorClient
        '
        Me.popEditVendorClient.Caption = "Vendor / Client Account Numbers"
        Me.popEditVendorClient.Id = 9
        Me.popEditVendorClient.Name = "popEditVendorClient"
        '
        'msMainView
        '
        Me.msMainView.ActAsDropDown = True
        Me.msMainView.AllowDrawArrow = False
        Me.msMainView.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.msMainView.Caption = "View"
        Me.msMainView.DropDownControl = Me.popView
        Me.msMainView.Id = 6
        Me.msMainView.Name = "msMainView"
        '
        'popView
        '
        Me.popView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popViewPriorTransfer)})
        Me.popView.Manager = Me.barMain
        Me.popView.Name = "popView"
        '
        'popViewPriorTransfer
        '
        Me.popViewPriorTransfer.Caption = "Prior Transfer Reports"
        Me.popViewPriorTransfer.Id = 10
        Me.popViewPriorTransfer.Name = "popViewPriorTransfer"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Size = New System.Drawing.Size(734, 22)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 561)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(734, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 539)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(734, 22)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 539)
        '
        'dgPendingTransfers
        '
        Me.dgPendingTransfers.AllowUserToAddRows = False
        Me.dgPendingTransfers.AllowUserToDeleteRows = False
        Me.dgPendingTransfers.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPendingTransfers.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgPendingTransfers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPendingTransfers.BackgroundColor = System.Drawing.Color.White
        Me.dgPendingTransfers.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgPendingTransfers.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPendingTransfers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgPendingTransfers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPendingTransfers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAmount, Me.colClient, Me.colPayee, Me.colPaymentDate, Me.colFill})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPendingTransfers.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgPendingTransfers.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgPendingTransfers.EnableHeadersVisualStyles = False
        Me.dgPendingTransfers.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgPendingTransfers.Location = New System.Drawing.Point(1, 17)
        Me.dgPendingTransfers.MultiSelect = False
        Me.dgPendingTransfers.Name = "dgPendingTransfers"
        Me.dgPendingTransfers.ReadOnly = True
        Me.dgPendingTransfers.RowHeadersVisible = False
        Me.dgPendingTransfers.RowTemplate.ReadOnly = True
        Me.dgPendingTransfers.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPendingTransfers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPendingTransfers.Size = New System.Drawing.Size(709, 128)
        Me.dgPendingTransfers.TabIndex = 38
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 68
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Width = 58
        '
        'colPayee
        '
        Me.colPayee.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPayee.HeaderText = "Payee"
        Me.colPayee.Name = "colPayee"
        Me.colPayee.ReadOnly = True
        Me.colPayee.Width = 61
        '
        'colPaymentDate
        '
        Me.colPaymentDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPaymentDate.HeaderText = "Payment Date"
        Me.colPaymentDate.Name = "colPaymentDate"
        Me.colPaymentDate.ReadOnly = True
        Me.colPaymentDate.Width = 99
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'btnViewTransfers
        '
        Me.btnViewTransfers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewTransfers.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewTransfers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewTransfers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewTransfers.ImageKey = ""
        Me.btnViewTransfers.ImageOptions.ImageIndex = 6
        Me.btnViewTransfers.ImageOptions.ImageList = Me.ImageList1
        Me.btnViewTransfers.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnViewTransfers.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewTransfers.Location = New System.Drawing.Point(3, 148)
        Me.btnViewTransfers.Name = "btnViewTransfers"
        Me.btnViewTransfers.Size = New System.Drawing.Size(166, 27)
        Me.btnViewTransfers.TabIndex = 39
        Me.btnViewTransfers.Text = "View Pending Transfers"
        Me.btnViewTransfers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewTransfers.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewTransfers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewTransfers.UseVisualStyleBackColor = False
        '
        'dgPendingPayments
        '
        Me.dgPendingPayments.AllowUserToAddRows = False
        Me.dgPendingPayments.AllowUserToDeleteRows = False
        Me.dgPendingPayments.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPendingPayments.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgPendingPayments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPendingPayments.BackgroundColor = System.Drawing.Color.White
        Me.dgPendingPayments.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgPendingPayments.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPendingPayments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgPendingPayments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPendingPayments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn5})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPendingPayments.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgPendingPayments.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgPendingPayments.EnableHeadersVisualStyles = False
        Me.dgPendingPayments.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgPendingPayments.Location = New System.Drawing.Point(3, 18)
        Me.dgPendingPayments.MultiSelect = False
        Me.dgPendingPayments.Name = "dgPendingPayments"
        Me.dgPendingPayments.ReadOnly = True
        Me.dgPendingPayments.RowHeadersVisible = False
        Me.dgPendingPayments.RowTemplate.ReadOnly = True
        Me.dgPendingPayments.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPendingPayments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPendingPayments.Size = New System.Drawing.Size(707, 126)
        Me.dgPendingPayments.TabIndex = 40
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Payee"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 61
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Amount"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 68
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'btnPreviewPayments
        '
        Me.btnPreviewPayments.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewPayments.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreviewPayments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreviewPayments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreviewPayments.ImageKey = ""
        Me.btnPreviewPayments.ImageOptions.ImageIndex = 6
        Me.btnPreviewPayments.ImageOptions.ImageList = Me.ImageList1
        Me.btnPreviewPayments.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPreviewPayments.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPreviewPayments.Location = New System.Drawing.Point(3, 148)
        Me.btnPreviewPayments.Name = "btnPreviewPayments"
        Me.btnPreviewPayments.Size = New System.Drawing.Size(166, 27)
        Me.btnPreviewPayments.TabIndex = 41
        Me.btnPreviewPayments.Text = "View Pending Payments"
        Me.btnPreviewPayments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreviewPayments.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreviewPayments.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPreviewPayments.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(2, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Pending Transfers:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(1, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Pending Payments:"
        '
        'pnlTransContainer
        '
        Me.pnlTransContainer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTransContainer.BackColor = System.Drawing.Color.Transparent
        Me.pnlTransContainer.Controls.Add(Me.btnViewProcessedTransfers)
        Me.pnlTransContainer.Controls.Add(Me.dgPendingTransfers)
        Me.pnlTransContainer.Controls.Add(Me.btnViewTransfers)
        Me.pnlTransContainer.Controls.Add(Me.Label1)
        Me.pnlTransContainer.Location = New System.Drawing.Point(12, 192)
        Me.pnlTransContainer.Name = "pnlTransContainer"
        Me.pnlTransContainer.Size = New System.Drawing.Size(710, 179)
        Me.pnlTransContainer.TabIndex = 46
        '
        'btnViewProcessedTransfers
        '
        Me.btnViewProcessedTransfers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewProcessedTransfers.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewProcessedTransfers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewProcessedTransfers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewProcessedTransfers.ImageKey = ""
        Me.btnViewProcessedTransfers.ImageOptions.ImageIndex = 3
        Me.btnViewProcessedTransfers.ImageOptions.ImageList = Me.ImageList1
        Me.btnViewProcessedTransfers.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnViewProcessedTransfers.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewProcessedTransfers.Location = New System.Drawing.Point(175, 147)
        Me.btnViewProcessedTransfers.Name = "btnViewProcessedTransfers"
        Me.btnViewProcessedTransfers.Size = New System.Drawing.Size(166, 27)
        Me.btnViewProcessedTransfers.TabIndex = 46
        Me.btnViewProcessedTransfers.Text = "View Processed Transfers"
        Me.btnViewProcessedTransfers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewProcessedTransfers.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewProcessedTransfers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewProcessedTransfers.UseVisualStyleBackColor = False
        '
        'pnlPaymentsContainer
        '
        Me.pnlPaymentsContainer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPaymentsContainer.BackColor = System.Drawing.Color.Transparent
        Me.pnlPaymentsContainer.Controls.Add(Me.btnViewPayments)
        Me.pnlPaymentsContainer.Controls.Add(Me.dgPendingPayments)
        Me.pnlPaymentsContainer.Controls.Add(Me.btnPreviewPayments)
        Me.pnlPaymentsContainer.Controls.Add(Me.Label3)
        Me.pnlPaymentsContainer.Controls.Add(Me.btnClose)
        Me.pnlPaymentsContainer.Location = New System.Drawing.Point(12, 372)
        Me.pnlPaymentsContainer.Name = "pnlPaymentsContainer"
        Me.pnlPaymentsContainer.Size = New System.Drawing.Size(710, 187)
        Me.pnlPaymentsContainer.TabIndex = 47
        '
        'btnViewPayments
        '
        Me.btnViewPayments.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewPayments.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewPayments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewPayments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewPayments.ImageKey = ""
        Me.btnViewPayments.ImageOptions.ImageIndex = 3
        Me.btnViewPayments.ImageOptions.ImageList = Me.ImageList1
        Me.btnViewPayments.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnViewPayments.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewPayments.Location = New System.Drawing.Point(175, 148)
        Me.btnViewPayments.Name = "btnViewPayments"
        Me.btnViewPayments.Size = New System.Drawing.Size(166, 27)
        Me.btnViewPayments.TabIndex = 45
        Me.btnViewPayments.Text = "View Posted Checks"
        Me.btnViewPayments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewPayments.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewPayments.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewPayments.UseVisualStyleBackColor = False
        '
        'frmCentralDisbursing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 561)
        Me.Controls.Add(Me.pnlTransContainer)
        Me.Controls.Add(Me.pnlCOAContainer)
        Me.Controls.Add(Me.pnlPaymentsContainer)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCentralDisbursing"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Central Disbursing"
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmMain.ResumeLayout(False)
        Me.pnlCOAContainer.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPendingTransfers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnViewTransfers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPendingPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPreviewPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTransContainer.ResumeLayout(False)
        Me.pnlTransContainer.PerformLayout()
        CType(Me.btnViewProcessedTransfers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPaymentsContainer.ResumeLayout(False)
        Me.pnlPaymentsContainer.PerformLayout()
        CType(Me.btnViewPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
