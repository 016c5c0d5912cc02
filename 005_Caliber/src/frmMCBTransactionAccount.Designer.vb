Partial Class frmMCBTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMCBTransactionAccount))
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgMain = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddNewEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReverseEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VoidTransactionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvmain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pnlRight = New DevExpress.XtraEditors.PanelControl()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRefNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOpenAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.dgTAccts = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTodaysBal = New ControlsLib.DJLabel()
        Me.bwLoadTransactions = New System.ComponentModel.BackgroundWorker()
        Me.bwLoadDetail = New System.ComponentModel.BackgroundWorker()
        Me.pnlLeft = New DevExpress.XtraEditors.PanelControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar5 = New DevExpress.XtraBars.Bar()
        Me.tsbView = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowReversals = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNotationColumn = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbReverse = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNotes = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeposits = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tsbChangeTransactionAccounts = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvmain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.dgTAccts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.Location = New System.Drawing.Point(12, 134)
        Me.dgMain.MainView = Me.gvmain
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(768, 400)
        Me.dgMain.TabIndex = 3
        Me.dgMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvmain})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewDetailsToolStripMenuItem, Me.sep1, Me.AddNewEntryToolStripMenuItem, Me.ReverseEntryToolStripMenuItem, Me.VoidTransactionToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(154, 98)
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details"
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(150, 6)
        '
        'AddNewEntryToolStripMenuItem
        '
        Me.AddNewEntryToolStripMenuItem.Name = "AddNewEntryToolStripMenuItem"
        Me.AddNewEntryToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.AddNewEntryToolStripMenuItem.Text = "Add New Entry"
        '
        'ReverseEntryToolStripMenuItem
        '
        Me.ReverseEntryToolStripMenuItem.Name = "ReverseEntryToolStripMenuItem"
        Me.ReverseEntryToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ReverseEntryToolStripMenuItem.Text = "Reverse Entry"
        '
        'VoidTransactionToolStripMenuItem
        '
        Me.VoidTransactionToolStripMenuItem.Name = "VoidTransactionToolStripMenuItem"
        Me.VoidTransactionToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.VoidTransactionToolStripMenuItem.Text = "Void Transaction"
        '
        'gvmain
        '
        Me.gvmain.ActiveFilterEnabled = False
        Me.gvmain.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gvmain.GridControl = Me.dgMain
        Me.gvmain.Name = "gvmain"
        Me.gvmain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvmain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvmain.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvmain.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvmain.OptionsBehavior.Editable = False
        Me.gvmain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvmain.OptionsSelection.UseIndicatorForSelection = False
        Me.gvmain.OptionsView.ColumnAutoWidth = False
        Me.gvmain.OptionsView.EnableAppearanceOddRow = True
        Me.gvmain.OptionsView.ShowDetailButtons = False
        Me.gvmain.OptionsView.ShowGroupPanel = False
        Me.gvmain.OptionsView.ShowIndicator = False
        Me.gvmain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'pnlRight
        '
        Me.pnlRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRight.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlRight.Appearance.Options.UseBackColor = True
        Me.pnlRight.Location = New System.Drawing.Point(780, 134)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(13, 400)
        Me.pnlRight.TabIndex = 15
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle24
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPostingDate.Width = 85
        '
        'colPostingCode
        '
        Me.colPostingCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingCode.DefaultCellStyle = DataGridViewCellStyle25
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.MinimumWidth = 76
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.ReadOnly = True
        Me.colPostingCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDesc.DefaultCellStyle = DataGridViewCellStyle26
        Me.colDesc.FillWeight = 60.0!
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.MinimumWidth = 212
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        Me.colDesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colText
        '
        Me.colText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colText.FillWeight = 40.0!
        Me.colText.HeaderText = "Notation"
        Me.colText.MinimumWidth = 2
        Me.colText.Name = "colText"
        Me.colText.ReadOnly = True
        '
        'colRefNumber
        '
        Me.colRefNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRefNumber.DefaultCellStyle = DataGridViewCellStyle27
        Me.colRefNumber.HeaderText = "Ref #"
        Me.colRefNumber.Name = "colRefNumber"
        Me.colRefNumber.ReadOnly = True
        Me.colRefNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle28
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colOpenAmount
        '
        Me.colOpenAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colOpenAmount.DefaultCellStyle = DataGridViewCellStyle29
        Me.colOpenAmount.HeaderText = "Open Amount"
        Me.colOpenAmount.Name = "colOpenAmount"
        Me.colOpenAmount.ReadOnly = True
        Me.colOpenAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBalance
        '
        Me.colBalance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colBalance.DefaultCellStyle = DataGridViewCellStyle30
        Me.colBalance.HeaderText = "Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.ReadOnly = True
        Me.colBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(95, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(12, 536)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(14, 14)
        Me.Panel1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(27, 536)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "= Charges not fully paid"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(181, 536)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "= Reversed entry"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(167, 536)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(14, 14)
        Me.Panel2.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(293, 536)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(182, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "= Payments with unapplied balances"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(124, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(277, 536)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(14, 14)
        Me.Panel3.TabIndex = 8
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.dgTAccts)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(0, 31)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(792, 100)
        Me.pnlMain.TabIndex = 1
        '
        'dgTAccts
        '
        Me.dgTAccts.AllowGridPopupMenu = True
        Me.dgTAccts.AllowUserToAddRows = False
        Me.dgTAccts.AllowUserToDeleteRows = False
        Me.dgTAccts.AllowUserToEditRows = False
        Me.dgTAccts.AllowUserToOrderColumns = False
        Me.dgTAccts.AllowUserToResizeColumns = False
        Me.dgTAccts.AllowUserToResizeRows = False
        Me.dgTAccts.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgTAccts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTAccts.AutoSelectFirstRow = True
        Me.dgTAccts.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgTAccts.BackGroundColor = System.Drawing.Color.Empty
        Me.dgTAccts.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgTAccts.Cells = Nothing
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTAccts.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle31
        Me.dgTAccts.ColumnHeadersHeightSizeMode = 0
        Me.dgTAccts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.dgTAccts.CurrentCell = Nothing
        Me.dgTAccts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgTAccts.CustomDraw = False
        Me.dgTAccts.CustomSort = False
        Me.dgTAccts.DisableColumnChanging = False
        Me.dgTAccts.DisableReorder = False
        Me.dgTAccts.ExtraViewSettingsString = ""
        Me.dgTAccts.Location = New System.Drawing.Point(524, 5)
        Me.dgTAccts.MultiSelect = False
        Me.dgTAccts.Name = "dgTAccts"
        Me.dgTAccts.ReadOnly = False
        Me.dgTAccts.RowHeadersVisible = False
        Me.dgTAccts.RowHeadersWidthSizeMode = 0
        Me.dgTAccts.Rows = CType(resources.GetObject("dgTAccts.Rows"), System.Collections.ArrayList)
        Me.dgTAccts.RowsDefaultCellStyle = Nothing
        Me.dgTAccts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgTAccts.SelectionMode = True
        Me.dgTAccts.ShowEditingIcon = False
        Me.dgTAccts.Size = New System.Drawing.Size(256, 89)
        Me.dgTAccts.TabIndex = 2
        Me.dgTAccts.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "C2"
        DataGridViewCellStyle32.NullValue = "0.00"
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn3.HeaderText = "Balance"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lblTodaysBal
        '
        Me.lblTodaysBal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTodaysBal.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTodaysBal.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTodaysBal.Appearance.Options.UseBackColor = True
        Me.lblTodaysBal.Appearance.Options.UseFont = True
        Me.lblTodaysBal.Location = New System.Drawing.Point(584, 536)
        Me.lblTodaysBal.Name = "lblTodaysBal"
        Me.lblTodaysBal.Size = New System.Drawing.Size(162, 14)
        Me.lblTodaysBal.TabIndex = 12
        Me.lblTodaysBal.Text = "Balance as of today:  $9,999.99"
        Me.lblTodaysBal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlLeft
        '
        Me.pnlLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlLeft.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlLeft.Appearance.Options.UseBackColor = True
        Me.pnlLeft.Location = New System.Drawing.Point(0, 134)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(12, 400)
        Me.pnlLeft.TabIndex = 16
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar5})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbView, Me.tsbShowReversals, Me.tsbNotationColumn, Me.tsbNew, Me.tsbEdit, Me.tsbReverse, Me.tsbChangeTransactionAccounts, Me.tsbPrint, Me.tsbDeposits, Me.tsbNotes})
        Me.BarManager1.MaxItemId = 18
        '
        'Bar5
        '
        Me.Bar5.BarName = "Custom 6"
        Me.Bar5.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 0
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbView), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowReversals), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNotationColumn), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbReverse), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNotes)})
        Me.Bar5.OptionsBar.AllowQuickCustomization = False
        Me.Bar5.OptionsBar.DisableClose = True
        Me.Bar5.OptionsBar.DisableCustomization = True
        Me.Bar5.OptionsBar.DrawDragBorder = False
        Me.Bar5.OptionsBar.UseWholeRow = True
        Me.Bar5.Text = "Custom 6"
        '
        'tsbView
        '
        Me.tsbView.AccessibleName = "tsbView"
        Me.tsbView.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbView.Caption = "View Details"
        Me.tsbView.Enabled = False
        Me.tsbView.Hint = "View Details"
        Me.tsbView.Id = 0
        Me.tsbView.ImageOptions.ImageUri.Uri = "Find"
        Me.tsbView.Name = "tsbView"
        Me.tsbView.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbShowReversals
        '
        Me.tsbShowReversals.AccessibleName = "tsbShowReversals"
        Me.tsbShowReversals.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbShowReversals.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbShowReversals.Caption = "Show Reversals"
        Me.tsbShowReversals.Hint = "Show Reversals"
        Me.tsbShowReversals.Id = 1
        Me.tsbShowReversals.ImageOptions.ImageUri.Uri = "Reset"
        Me.tsbShowReversals.Name = "tsbShowReversals"
        Me.tsbShowReversals.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbNotationColumn
        '
        Me.tsbNotationColumn.AccessibleName = "tsbNotationColumn"
        Me.tsbNotationColumn.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbNotationColumn.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbNotationColumn.Caption = "Hide Notation Column"
        Me.tsbNotationColumn.Hint = "Hide Notation Column"
        Me.tsbNotationColumn.Id = 2
        Me.tsbNotationColumn.ImageOptions.ImageUri.Uri = "Zoom2"
        Me.tsbNotationColumn.Name = "tsbNotationColumn"
        Me.tsbNotationColumn.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbNew
        '
        Me.tsbNew.AccessibleName = "tsbNew"
        Me.tsbNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbNew.Caption = "Add New Entry"
        Me.tsbNew.Hint = "Add New Entry"
        Me.tsbNew.Id = 3
        Me.tsbNew.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbEdit
        '
        Me.tsbEdit.AccessibleName = "tsbEdit"
        Me.tsbEdit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbEdit.Caption = "Edit Entry"
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Hint = "Edit Entry"
        Me.tsbEdit.Id = 4
        Me.tsbEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbReverse
        '
        Me.tsbReverse.AccessibleName = "tsbReverse"
        Me.tsbReverse.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbReverse.Caption = "Reverse Entry"
        Me.tsbReverse.Enabled = False
        Me.tsbReverse.Hint = "Reverse Entry"
        Me.tsbReverse.Id = 5
        Me.tsbReverse.ImageOptions.ImageUri.Uri = "IndentDecrease"
        Me.tsbReverse.Name = "tsbReverse"
        Me.tsbReverse.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbPrint
        '
        Me.tsbPrint.AccessibleName = "tsbPrint"
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbPrint.Caption = "Print"
        Me.tsbPrint.Hint = "Print"
        Me.tsbPrint.Id = 14
        Me.tsbPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbNotes
        '
        Me.tsbNotes.AccessibleName = "tsbNotes"
        Me.tsbNotes.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbNotes.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbNotes.Caption = "Notes"
        Me.tsbNotes.Hint = "Notes"
        Me.tsbNotes.Id = 16
        Me.tsbNotes.Name = "tsbNotes"
        Me.tsbNotes.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbDeposits
        '
        Me.tsbDeposits.AccessibleName = "tsbDeposits"
        Me.tsbDeposits.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbDeposits.Hint = "Deposit Slip Items"
        Me.tsbDeposits.Id = 17
        Me.tsbDeposits.ImageOptions.ImageUri.Uri = "Paste"
        Me.tsbDeposits.Name = "tsbDeposits"
        Me.tsbDeposits.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 573)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 542)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 542)
        '
        'tsbChangeTransactionAccounts
        '
        Me.tsbChangeTransactionAccounts.AccessibleName = "tsbChangeTransactionAccounts"
        Me.tsbChangeTransactionAccounts.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbChangeTransactionAccounts.Caption = "Move Transactions to Another Transaction Account"
        Me.tsbChangeTransactionAccounts.Hint = "Move Transactions to Another Transaction Account"
        Me.tsbChangeTransactionAccounts.Id = 7
        Me.tsbChangeTransactionAccounts.ImageOptions.ImageUri.Uri = "DoubleLast"
        Me.tsbChangeTransactionAccounts.Name = "tsbChangeTransactionAccounts"
        Me.tsbChangeTransactionAccounts.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'frmMCBTransactionAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.lblTodaysBal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMCBTransactionAccount"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Transaction Account Details"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvmain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.dgTAccts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
