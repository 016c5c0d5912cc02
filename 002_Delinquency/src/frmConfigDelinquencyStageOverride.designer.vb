Partial Class frmConfigDelinquencyStageOverride
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigDelinquencyStageOverride))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New ControlsLib.DJLabel()
        Me.lblNotificationProcess = New ControlsLib.DJLabel()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnReset = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.chkAssessFees = New ControlsLib.TGCheckBox()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.dgFees = New ControlsLib.DJWindowsDataGridView()
        Me.colUse = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkSendLetter = New ControlsLib.TGCheckBox()
        Me.chkIncludeCoupon = New ControlsLib.TGCheckBox()
        Me.chkSendStatement = New ControlsLib.TGCheckBox()
        Me.cboTemplates = New ControlsLib.BMComboBox()
        Me.Label4 = New ControlsLib.DJLabel()
        Me.chkSendStatementOptional = New ControlsLib.TGCheckBox()
        Me.chkSendLetterOptional = New ControlsLib.TGCheckBox()
        Me.chkStatementHold = New ControlsLib.TGCheckBox()
        Me.txtStatementNote = New ControlsLib.BMMultiLineTextBox()
        Me.Label5 = New ControlsLib.DJLabel()
        Me.chkSendToAllContactAddressess = New ControlsLib.TGCheckBox()
        Me.grpSendPrintOptions = New DevExpress.XtraEditors.GroupControl()
        Me.chkCollateStatementsAndLetters = New ControlsLib.TGCheckBox()
        Me.chkAutoClose = New ControlsLib.TGCheckBox()
        Me.cboResaleStatus = New ControlsLib.BMComboBox()
        Me.Label7 = New ControlsLib.DJLabel()
        Me.chkNoWebLogin = New ControlsLib.TGCheckBox()
        Me.chkManualStage = New ControlsLib.TGCheckBox()
        Me.chkDoNotAcceptPayment = New ControlsLib.TGCheckBox()
        Me.chkShowOnReports = New ControlsLib.TGCheckBox()
        Me.cmbCalculationTypes = New ControlsLib.BMComboBox()
        Me.Label9 = New ControlsLib.DJLabel()
        Me.chkNoActionIf = New ControlsLib.TGCheckBox()
        Me.chkAdvanceIf = New ControlsLib.TGCheckBox()
        Me.nudFollowUp = New ControlsLib.DJNumericUpDown()
        Me.Label3 = New ControlsLib.DJLabel()
        Me.Label6 = New ControlsLib.DJLabel()
        Me.chkRepeatIf = New ControlsLib.TGCheckBox()
        Me.chkOverrrideMailMatrix = New ControlsLib.TGCheckBox()
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpActions = New ControlsLib.DJTabPage()
        Me.clbMailingTypes = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.tpFollowOnActions = New ControlsLib.DJTabPage()
        Me.txtAdvanceAmount = New ControlsLib.DecimalTextBox()
        Me.txtNoActionAmount = New ControlsLib.DecimalTextBox()
        Me.txtRepeatAmount = New ControlsLib.DecimalTextBox()
        Me.pbNextDues = New System.Windows.Forms.PictureBox()
        Me.chkNoAdvanceIfNextDuesAmount = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRepeatIfNextDuesAmount = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAdvanceIfNextDuesAmount = New DevExpress.XtraEditors.CheckEdit()
        Me.pbHelpDuplicate = New System.Windows.Forms.PictureBox()
        Me.tpOptions = New ControlsLib.DJTabPage()
        Me.chkDoNotSendViolation = New ControlsLib.TGCheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tpStatementNote = New ControlsLib.DJTabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCoupon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCoupon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatementOptional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatementOptional.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetterOptional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetterOptional.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatementHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatementHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatementNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendToAllContactAddressess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendToAllContactAddressess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSendPrintOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSendPrintOptions.SuspendLayout()
        CType(Me.chkCollateStatementsAndLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCollateStatementsAndLetters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoClose.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboResaleStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboResaleStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoWebLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoWebLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualStage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualStage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotAcceptPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotAcceptPayment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOnReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOnReports.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCalculationTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCalculationTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoActionIf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoActionIf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdvanceIf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdvanceIf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFollowUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFollowUp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRepeatIf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRepeatIf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrrideMailMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrrideMailMatrix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpActions.SuspendLayout()
        CType(Me.clbMailingTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFollowOnActions.SuspendLayout()
        CType(Me.txtAdvanceAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNoActionAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepeatAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbNextDues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoAdvanceIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRepeatIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdvanceIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOptions.SuspendLayout()
        CType(Me.chkDoNotSendViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotSendViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpStatementNote.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Stage Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNotificationProcess
        '
        Me.lblNotificationProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotificationProcess.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblNotificationProcess.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblNotificationProcess.Appearance.Options.UseBackColor = True
        Me.lblNotificationProcess.Appearance.Options.UseFont = True
        Me.lblNotificationProcess.Appearance.Options.UseTextOptions = True
        Me.lblNotificationProcess.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblNotificationProcess.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblNotificationProcess.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblNotificationProcess.Location = New System.Drawing.Point(72, 6)
        Me.lblNotificationProcess.Name = "lblNotificationProcess"
        Me.lblNotificationProcess.Size = New System.Drawing.Size(386, 26)
        Me.lblNotificationProcess.TabIndex = 1
        Me.lblNotificationProcess.Text = "Stage Name"
        Me.lblNotificationProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(464, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 32
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "RightArrowHS.png")
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReset.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.ImageKey = ""
        Me.btnReset.ImageOptions.ImageIndex = 4
        Me.btnReset.ImageOptions.ImageList = Me.ImageList1
        Me.btnReset.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnReset.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnReset.Location = New System.Drawing.Point(464, 7)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(74, 25)
        Me.btnReset.TabIndex = 16
        Me.btnReset.Text = " Reset"
        Me.btnReset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(384, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 33
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'chkAssessFees
        '
        Me.chkAssessFees.AutoCheck = False
        Me.chkAssessFees.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFees.Location = New System.Drawing.Point(8, 106)
        Me.chkAssessFees.Name = "chkAssessFees"
        Me.chkAssessFees.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAssessFees.Properties.Appearance.Options.UseBackColor = True
        Me.chkAssessFees.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAssessFees.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssessFees.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAssessFees.Properties.AutoHeight = False
        Me.chkAssessFees.Properties.Caption = "Assess Fees"
        Me.chkAssessFees.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssessFees.Size = New System.Drawing.Size(85, 19)
        Me.chkAssessFees.TabIndex = 59
        Me.chkAssessFees.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFees.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(36, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Template:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgFees
        '
        Me.dgFees.AllowUserToAddRows = False
        Me.dgFees.AllowUserToDeleteRows = False
        Me.dgFees.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgFees.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgFees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFees.BackgroundColor = System.Drawing.Color.White
        Me.dgFees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgFees.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFees.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUse, Me.colName, Me.colAmount, Me.colDesc, Me.colFill})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFees.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgFees.EnableHeadersVisualStyles = False
        Me.dgFees.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgFees.Location = New System.Drawing.Point(93, 106)
        Me.dgFees.MultiSelect = False
        Me.dgFees.Name = "dgFees"
        Me.dgFees.RowHeadersVisible = False
        Me.dgFees.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgFees.Size = New System.Drawing.Size(421, 109)
        Me.dgFees.TabIndex = 63
        '
        'colUse
        '
        Me.colUse.HeaderText = ""
        Me.colUse.Name = "colUse"
        Me.colUse.Width = 32
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colName.HeaderText = "Fee Type"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 76
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.Width = 68
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        Me.colDesc.Width = 84
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        '
        'chkSendLetter
        '
        Me.chkSendLetter.AutoCheck = False
        Me.chkSendLetter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.Location = New System.Drawing.Point(8, 12)
        Me.chkSendLetter.Name = "chkSendLetter"
        Me.chkSendLetter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendLetter.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendLetter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendLetter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendLetter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendLetter.Properties.AutoHeight = False
        Me.chkSendLetter.Properties.Caption = "Send a Letter"
        Me.chkSendLetter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendLetter.Size = New System.Drawing.Size(93, 19)
        Me.chkSendLetter.TabIndex = 60
        Me.chkSendLetter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.UseVisualStyleBackColor = False
        '
        'chkIncludeCoupon
        '
        Me.chkIncludeCoupon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeCoupon.AutoCheck = False
        Me.chkIncludeCoupon.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCoupon.Enabled = False
        Me.chkIncludeCoupon.Location = New System.Drawing.Point(39, 279)
        Me.chkIncludeCoupon.Name = "chkIncludeCoupon"
        Me.chkIncludeCoupon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCoupon.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeCoupon.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeCoupon.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeCoupon.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludeCoupon.Properties.AutoHeight = False
        Me.chkIncludeCoupon.Properties.Caption = "Include Coupon"
        Me.chkIncludeCoupon.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeCoupon.Size = New System.Drawing.Size(109, 19)
        Me.chkIncludeCoupon.TabIndex = 62
        Me.chkIncludeCoupon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCoupon.UseVisualStyleBackColor = False
        '
        'chkSendStatement
        '
        Me.chkSendStatement.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSendStatement.AutoCheck = False
        Me.chkSendStatement.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatement.Location = New System.Drawing.Point(8, 256)
        Me.chkSendStatement.Name = "chkSendStatement"
        Me.chkSendStatement.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendStatement.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendStatement.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendStatement.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendStatement.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendStatement.Properties.AutoHeight = False
        Me.chkSendStatement.Properties.Caption = "Send Statement"
        Me.chkSendStatement.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendStatement.Size = New System.Drawing.Size(107, 19)
        Me.chkSendStatement.TabIndex = 61
        Me.chkSendStatement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatement.UseVisualStyleBackColor = False
        '
        'cboTemplates
        '
        Me.cboTemplates.AutoCompleteCustomSource = resources.GetObject("cboTemplates.AutoCompleteCustomSource")
        Me.cboTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTemplates.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.DropDownWidth = 0
        Me.cboTemplates.DroppedDown = False
        Me.cboTemplates.Enabled = False
        Me.cboTemplates.FormattingEnabled = False
        Me.cboTemplates.Location = New System.Drawing.Point(93, 35)
        Me.cboTemplates.MaxDropDownItems = 7
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTemplates.Size = New System.Drawing.Size(323, 20)
        Me.cboTemplates.Sorted = False
        Me.cboTemplates.TabIndex = 55
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.Options.UseBackColor = True
        Me.Label4.Location = New System.Drawing.Point(93, 219)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(273, 13)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "Checked fees will be assessed for this Delinquency Stage"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSendStatementOptional
        '
        Me.chkSendStatementOptional.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSendStatementOptional.AutoCheck = False
        Me.chkSendStatementOptional.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatementOptional.Enabled = False
        Me.chkSendStatementOptional.Location = New System.Drawing.Point(116, 256)
        Me.chkSendStatementOptional.Name = "chkSendStatementOptional"
        Me.chkSendStatementOptional.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendStatementOptional.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendStatementOptional.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendStatementOptional.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendStatementOptional.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendStatementOptional.Properties.AutoHeight = False
        Me.chkSendStatementOptional.Properties.Caption = "Skip if another item is further advanced."
        Me.chkSendStatementOptional.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendStatementOptional.Size = New System.Drawing.Size(232, 19)
        Me.chkSendStatementOptional.TabIndex = 67
        Me.chkSendStatementOptional.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatementOptional.UseVisualStyleBackColor = False
        '
        'chkSendLetterOptional
        '
        Me.chkSendLetterOptional.AutoCheck = False
        Me.chkSendLetterOptional.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetterOptional.Enabled = False
        Me.chkSendLetterOptional.Location = New System.Drawing.Point(109, 12)
        Me.chkSendLetterOptional.Name = "chkSendLetterOptional"
        Me.chkSendLetterOptional.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendLetterOptional.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendLetterOptional.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendLetterOptional.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendLetterOptional.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendLetterOptional.Properties.AutoHeight = False
        Me.chkSendLetterOptional.Properties.Caption = "Skip if another item is further advanced."
        Me.chkSendLetterOptional.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendLetterOptional.Size = New System.Drawing.Size(232, 19)
        Me.chkSendLetterOptional.TabIndex = 68
        Me.chkSendLetterOptional.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetterOptional.UseVisualStyleBackColor = False
        '
        'chkStatementHold
        '
        Me.chkStatementHold.AutoCheck = False
        Me.chkStatementHold.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkStatementHold.Location = New System.Drawing.Point(8, 163)
        Me.chkStatementHold.Name = "chkStatementHold"
        Me.chkStatementHold.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStatementHold.Properties.Appearance.Options.UseBackColor = True
        Me.chkStatementHold.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStatementHold.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStatementHold.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkStatementHold.Properties.AutoHeight = False
        Me.chkStatementHold.Properties.Caption = "Mark this stage as 'Statement Hold' (statements will not be generated in the norm" &
    "al statement run if a delinquency item is in this stage)."
        Me.chkStatementHold.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStatementHold.Size = New System.Drawing.Size(522, 30)
        Me.chkStatementHold.TabIndex = 70
        Me.chkStatementHold.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkStatementHold.UseVisualStyleBackColor = False
        '
        'txtStatementNote
        '
        Me.txtStatementNote.AcceptsReturn = True
        Me.txtStatementNote.AcceptsTab = False
        Me.txtStatementNote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatementNote.Location = New System.Drawing.Point(11, 28)
        Me.txtStatementNote.MultiLine = True
        Me.txtStatementNote.Name = "txtStatementNote"
        Me.txtStatementNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatementNote.Size = New System.Drawing.Size(510, 263)
        Me.txtStatementNote.TabIndex = 71
        Me.txtStatementNote.WordWrap = False
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Appearance.Options.UseBackColor = True
        Me.Label5.Location = New System.Drawing.Point(8, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(294, 13)
        Me.Label5.TabIndex = 72
        Me.Label5.Text = "Statement Note (this will appear on delinquency statements):"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSendToAllContactAddressess
        '
        Me.chkSendToAllContactAddressess.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendToAllContactAddressess.Location = New System.Drawing.Point(12, 28)
        Me.chkSendToAllContactAddressess.Name = "chkSendToAllContactAddressess"
        Me.chkSendToAllContactAddressess.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendToAllContactAddressess.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendToAllContactAddressess.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendToAllContactAddressess.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendToAllContactAddressess.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendToAllContactAddressess.Properties.AutoHeight = False
        Me.chkSendToAllContactAddressess.Properties.Caption = "Send Letter to All Available Addresses"
        Me.chkSendToAllContactAddressess.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendToAllContactAddressess.Size = New System.Drawing.Size(220, 19)
        Me.chkSendToAllContactAddressess.TabIndex = 0
        Me.chkSendToAllContactAddressess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendToAllContactAddressess.UseVisualStyleBackColor = False
        '
        'grpSendPrintOptions
        '
        Me.grpSendPrintOptions.Controls.Add(Me.chkSendToAllContactAddressess)
        Me.grpSendPrintOptions.Controls.Add(Me.chkCollateStatementsAndLetters)
        Me.grpSendPrintOptions.Location = New System.Drawing.Point(8, 308)
        Me.grpSendPrintOptions.Name = "grpSendPrintOptions"
        Me.grpSendPrintOptions.Size = New System.Drawing.Size(532, 60)
        Me.grpSendPrintOptions.TabIndex = 130
        Me.grpSendPrintOptions.Text = "Send and Print Options"
        '
        'chkCollateStatementsAndLetters
        '
        Me.chkCollateStatementsAndLetters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCollateStatementsAndLetters.Enabled = False
        Me.chkCollateStatementsAndLetters.Location = New System.Drawing.Point(240, 28)
        Me.chkCollateStatementsAndLetters.Name = "chkCollateStatementsAndLetters"
        Me.chkCollateStatementsAndLetters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCollateStatementsAndLetters.Properties.Appearance.Options.UseBackColor = True
        Me.chkCollateStatementsAndLetters.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCollateStatementsAndLetters.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCollateStatementsAndLetters.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCollateStatementsAndLetters.Properties.AutoHeight = False
        Me.chkCollateStatementsAndLetters.Properties.Caption = "Collate Statements and Letters into single PDF"
        Me.chkCollateStatementsAndLetters.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCollateStatementsAndLetters.Size = New System.Drawing.Size(290, 19)
        Me.chkCollateStatementsAndLetters.TabIndex = 1
        Me.chkCollateStatementsAndLetters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCollateStatementsAndLetters.UseVisualStyleBackColor = False
        '
        'chkAutoClose
        '
        Me.chkAutoClose.AutoCheck = False
        Me.chkAutoClose.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoClose.Location = New System.Drawing.Point(8, 31)
        Me.chkAutoClose.Name = "chkAutoClose"
        Me.chkAutoClose.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoClose.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoClose.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoClose.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoClose.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAutoClose.Properties.AutoHeight = False
        Me.chkAutoClose.Properties.Caption = "Auto-close delinquencies at this stage when charges are paid."
        Me.chkAutoClose.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoClose.Size = New System.Drawing.Size(345, 19)
        Me.chkAutoClose.TabIndex = 79
        Me.chkAutoClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoClose.UseVisualStyleBackColor = False
        '
        'cboResaleStatus
        '
        Me.cboResaleStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboResaleStatus.AutoCompleteCustomSource = resources.GetObject("cboResaleStatus.AutoCompleteCustomSource")
        Me.cboResaleStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboResaleStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboResaleStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboResaleStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboResaleStatus.DropDownWidth = 0
        Me.cboResaleStatus.DroppedDown = False
        Me.cboResaleStatus.FormattingEnabled = False
        Me.cboResaleStatus.Location = New System.Drawing.Point(88, 248)
        Me.cboResaleStatus.MaxDropDownItems = 7
        Me.cboResaleStatus.Name = "cboResaleStatus"
        Me.cboResaleStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboResaleStatus.Size = New System.Drawing.Size(192, 20)
        Me.cboResaleStatus.Sorted = False
        Me.cboResaleStatus.TabIndex = 81
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Appearance.Options.UseBackColor = True
        Me.Label7.Location = New System.Drawing.Point(5, 251)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 80
        Me.Label7.Text = "Resale status:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkNoWebLogin
        '
        Me.chkNoWebLogin.AutoCheck = False
        Me.chkNoWebLogin.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoWebLogin.Location = New System.Drawing.Point(8, 115)
        Me.chkNoWebLogin.Name = "chkNoWebLogin"
        Me.chkNoWebLogin.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkNoWebLogin.Properties.Appearance.Options.UseBackColor = True
        Me.chkNoWebLogin.Properties.Appearance.Options.UseTextOptions = True
        Me.chkNoWebLogin.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoWebLogin.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkNoWebLogin.Properties.AutoHeight = False
        Me.chkNoWebLogin.Properties.Caption = "Do not allow Web login when account has reached this stage."
        Me.chkNoWebLogin.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoWebLogin.Size = New System.Drawing.Size(347, 19)
        Me.chkNoWebLogin.TabIndex = 77
        Me.chkNoWebLogin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoWebLogin.UseVisualStyleBackColor = False
        '
        'chkManualStage
        '
        Me.chkManualStage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkManualStage.AutoCheck = False
        Me.chkManualStage.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkManualStage.Location = New System.Drawing.Point(8, 55)
        Me.chkManualStage.Name = "chkManualStage"
        Me.chkManualStage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkManualStage.Properties.Appearance.Options.UseBackColor = True
        Me.chkManualStage.Properties.Appearance.Options.UseTextOptions = True
        Me.chkManualStage.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManualStage.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkManualStage.Properties.AutoHeight = False
        Me.chkManualStage.Properties.Caption = "Mark this stage as 'Manual Advance Only' (once a delinquency has reached this sta" &
    "ge it will be marked 'Manual Only' and will no longer appear in the automated del" &
    "inquency process)."
        Me.chkManualStage.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManualStage.Size = New System.Drawing.Size(516, 38)
        Me.chkManualStage.TabIndex = 78
        Me.chkManualStage.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkManualStage.UseVisualStyleBackColor = False
        '
        'chkDoNotAcceptPayment
        '
        Me.chkDoNotAcceptPayment.AutoCheck = False
        Me.chkDoNotAcceptPayment.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotAcceptPayment.Location = New System.Drawing.Point(8, 90)
        Me.chkDoNotAcceptPayment.Name = "chkDoNotAcceptPayment"
        Me.chkDoNotAcceptPayment.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDoNotAcceptPayment.Properties.Appearance.Options.UseBackColor = True
        Me.chkDoNotAcceptPayment.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDoNotAcceptPayment.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDoNotAcceptPayment.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDoNotAcceptPayment.Properties.AutoHeight = False
        Me.chkDoNotAcceptPayment.Properties.Caption = "Do not accept payment when account has reached this stage."
        Me.chkDoNotAcceptPayment.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDoNotAcceptPayment.Size = New System.Drawing.Size(342, 19)
        Me.chkDoNotAcceptPayment.TabIndex = 76
        Me.chkDoNotAcceptPayment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotAcceptPayment.UseVisualStyleBackColor = False
        '
        'chkShowOnReports
        '
        Me.chkShowOnReports.AutoCheck = False
        Me.chkShowOnReports.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowOnReports.Location = New System.Drawing.Point(8, 7)
        Me.chkShowOnReports.Name = "chkShowOnReports"
        Me.chkShowOnReports.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOnReports.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowOnReports.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowOnReports.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowOnReports.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowOnReports.Properties.AutoHeight = False
        Me.chkShowOnReports.Properties.Caption = "Show this stage on reports."
        Me.chkShowOnReports.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowOnReports.Size = New System.Drawing.Size(168, 19)
        Me.chkShowOnReports.TabIndex = 75
        Me.chkShowOnReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowOnReports.UseVisualStyleBackColor = False
        '
        'cmbCalculationTypes
        '
        Me.cmbCalculationTypes.AutoCompleteCustomSource = resources.GetObject("cmbCalculationTypes.AutoCompleteCustomSource")
        Me.cmbCalculationTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCalculationTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCalculationTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCalculationTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalculationTypes.DropDownWidth = 0
        Me.cmbCalculationTypes.DroppedDown = False
        Me.cmbCalculationTypes.FormattingEnabled = False
        Me.cmbCalculationTypes.Location = New System.Drawing.Point(212, 43)
        Me.cmbCalculationTypes.MaxDropDownItems = 7
        Me.cmbCalculationTypes.Name = "cmbCalculationTypes"
        Me.cmbCalculationTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCalculationTypes.Size = New System.Drawing.Size(203, 20)
        Me.cmbCalculationTypes.Sorted = False
        Me.cmbCalculationTypes.TabIndex = 85
        '
        'Label9
        '
        Me.Label9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Appearance.Options.UseBackColor = True
        Me.Label9.Location = New System.Drawing.Point(8, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(175, 13)
        Me.Label9.TabIndex = 84
        Me.Label9.Text = "The following settings will based on: "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkNoActionIf
        '
        Me.chkNoActionIf.AutoCheck = False
        Me.chkNoActionIf.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoActionIf.Location = New System.Drawing.Point(20, 128)
        Me.chkNoActionIf.Name = "chkNoActionIf"
        Me.chkNoActionIf.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkNoActionIf.Properties.Appearance.Options.UseBackColor = True
        Me.chkNoActionIf.Properties.Appearance.Options.UseTextOptions = True
        Me.chkNoActionIf.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoActionIf.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkNoActionIf.Properties.AutoHeight = False
        Me.chkNoActionIf.Properties.Caption = "Do not advance this process if amount is less than "
        Me.chkNoActionIf.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoActionIf.Size = New System.Drawing.Size(287, 19)
        Me.chkNoActionIf.TabIndex = 91
        Me.chkNoActionIf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoActionIf.UseVisualStyleBackColor = False
        '
        'chkAdvanceIf
        '
        Me.chkAdvanceIf.AutoCheck = False
        Me.chkAdvanceIf.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAdvanceIf.Location = New System.Drawing.Point(20, 73)
        Me.chkAdvanceIf.Name = "chkAdvanceIf"
        Me.chkAdvanceIf.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAdvanceIf.Properties.Appearance.Options.UseBackColor = True
        Me.chkAdvanceIf.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAdvanceIf.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAdvanceIf.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAdvanceIf.Properties.AutoHeight = False
        Me.chkAdvanceIf.Properties.Caption = "Advance to next stage if amount is greater than or equal to "
        Me.chkAdvanceIf.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAdvanceIf.Size = New System.Drawing.Size(333, 19)
        Me.chkAdvanceIf.TabIndex = 86
        Me.chkAdvanceIf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAdvanceIf.UseVisualStyleBackColor = False
        '
        'nudFollowUp
        '
        Me.nudFollowUp.DecimalPlaces = 0
        Me.nudFollowUp.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFollowUp.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFollowUp.Location = New System.Drawing.Point(82, 8)
        Me.nudFollowUp.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFollowUp.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudFollowUp.Name = "nudFollowUp"
        Me.nudFollowUp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudFollowUp.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFollowUp.Size = New System.Drawing.Size(52, 20)
        Me.nudFollowUp.TabIndex = 83
        Me.nudFollowUp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudFollowUp.ThousandsSeparator = ","
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(8, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "Next action in:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(139, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(23, 13)
        Me.Label6.TabIndex = 90
        Me.Label6.Text = "days"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkRepeatIf
        '
        Me.chkRepeatIf.AutoCheck = False
        Me.chkRepeatIf.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRepeatIf.Location = New System.Drawing.Point(20, 100)
        Me.chkRepeatIf.Name = "chkRepeatIf"
        Me.chkRepeatIf.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRepeatIf.Properties.Appearance.Options.UseBackColor = True
        Me.chkRepeatIf.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRepeatIf.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRepeatIf.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRepeatIf.Properties.AutoHeight = False
        Me.chkRepeatIf.Properties.Caption = "Repeat this stage if amount is greater than or equal to"
        Me.chkRepeatIf.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRepeatIf.Size = New System.Drawing.Size(306, 19)
        Me.chkRepeatIf.TabIndex = 88
        Me.chkRepeatIf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRepeatIf.UseVisualStyleBackColor = False
        '
        'chkOverrrideMailMatrix
        '
        Me.chkOverrrideMailMatrix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOverrrideMailMatrix.AutoCheck = False
        Me.chkOverrrideMailMatrix.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOverrrideMailMatrix.Location = New System.Drawing.Point(8, 199)
        Me.chkOverrrideMailMatrix.Name = "chkOverrrideMailMatrix"
        Me.chkOverrrideMailMatrix.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOverrrideMailMatrix.Properties.Appearance.Options.UseBackColor = True
        Me.chkOverrrideMailMatrix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOverrrideMailMatrix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverrrideMailMatrix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOverrrideMailMatrix.Properties.AutoHeight = False
        Me.chkOverrrideMailMatrix.Properties.Caption = "Override mail matrix setting at this stage (statements and letters will be set to " &
    "mail only, regardless of recipients mail matrix settings)."
        Me.chkOverrrideMailMatrix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverrrideMailMatrix.Size = New System.Drawing.Size(516, 33)
        Me.chkOverrrideMailMatrix.TabIndex = 93
        Me.chkOverrrideMailMatrix.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOverrrideMailMatrix.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.tpActions
        Me.TabControl1.Size = New System.Drawing.Size(546, 404)
        Me.TabControl1.TabIndex = 94
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpActions, Me.tpFollowOnActions, Me.tpOptions, Me.tpStatementNote})
        '
        'tpActions
        '
        Me.tpActions.Controls.Add(Me.clbMailingTypes)
        Me.tpActions.Controls.Add(Me.chkSendLetter)
        Me.tpActions.Controls.Add(Me.chkAssessFees)
        Me.tpActions.Controls.Add(Me.Label2)
        Me.tpActions.Controls.Add(Me.dgFees)
        Me.tpActions.Controls.Add(Me.chkIncludeCoupon)
        Me.tpActions.Controls.Add(Me.chkSendStatement)
        Me.tpActions.Controls.Add(Me.cboTemplates)
        Me.tpActions.Controls.Add(Me.Label4)
        Me.tpActions.Controls.Add(Me.chkSendStatementOptional)
        Me.tpActions.Controls.Add(Me.chkSendLetterOptional)
        Me.tpActions.Controls.Add(Me.grpSendPrintOptions)
        Me.tpActions.Name = "tpActions"
        Me.tpActions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpActions.Size = New System.Drawing.Size(540, 376)
        Me.tpActions.Text = "Actions"
        '
        'clbMailingTypes
        '
        Me.clbMailingTypes.Enabled = False
        Me.clbMailingTypes.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("0", "Standard Mailing"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("1", "Certified Mailing")})
        Me.clbMailingTypes.Location = New System.Drawing.Point(93, 60)
        Me.clbMailingTypes.Name = "clbMailingTypes"
        Me.clbMailingTypes.Size = New System.Drawing.Size(120, 38)
        Me.clbMailingTypes.TabIndex = 127
        '
        'tpFollowOnActions
        '
        Me.tpFollowOnActions.Controls.Add(Me.txtAdvanceAmount)
        Me.tpFollowOnActions.Controls.Add(Me.txtNoActionAmount)
        Me.tpFollowOnActions.Controls.Add(Me.txtRepeatAmount)
        Me.tpFollowOnActions.Controls.Add(Me.pbNextDues)
        Me.tpFollowOnActions.Controls.Add(Me.chkNoAdvanceIfNextDuesAmount)
        Me.tpFollowOnActions.Controls.Add(Me.chkRepeatIfNextDuesAmount)
        Me.tpFollowOnActions.Controls.Add(Me.chkAdvanceIfNextDuesAmount)
        Me.tpFollowOnActions.Controls.Add(Me.pbHelpDuplicate)
        Me.tpFollowOnActions.Controls.Add(Me.Label3)
        Me.tpFollowOnActions.Controls.Add(Me.chkRepeatIf)
        Me.tpFollowOnActions.Controls.Add(Me.cmbCalculationTypes)
        Me.tpFollowOnActions.Controls.Add(Me.Label6)
        Me.tpFollowOnActions.Controls.Add(Me.Label9)
        Me.tpFollowOnActions.Controls.Add(Me.nudFollowUp)
        Me.tpFollowOnActions.Controls.Add(Me.chkAdvanceIf)
        Me.tpFollowOnActions.Controls.Add(Me.chkNoActionIf)
        Me.tpFollowOnActions.Name = "tpFollowOnActions"
        Me.tpFollowOnActions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFollowOnActions.Size = New System.Drawing.Size(540, 376)
        Me.tpFollowOnActions.Text = "Follow-on Actions"
        '
        'txtAdvanceAmount
        '
        Me.txtAdvanceAmount.AcceptsReturn = False
        Me.txtAdvanceAmount.AllowNegative = False
        Me.txtAdvanceAmount.AutoCompleteCustomSource = Nothing
        Me.txtAdvanceAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdvanceAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAdvanceAmount.EditValue = "0.00"
        Me.txtAdvanceAmount.Location = New System.Drawing.Point(342, 71)
        Me.txtAdvanceAmount.MaximumDecimalPlaces = 2147483647
        Me.txtAdvanceAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAdvanceAmount.Name = "txtAdvanceAmount"
        Me.txtAdvanceAmount.PasswordChar = ""
        Me.txtAdvanceAmount.ShortCutsEnabled = False
        Me.txtAdvanceAmount.Size = New System.Drawing.Size(56, 20)
        Me.txtAdvanceAmount.TabIndex = 87
        Me.txtAdvanceAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNoActionAmount
        '
        Me.txtNoActionAmount.AcceptsReturn = False
        Me.txtNoActionAmount.AllowNegative = False
        Me.txtNoActionAmount.AutoCompleteCustomSource = Nothing
        Me.txtNoActionAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNoActionAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNoActionAmount.Enabled = False
        Me.txtNoActionAmount.Location = New System.Drawing.Point(303, 126)
        Me.txtNoActionAmount.MaximumDecimalPlaces = 2147483647
        Me.txtNoActionAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNoActionAmount.Name = "txtNoActionAmount"
        Me.txtNoActionAmount.PasswordChar = ""
        Me.txtNoActionAmount.ShortCutsEnabled = False
        Me.txtNoActionAmount.Size = New System.Drawing.Size(56, 20)
        Me.txtNoActionAmount.TabIndex = 92
        Me.txtNoActionAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRepeatAmount
        '
        Me.txtRepeatAmount.AcceptsReturn = False
        Me.txtRepeatAmount.AllowNegative = False
        Me.txtRepeatAmount.AutoCompleteCustomSource = Nothing
        Me.txtRepeatAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRepeatAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRepeatAmount.Enabled = False
        Me.txtRepeatAmount.Location = New System.Drawing.Point(322, 98)
        Me.txtRepeatAmount.MaximumDecimalPlaces = 2147483647
        Me.txtRepeatAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRepeatAmount.Name = "txtRepeatAmount"
        Me.txtRepeatAmount.PasswordChar = ""
        Me.txtRepeatAmount.ShortCutsEnabled = False
        Me.txtRepeatAmount.Size = New System.Drawing.Size(56, 20)
        Me.txtRepeatAmount.TabIndex = 89
        Me.txtRepeatAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pbNextDues
        '
        Me.pbNextDues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbNextDues.BackColor = System.Drawing.Color.Transparent
        Me.pbNextDues.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbNextDues.Image = CType(resources.GetObject("pbNextDues.Image"), System.Drawing.Image)
        Me.pbNextDues.Location = New System.Drawing.Point(517, 73)
        Me.pbNextDues.Name = "pbNextDues"
        Me.pbNextDues.Size = New System.Drawing.Size(16, 16)
        Me.pbNextDues.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbNextDues.TabIndex = 97
        Me.pbNextDues.TabStop = False
        Me.pbNextDues.Tag = "12"
        '
        'chkNoAdvanceIfNextDuesAmount
        '
        Me.chkNoAdvanceIfNextDuesAmount.Enabled = False
        Me.chkNoAdvanceIfNextDuesAmount.Location = New System.Drawing.Point(364, 127)
        Me.chkNoAdvanceIfNextDuesAmount.Name = "chkNoAdvanceIfNextDuesAmount"
        Me.chkNoAdvanceIfNextDuesAmount.Properties.Caption = "Next Dues Amount"
        Me.chkNoAdvanceIfNextDuesAmount.Size = New System.Drawing.Size(130, 19)
        Me.chkNoAdvanceIfNextDuesAmount.TabIndex = 96
        '
        'chkRepeatIfNextDuesAmount
        '
        Me.chkRepeatIfNextDuesAmount.Enabled = False
        Me.chkRepeatIfNextDuesAmount.Location = New System.Drawing.Point(384, 98)
        Me.chkRepeatIfNextDuesAmount.Name = "chkRepeatIfNextDuesAmount"
        Me.chkRepeatIfNextDuesAmount.Properties.Caption = "Next Dues Amount"
        Me.chkRepeatIfNextDuesAmount.Size = New System.Drawing.Size(130, 19)
        Me.chkRepeatIfNextDuesAmount.TabIndex = 95
        '
        'chkAdvanceIfNextDuesAmount
        '
        Me.chkAdvanceIfNextDuesAmount.Enabled = False
        Me.chkAdvanceIfNextDuesAmount.Location = New System.Drawing.Point(404, 71)
        Me.chkAdvanceIfNextDuesAmount.Name = "chkAdvanceIfNextDuesAmount"
        Me.chkAdvanceIfNextDuesAmount.Properties.Caption = "Next Dues Amount"
        Me.chkAdvanceIfNextDuesAmount.Size = New System.Drawing.Size(130, 19)
        Me.chkAdvanceIfNextDuesAmount.TabIndex = 94
        '
        'pbHelpDuplicate
        '
        Me.pbHelpDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbHelpDuplicate.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpDuplicate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpDuplicate.Image = CType(resources.GetObject("pbHelpDuplicate.Image"), System.Drawing.Image)
        Me.pbHelpDuplicate.Location = New System.Drawing.Point(421, 44)
        Me.pbHelpDuplicate.Name = "pbHelpDuplicate"
        Me.pbHelpDuplicate.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpDuplicate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpDuplicate.TabIndex = 93
        Me.pbHelpDuplicate.TabStop = False
        Me.pbHelpDuplicate.Tag = "12"
        '
        'tpOptions
        '
        Me.tpOptions.Controls.Add(Me.chkDoNotSendViolation)
        Me.tpOptions.Controls.Add(Me.PictureBox1)
        Me.tpOptions.Controls.Add(Me.chkStatementHold)
        Me.tpOptions.Controls.Add(Me.chkOverrrideMailMatrix)
        Me.tpOptions.Controls.Add(Me.chkShowOnReports)
        Me.tpOptions.Controls.Add(Me.chkAutoClose)
        Me.tpOptions.Controls.Add(Me.chkDoNotAcceptPayment)
        Me.tpOptions.Controls.Add(Me.cboResaleStatus)
        Me.tpOptions.Controls.Add(Me.chkManualStage)
        Me.tpOptions.Controls.Add(Me.Label7)
        Me.tpOptions.Controls.Add(Me.chkNoWebLogin)
        Me.tpOptions.Name = "tpOptions"
        Me.tpOptions.Size = New System.Drawing.Size(540, 376)
        Me.tpOptions.Text = "Options"
        '
        'chkDoNotSendViolation
        '
        Me.chkDoNotSendViolation.AutoCheck = False
        Me.chkDoNotSendViolation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotSendViolation.Location = New System.Drawing.Point(8, 139)
        Me.chkDoNotSendViolation.Name = "chkDoNotSendViolation"
        Me.chkDoNotSendViolation.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDoNotSendViolation.Properties.Appearance.Options.UseBackColor = True
        Me.chkDoNotSendViolation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDoNotSendViolation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDoNotSendViolation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDoNotSendViolation.Properties.AutoHeight = False
        Me.chkDoNotSendViolation.Properties.Caption = "Do not allow Violation/Compliance letters to be sent when account has reached this" &
    " stage."
        Me.chkDoNotSendViolation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDoNotSendViolation.Size = New System.Drawing.Size(494, 19)
        Me.chkDoNotSendViolation.TabIndex = 97
        Me.chkDoNotSendViolation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotSendViolation.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(286, 250)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 96
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "12"
        '
        'tpStatementNote
        '
        Me.tpStatementNote.Controls.Add(Me.Label5)
        Me.tpStatementNote.Controls.Add(Me.txtStatementNote)
        Me.tpStatementNote.Name = "tpStatementNote"
        Me.tpStatementNote.Size = New System.Drawing.Size(540, 376)
        Me.tpStatementNote.Text = "Statement Note"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnReset)
        Me.Panel1.Controls.Add(Me.lblNotificationProcess)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(546, 38)
        Me.Panel1.TabIndex = 95
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 372)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(546, 36)
        Me.Panel2.TabIndex = 96
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 32
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Fee Type"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Amount"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'frmConfigDelinquencyStageOverride
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(546, 478)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(554, 428)
        Me.Name = "frmConfigDelinquencyStageOverride"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View/Modify Delinquency Stage"
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCoupon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCoupon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatementOptional.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatementOptional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetterOptional.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetterOptional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatementHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatementHold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatementNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendToAllContactAddressess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendToAllContactAddressess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCollateStatementsAndLetters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCollateStatementsAndLetters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSendPrintOptions.ResumeLayout(False)
        CType(Me.grpSendPrintOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoClose.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboResaleStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboResaleStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoWebLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoWebLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualStage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualStage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotAcceptPayment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotAcceptPayment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOnReports.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOnReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCalculationTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCalculationTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoActionIf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoActionIf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdvanceIf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdvanceIf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFollowUp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFollowUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRepeatIf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRepeatIf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrrideMailMatrix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrrideMailMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpActions.ResumeLayout(False)
        Me.tpActions.PerformLayout()
        CType(Me.clbMailingTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFollowOnActions.ResumeLayout(False)
        Me.tpFollowOnActions.PerformLayout()
        CType(Me.txtAdvanceAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNoActionAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepeatAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbNextDues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoAdvanceIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRepeatIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdvanceIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOptions.ResumeLayout(False)
        Me.tpOptions.PerformLayout()
        CType(Me.chkDoNotSendViolation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotSendViolation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpStatementNote.ResumeLayout(False)
        Me.tpStatementNote.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
