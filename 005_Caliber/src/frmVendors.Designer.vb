Partial Class frmVendors
    Inherits Common_Objects.ToolboxBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendors))
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip1 = New ControlsLib.DJToolStrip()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsbImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbView = New System.Windows.Forms.ToolStripButton()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbInvoices = New System.Windows.Forms.ToolStripButton()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMergeVendor = New System.Windows.Forms.ToolStripButton()
        Me.tsbAssignVendor = New System.Windows.Forms.ToolStripButton()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpVendors = New DevExpress.XtraTab.XtraTabPage()
        Me.lblProgress = New ControlsLib.DJProgressLabel()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tpOtherPayees = New DevExpress.XtraTab.XtraTabPage()
        Me.dgOtherPayees = New ControlsLib.DJDataGridView()
        Me.colOPName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOPAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbViewOtherPayee = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbAddOtherPayee = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditOtherPayee = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteOtherPayee = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRefreshOther = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrintOtherPayees = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbConvertToVendor = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpVendors.SuspendLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOtherPayees.SuspendLayout()
        CType(Me.dgOtherPayees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Controls.Add(Me.barDockControlBottom)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl4)
        Me.ToolStrip1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ToolStrip1.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ToolStrip1.Items.Add(Me.tsbPrint)
        Me.ToolStrip1.Items.Add(Me.tsbImport)
        Me.ToolStrip1.Items.Add(Me.tsbView)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator1)
        Me.ToolStrip1.Items.Add(Me.tsbNew)
        Me.ToolStrip1.Items.Add(Me.tsbEdit)
        Me.ToolStrip1.Items.Add(Me.tsbDelete)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator2)
        Me.ToolStrip1.Items.Add(Me.tsbInvoices)
        Me.ToolStrip1.Items.Add(Me.tsbRefresh)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator5)
        Me.ToolStrip1.Items.Add(Me.tsbMergeVendor)
        Me.ToolStrip1.Items.Add(Me.tsbAssignVendor)
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 344)
        Me.ToolStrip1.MinimumSize = New System.Drawing.Size(0, 32)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(434, 32)
        Me.ToolStrip1.TabIndex = 7
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(434, 0)
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrint.Text = "Print"
        '
        'tsbImport
        '
        Me.tsbImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbImport.Image = CType(resources.GetObject("tsbImport.Image"), System.Drawing.Image)
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(23, 22)
        Me.tsbImport.Text = "Import Vendors"
        '
        'tsbView
        '
        Me.tsbView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbView.Enabled = False
        Me.tsbView.Image = CType(resources.GetObject("tsbView.Image"), System.Drawing.Image)
        Me.tsbView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbView.Name = "tsbView"
        Me.tsbView.Size = New System.Drawing.Size(23, 22)
        Me.tsbView.Text = "View Vendor"
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbNew.Text = "Add New Vendor"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Vendor"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Vendor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbInvoices
        '
        Me.tsbInvoices.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInvoices.Image = CType(resources.GetObject("tsbInvoices.Image"), System.Drawing.Image)
        Me.tsbInvoices.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInvoices.Name = "tsbInvoices"
        Me.tsbInvoices.Size = New System.Drawing.Size(23, 22)
        Me.tsbInvoices.Text = "Enter Invoices"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefresh.Image = CType(resources.GetObject("tsbRefresh.Image"), System.Drawing.Image)
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tsbRefresh.Text = "Refresh"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbMergeVendor
        '
        Me.tsbMergeVendor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMergeVendor.Image = CType(resources.GetObject("tsbMergeVendor.Image"), System.Drawing.Image)
        Me.tsbMergeVendor.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbMergeVendor.Name = "tsbMergeVendor"
        Me.tsbMergeVendor.Size = New System.Drawing.Size(23, 22)
        Me.tsbMergeVendor.Text = "Merge Vendor"
        '
        'tsbAssignVendor
        '
        Me.tsbAssignVendor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAssignVendor.Image = CType(resources.GetObject("tsbAssignVendor.Image"), System.Drawing.Image)
        Me.tsbAssignVendor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAssignVendor.Name = "tsbAssignVendor"
        Me.tsbAssignVendor.Size = New System.Drawing.Size(23, 22)
        Me.tsbAssignVendor.Text = "Assign a vendor to this Client"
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
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMain.ColumnHeadersHeightSizeMode = 0
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column4, Me.Column9})
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.ExtraViewSettingsString = ""
        GridLevelNode1.RelationName = "Level1"
        Me.dgMain.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = 0
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = True
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(434, 344)
        Me.dgMain.TabIndex = 6
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column3.HeaderText = "Contact"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column4.HeaderText = "Phone"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column9
        '
        Me.Column9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column9.HeaderText = ""
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        '
        'ofd
        '
        Me.ofd.DefaultExt = "mdb"
        Me.ofd.FileName = "Tops.mdb"
        Me.ofd.Title = "Please select the Tops export file (TOPS.MDB)"
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TabControl1.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.tpVendors
        Me.TabControl1.Size = New System.Drawing.Size(440, 404)
        Me.TabControl1.TabIndex = 8
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpVendors, Me.tpOtherPayees})
        '
        'tpVendors
        '
        Me.tpVendors.Controls.Add(Me.dgMain)
        Me.tpVendors.Controls.Add(Me.lblProgress)
        Me.tpVendors.Controls.Add(Me.ToolStrip1)
        Me.tpVendors.Controls.Add(Me.barDockControlLeft)
        Me.tpVendors.Controls.Add(Me.barDockControlRight)
        Me.tpVendors.Controls.Add(Me.barDockControlTop)
        Me.tpVendors.Margin = New System.Windows.Forms.Padding(0)
        Me.tpVendors.Name = "tpVendors"
        Me.tpVendors.Size = New System.Drawing.Size(434, 376)
        Me.tpVendors.Text = "Vendors"
        '
        'lblProgress
        '
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Location = New System.Drawing.Point(119, 108)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(177, 42)
        Me.lblProgress.TabIndex = 9
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(434, 0)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl4.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl4.Size = New System.Drawing.Size(434, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 376)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(434, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 376)
        '
        'tpOtherPayees
        '
        Me.tpOtherPayees.Controls.Add(Me.dgOtherPayees)
        Me.tpOtherPayees.Controls.Add(Me.StandaloneBarDockControl1)
        Me.tpOtherPayees.Name = "tpOtherPayees"
        Me.tpOtherPayees.Size = New System.Drawing.Size(434, 376)
        Me.tpOtherPayees.Text = "Other Payees"
        '
        'dgOtherPayees
        '
        Me.dgOtherPayees.AllowGridPopupMenu = True
        Me.dgOtherPayees.AllowUserToAddRows = False
        Me.dgOtherPayees.AllowUserToDeleteRows = False
        Me.dgOtherPayees.AllowUserToEditRows = False
        Me.dgOtherPayees.AllowUserToOrderColumns = False
        Me.dgOtherPayees.AllowUserToResizeColumns = False
        Me.dgOtherPayees.AllowUserToResizeRows = False
        Me.dgOtherPayees.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgOtherPayees.AutoSelectFirstRow = True
        Me.dgOtherPayees.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgOtherPayees.BackGroundColor = System.Drawing.Color.Empty
        Me.dgOtherPayees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgOtherPayees.Cells = Nothing
        Me.dgOtherPayees.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgOtherPayees.ColumnHeadersHeightSizeMode = 0
        Me.dgOtherPayees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOPName, Me.colOPAddress, Me.DataGridViewTextBoxColumn4})
        Me.dgOtherPayees.CurrentCell = Nothing
        Me.dgOtherPayees.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgOtherPayees.CustomDraw = False
        Me.dgOtherPayees.CustomSort = False
        Me.dgOtherPayees.DisableColumnChanging = False
        Me.dgOtherPayees.DisableReorder = False
        Me.dgOtherPayees.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOtherPayees.ExtraViewSettingsString = ""
        Me.dgOtherPayees.Location = New System.Drawing.Point(0, 0)
        Me.dgOtherPayees.MultiSelect = False
        Me.dgOtherPayees.Name = "dgOtherPayees"
        Me.dgOtherPayees.ReadOnly = True
        Me.dgOtherPayees.RowHeadersVisible = False
        Me.dgOtherPayees.RowHeadersWidthSizeMode = 0
        Me.dgOtherPayees.Rows = CType(resources.GetObject("dgOtherPayees.Rows"), System.Collections.ArrayList)
        Me.dgOtherPayees.RowsDefaultCellStyle = Nothing
        Me.dgOtherPayees.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgOtherPayees.SelectionMode = True
        Me.dgOtherPayees.ShowEditingIcon = False
        Me.dgOtherPayees.Size = New System.Drawing.Size(434, 345)
        Me.dgOtherPayees.TabIndex = 8
        Me.dgOtherPayees.ViewSettingsFolderName = "Caliber"
        '
        'colOPName
        '
        Me.colOPName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colOPName.DefaultCellStyle = DataGridViewCellStyle3
        Me.colOPName.HeaderText = "Name"
        Me.colOPName.Name = "colOPName"
        Me.colOPName.ReadOnly = True
        '
        'colOPAddress
        '
        Me.colOPAddress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colOPAddress.DefaultCellStyle = DataGridViewCellStyle4
        Me.colOPAddress.HeaderText = "Address"
        Me.colOPAddress.Name = "colOPAddress"
        Me.colOPAddress.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 345)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(434, 31)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbViewOtherPayee, Me.tsbAddOtherPayee, Me.tsbEditOtherPayee, Me.tsbDeleteOtherPayee, Me.tsbRefreshOther, Me.tsbPrintOtherPayees, Me.tsbConvertToVendor})
        Me.BarManager1.MaxItemId = 7
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewOtherPayee), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAddOtherPayee, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditOtherPayee), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteOtherPayee), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRefreshOther, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintOtherPayees), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbConvertToVendor, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "Tools"
        '
        'tsbViewOtherPayee
        '
        Me.tsbViewOtherPayee.Caption = "View Other Payee"
        Me.tsbViewOtherPayee.Id = 0
        Me.tsbViewOtherPayee.ImageOptions.Image = CType(resources.GetObject("tsbViewOtherPayee.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbViewOtherPayee.ImageOptions.LargeImage = CType(resources.GetObject("tsbViewOtherPayee.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbViewOtherPayee.Name = "tsbViewOtherPayee"
        '
        'tsbAddOtherPayee
        '
        Me.tsbAddOtherPayee.Caption = "Add New Other Payee"
        Me.tsbAddOtherPayee.Id = 1
        Me.tsbAddOtherPayee.ImageOptions.Image = CType(resources.GetObject("tsbAddOtherPayee.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbAddOtherPayee.ImageOptions.LargeImage = CType(resources.GetObject("tsbAddOtherPayee.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbAddOtherPayee.Name = "tsbAddOtherPayee"
        '
        'tsbEditOtherPayee
        '
        Me.tsbEditOtherPayee.Caption = "Edit Other Payee"
        Me.tsbEditOtherPayee.Id = 2
        Me.tsbEditOtherPayee.ImageOptions.Image = CType(resources.GetObject("tsbEditOtherPayee.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEditOtherPayee.ImageOptions.LargeImage = CType(resources.GetObject("tsbEditOtherPayee.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEditOtherPayee.Name = "tsbEditOtherPayee"
        '
        'tsbDeleteOtherPayee
        '
        Me.tsbDeleteOtherPayee.Caption = "Delete Other Payee"
        Me.tsbDeleteOtherPayee.Id = 3
        Me.tsbDeleteOtherPayee.ImageOptions.Image = CType(resources.GetObject("tsbDeleteOtherPayee.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDeleteOtherPayee.ImageOptions.LargeImage = CType(resources.GetObject("tsbDeleteOtherPayee.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDeleteOtherPayee.Name = "tsbDeleteOtherPayee"
        '
        'tsbRefreshOther
        '
        Me.tsbRefreshOther.Caption = "Refresh"
        Me.tsbRefreshOther.Id = 4
        Me.tsbRefreshOther.ImageOptions.Image = CType(resources.GetObject("tsbRefreshOther.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRefreshOther.ImageOptions.LargeImage = CType(resources.GetObject("tsbRefreshOther.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRefreshOther.Name = "tsbRefreshOther"
        '
        'tsbPrintOtherPayees
        '
        Me.tsbPrintOtherPayees.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintOtherPayees.Caption = "Print"
        Me.tsbPrintOtherPayees.Id = 5
        Me.tsbPrintOtherPayees.ImageOptions.Image = CType(resources.GetObject("tsbPrintOtherPayees.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPrintOtherPayees.ImageOptions.LargeImage = CType(resources.GetObject("tsbPrintOtherPayees.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbPrintOtherPayees.Name = "tsbPrintOtherPayees"
        '
        'tsbConvertToVendor
        '
        Me.tsbConvertToVendor.Caption = "Convert to Vendor"
        Me.tsbConvertToVendor.Id = 6
        Me.tsbConvertToVendor.ImageOptions.Image = CType(resources.GetObject("tsbConvertToVendor.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbConvertToVendor.ImageOptions.LargeImage = CType(resources.GetObject("tsbConvertToVendor.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbConvertToVendor.Name = "tsbConvertToVendor"
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 404)
        Me.BarDockControl1.Manager = Me.BarManager1
        Me.BarDockControl1.Size = New System.Drawing.Size(440, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl2.Manager = Me.BarManager1
        Me.BarDockControl2.Size = New System.Drawing.Size(0, 404)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl3.Location = New System.Drawing.Point(440, 0)
        Me.BarDockControl3.Manager = Me.BarManager1
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 404)
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn2.HeaderText = "Contact"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Phone"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn5.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn6.HeaderText = "Address"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn7.HeaderText = ""
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'frmVendors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "frmVendors"
        Me.Size = New System.Drawing.Size(440, 404)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpVendors.ResumeLayout(False)
        Me.tpVendors.PerformLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOtherPayees.ResumeLayout(False)
        CType(Me.dgOtherPayees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
