Partial Class frmRentalOwnerAccounts
    Inherits Common_Objects.ToolboxBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRentalOwnerAccounts))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgAccounts = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPrimary = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAltStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.StandaloneBarDockControl2 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.dgRentalAccounts = New ControlsLib.DJDataGridView()
        Me.colUnit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiView = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPriorOwners = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiOwnerContactReport = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiChangeOfOwner = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiStatusLetter = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSendLetter = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.bbiViewRentalAccount = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dgAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgRentalAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgAccounts
        '
        Me.dgAccounts.AllowGridPopupMenu = True
        Me.dgAccounts.AllowUserToAddRows = False
        Me.dgAccounts.AllowUserToDeleteRows = False
        Me.dgAccounts.AllowUserToEditRows = False
        Me.dgAccounts.AllowUserToOrderColumns = False
        Me.dgAccounts.AllowUserToResizeColumns = False
        Me.dgAccounts.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAccounts.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgAccounts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAccounts.AutoSelectFirstRow = True
        Me.dgAccounts.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgAccounts.BackGroundColor = System.Drawing.Color.Empty
        Me.dgAccounts.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgAccounts.Cells = Nothing
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAccounts.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgAccounts.ColumnHeadersHeightSizeMode = 0
        Me.dgAccounts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.colPrimary, Me.colAltStatus, Me.colFill})
        Me.dgAccounts.CurrentCell = Nothing
        Me.dgAccounts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgAccounts.CustomDraw = False
        Me.dgAccounts.CustomSort = False
        Me.dgAccounts.DisableColumnChanging = False
        Me.dgAccounts.DisableReorder = False
        Me.dgAccounts.ExtraViewSettingsString = ""
        Me.dgAccounts.Location = New System.Drawing.Point(0, 0)
        Me.dgAccounts.MultiSelect = False
        Me.dgAccounts.Name = "dgAccounts"
        Me.dgAccounts.ReadOnly = True
        Me.dgAccounts.RowHeadersVisible = False
        Me.dgAccounts.RowHeadersWidthSizeMode = 0
        Me.dgAccounts.Rows = CType(resources.GetObject("dgAccounts.Rows"), System.Collections.ArrayList)
        Me.dgAccounts.RowsDefaultCellStyle = Nothing
        Me.dgAccounts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgAccounts.SelectionMode = True
        Me.dgAccounts.ShowEditingIcon = False
        Me.dgAccounts.Size = New System.Drawing.Size(565, 136)
        Me.dgAccounts.TabIndex = 53
        Me.dgAccounts.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Account #"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Dates"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'colPrimary
        '
        Me.colPrimary.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPrimary.HeaderText = "Primary Owner"
        Me.colPrimary.Name = "colPrimary"
        Me.colPrimary.ReadOnly = True
        '
        'colAltStatus
        '
        Me.colAltStatus.HeaderText = "Alt Status"
        Me.colAltStatus.Name = "colAltStatus"
        Me.colAltStatus.ReadOnly = True
        Me.colAltStatus.Width = 81
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgAccounts)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.StandaloneBarDockControl2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgRentalAccounts)
        Me.SplitContainer1.Size = New System.Drawing.Size(565, 429)
        Me.SplitContainer1.SplitterDistance = 166
        Me.SplitContainer1.TabIndex = 57
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 136)
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(565, 30)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'StandaloneBarDockControl2
        '
        Me.StandaloneBarDockControl2.CausesValidation = False
        Me.StandaloneBarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl2.Location = New System.Drawing.Point(0, 229)
        Me.StandaloneBarDockControl2.Name = "StandaloneBarDockControl2"
        Me.StandaloneBarDockControl2.Size = New System.Drawing.Size(565, 30)
        Me.StandaloneBarDockControl2.Text = "StandaloneBarDockControl2"
        '
        'dgRentalAccounts
        '
        Me.dgRentalAccounts.AllowGridPopupMenu = True
        Me.dgRentalAccounts.AllowUserToAddRows = False
        Me.dgRentalAccounts.AllowUserToDeleteRows = False
        Me.dgRentalAccounts.AllowUserToEditRows = False
        Me.dgRentalAccounts.AllowUserToOrderColumns = False
        Me.dgRentalAccounts.AllowUserToResizeColumns = False
        Me.dgRentalAccounts.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgRentalAccounts.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgRentalAccounts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRentalAccounts.AutoSelectFirstRow = True
        Me.dgRentalAccounts.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgRentalAccounts.BackGroundColor = System.Drawing.Color.Empty
        Me.dgRentalAccounts.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgRentalAccounts.Cells = Nothing
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgRentalAccounts.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgRentalAccounts.ColumnHeadersHeightSizeMode = 0
        Me.dgRentalAccounts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUnit, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7})
        Me.dgRentalAccounts.CurrentCell = Nothing
        Me.dgRentalAccounts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgRentalAccounts.CustomDraw = False
        Me.dgRentalAccounts.CustomSort = False
        Me.dgRentalAccounts.DisableColumnChanging = False
        Me.dgRentalAccounts.DisableReorder = False
        Me.dgRentalAccounts.ExtraViewSettingsString = ""
        Me.dgRentalAccounts.Location = New System.Drawing.Point(0, 0)
        Me.dgRentalAccounts.MultiSelect = False
        Me.dgRentalAccounts.Name = "dgRentalAccounts"
        Me.dgRentalAccounts.ReadOnly = True
        Me.dgRentalAccounts.RowHeadersVisible = False
        Me.dgRentalAccounts.RowHeadersWidthSizeMode = 0
        Me.dgRentalAccounts.Rows = CType(resources.GetObject("dgRentalAccounts.Rows"), System.Collections.ArrayList)
        Me.dgRentalAccounts.RowsDefaultCellStyle = Nothing
        Me.dgRentalAccounts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgRentalAccounts.SelectionMode = True
        Me.dgRentalAccounts.ShowEditingIcon = False
        Me.dgRentalAccounts.Size = New System.Drawing.Size(565, 229)
        Me.dgRentalAccounts.TabIndex = 54
        Me.dgRentalAccounts.ViewSettingsFolderName = "Caliber"
        '
        'colUnit
        '
        Me.colUnit.HeaderText = "Unit"
        Me.colUnit.Name = "colUnit"
        Me.colUnit.ReadOnly = True
        Me.colUnit.Width = 54
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Account #"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn6.HeaderText = "Balance"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn7.HeaderText = ""
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl2)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiViewRentalAccount, Me.bbiView, Me.bbiNew, Me.bbiEdit, Me.bbiDelete, Me.bbiPriorOwners, Me.bbiOwnerContactReport, Me.bbiChangeOfOwner, Me.bbiStatusLetter, Me.bbiEmail, Me.bbiSendLetter, Me.bbiPrint})
        Me.BarManager1.MaxItemId = 12
        '
        'Bar1
        '
        Me.Bar1.BarName = "toolbarOwner"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiView), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPriorOwners, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiOwnerContactReport), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiChangeOfOwner), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiStatusLetter), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSendLetter), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrint)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "toolbarOwner"
        '
        'bbiView
        '
        Me.bbiView.Caption = "View Owner Account Details"
        Me.bbiView.Id = 1
        Me.bbiView.ImageUri.Uri = "Find"
        Me.bbiView.Name = "bbiView"
        '
        'bbiNew
        '
        Me.bbiNew.Caption = "Add New Owner Account"
        Me.bbiNew.Id = 2
        Me.bbiNew.ImageUri.Uri = "AddItem"
        Me.bbiNew.Name = "bbiNew"
        '
        'bbiEdit
        '
        Me.bbiEdit.Caption = "Edit Owner Account"
        Me.bbiEdit.Id = 3
        Me.bbiEdit.ImageUri.Uri = "Edit"
        Me.bbiEdit.Name = "bbiEdit"
        '
        'bbiDelete
        '
        Me.bbiDelete.Caption = "Delete Owner Account"
        Me.bbiDelete.Id = 4
        Me.bbiDelete.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        '
        'bbiPriorOwners
        '
        Me.bbiPriorOwners.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiPriorOwners.Caption = "Show Prior Owners"
        Me.bbiPriorOwners.Glyph = CType(resources.GetObject("bbiPriorOwners.Glyph"), System.Drawing.Image)
        Me.bbiPriorOwners.Id = 5
        Me.bbiPriorOwners.LargeGlyph = CType(resources.GetObject("bbiPriorOwners.LargeGlyph"), System.Drawing.Image)
        Me.bbiPriorOwners.Name = "bbiPriorOwners"
        '
        'bbiOwnerContactReport
        '
        Me.bbiOwnerContactReport.Caption = "Owner Contact Report"
        Me.bbiOwnerContactReport.Glyph = CType(resources.GetObject("bbiOwnerContactReport.Glyph"), System.Drawing.Image)
        Me.bbiOwnerContactReport.Id = 6
        Me.bbiOwnerContactReport.LargeGlyph = CType(resources.GetObject("bbiOwnerContactReport.LargeGlyph"), System.Drawing.Image)
        Me.bbiOwnerContactReport.Name = "bbiOwnerContactReport"
        '
        'bbiChangeOfOwner
        '
        Me.bbiChangeOfOwner.Caption = "Change of Owner Wizard"
        Me.bbiChangeOfOwner.Glyph = CType(resources.GetObject("bbiChangeOfOwner.Glyph"), System.Drawing.Image)
        Me.bbiChangeOfOwner.Id = 7
        Me.bbiChangeOfOwner.LargeGlyph = CType(resources.GetObject("bbiChangeOfOwner.LargeGlyph"), System.Drawing.Image)
        Me.bbiChangeOfOwner.Name = "bbiChangeOfOwner"
        '
        'bbiStatusLetter
        '
        Me.bbiStatusLetter.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiStatusLetter.Caption = "Generate Escrow Document"
        Me.bbiStatusLetter.Glyph = CType(resources.GetObject("bbiStatusLetter.Glyph"), System.Drawing.Image)
        Me.bbiStatusLetter.Id = 8
        Me.bbiStatusLetter.LargeGlyph = CType(resources.GetObject("bbiStatusLetter.LargeGlyph"), System.Drawing.Image)
        Me.bbiStatusLetter.Name = "bbiStatusLetter"
        Me.bbiStatusLetter.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'bbiEmail
        '
        Me.bbiEmail.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiEmail.Caption = "Email"
        Me.bbiEmail.Glyph = CType(resources.GetObject("bbiEmail.Glyph"), System.Drawing.Image)
        Me.bbiEmail.Id = 9
        Me.bbiEmail.LargeGlyph = CType(resources.GetObject("bbiEmail.LargeGlyph"), System.Drawing.Image)
        Me.bbiEmail.Name = "bbiEmail"
        '
        'bbiSendLetter
        '
        Me.bbiSendLetter.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiSendLetter.Caption = "Send Letter"
        Me.bbiSendLetter.Glyph = CType(resources.GetObject("bbiSendLetter.Glyph"), System.Drawing.Image)
        Me.bbiSendLetter.Id = 10
        Me.bbiSendLetter.LargeGlyph = CType(resources.GetObject("bbiSendLetter.LargeGlyph"), System.Drawing.Image)
        Me.bbiSendLetter.Name = "bbiSendLetter"
        '
        'bbiPrint
        '
        Me.bbiPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiPrint.Caption = "Print"
        Me.bbiPrint.Glyph = CType(resources.GetObject("bbiPrint.Glyph"), System.Drawing.Image)
        Me.bbiPrint.Id = 11
        Me.bbiPrint.LargeGlyph = CType(resources.GetObject("bbiPrint.LargeGlyph"), System.Drawing.Image)
        Me.bbiPrint.Name = "bbiPrint"
        '
        'Bar2
        '
        Me.Bar2.BarName = "toolbarUnit"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiViewRentalAccount)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.StandaloneBarDockControl = Me.StandaloneBarDockControl2
        Me.Bar2.Text = "toolbarUnit"
        '
        'bbiViewRentalAccount
        '
        Me.bbiViewRentalAccount.Caption = "View Owner Account Details"
        Me.bbiViewRentalAccount.Id = 0
        Me.bbiViewRentalAccount.ImageUri.Uri = "Find"
        Me.bbiViewRentalAccount.Name = "bbiViewRentalAccount"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(565, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 429)
        Me.barDockControlBottom.Size = New System.Drawing.Size(565, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 429)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(565, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 429)
        '
        'frmRentalOwnerAccounts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmRentalOwnerAccounts"
        Me.Size = New System.Drawing.Size(565, 429)
        CType(Me.dgAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgRentalAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgAccounts As ControlsLib.DJDataGridView
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn

End Class
