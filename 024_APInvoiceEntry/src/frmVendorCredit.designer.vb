Partial Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendorCredit))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpEntryDate = New ControlsLib.BMDatePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRefNumber = New ControlsLib.DJTextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ToolStrip1 = New ControlsLib.DJToolStrip()
        Me.tsbVoidCredit = New System.Windows.Forms.ToolStripButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pbClient = New System.Windows.Forms.PictureBox()
        Me.pnlCode = New System.Windows.Forms.Panel()
        Me.cboCodes = New SharedObjects.kwCombobox()
        Me.pnlClient = New System.Windows.Forms.Panel()
        Me.cboClients = New SharedObjects.kwCombobox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.dtpPostingDate = New ControlsLib.BMDatePicker()
        Me.chkPostToGL = New ControlsLib.TGCheckBox()
        Me.pnlVEOP = New System.Windows.Forms.Panel()
        Me.rdoOtherPayee = New ControlsLib.BMRadioButton()
        Me.rdoEmployee = New ControlsLib.BMRadioButton()
        Me.rdoVendor = New ControlsLib.BMRadioButton()
        Me.pbVendorSwitch = New System.Windows.Forms.PictureBox()
        Me.cboVendorCode = New SharedObjects.kwCombobox()
        Me.cboVendors = New SharedObjects.kwCombobox()
        Me.cboOtherPayee = New SharedObjects.kwCombobox()
        Me.cmbEmployee = New SharedObjects.kwCombobox()
        Me.chkAllAccountTypes = New ControlsLib.TGCheckBox()
        Me.dgMain = New Common_Objects.kwDataGridView()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExpenseGLAccount = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colCostCenter = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colExtendedPrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIs1099 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.pbClient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCode.SuspendLayout()
        Me.pnlClient.SuspendLayout()
        Me.pnlVEOP.SuspendLayout()
        CType(Me.pbVendorSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Client:"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(582, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Credit Memo Date:"
        '
        'dtpEntryDate
        '
        Me.dtpEntryDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpEntryDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEntryDate.Location = New System.Drawing.Point(683, 33)
        Me.dtpEntryDate.Name = "dtpEntryDate"
        Me.dtpEntryDate.Size = New System.Drawing.Size(98, 20)
        Me.dtpEntryDate.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(370, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Ref Number:"
        '
        'txtRefNumber
        '
        Me.txtRefNumber.Location = New System.Drawing.Point(373, 47)
        Me.txtRefNumber.Name = "txtRefNumber"
        Me.txtRefNumber.Size = New System.Drawing.Size(105, 20)
        Me.txtRefNumber.TabIndex = 5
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
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(632, 254)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(712, 254)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbVoidCredit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 25)
        Me.ToolStrip1.TabIndex = 57
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbVoidCredit
        '
        Me.tsbVoidCredit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbVoidCredit.Image = CType(resources.GetObject("tsbVoidCredit.Image"), System.Drawing.Image)
        Me.tsbVoidCredit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbVoidCredit.Name = "tsbVoidCredit"
        Me.tsbVoidCredit.Size = New System.Drawing.Size(23, 22)
        Me.tsbVoidCredit.Text = "Void Credit"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "Code:"
        '
        'pbClient
        '
        Me.pbClient.Location = New System.Drawing.Point(40, 30)
        Me.pbClient.Name = "pbClient"
        Me.pbClient.Size = New System.Drawing.Size(16, 16)
        Me.pbClient.TabIndex = 67
        Me.pbClient.TabStop = False
        '
        'pnlCode
        '
        Me.pnlCode.BackColor = System.Drawing.Color.Transparent
        Me.pnlCode.Controls.Add(Me.cboCodes)
        Me.pnlCode.Controls.Add(Me.Label15)
        Me.pnlCode.Location = New System.Drawing.Point(280, 31)
        Me.pnlCode.Name = "pnlCode"
        Me.pnlCode.Size = New System.Drawing.Size(83, 40)
        Me.pnlCode.TabIndex = 1
        '
        'cboCodes
        '
        Me.cboCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCodes.FormattingEnabled = True
        Me.cboCodes.Location = New System.Drawing.Point(3, 16)
        Me.cboCodes.MustMatch = True
        Me.cboCodes.Name = "cboCodes"
        Me.cboCodes.Size = New System.Drawing.Size(77, 21)
        Me.cboCodes.Sorted = True
        Me.cboCodes.TabIndex = 2
        Me.cboCodes.TabStop = False
        '
        'pnlClient
        '
        Me.pnlClient.BackColor = System.Drawing.Color.Transparent
        Me.pnlClient.Controls.Add(Me.cboClients)
        Me.pnlClient.Controls.Add(Me.Label1)
        Me.pnlClient.Location = New System.Drawing.Point(4, 31)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(277, 40)
        Me.pnlClient.TabIndex = 1
        '
        'cboClients
        '
        Me.cboClients.Location = New System.Drawing.Point(3, 16)
        Me.cboClients.MustMatch = True
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Size = New System.Drawing.Size(272, 21)
        Me.cboClients.Sorted = True
        Me.cboClients.TabIndex = 1
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Webcontrol_ConnectionsZone.bmp")
        '
        'dtpPostingDate
        '
        Me.dtpPostingDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpPostingDate.Enabled = False
        Me.dtpPostingDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPostingDate.Location = New System.Drawing.Point(683, 59)
        Me.dtpPostingDate.Name = "dtpPostingDate"
        Me.dtpPostingDate.Size = New System.Drawing.Size(98, 20)
        Me.dtpPostingDate.TabIndex = 7
        Me.dtpPostingDate.Visible = False
        '
        'chkPostToGL
        '
        Me.chkPostToGL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPostToGL.AutoSize = True
        Me.chkPostToGL.BackColor = System.Drawing.Color.Transparent
        Me.chkPostToGL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPostToGL.Location = New System.Drawing.Point(599, 61)
        Me.chkPostToGL.Name = "chkPostToGL"
        Me.chkPostToGL.Size = New System.Drawing.Size(78, 17)
        Me.chkPostToGL.TabIndex = 6
        Me.chkPostToGL.Text = "Post to GL"
        Me.chkPostToGL.UseVisualStyleBackColor = False
        '
        'pnlVEOP
        '
        Me.pnlVEOP.BackColor = System.Drawing.Color.Transparent
        Me.pnlVEOP.Controls.Add(Me.rdoOtherPayee)
        Me.pnlVEOP.Controls.Add(Me.rdoEmployee)
        Me.pnlVEOP.Controls.Add(Me.rdoVendor)
        Me.pnlVEOP.Controls.Add(Me.pbVendorSwitch)
        Me.pnlVEOP.Controls.Add(Me.cboVendorCode)
        Me.pnlVEOP.Controls.Add(Me.cboVendors)
        Me.pnlVEOP.Controls.Add(Me.cboOtherPayee)
        Me.pnlVEOP.Controls.Add(Me.cmbEmployee)
        Me.pnlVEOP.Location = New System.Drawing.Point(4, 74)
        Me.pnlVEOP.Name = "pnlVEOP"
        Me.pnlVEOP.Size = New System.Drawing.Size(359, 46)
        Me.pnlVEOP.TabIndex = 86
        '
        'rdoOtherPayee
        '
        Me.rdoOtherPayee.AutoSize = True
        Me.rdoOtherPayee.BackColor = System.Drawing.Color.Transparent
        Me.rdoOtherPayee.Location = New System.Drawing.Point(241, 3)
        Me.rdoOtherPayee.Name = "rdoOtherPayee"
        Me.rdoOtherPayee.Size = New System.Drawing.Size(90, 17)
        Me.rdoOtherPayee.TabIndex = 85
        Me.rdoOtherPayee.Text = "Other Payee:"
        Me.rdoOtherPayee.UseVisualStyleBackColor = False
        '
        'rdoEmployee
        '
        Me.rdoEmployee.AutoSize = True
        Me.rdoEmployee.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmployee.Location = New System.Drawing.Point(120, 3)
        Me.rdoEmployee.Name = "rdoEmployee"
        Me.rdoEmployee.Size = New System.Drawing.Size(77, 17)
        Me.rdoEmployee.TabIndex = 84
        Me.rdoEmployee.Text = "Employee:"
        Me.rdoEmployee.UseVisualStyleBackColor = False
        '
        'rdoVendor
        '
        Me.rdoVendor.AutoSize = True
        Me.rdoVendor.BackColor = System.Drawing.Color.Transparent
        Me.rdoVendor.Checked = True
        Me.rdoVendor.Location = New System.Drawing.Point(4, 3)
        Me.rdoVendor.Name = "rdoVendor"
        Me.rdoVendor.Size = New System.Drawing.Size(66, 17)
        Me.rdoVendor.TabIndex = 83
        Me.rdoVendor.TabStop = True
        Me.rdoVendor.Text = "Vendor:"
        Me.rdoVendor.UseVisualStyleBackColor = False
        '
        'pbVendorSwitch
        '
        Me.pbVendorSwitch.Location = New System.Drawing.Point(67, 3)
        Me.pbVendorSwitch.Name = "pbVendorSwitch"
        Me.pbVendorSwitch.Size = New System.Drawing.Size(16, 16)
        Me.pbVendorSwitch.TabIndex = 82
        Me.pbVendorSwitch.TabStop = False
        '
        'cboVendorCode
        '
        Me.cboVendorCode.Enabled = False
        Me.cboVendorCode.FormattingEnabled = True
        Me.cboVendorCode.Location = New System.Drawing.Point(279, 22)
        Me.cboVendorCode.MustMatch = True
        Me.cboVendorCode.Name = "cboVendorCode"
        Me.cboVendorCode.Size = New System.Drawing.Size(77, 21)
        Me.cboVendorCode.Sorted = True
        Me.cboVendorCode.TabIndex = 4
        '
        'cboVendors
        '
        Me.cboVendors.Enabled = False
        Me.cboVendors.FormattingEnabled = True
        Me.cboVendors.Location = New System.Drawing.Point(4, 22)
        Me.cboVendors.MustMatch = True
        Me.cboVendors.Name = "cboVendors"
        Me.cboVendors.Size = New System.Drawing.Size(272, 21)
        Me.cboVendors.TabIndex = 3
        '
        'cboOtherPayee
        '
        Me.cboOtherPayee.Enabled = False
        Me.cboOtherPayee.FormattingEnabled = True
        Me.cboOtherPayee.Location = New System.Drawing.Point(4, 22)
        Me.cboOtherPayee.MustMatch = True
        Me.cboOtherPayee.Name = "cboOtherPayee"
        Me.cboOtherPayee.Size = New System.Drawing.Size(351, 21)
        Me.cboOtherPayee.TabIndex = 87
        Me.cboOtherPayee.Visible = False
        '
        'cmbEmployee
        '
        Me.cmbEmployee.Enabled = False
        Me.cmbEmployee.FormattingEnabled = True
        Me.cmbEmployee.Location = New System.Drawing.Point(5, 22)
        Me.cmbEmployee.MustMatch = True
        Me.cmbEmployee.Name = "cmbEmployee"
        Me.cmbEmployee.Size = New System.Drawing.Size(351, 21)
        Me.cmbEmployee.TabIndex = 86
        Me.cmbEmployee.Visible = False
        '
        'chkAllAccountTypes
        '
        Me.chkAllAccountTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllAccountTypes.AutoSize = True
        Me.chkAllAccountTypes.BackColor = System.Drawing.Color.Transparent
        Me.chkAllAccountTypes.Location = New System.Drawing.Point(547, 134)
        Me.chkAllAccountTypes.Name = "chkAllAccountTypes"
        Me.chkAllAccountTypes.Size = New System.Drawing.Size(248, 17)
        Me.chkAllAccountTypes.TabIndex = 88
        Me.chkAllAccountTypes.TabStop = False
        Me.chkAllAccountTypes.Text = "Display All GL Accounts (Income && Expense)"
        Me.chkAllAccountTypes.UseVisualStyleBackColor = False
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgMain.BackgroundColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDescription, Me.colExpenseGLAccount, Me.colCostCenter, Me.colExtendedPrice, Me.colIs1099})
        Me.dgMain.Location = New System.Drawing.Point(10, 157)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.dgMain.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgMain.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.RowTemplate.Height = 16
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMain.Size = New System.Drawing.Size(774, 67)
        Me.dgMain.TabIndex = 8
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.MinimumWidth = 150
        Me.colDescription.Name = "colDescription"
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colExpenseGLAccount
        '
        Me.colExpenseGLAccount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colExpenseGLAccount.HeaderText = "Expense GL Account"
        Me.colExpenseGLAccount.Name = "colExpenseGLAccount"
        Me.colExpenseGLAccount.Width = 240
        '
        'colCostCenter
        '
        Me.colCostCenter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colCostCenter.HeaderText = "CostCenter"
        Me.colCostCenter.Name = "colCostCenter"
        Me.colCostCenter.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCostCenter.Width = 140
        '
        'colExtendedPrice
        '
        Me.colExtendedPrice.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colExtendedPrice.DefaultCellStyle = DataGridViewCellStyle5
        Me.colExtendedPrice.HeaderText = "Amount"
        Me.colExtendedPrice.Name = "colExtendedPrice"
        Me.colExtendedPrice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colExtendedPrice.Width = 54
        '
        'colIs1099
        '
        Me.colIs1099.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colIs1099.HeaderText = "1099 Item"
        Me.colIs1099.Name = "colIs1099"
        Me.colIs1099.Width = 62
        '
        'frmVendorCredit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(792, 286)
        Me.Controls.Add(Me.pnlVEOP)
        Me.Controls.Add(Me.pbClient)
        Me.Controls.Add(Me.chkAllAccountTypes)
        Me.Controls.Add(Me.pnlCode)
        Me.Controls.Add(Me.chkPostToGL)
        Me.Controls.Add(Me.dtpPostingDate)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtRefNumber)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dtpEntryDate)
        Me.Controls.Add(Me.pnlClient)
        Me.Controls.Add(Me.Label3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVendorCredit"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Credit Memo Entry"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.pbClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCode.ResumeLayout(False)
        Me.pnlCode.PerformLayout()
        Me.pnlClient.ResumeLayout(False)
        Me.pnlClient.PerformLayout()
        Me.pnlVEOP.ResumeLayout(False)
        Me.pnlVEOP.PerformLayout()
        CType(Me.pbVendorSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
End Class
