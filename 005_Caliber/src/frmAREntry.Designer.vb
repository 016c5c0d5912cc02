Partial Class frmAREntry
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAREntry))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpPostingDate = New ControlsLib.BMDatePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPostingCodes = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAmount = New DevExpress.XtraEditors.TextEdit()
        Me.txtRefNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSaveExit = New ControlsLib.DJButton()
        Me.btnSaveNew = New ControlsLib.DJButton()
        Me.cboPaymentType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rAuto = New System.Windows.Forms.RadioButton()
        Me.rManual = New System.Windows.Forms.RadioButton()
        Me.btnShowDetails = New ControlsLib.DJButton()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalanceDue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApply = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblApplicationOfPayment = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblBalance = New System.Windows.Forms.Label()
        Me.chkACH = New ControlsLib.TGCheckBox()
        Me.cmbCostCenter = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkPrintReceipt = New ControlsLib.TGCheckBox()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.chkInDispute = New ControlsLib.TGCheckBox()
        Me.bwLoadTransactions = New System.ComponentModel.BackgroundWorker()
        Me.bwLoadOpenCharges = New System.ComponentModel.BackgroundWorker()
        Me.btnUnapplyAll = New ControlsLib.DJButton()
        Me.txtNotation = New ControlsLib.BMMultiLineTextBox()
        Me.lblNotation = New System.Windows.Forms.Label()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPaymentType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnShowDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintReceipt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintReceipt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInDispute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInDispute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUnapplyAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Posting Date:"
        '
        'dtpPostingDate
        '
        Me.dtpPostingDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpPostingDate.Checked = False
        Me.dtpPostingDate.CustomFormat = "d"
        Me.dtpPostingDate.DisplayWhenDisabled = False
        Me.dtpPostingDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpPostingDate.Format = Nothing
        Me.dtpPostingDate.Location = New System.Drawing.Point(7, 21)
        Me.dtpPostingDate.Name = "dtpPostingDate"
        Me.dtpPostingDate.OverrideParentEnabledCheck = False
        Me.dtpPostingDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.dtpPostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DropDown)})
        Me.dtpPostingDate.Properties.NullText = " "
        Me.dtpPostingDate.ShowCheckBox = False
        Me.dtpPostingDate.Size = New System.Drawing.Size(85, 20)
        Me.dtpPostingDate.TabIndex = 0
        Me.dtpPostingDate.TabStop = False
        Me.dtpPostingDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(94, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Posting Code:"
        '
        'cboPostingCodes
        '
        Me.cboPostingCodes.Location = New System.Drawing.Point(97, 21)
        Me.cboPostingCodes.Name = "cboPostingCodes"
        Me.cboPostingCodes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostingCodes.Size = New System.Drawing.Size(181, 20)
        Me.cboPostingCodes.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(632, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Amount:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(635, 21)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Properties.DisplayFormat.FormatString = "c2"
        Me.txtAmount.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtAmount.Properties.EditFormat.FormatString = "c2"
        Me.txtAmount.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtAmount.Size = New System.Drawing.Size(69, 20)
        Me.txtAmount.TabIndex = 5
        '
        'txtRefNumber
        '
        Me.txtRefNumber.Location = New System.Drawing.Point(524, 21)
        Me.txtRefNumber.Name = "txtRefNumber"
        Me.txtRefNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtRefNumber.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(521, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Reference/Check #:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(623, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "$"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Location = New System.Drawing.Point(7, 72)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(488, 38)
        Me.txtDescription.TabIndex = 6
        Me.txtDescription.WordWrap = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Description:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(630, 364)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(5, "DoubleRightArrowHS.png")
        '
        'btnSaveExit
        '
        Me.btnSaveExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveExit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSaveExit.ImageKey = ""
        Me.btnSaveExit.ImageOptions.ImageIndex = 0
        Me.btnSaveExit.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveExit.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSaveExit.Location = New System.Drawing.Point(519, 364)
        Me.btnSaveExit.Name = "btnSaveExit"
        Me.btnSaveExit.Size = New System.Drawing.Size(104, 27)
        Me.btnSaveExit.TabIndex = 11
        Me.btnSaveExit.Text = " Save && Exit"
        Me.btnSaveExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveExit.UseVisualStyleBackColor = False
        '
        'btnSaveNew
        '
        Me.btnSaveNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNew.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSaveNew.ImageKey = ""
        Me.btnSaveNew.ImageOptions.ImageIndex = 0
        Me.btnSaveNew.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveNew.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSaveNew.Location = New System.Drawing.Point(409, 364)
        Me.btnSaveNew.Name = "btnSaveNew"
        Me.btnSaveNew.Size = New System.Drawing.Size(104, 27)
        Me.btnSaveNew.TabIndex = 10
        Me.btnSaveNew.Text = " Save && New"
        Me.btnSaveNew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveNew.UseVisualStyleBackColor = False
        '
        'cboPaymentType
        '
        Me.cboPaymentType.Enabled = False
        Me.cboPaymentType.Location = New System.Drawing.Point(399, 21)
        Me.cboPaymentType.Name = "cboPaymentType"
        Me.cboPaymentType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPaymentType.Size = New System.Drawing.Size(120, 20)
        Me.cboPaymentType.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(396, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Payment Type:"
        '
        'rAuto
        '
        Me.rAuto.AutoSize = True
        Me.rAuto.BackColor = System.Drawing.Color.Transparent
        Me.rAuto.Checked = True
        Me.rAuto.Enabled = False
        Me.rAuto.Location = New System.Drawing.Point(520, 72)
        Me.rAuto.Name = "rAuto"
        Me.rAuto.Size = New System.Drawing.Size(163, 17)
        Me.rAuto.TabIndex = 7
        Me.rAuto.TabStop = True
        Me.rAuto.Text = "Automatically apply payment"
        Me.rAuto.UseVisualStyleBackColor = False
        '
        'rManual
        '
        Me.rManual.AutoSize = True
        Me.rManual.BackColor = System.Drawing.Color.Transparent
        Me.rManual.Enabled = False
        Me.rManual.Location = New System.Drawing.Point(520, 91)
        Me.rManual.Name = "rManual"
        Me.rManual.Size = New System.Drawing.Size(141, 17)
        Me.rManual.TabIndex = 8
        Me.rManual.Text = "Manually apply payment"
        Me.rManual.UseVisualStyleBackColor = False
        '
        'btnShowDetails
        '
        Me.btnShowDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnShowDetails.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowDetails.Enabled = False
        Me.btnShowDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowDetails.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnShowDetails.ImageKey = ""
        Me.btnShowDetails.ImageOptions.ImageIndex = 5
        Me.btnShowDetails.ImageOptions.ImageList = Me.ImageList1
        Me.btnShowDetails.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnShowDetails.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnShowDetails.Location = New System.Drawing.Point(7, 364)
        Me.btnShowDetails.Name = "btnShowDetails"
        Me.btnShowDetails.Size = New System.Drawing.Size(104, 27)
        Me.btnShowDetails.TabIndex = 13
        Me.btnShowDetails.Text = " Show Details"
        Me.btnShowDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowDetails.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnShowDetails.UseVisualStyleBackColor = False
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPostingDate, Me.colPostingCode, Me.colDescription, Me.colAmount, Me.colBalanceDue, Me.colApply})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(7, 187)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.ReadOnly = True
        Me.dgMain.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(697, 140)
        Me.dgMain.TabIndex = 9
        Me.dgMain.Visible = False
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPostingDate.Width = 85
        '
        'colPostingCode
        '
        Me.colPostingCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingCode.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.ReadOnly = True
        Me.colPostingCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPostingCode.Width = 75
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle6
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle7
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAmount.Width = 49
        '
        'colBalanceDue
        '
        Me.colBalanceDue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colBalanceDue.DefaultCellStyle = DataGridViewCellStyle8
        Me.colBalanceDue.HeaderText = "Balance"
        Me.colBalanceDue.MinimumWidth = 53
        Me.colBalanceDue.Name = "colBalanceDue"
        Me.colBalanceDue.ReadOnly = True
        Me.colBalanceDue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBalanceDue.Width = 53
        '
        'colApply
        '
        Me.colApply.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colApply.DefaultCellStyle = DataGridViewCellStyle9
        Me.colApply.HeaderText = "Apply"
        Me.colApply.MinimumWidth = 49
        Me.colApply.Name = "colApply"
        Me.colApply.ReadOnly = True
        Me.colApply.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colApply.Width = 49
        '
        'lblApplicationOfPayment
        '
        Me.lblApplicationOfPayment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblApplicationOfPayment.AutoSize = True
        Me.lblApplicationOfPayment.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationOfPayment.Location = New System.Drawing.Point(4, 171)
        Me.lblApplicationOfPayment.Name = "lblApplicationOfPayment"
        Me.lblApplicationOfPayment.Size = New System.Drawing.Size(121, 13)
        Me.lblApplicationOfPayment.TabIndex = 14
        Me.lblApplicationOfPayment.Text = "Application of Payment:"
        Me.lblApplicationOfPayment.Visible = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(436, 330)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(164, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Remaining Unapplied Amount:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBalance
        '
        Me.lblBalance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBalance.BackColor = System.Drawing.Color.Transparent
        Me.lblBalance.Location = New System.Drawing.Point(600, 330)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(100, 13)
        Me.lblBalance.TabIndex = 16
        Me.lblBalance.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkACH
        '
        Me.chkACH.AutoCheck = False
        Me.chkACH.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.Location = New System.Drawing.Point(656, 46)
        Me.chkACH.Name = "chkACH"
        Me.chkACH.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkACH.Properties.Appearance.Options.UseBackColor = True
        Me.chkACH.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACH.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkACH.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkACH.Properties.AutoHeight = False
        Me.chkACH.Properties.Caption = "ACH"
        Me.chkACH.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACH.Size = New System.Drawing.Size(48, 19)
        Me.chkACH.TabIndex = 17
        Me.chkACH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.UseVisualStyleBackColor = False
        '
        'cmbCostCenter
        '
        Me.cmbCostCenter.Location = New System.Drawing.Point(284, 21)
        Me.cmbCostCenter.Name = "cmbCostCenter"
        Me.cmbCostCenter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCostCenter.Size = New System.Drawing.Size(109, 20)
        Me.cmbCostCenter.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(281, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Cost Center:"
        '
        'chkPrintReceipt
        '
        Me.chkPrintReceipt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkPrintReceipt.AutoCheck = False
        Me.chkPrintReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintReceipt.Location = New System.Drawing.Point(128, 370)
        Me.chkPrintReceipt.Name = "chkPrintReceipt"
        Me.chkPrintReceipt.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintReceipt.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintReceipt.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrintReceipt.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkPrintReceipt.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPrintReceipt.Properties.AutoHeight = False
        Me.chkPrintReceipt.Properties.Caption = "Print Transaction Confirmation After Posting."
        Me.chkPrintReceipt.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintReceipt.Size = New System.Drawing.Size(256, 19)
        Me.chkPrintReceipt.TabIndex = 20
        Me.chkPrintReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintReceipt.UseVisualStyleBackColor = False
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'chkInDispute
        '
        Me.chkInDispute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkInDispute.AutoCheck = False
        Me.chkInDispute.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInDispute.Location = New System.Drawing.Point(128, 347)
        Me.chkInDispute.Name = "chkInDispute"
        Me.chkInDispute.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInDispute.Properties.Appearance.Options.UseBackColor = True
        Me.chkInDispute.Properties.Appearance.Options.UseTextOptions = True
        Me.chkInDispute.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkInDispute.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkInDispute.Properties.AutoHeight = False
        Me.chkInDispute.Properties.Caption = "Transaction is in Dispute"
        Me.chkInDispute.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkInDispute.Size = New System.Drawing.Size(152, 19)
        Me.chkInDispute.TabIndex = 21
        Me.chkInDispute.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkInDispute.UseVisualStyleBackColor = False
        '
        'btnUnapplyAll
        '
        Me.btnUnapplyAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUnapplyAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUnapplyAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnUnapplyAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUnapplyAll.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnUnapplyAll.ImageKey = ""
        Me.btnUnapplyAll.ImageOptions.Image = CType(resources.GetObject("btnUnapplyAll.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUnapplyAll.ImageOptions.ImageList = Me.ImageList1
        Me.btnUnapplyAll.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnUnapplyAll.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnUnapplyAll.Location = New System.Drawing.Point(545, 113)
        Me.btnUnapplyAll.Name = "btnUnapplyAll"
        Me.btnUnapplyAll.Size = New System.Drawing.Size(159, 27)
        Me.btnUnapplyAll.TabIndex = 22
        Me.btnUnapplyAll.Text = "Unapply All Applications"
        Me.btnUnapplyAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUnapplyAll.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUnapplyAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUnapplyAll.UseVisualStyleBackColor = False
        Me.btnUnapplyAll.Visible = False
        '
        'txtNotation
        '
        Me.txtNotation.AcceptsReturn = True
        Me.txtNotation.AcceptsTab = False
        Me.txtNotation.Location = New System.Drawing.Point(7, 129)
        Me.txtNotation.MultiLine = True
        Me.txtNotation.Name = "txtNotation"
        Me.txtNotation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotation.Size = New System.Drawing.Size(488, 38)
        Me.txtNotation.TabIndex = 23
        Me.txtNotation.Visible = False
        Me.txtNotation.WordWrap = False
        '
        'lblNotation
        '
        Me.lblNotation.AutoSize = True
        Me.lblNotation.BackColor = System.Drawing.Color.Transparent
        Me.lblNotation.Location = New System.Drawing.Point(4, 113)
        Me.lblNotation.Name = "lblNotation"
        Me.lblNotation.Size = New System.Drawing.Size(52, 13)
        Me.lblNotation.TabIndex = 24
        Me.lblNotation.Text = "Notation:"
        Me.lblNotation.Visible = False
        '
        'frmAREntry
        '
        Me.AcceptButton = Me.btnSaveNew
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(710, 395)
        Me.Controls.Add(Me.txtNotation)
        Me.Controls.Add(Me.lblNotation)
        Me.Controls.Add(Me.btnUnapplyAll)
        Me.Controls.Add(Me.chkInDispute)
        Me.Controls.Add(Me.chkPrintReceipt)
        Me.Controls.Add(Me.cmbCostCenter)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chkACH)
        Me.Controls.Add(Me.lblBalance)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblApplicationOfPayment)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.btnShowDetails)
        Me.Controls.Add(Me.rManual)
        Me.Controls.Add(Me.rAuto)
        Me.Controls.Add(Me.cboPaymentType)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnSaveNew)
        Me.Controls.Add(Me.btnSaveExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRefNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboPostingCodes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpPostingDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAREntry"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " AR Entry Form"
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPaymentType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnShowDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintReceipt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintReceipt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInDispute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInDispute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUnapplyAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
