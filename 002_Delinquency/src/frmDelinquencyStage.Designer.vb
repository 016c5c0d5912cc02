Partial Class frmDelinquencyStage
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyStage))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.llDelete = New ControlsLib.DJLinkLabel()
        Me.llEdit = New ControlsLib.DJLinkLabel()
        Me.llAdd = New ControlsLib.DJLinkLabel()
        Me.chkDoNotAcceptPayment = New ControlsLib.TGCheckBox()
        Me.chkShowOnReports = New ControlsLib.TGCheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtStageCode = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtStageName = New ControlsLib.DJTextBox()
        Me.dgFees = New ControlsLib.DJWindowsDataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOptional = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmFees = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniAddFee = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniEditFee = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniDeleteFee = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkIncludeCoupon = New ControlsLib.TGCheckBox()
        Me.chkSendStatement = New ControlsLib.TGCheckBox()
        Me.chkSendLetter = New ControlsLib.TGCheckBox()
        Me.chkAssessFees = New ControlsLib.TGCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudFollowUp = New ControlsLib.DJNumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboTemplates = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.chkSendLetterOptional = New ControlsLib.TGCheckBox()
        Me.chkSendStatementOptional = New ControlsLib.TGCheckBox()
        Me.chkManualStage = New ControlsLib.TGCheckBox()
        Me.chkStatementHold = New ControlsLib.TGCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtStatementNote = New ControlsLib.BMMultiLineTextBox()
        Me.chkNoWebLogin = New ControlsLib.TGCheckBox()
        Me.chkOverrrideMailMatrix = New ControlsLib.TGCheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboResaleStatus = New ControlsLib.BMComboBox()
        Me.chkAutoClose = New ControlsLib.TGCheckBox()
        Me.chkSendToAllContactAddressess = New ControlsLib.TGCheckBox()
        Me.grpSendPrintOptions = New DevExpress.XtraEditors.GroupControl()
        Me.chkCollateStatementsAndLetters = New ControlsLib.TGCheckBox()
        Me.chkRepeatIf = New ControlsLib.TGCheckBox()
        Me.chkAdvanceIf = New ControlsLib.TGCheckBox()
        Me.chkNoActionIf = New ControlsLib.TGCheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbCalculationTypes = New ControlsLib.BMComboBox()
        Me.btnClientOverrides = New ControlsLib.DJButton()
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpActions = New DevExpress.XtraTab.XtraTabPage()
        Me.clbMailingTypes = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.tpFollowOnActions = New DevExpress.XtraTab.XtraTabPage()
        Me.pbNextDues = New System.Windows.Forms.PictureBox()
        Me.chkNoAdvanceIfNextDuesAmount = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRepeatIfNextDuesAmount = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAdvanceIfNextDuesAmount = New DevExpress.XtraEditors.CheckEdit()
        Me.txtAdvanceAmount = New ControlsLib.DecimalTextBox()
        Me.pbHelpDuplicate = New System.Windows.Forms.PictureBox()
        Me.txtNoActionAmount = New ControlsLib.DecimalTextBox()
        Me.txtRepeatAmount = New ControlsLib.DecimalTextBox()
        Me.tpOptions = New DevExpress.XtraTab.XtraTabPage()
        Me.chkDoNotSendViolation = New ControlsLib.TGCheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tpStatementNote = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pbActionsHelp = New System.Windows.Forms.PictureBox()
        Me.pbFollowOnHelp = New System.Windows.Forms.PictureBox()
        Me.pbOptionsHelp = New System.Windows.Forms.PictureBox()
        Me.pbStmntNoteHelp = New System.Windows.Forms.PictureBox()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotAcceptPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotAcceptPayment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOnReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOnReports.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStageCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStageName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmFees.SuspendLayout()
        CType(Me.chkIncludeCoupon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCoupon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFollowUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFollowUp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetterOptional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetterOptional.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatementOptional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatementOptional.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualStage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualStage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatementHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatementHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatementNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoWebLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoWebLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrrideMailMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrrideMailMatrix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboResaleStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboResaleStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoClose.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendToAllContactAddressess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendToAllContactAddressess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSendPrintOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSendPrintOptions.SuspendLayout()
        CType(Me.chkCollateStatementsAndLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCollateStatementsAndLetters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRepeatIf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRepeatIf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdvanceIf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdvanceIf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoActionIf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoActionIf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCalculationTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCalculationTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClientOverrides, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpActions.SuspendLayout()
        CType(Me.clbMailingTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFollowOnActions.SuspendLayout()
        CType(Me.pbNextDues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoAdvanceIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRepeatIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdvanceIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdvanceAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNoActionAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepeatAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOptions.SuspendLayout()
        CType(Me.chkDoNotSendViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotSendViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpStatementNote.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pbActionsHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbFollowOnHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptionsHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStmntNoteHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(476, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 32
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        '
        'llDelete
        '
        Me.llDelete.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llDelete.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llDelete.Appearance.Options.UseBackColor = True
        Me.llDelete.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llDelete.LinkColor = System.Drawing.Color.Empty
        Me.llDelete.Location = New System.Drawing.Point(154, 222)
        Me.llDelete.Name = "llDelete"
        Me.llDelete.Size = New System.Drawing.Size(31, 13)
        Me.llDelete.TabIndex = 10
        Me.llDelete.TabStop = True
        Me.llDelete.Text = "Delete"
        Me.llDelete.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llEdit
        '
        Me.llEdit.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llEdit.Appearance.Options.UseBackColor = True
        Me.llEdit.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEdit.LinkColor = System.Drawing.Color.Empty
        Me.llEdit.Location = New System.Drawing.Point(125, 222)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(18, 13)
        Me.llEdit.TabIndex = 9
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "Edit"
        Me.llEdit.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llAdd
        '
        Me.llAdd.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAdd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAdd.Appearance.Options.UseBackColor = True
        Me.llAdd.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAdd.LinkColor = System.Drawing.Color.Empty
        Me.llAdd.Location = New System.Drawing.Point(93, 222)
        Me.llAdd.Name = "llAdd"
        Me.llAdd.Size = New System.Drawing.Size(19, 13)
        Me.llAdd.TabIndex = 8
        Me.llAdd.TabStop = True
        Me.llAdd.Text = "Add"
        Me.llAdd.VisitedLinkColor = System.Drawing.Color.Empty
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
        Me.chkDoNotAcceptPayment.TabIndex = 13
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
        Me.chkShowOnReports.TabIndex = 12
        Me.chkShowOnReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowOnReports.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(411, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Code:"
        '
        'txtStageCode
        '
        Me.txtStageCode.AcceptsReturn = False
        Me.txtStageCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStageCode.AutoCompleteCustomSource = Nothing
        Me.txtStageCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStageCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStageCode.Location = New System.Drawing.Point(454, 7)
        Me.txtStageCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStageCode.Name = "txtStageCode"
        Me.txtStageCode.PasswordChar = ""
        Me.txtStageCode.ShortCutsEnabled = False
        Me.txtStageCode.Size = New System.Drawing.Size(95, 20)
        Me.txtStageCode.TabIndex = 3
        Me.txtStageCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Stage Name:"
        '
        'txtStageName
        '
        Me.txtStageName.AcceptsReturn = False
        Me.txtStageName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStageName.AutoCompleteCustomSource = Nothing
        Me.txtStageName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStageName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStageName.Location = New System.Drawing.Point(81, 7)
        Me.txtStageName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStageName.Name = "txtStageName"
        Me.txtStageName.PasswordChar = ""
        Me.txtStageName.ShortCutsEnabled = False
        Me.txtStageName.Size = New System.Drawing.Size(324, 20)
        Me.txtStageName.TabIndex = 1
        Me.txtStageName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'dgFees
        '
        Me.dgFees.AllowUserToAddRows = False
        Me.dgFees.AllowUserToDeleteRows = False
        Me.dgFees.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgFees.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgFees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFees.BackgroundColor = System.Drawing.Color.White
        Me.dgFees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgFees.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFees.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colAmount, Me.colDesc, Me.colOptional, Me.colFill})
        Me.dgFees.ContextMenuStrip = Me.cmFees
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFees.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgFees.EnableHeadersVisualStyles = False
        Me.dgFees.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgFees.Location = New System.Drawing.Point(93, 110)
        Me.dgFees.MultiSelect = False
        Me.dgFees.Name = "dgFees"
        Me.dgFees.ReadOnly = True
        Me.dgFees.RowHeadersVisible = False
        Me.dgFees.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgFees.Size = New System.Drawing.Size(421, 109)
        Me.dgFees.TabIndex = 7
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
        Me.colAmount.ReadOnly = True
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
        'colOptional
        '
        Me.colOptional.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOptional.HeaderText = "Skip"
        Me.colOptional.Name = "colOptional"
        Me.colOptional.ReadOnly = True
        Me.colOptional.Width = 31
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'cmFees
        '
        Me.cmFees.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniAddFee, Me.mniEditFee, Me.mniDeleteFee})
        Me.cmFees.Name = "cmnuStage"
        Me.cmFees.Size = New System.Drawing.Size(129, 70)
        '
        'mniAddFee
        '
        Me.mniAddFee.Name = "mniAddFee"
        Me.mniAddFee.Size = New System.Drawing.Size(128, 22)
        Me.mniAddFee.Text = "Add Fee"
        '
        'mniEditFee
        '
        Me.mniEditFee.Name = "mniEditFee"
        Me.mniEditFee.Size = New System.Drawing.Size(128, 22)
        Me.mniEditFee.Text = "Edit Fee"
        '
        'mniDeleteFee
        '
        Me.mniDeleteFee.Name = "mniDeleteFee"
        Me.mniDeleteFee.Size = New System.Drawing.Size(128, 22)
        Me.mniDeleteFee.Text = "Delete Fee"
        '
        'chkIncludeCoupon
        '
        Me.chkIncludeCoupon.AutoCheck = False
        Me.chkIncludeCoupon.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCoupon.Enabled = False
        Me.chkIncludeCoupon.Location = New System.Drawing.Point(356, 258)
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
        Me.chkIncludeCoupon.TabIndex = 10
        Me.chkIncludeCoupon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCoupon.UseVisualStyleBackColor = False
        '
        'chkSendStatement
        '
        Me.chkSendStatement.AutoCheck = False
        Me.chkSendStatement.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatement.Location = New System.Drawing.Point(8, 258)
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
        Me.chkSendStatement.TabIndex = 8
        Me.chkSendStatement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatement.UseVisualStyleBackColor = False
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
        Me.chkSendLetter.TabIndex = 3
        Me.chkSendLetter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.UseVisualStyleBackColor = False
        '
        'chkAssessFees
        '
        Me.chkAssessFees.AutoCheck = False
        Me.chkAssessFees.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFees.Location = New System.Drawing.Point(8, 110)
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
        Me.chkAssessFees.TabIndex = 7
        Me.chkAssessFees.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFees.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(143, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "days"
        '
        'nudFollowUp
        '
        Me.nudFollowUp.DecimalPlaces = 0
        Me.nudFollowUp.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFollowUp.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFollowUp.Location = New System.Drawing.Point(87, 8)
        Me.nudFollowUp.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFollowUp.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudFollowUp.Name = "nudFollowUp"
        Me.nudFollowUp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudFollowUp.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFollowUp.Size = New System.Drawing.Size(52, 20)
        Me.nudFollowUp.TabIndex = 20
        Me.nudFollowUp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudFollowUp.ThousandsSeparator = ","
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Next action in:"
        '
        'cboTemplates
        '
        Me.cboTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cboTemplates.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(36, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Template:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageList = Me.ImageList2
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(396, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 31
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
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
        Me.chkSendLetterOptional.TabIndex = 4
        Me.chkSendLetterOptional.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetterOptional.UseVisualStyleBackColor = False
        '
        'chkSendStatementOptional
        '
        Me.chkSendStatementOptional.AutoCheck = False
        Me.chkSendStatementOptional.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatementOptional.Enabled = False
        Me.chkSendStatementOptional.Location = New System.Drawing.Point(116, 258)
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
        Me.chkSendStatementOptional.TabIndex = 9
        Me.chkSendStatementOptional.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatementOptional.UseVisualStyleBackColor = False
        '
        'chkManualStage
        '
        Me.chkManualStage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkManualStage.AutoCheck = False
        Me.chkManualStage.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkManualStage.Location = New System.Drawing.Point(8, 53)
        Me.chkManualStage.Name = "chkManualStage"
        Me.chkManualStage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkManualStage.Properties.Appearance.Options.UseBackColor = True
        Me.chkManualStage.Properties.Appearance.Options.UseTextOptions = True
        Me.chkManualStage.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManualStage.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkManualStage.Properties.AutoHeight = False
        Me.chkManualStage.Properties.Caption = "Mark this stage as 'Manual Advance Only' (once a delinquency has reached this sta" &
    "ge it will be marked 'Manual Only' and will no longer appear in the automated de" &
    "linquency process)."
        Me.chkManualStage.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManualStage.Size = New System.Drawing.Size(534, 39)
        Me.chkManualStage.TabIndex = 15
        Me.chkManualStage.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkManualStage.UseVisualStyleBackColor = False
        '
        'chkStatementHold
        '
        Me.chkStatementHold.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStatementHold.AutoCheck = False
        Me.chkStatementHold.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkStatementHold.Location = New System.Drawing.Point(8, 162)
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
        Me.chkStatementHold.Size = New System.Drawing.Size(534, 28)
        Me.chkStatementHold.TabIndex = 11
        Me.chkStatementHold.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkStatementHold.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(301, 13)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "Statement Note (this will appear on delinquency statements):"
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
        Me.txtStatementNote.Size = New System.Drawing.Size(534, 263)
        Me.txtStatementNote.TabIndex = 29
        Me.txtStatementNote.WordWrap = False
        '
        'chkNoWebLogin
        '
        Me.chkNoWebLogin.AutoCheck = False
        Me.chkNoWebLogin.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoWebLogin.Location = New System.Drawing.Point(8, 113)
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
        Me.chkNoWebLogin.TabIndex = 14
        Me.chkNoWebLogin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoWebLogin.UseVisualStyleBackColor = False
        '
        'chkOverrrideMailMatrix
        '
        Me.chkOverrrideMailMatrix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOverrrideMailMatrix.AutoCheck = False
        Me.chkOverrrideMailMatrix.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOverrrideMailMatrix.Location = New System.Drawing.Point(9, 202)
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
        Me.chkOverrrideMailMatrix.Size = New System.Drawing.Size(537, 31)
        Me.chkOverrrideMailMatrix.TabIndex = 30
        Me.chkOverrrideMailMatrix.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOverrrideMailMatrix.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(5, 240)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Resale status:"
        '
        'cboResaleStatus
        '
        Me.cboResaleStatus.AutoCompleteCustomSource = resources.GetObject("cboResaleStatus.AutoCompleteCustomSource")
        Me.cboResaleStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboResaleStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboResaleStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboResaleStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboResaleStatus.DropDownWidth = 0
        Me.cboResaleStatus.DroppedDown = False
        Me.cboResaleStatus.FormattingEnabled = False
        Me.cboResaleStatus.Location = New System.Drawing.Point(88, 237)
        Me.cboResaleStatus.MaxDropDownItems = 7
        Me.cboResaleStatus.Name = "cboResaleStatus"
        Me.cboResaleStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboResaleStatus.Size = New System.Drawing.Size(192, 20)
        Me.cboResaleStatus.Sorted = False
        Me.cboResaleStatus.TabIndex = 18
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
        Me.chkAutoClose.TabIndex = 16
        Me.chkAutoClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoClose.UseVisualStyleBackColor = False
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
        Me.chkSendToAllContactAddressess.Properties.Caption = "Send to All Available Addresses"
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
        Me.grpSendPrintOptions.Size = New System.Drawing.Size(538, 60)
        Me.grpSendPrintOptions.TabIndex = 127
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
        Me.chkRepeatIf.TabIndex = 25
        Me.chkRepeatIf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRepeatIf.UseVisualStyleBackColor = False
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
        Me.chkAdvanceIf.TabIndex = 23
        Me.chkAdvanceIf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAdvanceIf.UseVisualStyleBackColor = False
        '
        'chkNoActionIf
        '
        Me.chkNoActionIf.AutoCheck = False
        Me.chkNoActionIf.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoActionIf.Location = New System.Drawing.Point(20, 127)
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
        Me.chkNoActionIf.TabIndex = 27
        Me.chkNoActionIf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoActionIf.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(8, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(182, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "The following settings will based on: "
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
        Me.cmbCalculationTypes.TabIndex = 22
        '
        'btnClientOverrides
        '
        Me.btnClientOverrides.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClientOverrides.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClientOverrides.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClientOverrides.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClientOverrides.ImageKey = ""
        Me.btnClientOverrides.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClientOverrides.Location = New System.Drawing.Point(424, 35)
        Me.btnClientOverrides.Name = "btnClientOverrides"
        Me.btnClientOverrides.Size = New System.Drawing.Size(90, 21)
        Me.btnClientOverrides.TabIndex = 75
        Me.btnClientOverrides.Text = "Set Overrides"
        Me.btnClientOverrides.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClientOverrides.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClientOverrides.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClientOverrides.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.tpActions
        Me.TabControl1.Size = New System.Drawing.Size(558, 402)
        Me.TabControl1.TabIndex = 76
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpActions, Me.tpFollowOnActions, Me.tpOptions, Me.tpStatementNote})
        '
        'tpActions
        '
        Me.tpActions.Controls.Add(Me.pbActionsHelp)
        Me.tpActions.Controls.Add(Me.clbMailingTypes)
        Me.tpActions.Controls.Add(Me.pbHelp)
        Me.tpActions.Controls.Add(Me.chkSendLetter)
        Me.tpActions.Controls.Add(Me.chkIncludeCoupon)
        Me.tpActions.Controls.Add(Me.btnClientOverrides)
        Me.tpActions.Controls.Add(Me.chkSendStatement)
        Me.tpActions.Controls.Add(Me.dgFees)
        Me.tpActions.Controls.Add(Me.chkAssessFees)
        Me.tpActions.Controls.Add(Me.cboTemplates)
        Me.tpActions.Controls.Add(Me.Label2)
        Me.tpActions.Controls.Add(Me.llAdd)
        Me.tpActions.Controls.Add(Me.llEdit)
        Me.tpActions.Controls.Add(Me.llDelete)
        Me.tpActions.Controls.Add(Me.chkSendLetterOptional)
        Me.tpActions.Controls.Add(Me.chkSendStatementOptional)
        Me.tpActions.Controls.Add(Me.grpSendPrintOptions)
        Me.tpActions.Name = "tpActions"
        Me.tpActions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpActions.Size = New System.Drawing.Size(552, 374)
        Me.tpActions.Text = "Actions"
        '
        'clbMailingTypes
        '
        Me.clbMailingTypes.Enabled = False
        Me.clbMailingTypes.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("0", "Standard Mailing"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("1", "Certified Mailing")})
        Me.clbMailingTypes.Location = New System.Drawing.Point(93, 61)
        Me.clbMailingTypes.Name = "clbMailingTypes"
        Me.clbMailingTypes.Size = New System.Drawing.Size(120, 38)
        Me.clbMailingTypes.TabIndex = 126
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(520, 37)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 125
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'tpFollowOnActions
        '
        Me.tpFollowOnActions.Controls.Add(Me.pbFollowOnHelp)
        Me.tpFollowOnActions.Controls.Add(Me.pbNextDues)
        Me.tpFollowOnActions.Controls.Add(Me.chkNoAdvanceIfNextDuesAmount)
        Me.tpFollowOnActions.Controls.Add(Me.chkRepeatIfNextDuesAmount)
        Me.tpFollowOnActions.Controls.Add(Me.chkAdvanceIfNextDuesAmount)
        Me.tpFollowOnActions.Controls.Add(Me.txtAdvanceAmount)
        Me.tpFollowOnActions.Controls.Add(Me.pbHelpDuplicate)
        Me.tpFollowOnActions.Controls.Add(Me.Label3)
        Me.tpFollowOnActions.Controls.Add(Me.chkRepeatIf)
        Me.tpFollowOnActions.Controls.Add(Me.cmbCalculationTypes)
        Me.tpFollowOnActions.Controls.Add(Me.Label4)
        Me.tpFollowOnActions.Controls.Add(Me.Label9)
        Me.tpFollowOnActions.Controls.Add(Me.nudFollowUp)
        Me.tpFollowOnActions.Controls.Add(Me.chkNoActionIf)
        Me.tpFollowOnActions.Controls.Add(Me.chkAdvanceIf)
        Me.tpFollowOnActions.Controls.Add(Me.txtNoActionAmount)
        Me.tpFollowOnActions.Controls.Add(Me.txtRepeatAmount)
        Me.tpFollowOnActions.Name = "tpFollowOnActions"
        Me.tpFollowOnActions.Size = New System.Drawing.Size(552, 306)
        Me.tpFollowOnActions.Text = "Follow-on Actions"
        '
        'pbNextDues
        '
        Me.pbNextDues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbNextDues.BackColor = System.Drawing.Color.Transparent
        Me.pbNextDues.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbNextDues.Image = CType(resources.GetObject("pbNextDues.Image"), System.Drawing.Image)
        Me.pbNextDues.Location = New System.Drawing.Point(529, 73)
        Me.pbNextDues.Name = "pbNextDues"
        Me.pbNextDues.Size = New System.Drawing.Size(16, 16)
        Me.pbNextDues.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbNextDues.TabIndex = 41
        Me.pbNextDues.TabStop = False
        Me.pbNextDues.Tag = "12"
        '
        'chkNoAdvanceIfNextDuesAmount
        '
        Me.chkNoAdvanceIfNextDuesAmount.Enabled = False
        Me.chkNoAdvanceIfNextDuesAmount.Location = New System.Drawing.Point(375, 127)
        Me.chkNoAdvanceIfNextDuesAmount.Name = "chkNoAdvanceIfNextDuesAmount"
        Me.chkNoAdvanceIfNextDuesAmount.Properties.Caption = "Next Dues Amount"
        Me.chkNoAdvanceIfNextDuesAmount.Size = New System.Drawing.Size(130, 19)
        Me.chkNoAdvanceIfNextDuesAmount.TabIndex = 40
        '
        'chkRepeatIfNextDuesAmount
        '
        Me.chkRepeatIfNextDuesAmount.Enabled = False
        Me.chkRepeatIfNextDuesAmount.Location = New System.Drawing.Point(395, 98)
        Me.chkRepeatIfNextDuesAmount.Name = "chkRepeatIfNextDuesAmount"
        Me.chkRepeatIfNextDuesAmount.Properties.Caption = "Next Dues Amount"
        Me.chkRepeatIfNextDuesAmount.Size = New System.Drawing.Size(130, 19)
        Me.chkRepeatIfNextDuesAmount.TabIndex = 39
        '
        'chkAdvanceIfNextDuesAmount
        '
        Me.chkAdvanceIfNextDuesAmount.Enabled = False
        Me.chkAdvanceIfNextDuesAmount.Location = New System.Drawing.Point(415, 71)
        Me.chkAdvanceIfNextDuesAmount.Name = "chkAdvanceIfNextDuesAmount"
        Me.chkAdvanceIfNextDuesAmount.Properties.Caption = "Next Dues Amount"
        Me.chkAdvanceIfNextDuesAmount.Size = New System.Drawing.Size(130, 19)
        Me.chkAdvanceIfNextDuesAmount.TabIndex = 38
        '
        'txtAdvanceAmount
        '
        Me.txtAdvanceAmount.AcceptsReturn = False
        Me.txtAdvanceAmount.AllowNegative = False
        Me.txtAdvanceAmount.AutoCompleteCustomSource = Nothing
        Me.txtAdvanceAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdvanceAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAdvanceAmount.EditValue = "0.00"
        Me.txtAdvanceAmount.Location = New System.Drawing.Point(352, 71)
        Me.txtAdvanceAmount.MaximumDecimalPlaces = 2147483647
        Me.txtAdvanceAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAdvanceAmount.Name = "txtAdvanceAmount"
        Me.txtAdvanceAmount.PasswordChar = ""
        Me.txtAdvanceAmount.ShortCutsEnabled = False
        Me.txtAdvanceAmount.Size = New System.Drawing.Size(56, 20)
        Me.txtAdvanceAmount.TabIndex = 24
        Me.txtAdvanceAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.pbHelpDuplicate.TabIndex = 37
        Me.pbHelpDuplicate.TabStop = False
        Me.pbHelpDuplicate.Tag = "12"
        '
        'txtNoActionAmount
        '
        Me.txtNoActionAmount.AcceptsReturn = False
        Me.txtNoActionAmount.AllowNegative = False
        Me.txtNoActionAmount.AutoCompleteCustomSource = Nothing
        Me.txtNoActionAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNoActionAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNoActionAmount.Enabled = False
        Me.txtNoActionAmount.Location = New System.Drawing.Point(313, 125)
        Me.txtNoActionAmount.MaximumDecimalPlaces = 2147483647
        Me.txtNoActionAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNoActionAmount.Name = "txtNoActionAmount"
        Me.txtNoActionAmount.PasswordChar = ""
        Me.txtNoActionAmount.ShortCutsEnabled = False
        Me.txtNoActionAmount.Size = New System.Drawing.Size(56, 20)
        Me.txtNoActionAmount.TabIndex = 28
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
        Me.txtRepeatAmount.Location = New System.Drawing.Point(332, 98)
        Me.txtRepeatAmount.MaximumDecimalPlaces = 2147483647
        Me.txtRepeatAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRepeatAmount.Name = "txtRepeatAmount"
        Me.txtRepeatAmount.PasswordChar = ""
        Me.txtRepeatAmount.ShortCutsEnabled = False
        Me.txtRepeatAmount.Size = New System.Drawing.Size(56, 20)
        Me.txtRepeatAmount.TabIndex = 26
        Me.txtRepeatAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tpOptions
        '
        Me.tpOptions.Controls.Add(Me.pbOptionsHelp)
        Me.tpOptions.Controls.Add(Me.chkDoNotSendViolation)
        Me.tpOptions.Controls.Add(Me.PictureBox1)
        Me.tpOptions.Controls.Add(Me.chkStatementHold)
        Me.tpOptions.Controls.Add(Me.chkShowOnReports)
        Me.tpOptions.Controls.Add(Me.chkAutoClose)
        Me.tpOptions.Controls.Add(Me.chkDoNotAcceptPayment)
        Me.tpOptions.Controls.Add(Me.cboResaleStatus)
        Me.tpOptions.Controls.Add(Me.chkManualStage)
        Me.tpOptions.Controls.Add(Me.Label7)
        Me.tpOptions.Controls.Add(Me.chkNoWebLogin)
        Me.tpOptions.Controls.Add(Me.chkOverrrideMailMatrix)
        Me.tpOptions.Name = "tpOptions"
        Me.tpOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOptions.Size = New System.Drawing.Size(552, 306)
        Me.tpOptions.Text = "Options"
        '
        'chkDoNotSendViolation
        '
        Me.chkDoNotSendViolation.AutoCheck = False
        Me.chkDoNotSendViolation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotSendViolation.Location = New System.Drawing.Point(8, 137)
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
        Me.chkDoNotSendViolation.TabIndex = 39
        Me.chkDoNotSendViolation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDoNotSendViolation.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(286, 240)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "12"
        '
        'tpStatementNote
        '
        Me.tpStatementNote.Controls.Add(Me.pbStmntNoteHelp)
        Me.tpStatementNote.Controls.Add(Me.Label1)
        Me.tpStatementNote.Controls.Add(Me.txtStatementNote)
        Me.tpStatementNote.Name = "tpStatementNote"
        Me.tpStatementNote.Size = New System.Drawing.Size(552, 306)
        Me.tpStatementNote.Text = "Statement Note"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.txtStageName)
        Me.Panel1.Controls.Add(Me.txtStageCode)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(558, 38)
        Me.Panel1.TabIndex = 77
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 372)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(558, 36)
        Me.Panel2.TabIndex = 78
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Fee Type"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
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
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Optional"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'pbActionsHelp
        '
        Me.pbActionsHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbActionsHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbActionsHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbActionsHelp.Image = CType(resources.GetObject("pbActionsHelp.Image"), System.Drawing.Image)
        Me.pbActionsHelp.Location = New System.Drawing.Point(530, 6)
        Me.pbActionsHelp.Name = "pbActionsHelp"
        Me.pbActionsHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbActionsHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbActionsHelp.TabIndex = 127
        Me.pbActionsHelp.TabStop = False
        Me.pbActionsHelp.Tag = "77"
        '
        'pbFollowOnHelp
        '
        Me.pbFollowOnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbFollowOnHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbFollowOnHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbFollowOnHelp.Image = CType(resources.GetObject("pbFollowOnHelp.Image"), System.Drawing.Image)
        Me.pbFollowOnHelp.Location = New System.Drawing.Point(530, 6)
        Me.pbFollowOnHelp.Name = "pbFollowOnHelp"
        Me.pbFollowOnHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbFollowOnHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbFollowOnHelp.TabIndex = 42
        Me.pbFollowOnHelp.TabStop = False
        Me.pbFollowOnHelp.Tag = "12"
        '
        'pbOptionsHelp
        '
        Me.pbOptionsHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbOptionsHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbOptionsHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbOptionsHelp.Image = CType(resources.GetObject("pbOptionsHelp.Image"), System.Drawing.Image)
        Me.pbOptionsHelp.Location = New System.Drawing.Point(530, 6)
        Me.pbOptionsHelp.Name = "pbOptionsHelp"
        Me.pbOptionsHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbOptionsHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbOptionsHelp.TabIndex = 43
        Me.pbOptionsHelp.TabStop = False
        Me.pbOptionsHelp.Tag = "12"
        '
        'pbStmntNoteHelp
        '
        Me.pbStmntNoteHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStmntNoteHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbStmntNoteHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbStmntNoteHelp.Image = CType(resources.GetObject("pbStmntNoteHelp.Image"), System.Drawing.Image)
        Me.pbStmntNoteHelp.Location = New System.Drawing.Point(530, 6)
        Me.pbStmntNoteHelp.Name = "pbStmntNoteHelp"
        Me.pbStmntNoteHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbStmntNoteHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbStmntNoteHelp.TabIndex = 75
        Me.pbStmntNoteHelp.TabStop = False
        Me.pbStmntNoteHelp.Tag = "12"
        '
        'frmDelinquencyStage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(558, 476)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(554, 496)
        Me.Name = "frmDelinquencyStage"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Delinquency Stage Configuration"
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotAcceptPayment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotAcceptPayment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOnReports.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOnReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStageCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStageName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmFees.ResumeLayout(False)
        CType(Me.chkIncludeCoupon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCoupon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFollowUp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFollowUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetterOptional.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetterOptional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatementOptional.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatementOptional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualStage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualStage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatementHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatementHold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatementNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoWebLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoWebLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrrideMailMatrix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrrideMailMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboResaleStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboResaleStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoClose.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendToAllContactAddressess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendToAllContactAddressess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCollateStatementsAndLetters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCollateStatementsAndLetters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSendPrintOptions.ResumeLayout(False)
        CType(Me.grpSendPrintOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRepeatIf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRepeatIf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdvanceIf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdvanceIf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoActionIf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoActionIf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCalculationTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCalculationTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClientOverrides, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpActions.ResumeLayout(False)
        Me.tpActions.PerformLayout()
        CType(Me.clbMailingTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFollowOnActions.ResumeLayout(False)
        Me.tpFollowOnActions.PerformLayout()
        CType(Me.pbNextDues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoAdvanceIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRepeatIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdvanceIfNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdvanceAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNoActionAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepeatAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.pbActionsHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbFollowOnHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptionsHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStmntNoteHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
