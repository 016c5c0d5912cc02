Partial Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvoiceViewer))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayee = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDueDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostedDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBankBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCreatedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentProviderStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProviderStatusDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.toolbar = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.bbcboFilters = New DevExpress.XtraBars.BarEditItem()
        Me.bbCheckAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbUncheckAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbView = New DevExpress.XtraBars.BarButtonItem()
        Me.bbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowBalances = New DevExpress.XtraBars.BarButtonItem()
        Me.bbApprove = New DevExpress.XtraBars.BarButtonItem()
        Me.bbPayInvoices = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.bbConfigure = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsbMain = New DevExpress.XtraBars.BarStaticItem()
        Me.bbpbMain = New DevExpress.XtraBars.BarEditItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Items.AddRange(New Object() {"<Show All Unpaid>", "Created", "Received", "Validated", "On Hold", "Posted to GL", "AP Approved", "Manager Approved", "Board Approved", "Ready to Pay", "Rejected", "Voided", "Partially Paid", "Fully Paid", "Overpaid", "Awaiting AP Approval", "Awaiting Mgr Approval", "Awaiting Board Approval", "<Show ALL>"})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        '
        'dgMain
        '
        Me.dgMain.AllowGridPopupMenu = False
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToEditRows = False
        Me.dgMain.AllowUserToOrderColumns = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgMain.ColumnHeadersHeightSizeMode = 0
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClient, Me.colPayee, Me.colInvoiceNum, Me.colInvoiceDate, Me.colPostedDate, Me.colDueDate, Me.colStatus, Me.colAmount, Me.colBankBalance, Me.colPaymentType, Me.colCreatedBy, Me.colPaymentDate, Me.colPaymentProviderStatus, Me.colProviderStatusDate})
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = True
        Me.dgMain.DisableReorder = False
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.IsNotAdmin = False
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
        Me.dgMain.Size = New System.Drawing.Size(792, 542)
        Me.dgMain.TabIndex = 84
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colCheck
        '
        Me.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colCheck.HeaderText = "Check"
        Me.colCheck.MinimumWidth = 6
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 23
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.MinimumWidth = 6
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        '
        'colPayee
        '
        Me.colPayee.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colPayee.HeaderText = "Payee"
        Me.colPayee.MinimumWidth = 6
        Me.colPayee.Name = "colPayee"
        Me.colPayee.ReadOnly = True
        '
        'colInvoiceNum
        '
        Me.colInvoiceNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colInvoiceNum.HeaderText = "Invoice #"
        Me.colInvoiceNum.MinimumWidth = 6
        Me.colInvoiceNum.Name = "colInvoiceNum"
        Me.colInvoiceNum.ReadOnly = True
        '
        'colInvoiceDate
        '
        Me.colInvoiceDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle11.Format = "d"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.colInvoiceDate.DefaultCellStyle = DataGridViewCellStyle11
        Me.colInvoiceDate.HeaderText = "Invoice Date"
        Me.colInvoiceDate.MinimumWidth = 6
        Me.colInvoiceDate.Name = "colInvoiceDate"
        Me.colInvoiceDate.ReadOnly = True
        '
        'colDueDate
        '
        Me.colDueDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.Format = "d"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.colDueDate.DefaultCellStyle = DataGridViewCellStyle12
        Me.colDueDate.HeaderText = "Due Date"
        Me.colDueDate.MinimumWidth = 6
        Me.colDueDate.Name = "colDueDate"
        Me.colDueDate.ReadOnly = True
        '
        'colPostedDate
        '
        Me.colPostedDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.Format = "d"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.colPostedDate.DefaultCellStyle = DataGridViewCellStyle12
        Me.colPostedDate.HeaderText = "Posted to GL"
        Me.colPostedDate.MinimumWidth = 6
        Me.colPostedDate.Name = "colPostedDate"
        Me.colPostedDate.ReadOnly = True
        '
        'colStatus
        '
        Me.colStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.MinimumWidth = 6
        Me.colStatus.Name = "colStatus"
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "C2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle13
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.MinimumWidth = 6
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        '
        'colBankBalance
        '
        Me.colBankBalance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "C2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.colBankBalance.DefaultCellStyle = DataGridViewCellStyle14
        Me.colBankBalance.HeaderText = "Bank Balance"
        Me.colBankBalance.MinimumWidth = 6
        Me.colBankBalance.Name = "colBankBalance"
        Me.colBankBalance.ReadOnly = True
        Me.colBankBalance.ToolTipText = "Bank balance after making this payment."
        '
        'colPaymentType
        '
        Me.colPaymentType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPaymentType.HeaderText = "Payment Type"
        Me.colPaymentType.MinimumWidth = 6
        Me.colPaymentType.Name = "colPaymentType"
        Me.colPaymentType.ReadOnly = True
        '
        'colCreatedBy
        '
        Me.colCreatedBy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCreatedBy.HeaderText = "Created By"
        Me.colCreatedBy.MinimumWidth = 6
        Me.colCreatedBy.Name = "colCreatedBy"
        Me.colCreatedBy.ReadOnly = True
        '
        'colPaymentDate
        '
        Me.colPaymentDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colPaymentDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.colPaymentDate.HeaderText = "Payment Date"
        Me.colPaymentDate.MinimumWidth = 6
        Me.colPaymentDate.Name = "colPaymentDate"
        Me.colPaymentDate.ReadOnly = True
        '
        'colPaymentProviderStatus
        '
        Me.colPaymentProviderStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPaymentProviderStatus.HeaderText = "Payment Provider Status"
        Me.colPaymentProviderStatus.MinimumWidth = 6
        Me.colPaymentProviderStatus.Name = "colPaymentProviderStatus"
        Me.colPaymentProviderStatus.ReadOnly = True
        '
        'colProviderStatusDate
        '
        Me.colProviderStatusDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colProviderStatusDate.DefaultCellStyle = DataGridViewCellStyle2
        Me.colProviderStatusDate.HeaderText = "Provider Status Date"
        Me.colProviderStatusDate.MinimumWidth = 6
        Me.colProviderStatusDate.Name = "colProviderStatusDate"
        Me.colProviderStatusDate.ReadOnly = True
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
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Comment.bmp")
        '
        'BarManager1
        '
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.toolbar})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.bbcboFilters, Me.bbCheckAll, Me.bbUncheckAll, Me.bbView, Me.bbNew, Me.bbShowBalances, Me.bbApprove, Me.bbPayInvoices, Me.bbRefresh, Me.bbConfigure, Me.BarButtonItem10, Me.tsbPrint, Me.bbpbMain, Me.bbsbMain})
        Me.BarManager1.MaxItemId = 15
        '
        'toolbar
        '
        Me.toolbar.BarName = "Custom 5"
        Me.toolbar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.toolbar.DockCol = 0
        Me.toolbar.DockRow = 0
        Me.toolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.toolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.bbcboFilters), New DevExpress.XtraBars.LinkPersistInfo(Me.bbCheckAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbUncheckAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbView, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.bbShowBalances, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbApprove), New DevExpress.XtraBars.LinkPersistInfo(Me.bbPayInvoices), New DevExpress.XtraBars.LinkPersistInfo(Me.bbRefresh, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbConfigure), New DevExpress.XtraBars.LinkPersistInfo(Me.bbsbMain), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.bbpbMain, "", False, True, True, 53), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint)})
        Me.toolbar.OptionsBar.AllowQuickCustomization = False
        Me.toolbar.OptionsBar.DisableCustomization = True
        Me.toolbar.OptionsBar.DrawDragBorder = False
        Me.toolbar.OptionsBar.UseWholeRow = True
        Me.toolbar.Text = "Custom 5"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AccessibleName = "ToolStripLabel1"
        Me.BarStaticItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Caption = "Current Status:  "
        Me.BarStaticItem1.Hint = Nothing
        Me.BarStaticItem1.Id = 8
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbcboFilters
        '
        Me.bbcboFilters.AccessibleName = "cboFilters"
        Me.bbcboFilters.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbcboFilters.Edit = Me.RepositoryItemComboBox1
        Me.bbcboFilters.EditWidth = 140
        Me.bbcboFilters.Hint = Nothing
        Me.bbcboFilters.Id = 7
        Me.bbcboFilters.Name = "bbcboFilters"
        Me.bbcboFilters.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbCheckAll
        '
        Me.bbCheckAll.AccessibleName = "tsbCheckAll"
        Me.bbCheckAll.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbCheckAll.Caption = "Check All"
        Me.bbCheckAll.Hint = "Check All"
        Me.bbCheckAll.Id = 9
        Me.bbCheckAll.ImageOptions.Image = CType(resources.GetObject("bbCheckAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbCheckAll.Name = "bbCheckAll"
        Me.bbCheckAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbUncheckAll
        '
        Me.bbUncheckAll.AccessibleName = "tsbUncheckAll"
        Me.bbUncheckAll.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbUncheckAll.Caption = "Uncheck All"
        Me.bbUncheckAll.Hint = "Uncheck All"
        Me.bbUncheckAll.Id = 10
        Me.bbUncheckAll.ImageOptions.Image = CType(resources.GetObject("bbUncheckAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbUncheckAll.Name = "bbUncheckAll"
        Me.bbUncheckAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbView
        '
        Me.bbView.AccessibleName = "tsbView"
        Me.bbView.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbView.Caption = "View Invoice"
        Me.bbView.Hint = "View Invoice"
        Me.bbView.Id = 0
        Me.bbView.ImageOptions.Image = CType(resources.GetObject("bbView.ImageOptions.Image"), System.Drawing.Image)
        Me.bbView.ImageOptions.ImageUri.Uri = "Find"
        Me.bbView.Name = "bbView"
        Me.bbView.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbNew
        '
        Me.bbNew.AccessibleName = "tsbNew"
        Me.bbNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbNew.Caption = "New Invoice"
        Me.bbNew.Hint = "New Invoice"
        Me.bbNew.Id = 1
        Me.bbNew.ImageOptions.Image = CType(resources.GetObject("bbNew.ImageOptions.Image"), System.Drawing.Image)
        Me.bbNew.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbNew.Name = "bbNew"
        Me.bbNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbShowBalances
        '
        Me.bbShowBalances.AccessibleName = "tsbShowBalances"
        Me.bbShowBalances.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbShowBalances.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbShowBalances.Caption = "Show Bank Balances"
        Me.bbShowBalances.Hint = "Show Bank Balances"
        Me.bbShowBalances.Id = 2
        Me.bbShowBalances.ImageOptions.Image = CType(resources.GetObject("bbShowBalances.ImageOptions.Image"), System.Drawing.Image)
        Me.bbShowBalances.ImageOptions.ImageUri.Uri = "Currency"
        Me.bbShowBalances.Name = "bbShowBalances"
        Me.bbShowBalances.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbApprove
        '
        Me.bbApprove.AccessibleName = "tsbApprove"
        Me.bbApprove.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbApprove.Caption = "Approve All Checked Items"
        Me.bbApprove.Enabled = False
        Me.bbApprove.Hint = "Approve All Checked Items"
        Me.bbApprove.Id = 3
        Me.bbApprove.ImageOptions.Image = CType(resources.GetObject("bbApprove.ImageOptions.Image"), System.Drawing.Image)
        Me.bbApprove.ImageOptions.ImageUri.Uri = "Replace"
        Me.bbApprove.Name = "bbApprove"
        Me.bbApprove.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbPayInvoices
        '
        Me.bbPayInvoices.AccessibleName = "tsbPayInvoices"
        Me.bbPayInvoices.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbPayInvoices.Caption = "Pay Selected Invoices"
        Me.bbPayInvoices.Enabled = False
        Me.bbPayInvoices.Hint = "Pay Selected Invoices"
        Me.bbPayInvoices.Id = 11
        Me.bbPayInvoices.ImageOptions.Image = CType(resources.GetObject("bbPayInvoices.ImageOptions.Image"), System.Drawing.Image)
        Me.bbPayInvoices.Name = "bbPayInvoices"
        Me.bbPayInvoices.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbRefresh
        '
        Me.bbRefresh.AccessibleName = "tsbRefresh"
        Me.bbRefresh.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbRefresh.Caption = "Refresh"
        Me.bbRefresh.Hint = "Refresh"
        Me.bbRefresh.Id = 4
        Me.bbRefresh.ImageOptions.Image = CType(resources.GetObject("bbRefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.bbRefresh.ImageOptions.ImageUri.Uri = "Refresh"
        Me.bbRefresh.Name = "bbRefresh"
        Me.bbRefresh.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbConfigure
        '
        Me.bbConfigure.AccessibleName = "tsbConfigure"
        Me.bbConfigure.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbConfigure.Caption = "Configure Toolbox"
        Me.bbConfigure.Hint = "Configure Toolbox"
        Me.bbConfigure.Id = 5
        Me.bbConfigure.ImageOptions.Image = CType(resources.GetObject("bbConfigure.ImageOptions.Image"), System.Drawing.Image)
        Me.bbConfigure.ImageOptions.ImageUri.Uri = "Customization"
        Me.bbConfigure.Name = "bbConfigure"
        Me.bbConfigure.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbsbMain
        '
        Me.bbsbMain.AccessibleName = "sbMain"
        Me.bbsbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbsbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.bbsbMain.Hint = Nothing
        Me.bbsbMain.Id = 13
        Me.bbsbMain.Name = "bbsbMain"
        Me.bbsbMain.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbpbMain
        '
        Me.bbpbMain.AccessibleName = "pbMain"
        Me.bbpbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbpbMain.Edit = Me.RepositoryItemProgressBar1
        Me.bbpbMain.EditValue = 0
        Me.bbpbMain.Hint = Nothing
        Me.bbpbMain.Id = 12
        Me.bbpbMain.Name = "bbpbMain"
        Me.bbpbMain.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'tsbPrint
        '
        Me.tsbPrint.AccessibleName = "tsbPrint"
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrint.Caption = "Print"
        Me.tsbPrint.Hint = "Print"
        Me.tsbPrint.Id = 6
        Me.tsbPrint.ImageOptions.Image = CType(resources.GetObject("tsbPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 542)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 542)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 542)
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.AccessibleName = "tsbClose"
        Me.BarButtonItem10.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem10.Caption = "Close"
        Me.BarButtonItem10.Hint = "Close"
        Me.BarButtonItem10.Id = 14
        Me.BarButtonItem10.ImageOptions.Image = CType(resources.GetObject("BarButtonItem10.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem10.Name = "BarButtonItem10"
        Me.BarButtonItem10.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'frmInvoiceViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmInvoiceViewer"
        Me.Size = New System.Drawing.Size(792, 573)
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
