Partial Class frmReportDefinition
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDefinition))
        Me.cmbBaseType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtReportName = New ControlsLib.DJTextBox()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgColumns = New ControlsLib.DJDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDisplayName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbSortOrder = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.rdoAsc = New System.Windows.Forms.RadioButton()
        Me.rdoDesc = New System.Windows.Forms.RadioButton()
        Me.llEdit = New ControlsLib.DJLinkLabel()
        Me.btnReportOptions = New ControlsLib.DJButton()
        Me.pnlStandardOptions = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnlBalSheetColumns = New System.Windows.Forms.Panel()
        Me.rdo3Column = New System.Windows.Forms.RadioButton()
        Me.rdo2Column = New System.Windows.Forms.RadioButton()
        Me.rdo1Column = New System.Windows.Forms.RadioButton()
        Me.pnlGroupBy = New System.Windows.Forms.Panel()
        Me.rdoPayee = New System.Windows.Forms.RadioButton()
        Me.rdoAccount = New System.Windows.Forms.RadioButton()
        Me.lblGroupBy = New System.Windows.Forms.Label()
        Me.chkIncludeOtherContactTypes = New ControlsLib.TGCheckBox()
        Me.chkIncludeTAccts = New ControlsLib.TGCheckBox()
        Me.chkIncludeRenters1 = New ControlsLib.TGCheckBox()
        Me.chkCurrentOwners = New ControlsLib.TGCheckBox()
        Me.chkPriorOwners = New ControlsLib.TGCheckBox()
        Me.chkHideZeroBal = New ControlsLib.TGCheckBox()
        Me.chkShowPostingCodeSummary = New ControlsLib.TGCheckBox()
        Me.chkSplitOutREAccount = New ControlsLib.TGCheckBox()
        Me.llAddBlank = New ControlsLib.DJLinkLabel()
        Me.txtRELabel = New ControlsLib.DJTextBox()
        Me.lblRELabel = New System.Windows.Forms.Label()
        Me.chkSplitRE = New ControlsLib.TGCheckBox()
        Me.txtNetIncomeLabel = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlPriorOwner = New System.Windows.Forms.Panel()
        Me.cmbPriorOwner = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkIncludeVacant = New ControlsLib.TGCheckBox()
        Me.chkHomeownerOverride = New ControlsLib.TGCheckBox()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkUseCondensedCurrency = New ControlsLib.TGCheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.cmbBaseType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSortOrder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReportOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStandardOptions.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlBalSheetColumns.SuspendLayout()
        Me.pnlGroupBy.SuspendLayout()
        CType(Me.chkIncludeOtherContactTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeOtherContactTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeTAccts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeTAccts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeRenters1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeRenters1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCurrentOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCurrentOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPriorOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPriorOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideZeroBal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideZeroBal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPostingCodeSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSplitOutREAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSplitOutREAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRELabel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSplitRE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSplitRE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNetIncomeLabel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPriorOwner.SuspendLayout()
        CType(Me.cmbPriorOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeVacant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeVacant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHomeownerOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHomeownerOverride.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkUseCondensedCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCondensedCurrency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbBaseType
        '
        Me.cmbBaseType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbBaseType.Location = New System.Drawing.Point(12, 123)
        Me.cmbBaseType.Name = "cmbBaseType"
        Me.cmbBaseType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBaseType.Properties.Sorted = True
        Me.cmbBaseType.Size = New System.Drawing.Size(706, 20)
        Me.cmbBaseType.TabIndex = 2
        '
        'txtReportName
        '
        Me.txtReportName.AcceptsReturn = False
        Me.txtReportName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportName.AutoCompleteCustomSource = Nothing
        Me.txtReportName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReportName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtReportName.Location = New System.Drawing.Point(12, 19)
        Me.txtReportName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReportName.Name = "txtReportName"
        Me.txtReportName.PasswordChar = ""
        Me.txtReportName.ShortCutsEnabled = False
        Me.txtReportName.Size = New System.Drawing.Size(706, 20)
        Me.txtReportName.TabIndex = 0
        Me.txtReportName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(12, 59)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.Size = New System.Drawing.Size(706, 44)
        Me.txtDescription.TabIndex = 1
        Me.txtDescription.WordWrap = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Report Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Description"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Base Type"
        '
        'dgColumns
        '
        Me.dgColumns.AllowGridPopupMenu = True
        Me.dgColumns.AllowUserToAddRows = False
        Me.dgColumns.AllowUserToDeleteRows = False
        Me.dgColumns.AllowUserToEditRows = False
        Me.dgColumns.AllowUserToOrderColumns = False
        Me.dgColumns.AllowUserToResizeColumns = False
        Me.dgColumns.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
        Me.dgColumns.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgColumns.AutoSelectFirstRow = True
        Me.dgColumns.AutoSizeColumnsMode = Nothing
        Me.dgColumns.BackGroundColor = System.Drawing.Color.Empty
        Me.dgColumns.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgColumns.Cells = Nothing
        Me.dgColumns.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.Column2, Me.colDisplayName, Me.Column3})
        Me.dgColumns.CurrentCell = Nothing
        Me.dgColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgColumns.CustomDraw = False
        Me.dgColumns.CustomSort = False
        Me.dgColumns.DisableColumnChanging = False
        Me.dgColumns.DisableReorder = False
        Me.dgColumns.ExtraViewSettingsString = ""
        Me.dgColumns.IsNotAdmin = False
        Me.dgColumns.Location = New System.Drawing.Point(12, 200)
        Me.dgColumns.MultiSelect = False
        Me.dgColumns.Name = "dgColumns"
        Me.dgColumns.ReadOnly = False
        Me.dgColumns.RowHeadersVisible = False
        Me.dgColumns.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgColumns.Rows = CType(resources.GetObject("dgColumns.Rows"), System.Collections.ArrayList)
        Me.dgColumns.RowsDefaultCellStyle = Nothing
        Me.dgColumns.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgColumns.SelectionMode = True
        Me.dgColumns.ShowEditingIcon = False
        Me.dgColumns.Size = New System.Drawing.Size(667, 146)
        Me.dgColumns.TabIndex = 3
        Me.dgColumns.ViewSettingsFolderName = "Caliber"
        '
        'colCheck
        '
        Me.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colCheck.HeaderText = "Selected"
        Me.colCheck.MinimumWidth = 22
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCheck.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colCheck.Width = 22
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Column"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'colDisplayName
        '
        Me.colDisplayName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDisplayName.HeaderText = "Display Name"
        Me.colDisplayName.Name = "colDisplayName"
        Me.colDisplayName.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = ""
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 183)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Columns"
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnDown.Location = New System.Drawing.Point(691, 229)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 66
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnUp.Location = New System.Drawing.Point(691, 200)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 65
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(574, 708)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(654, 708)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(13, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Sort By"
        '
        'cmbSortOrder
        '
        Me.cmbSortOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbSortOrder.Location = New System.Drawing.Point(13, 19)
        Me.cmbSortOrder.Name = "cmbSortOrder"
        Me.cmbSortOrder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSortOrder.Size = New System.Drawing.Size(285, 20)
        Me.cmbSortOrder.TabIndex = 4
        '
        'rdoAsc
        '
        Me.rdoAsc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoAsc.AutoSize = True
        Me.rdoAsc.BackColor = System.Drawing.Color.Transparent
        Me.rdoAsc.Checked = True
        Me.rdoAsc.Location = New System.Drawing.Point(38, 47)
        Me.rdoAsc.Name = "rdoAsc"
        Me.rdoAsc.Size = New System.Drawing.Size(105, 17)
        Me.rdoAsc.TabIndex = 5
        Me.rdoAsc.TabStop = True
        Me.rdoAsc.Text = "Ascending Order"
        Me.rdoAsc.UseVisualStyleBackColor = False
        '
        'rdoDesc
        '
        Me.rdoDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoDesc.AutoSize = True
        Me.rdoDesc.BackColor = System.Drawing.Color.Transparent
        Me.rdoDesc.Location = New System.Drawing.Point(38, 69)
        Me.rdoDesc.Name = "rdoDesc"
        Me.rdoDesc.Size = New System.Drawing.Size(111, 17)
        Me.rdoDesc.TabIndex = 6
        Me.rdoDesc.Text = "Descending Order"
        Me.rdoDesc.UseVisualStyleBackColor = False
        '
        'llEdit
        '
        Me.llEdit.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llEdit.Appearance.Options.UseBackColor = True
        Me.llEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llEdit.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEdit.LinkColor = System.Drawing.Color.Empty
        Me.llEdit.Location = New System.Drawing.Point(9, 348)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(111, 13)
        Me.llEdit.TabIndex = 76
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "Edit Column Formatting"
        Me.llEdit.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'btnReportOptions
        '
        Me.btnReportOptions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReportOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReportOptions.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnReportOptions.ImageKey = ""
        Me.btnReportOptions.ImageOptions.ImageIndex = 0
        Me.btnReportOptions.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnReportOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnReportOptions.Location = New System.Drawing.Point(12, 151)
        Me.btnReportOptions.Name = "btnReportOptions"
        Me.btnReportOptions.Size = New System.Drawing.Size(236, 27)
        Me.btnReportOptions.TabIndex = 77
        Me.btnReportOptions.Text = "Configure Default Report Format Options"
        Me.btnReportOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReportOptions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReportOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReportOptions.UseVisualStyleBackColor = False
        '
        'pnlStandardOptions
        '
        Me.pnlStandardOptions.BackColor = System.Drawing.Color.Transparent
        Me.pnlStandardOptions.Controls.Add(Me.Panel3)
        Me.pnlStandardOptions.Controls.Add(Me.rdoDesc)
        Me.pnlStandardOptions.Controls.Add(Me.rdoAsc)
        Me.pnlStandardOptions.Controls.Add(Me.cmbSortOrder)
        Me.pnlStandardOptions.Controls.Add(Me.Label5)
        Me.pnlStandardOptions.Location = New System.Drawing.Point(1, 413)
        Me.pnlStandardOptions.Name = "pnlStandardOptions"
        Me.pnlStandardOptions.Size = New System.Drawing.Size(507, 90)
        Me.pnlStandardOptions.TabIndex = 78
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnlBalSheetColumns)
        Me.Panel3.Controls.Add(Me.pnlGroupBy)
        Me.Panel3.Location = New System.Drawing.Point(307, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(214, 154)
        Me.Panel3.TabIndex = 95
        '
        'pnlBalSheetColumns
        '
        Me.pnlBalSheetColumns.BackColor = System.Drawing.Color.Transparent
        Me.pnlBalSheetColumns.Controls.Add(Me.rdo3Column)
        Me.pnlBalSheetColumns.Controls.Add(Me.rdo2Column)
        Me.pnlBalSheetColumns.Controls.Add(Me.rdo1Column)
        Me.pnlBalSheetColumns.Location = New System.Drawing.Point(3, 3)
        Me.pnlBalSheetColumns.Name = "pnlBalSheetColumns"
        Me.pnlBalSheetColumns.Size = New System.Drawing.Size(211, 71)
        Me.pnlBalSheetColumns.TabIndex = 84
        Me.pnlBalSheetColumns.Visible = False
        '
        'rdo3Column
        '
        Me.rdo3Column.AutoSize = True
        Me.rdo3Column.Location = New System.Drawing.Point(17, 50)
        Me.rdo3Column.Name = "rdo3Column"
        Me.rdo3Column.Size = New System.Drawing.Size(158, 17)
        Me.rdo3Column.TabIndex = 2
        Me.rdo3Column.Text = "Use 3 columns for amounts."
        Me.rdo3Column.UseVisualStyleBackColor = False
        '
        'rdo2Column
        '
        Me.rdo2Column.AutoSize = True
        Me.rdo2Column.Location = New System.Drawing.Point(17, 27)
        Me.rdo2Column.Name = "rdo2Column"
        Me.rdo2Column.Size = New System.Drawing.Size(158, 17)
        Me.rdo2Column.TabIndex = 1
        Me.rdo2Column.Text = "Use 2 columns for amounts."
        Me.rdo2Column.UseVisualStyleBackColor = False
        '
        'rdo1Column
        '
        Me.rdo1Column.AutoSize = True
        Me.rdo1Column.Checked = True
        Me.rdo1Column.Location = New System.Drawing.Point(17, 4)
        Me.rdo1Column.Name = "rdo1Column"
        Me.rdo1Column.Size = New System.Drawing.Size(153, 17)
        Me.rdo1Column.TabIndex = 0
        Me.rdo1Column.TabStop = True
        Me.rdo1Column.Text = "Use 1 column for amounts."
        Me.rdo1Column.UseVisualStyleBackColor = False
        '
        'pnlGroupBy
        '
        Me.pnlGroupBy.BackColor = System.Drawing.Color.Transparent
        Me.pnlGroupBy.Controls.Add(Me.rdoPayee)
        Me.pnlGroupBy.Controls.Add(Me.rdoAccount)
        Me.pnlGroupBy.Controls.Add(Me.lblGroupBy)
        Me.pnlGroupBy.Location = New System.Drawing.Point(3, 76)
        Me.pnlGroupBy.Name = "pnlGroupBy"
        Me.pnlGroupBy.Size = New System.Drawing.Size(120, 71)
        Me.pnlGroupBy.TabIndex = 83
        Me.pnlGroupBy.Visible = False
        '
        'rdoPayee
        '
        Me.rdoPayee.AutoSize = True
        Me.rdoPayee.BackColor = System.Drawing.Color.Transparent
        Me.rdoPayee.Location = New System.Drawing.Point(38, 43)
        Me.rdoPayee.Name = "rdoPayee"
        Me.rdoPayee.Size = New System.Drawing.Size(55, 17)
        Me.rdoPayee.TabIndex = 2
        Me.rdoPayee.Text = "Payee"
        Me.rdoPayee.UseVisualStyleBackColor = False
        '
        'rdoAccount
        '
        Me.rdoAccount.AutoSize = True
        Me.rdoAccount.BackColor = System.Drawing.Color.Transparent
        Me.rdoAccount.Checked = True
        Me.rdoAccount.Location = New System.Drawing.Point(38, 20)
        Me.rdoAccount.Name = "rdoAccount"
        Me.rdoAccount.Size = New System.Drawing.Size(64, 17)
        Me.rdoAccount.TabIndex = 1
        Me.rdoAccount.TabStop = True
        Me.rdoAccount.Text = "Account"
        Me.rdoAccount.UseVisualStyleBackColor = False
        '
        'lblGroupBy
        '
        Me.lblGroupBy.AutoSize = True
        Me.lblGroupBy.BackColor = System.Drawing.Color.Transparent
        Me.lblGroupBy.Location = New System.Drawing.Point(13, 4)
        Me.lblGroupBy.Name = "lblGroupBy"
        Me.lblGroupBy.Size = New System.Drawing.Size(55, 13)
        Me.lblGroupBy.TabIndex = 0
        Me.lblGroupBy.Text = "Group By:"
        '
        'chkIncludeOtherContactTypes
        '
        Me.chkIncludeOtherContactTypes.AutoCheck = False
        Me.chkIncludeOtherContactTypes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeOtherContactTypes.Location = New System.Drawing.Point(3, 26)
        Me.chkIncludeOtherContactTypes.Name = "chkIncludeOtherContactTypes"
        Me.chkIncludeOtherContactTypes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeOtherContactTypes.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeOtherContactTypes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeOtherContactTypes.Properties.AutoHeight = False
        Me.chkIncludeOtherContactTypes.Properties.Caption = "Include 'Other' Contacts"
        Me.chkIncludeOtherContactTypes.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeOtherContactTypes.Size = New System.Drawing.Size(151, 19)
        Me.chkIncludeOtherContactTypes.TabIndex = 82
        Me.chkIncludeOtherContactTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeOtherContactTypes.UseVisualStyleBackColor = False
        Me.chkIncludeOtherContactTypes.Visible = False
        '
        'chkIncludeTAccts
        '
        Me.chkIncludeTAccts.AutoCheck = False
        Me.chkIncludeTAccts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeTAccts.Location = New System.Drawing.Point(3, 49)
        Me.chkIncludeTAccts.Name = "chkIncludeTAccts"
        Me.chkIncludeTAccts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeTAccts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeTAccts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeTAccts.Properties.AutoHeight = False
        Me.chkIncludeTAccts.Properties.Caption = "Add Transaction Account Extension"
        Me.chkIncludeTAccts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeTAccts.Size = New System.Drawing.Size(207, 19)
        Me.chkIncludeTAccts.TabIndex = 81
        Me.chkIncludeTAccts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeTAccts.UseVisualStyleBackColor = False
        Me.chkIncludeTAccts.Visible = False
        '
        'chkIncludeRenters1
        '
        Me.chkIncludeRenters1.AutoCheck = False
        Me.chkIncludeRenters1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeRenters1.Location = New System.Drawing.Point(3, 3)
        Me.chkIncludeRenters1.Name = "chkIncludeRenters1"
        Me.chkIncludeRenters1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeRenters1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeRenters1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeRenters1.Properties.AutoHeight = False
        Me.chkIncludeRenters1.Properties.Caption = "Include Renters"
        Me.chkIncludeRenters1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeRenters1.Size = New System.Drawing.Size(106, 19)
        Me.chkIncludeRenters1.TabIndex = 80
        Me.chkIncludeRenters1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeRenters1.UseVisualStyleBackColor = False
        Me.chkIncludeRenters1.Visible = False
        '
        'chkCurrentOwners
        '
        Me.chkCurrentOwners.AutoCheck = False
        Me.chkCurrentOwners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCurrentOwners.Location = New System.Drawing.Point(3, 40)
        Me.chkCurrentOwners.Name = "chkCurrentOwners"
        Me.chkCurrentOwners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCurrentOwners.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCurrentOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCurrentOwners.Properties.AutoHeight = False
        Me.chkCurrentOwners.Properties.Caption = "Include Current Owners"
        Me.chkCurrentOwners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCurrentOwners.Size = New System.Drawing.Size(176, 15)
        Me.chkCurrentOwners.TabIndex = 77
        Me.chkCurrentOwners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCurrentOwners.UseVisualStyleBackColor = False
        '
        'chkPriorOwners
        '
        Me.chkPriorOwners.AutoCheck = False
        Me.chkPriorOwners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPriorOwners.Location = New System.Drawing.Point(3, 60)
        Me.chkPriorOwners.Name = "chkPriorOwners"
        Me.chkPriorOwners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPriorOwners.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPriorOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPriorOwners.Properties.AutoHeight = False
        Me.chkPriorOwners.Properties.Caption = "Include Prior Owners"
        Me.chkPriorOwners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPriorOwners.Size = New System.Drawing.Size(134, 15)
        Me.chkPriorOwners.TabIndex = 79
        Me.chkPriorOwners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPriorOwners.UseVisualStyleBackColor = False
        '
        'chkHideZeroBal
        '
        Me.chkHideZeroBal.AutoCheck = False
        Me.chkHideZeroBal.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideZeroBal.Location = New System.Drawing.Point(3, 115)
        Me.chkHideZeroBal.Name = "chkHideZeroBal"
        Me.chkHideZeroBal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHideZeroBal.Properties.Appearance.Options.UseBackColor = True
        Me.chkHideZeroBal.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHideZeroBal.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHideZeroBal.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHideZeroBal.Properties.AutoHeight = False
        Me.chkHideZeroBal.Properties.Caption = "Hide Zero Balances"
        Me.chkHideZeroBal.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHideZeroBal.Size = New System.Drawing.Size(126, 16)
        Me.chkHideZeroBal.TabIndex = 80
        Me.chkHideZeroBal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideZeroBal.UseVisualStyleBackColor = False
        Me.chkHideZeroBal.Visible = False
        '
        'chkShowPostingCodeSummary
        '
        Me.chkShowPostingCodeSummary.AutoCheck = False
        Me.chkShowPostingCodeSummary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowPostingCodeSummary.Location = New System.Drawing.Point(3, 97)
        Me.chkShowPostingCodeSummary.Name = "chkShowPostingCodeSummary"
        Me.chkShowPostingCodeSummary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPostingCodeSummary.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowPostingCodeSummary.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowPostingCodeSummary.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowPostingCodeSummary.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowPostingCodeSummary.Properties.AutoHeight = False
        Me.chkShowPostingCodeSummary.Properties.Caption = "Show Posting Code Summary"
        Me.chkShowPostingCodeSummary.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowPostingCodeSummary.Size = New System.Drawing.Size(210, 15)
        Me.chkShowPostingCodeSummary.TabIndex = 81
        Me.chkShowPostingCodeSummary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowPostingCodeSummary.UseVisualStyleBackColor = False
        Me.chkShowPostingCodeSummary.Visible = False
        '
        'chkSplitOutREAccount
        '
        Me.chkSplitOutREAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSplitOutREAccount.AutoCheck = False
        Me.chkSplitOutREAccount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSplitOutREAccount.Location = New System.Drawing.Point(18, 649)
        Me.chkSplitOutREAccount.Name = "chkSplitOutREAccount"
        Me.chkSplitOutREAccount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSplitOutREAccount.Properties.Appearance.Options.UseBackColor = True
        Me.chkSplitOutREAccount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSplitOutREAccount.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSplitOutREAccount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSplitOutREAccount.Properties.AutoHeight = False
        Me.chkSplitOutREAccount.Properties.Caption = "Show Retained Earnings on Separate Line"
        Me.chkSplitOutREAccount.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSplitOutREAccount.Size = New System.Drawing.Size(241, 19)
        Me.chkSplitOutREAccount.TabIndex = 82
        Me.chkSplitOutREAccount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSplitOutREAccount.UseVisualStyleBackColor = False
        Me.chkSplitOutREAccount.Visible = False
        '
        'llAddBlank
        '
        Me.llAddBlank.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAddBlank.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAddBlank.Appearance.Options.UseBackColor = True
        Me.llAddBlank.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llAddBlank.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAddBlank.LinkColor = System.Drawing.Color.Empty
        Me.llAddBlank.Location = New System.Drawing.Point(143, 348)
        Me.llAddBlank.Name = "llAddBlank"
        Me.llAddBlank.Size = New System.Drawing.Size(85, 13)
        Me.llAddBlank.TabIndex = 83
        Me.llAddBlank.TabStop = True
        Me.llAddBlank.Text = "Add Blank Column"
        Me.llAddBlank.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'txtRELabel
        '
        Me.txtRELabel.AcceptsReturn = False
        Me.txtRELabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtRELabel.AutoCompleteCustomSource = Nothing
        Me.txtRELabel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRELabel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRELabel.Location = New System.Drawing.Point(116, 688)
        Me.txtRELabel.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRELabel.Name = "txtRELabel"
        Me.txtRELabel.PasswordChar = ""
        Me.txtRELabel.ShortCutsEnabled = False
        Me.txtRELabel.Size = New System.Drawing.Size(183, 20)
        Me.txtRELabel.TabIndex = 85
        Me.txtRELabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblRELabel
        '
        Me.lblRELabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRELabel.AutoSize = True
        Me.lblRELabel.BackColor = System.Drawing.Color.Transparent
        Me.lblRELabel.Location = New System.Drawing.Point(57, 691)
        Me.lblRELabel.Name = "lblRELabel"
        Me.lblRELabel.Size = New System.Drawing.Size(52, 13)
        Me.lblRELabel.TabIndex = 86
        Me.lblRELabel.Text = "RE Label:"
        '
        'chkSplitRE
        '
        Me.chkSplitRE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSplitRE.AutoCheck = False
        Me.chkSplitRE.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSplitRE.Location = New System.Drawing.Point(34, 667)
        Me.chkSplitRE.Name = "chkSplitRE"
        Me.chkSplitRE.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSplitRE.Properties.Appearance.Options.UseBackColor = True
        Me.chkSplitRE.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSplitRE.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSplitRE.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSplitRE.Properties.AutoHeight = False
        Me.chkSplitRE.Properties.Caption = "Split out by Operating/Reserve"
        Me.chkSplitRE.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSplitRE.Size = New System.Drawing.Size(184, 19)
        Me.chkSplitRE.TabIndex = 87
        Me.chkSplitRE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSplitRE.UseVisualStyleBackColor = False
        Me.chkSplitRE.Visible = False
        '
        'txtNetIncomeLabel
        '
        Me.txtNetIncomeLabel.AcceptsReturn = False
        Me.txtNetIncomeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNetIncomeLabel.AutoCompleteCustomSource = Nothing
        Me.txtNetIncomeLabel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNetIncomeLabel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNetIncomeLabel.Location = New System.Drawing.Point(116, 712)
        Me.txtNetIncomeLabel.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNetIncomeLabel.Name = "txtNetIncomeLabel"
        Me.txtNetIncomeLabel.PasswordChar = ""
        Me.txtNetIncomeLabel.ShortCutsEnabled = False
        Me.txtNetIncomeLabel.Size = New System.Drawing.Size(183, 20)
        Me.txtNetIncomeLabel.TabIndex = 88
        Me.txtNetIncomeLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 715)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 89
        Me.Label6.Text = "Net Income Label:"
        '
        'pnlPriorOwner
        '
        Me.pnlPriorOwner.BackColor = System.Drawing.Color.Transparent
        Me.pnlPriorOwner.Controls.Add(Me.cmbPriorOwner)
        Me.pnlPriorOwner.Controls.Add(Me.Label7)
        Me.pnlPriorOwner.Location = New System.Drawing.Point(14, 367)
        Me.pnlPriorOwner.Name = "pnlPriorOwner"
        Me.pnlPriorOwner.Size = New System.Drawing.Size(508, 46)
        Me.pnlPriorOwner.TabIndex = 90
        Me.pnlPriorOwner.Visible = False
        '
        'cmbPriorOwner
        '
        Me.cmbPriorOwner.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbPriorOwner.Location = New System.Drawing.Point(0, -35)
        Me.cmbPriorOwner.Name = "cmbPriorOwner"
        Me.cmbPriorOwner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPriorOwner.Size = New System.Drawing.Size(285, 20)
        Me.cmbPriorOwner.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(0, -51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(254, 13)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Use the specified column to identify Prior Owners  *"
        '
        'chkIncludeVacant
        '
        Me.chkIncludeVacant.AutoCheck = False
        Me.chkIncludeVacant.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeVacant.Location = New System.Drawing.Point(3, 79)
        Me.chkIncludeVacant.Name = "chkIncludeVacant"
        Me.chkIncludeVacant.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeVacant.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeVacant.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeVacant.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeVacant.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeVacant.Properties.AutoHeight = False
        Me.chkIncludeVacant.Properties.Caption = "Include Vacant"
        Me.chkIncludeVacant.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeVacant.Size = New System.Drawing.Size(102, 15)
        Me.chkIncludeVacant.TabIndex = 91
        Me.chkIncludeVacant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeVacant.UseVisualStyleBackColor = False
        Me.chkIncludeVacant.Visible = False
        '
        'chkHomeownerOverride
        '
        Me.chkHomeownerOverride.AutoCheck = False
        Me.chkHomeownerOverride.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHomeownerOverride.Location = New System.Drawing.Point(3, 72)
        Me.chkHomeownerOverride.Name = "chkHomeownerOverride"
        Me.chkHomeownerOverride.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHomeownerOverride.Properties.Appearance.Options.UseBackColor = True
        Me.chkHomeownerOverride.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHomeownerOverride.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHomeownerOverride.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHomeownerOverride.Properties.AutoHeight = False
        Me.chkHomeownerOverride.Properties.Caption = "Override Phone/Email Settings (Display All)"
        Me.chkHomeownerOverride.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHomeownerOverride.Size = New System.Drawing.Size(244, 19)
        Me.chkHomeownerOverride.TabIndex = 92
        Me.chkHomeownerOverride.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHomeownerOverride.UseVisualStyleBackColor = False
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 22
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn1.Width = 22
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Column"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Display Name"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = ""
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkUseCondensedCurrency)
        Me.Panel1.Controls.Add(Me.chkCurrentOwners)
        Me.Panel1.Controls.Add(Me.chkIncludeVacant)
        Me.Panel1.Controls.Add(Me.chkPriorOwners)
        Me.Panel1.Controls.Add(Me.chkShowPostingCodeSummary)
        Me.Panel1.Controls.Add(Me.chkHideZeroBal)
        Me.Panel1.Location = New System.Drawing.Point(15, 507)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(220, 136)
        Me.Panel1.TabIndex = 93
        '
        'chkUseCondensedCurrency
        '
        Me.chkUseCondensedCurrency.AutoCheck = False
        Me.chkUseCondensedCurrency.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCondensedCurrency.Location = New System.Drawing.Point(3, 3)
        Me.chkUseCondensedCurrency.Name = "chkUseCondensedCurrency"
        Me.chkUseCondensedCurrency.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseCondensedCurrency.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCondensedCurrency.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUseCondensedCurrency.Properties.AutoHeight = False
        Me.chkUseCondensedCurrency.Properties.Caption = "Use Condensed Currency Formatting" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(no '$' or decimals)"
        Me.chkUseCondensedCurrency.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCondensedCurrency.Size = New System.Drawing.Size(214, 30)
        Me.chkUseCondensedCurrency.TabIndex = 93
        Me.chkUseCondensedCurrency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCondensedCurrency.UseVisualStyleBackColor = False
        Me.chkUseCondensedCurrency.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.chkIncludeOtherContactTypes)
        Me.Panel2.Controls.Add(Me.chkIncludeRenters1)
        Me.Panel2.Controls.Add(Me.chkIncludeTAccts)
        Me.Panel2.Controls.Add(Me.chkHomeownerOverride)
        Me.Panel2.Location = New System.Drawing.Point(238, 507)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(284, 136)
        Me.Panel2.TabIndex = 94
        '
        'frmReportDefinition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(730, 737)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlPriorOwner)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.llAddBlank)
        Me.Controls.Add(Me.txtNetIncomeLabel)
        Me.Controls.Add(Me.dgColumns)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRELabel)
        Me.Controls.Add(Me.pnlStandardOptions)
        Me.Controls.Add(Me.chkSplitOutREAccount)
        Me.Controls.Add(Me.chkSplitRE)
        Me.Controls.Add(Me.llEdit)
        Me.Controls.Add(Me.lblRELabel)
        Me.Controls.Add(Me.btnReportOptions)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtReportName)
        Me.Controls.Add(Me.cmbBaseType)
        Me.IconOptions.Icon = CType(resources.GetObject("frmReportDefinition.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmReportDefinition"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Definition"
        CType(Me.cmbBaseType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSortOrder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReportOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStandardOptions.ResumeLayout(False)
        Me.pnlStandardOptions.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.pnlBalSheetColumns.ResumeLayout(False)
        Me.pnlBalSheetColumns.PerformLayout()
        Me.pnlGroupBy.ResumeLayout(False)
        Me.pnlGroupBy.PerformLayout()
        CType(Me.chkIncludeOtherContactTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeOtherContactTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeTAccts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeTAccts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeRenters1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeRenters1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCurrentOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCurrentOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPriorOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPriorOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideZeroBal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideZeroBal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPostingCodeSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSplitOutREAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSplitOutREAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRELabel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSplitRE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSplitRE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNetIncomeLabel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPriorOwner.ResumeLayout(False)
        Me.pnlPriorOwner.PerformLayout()
        CType(Me.cmbPriorOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeVacant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeVacant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHomeownerOverride.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHomeownerOverride, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.chkUseCondensedCurrency.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCondensedCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
