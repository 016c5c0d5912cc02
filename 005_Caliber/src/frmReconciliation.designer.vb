Partial Class frmReconciliation
	Inherits System.Windows.Forms.Form
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  Do not modify it
	'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReconciliation))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgChecks = New ControlsLib.DJDataGridView()
        Me.colReconciled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colChecksPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCheckNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtInterestEarned = New ControlsLib.DJTextBox()
        Me.txtBankFees = New ControlsLib.DJTextBox()
        Me.dtpStatementDate = New ControlsLib.BMDatePicker()
        Me.Label1 = New ControlsLib.DJLabel()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.Label3 = New ControlsLib.DJLabel()
        Me.btnPost = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.dgDeposits = New ControlsLib.DJDataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colDepositsPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDepositAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New ControlsLib.DJLabel()
        Me.Label5 = New ControlsLib.DJLabel()
        Me.Label6 = New ControlsLib.DJLabel()
        Me.txtStatementBalance = New ControlsLib.DJTextBox()
        Me.pnlProps = New System.Windows.Forms.Panel()
        Me.Label16 = New ControlsLib.DJLabel()
        Me.lblCalcBalance = New ControlsLib.DJLabel()
        Me.Label14 = New ControlsLib.DJLabel()
        Me.lblStatementBalance = New ControlsLib.DJLabel()
        Me.Label13 = New ControlsLib.DJLabel()
        Me.lblGLDifference = New ControlsLib.DJLabel()
        Me.Label9 = New ControlsLib.DJLabel()
        Me.lblGLBalance = New ControlsLib.DJLabel()
        Me.Label20 = New ControlsLib.DJLabel()
        Me.lblInterest = New ControlsLib.DJLabel()
        Me.lblFees = New ControlsLib.DJLabel()
        Me.lblBankFees = New ControlsLib.DJLabel()
        Me.Label11 = New ControlsLib.DJLabel()
        Me.Label12 = New ControlsLib.DJLabel()
        Me.lblClearedChecks = New ControlsLib.DJLabel()
        Me.lblClearedDeposits = New ControlsLib.DJLabel()
        Me.Label7 = New ControlsLib.DJLabel()
        Me.Label8 = New ControlsLib.DJLabel()
        Me.llOutstandingChecks = New ControlsLib.DJLabel()
        Me.llOutstandingPayments = New ControlsLib.DJLabel()
        Me.lblReconciledBalance = New ControlsLib.DJLabel()
        Me.lblAccountNumber = New ControlsLib.DJLabel()
        Me.cmbBankFeeGLAccount = New ControlsLib.BMComboBox()
        Me.cmbInterestGLAccount = New ControlsLib.BMComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnAttachDocument = New ControlsLib.DJButton()
        Me.btnViewBankStatement = New ControlsLib.DJButton()
        Me.btnImport = New ControlsLib.DJButton()
        Me.btnAutoRecPopup = New ControlsLib.DJButton()
        Me.dtpInterestPostDate = New ControlsLib.BMDatePicker()
        Me.dtpBankFeesPostDate = New ControlsLib.BMDatePicker()
        Me.cmbBankFeeCC = New ControlsLib.BMComboBox()
        Me.btnCCSplit = New ControlsLib.DJButton()
        Me.chkHide = New ControlsLib.TGCheckBox()
        Me.pnlDGS = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label15 = New ControlsLib.DJLabel()
        Me.Label10 = New ControlsLib.DJLabel()
        Me.chkCombineDeposits = New ControlsLib.TGCheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnRollBack = New ControlsLib.DJButton()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRestoreSession = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.dgChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInterestEarned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankFees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStatementDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStatementDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStatementDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDeposits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatementBalance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProps.SuspendLayout()
        CType(Me.cmbBankFeeGLAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBankFeeGLAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInterestGLAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInterestGLAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.btnAttachDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnViewBankStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAutoRecPopup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpInterestPostDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpInterestPostDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpInterestPostDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBankFeesPostDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBankFeesPostDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBankFeesPostDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBankFeeCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBankFeeCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCCSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHide, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHide.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDGS.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.chkCombineDeposits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombineDeposits.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.btnRollBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgChecks
        '
        Me.dgChecks.AllowGridPopupMenu = True
        Me.dgChecks.AllowUserToAddRows = False
        Me.dgChecks.AllowUserToDeleteRows = False
        Me.dgChecks.AllowUserToEditRows = False
        Me.dgChecks.AllowUserToOrderColumns = False
        Me.dgChecks.AllowUserToResizeColumns = False
        Me.dgChecks.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.AliceBlue
        Me.dgChecks.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgChecks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgChecks.AutoSelectFirstRow = True
        Me.dgChecks.AutoSizeColumnsMode = Nothing
        Me.dgChecks.BackGroundColor = System.Drawing.Color.Empty
        Me.dgChecks.CellBorderStyle = Nothing
        Me.dgChecks.Cells = Nothing
        Me.dgChecks.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgChecks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgChecks.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colReconciled, Me.colChecksPostingDate, Me.colAmount, Me.colCheckNumber, Me.colDesc})
        Me.dgChecks.CurrentCell = Nothing
        Me.dgChecks.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgChecks.CustomDraw = False
        Me.dgChecks.CustomSort = False
        Me.dgChecks.DisableColumnChanging = False
        Me.dgChecks.DisableReorder = False
        Me.dgChecks.ExtraViewSettingsString = ""
        Me.dgChecks.IsNotAdmin = False
        Me.dgChecks.LazyLoadBatchSize = 1000
        Me.dgChecks.Location = New System.Drawing.Point(12, 18)
        Me.dgChecks.MultiSelect = False
        Me.dgChecks.Name = "dgChecks"
        Me.dgChecks.ReadOnly = False
        Me.dgChecks.RowHeadersVisible = False
        Me.dgChecks.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgChecks.Rows = CType(resources.GetObject("dgChecks.Rows"), System.Collections.ArrayList)
        Me.dgChecks.RowsDefaultCellStyle = Nothing
        Me.dgChecks.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgChecks.SelectionMode = True
        Me.dgChecks.ShowEditingIcon = False
        Me.dgChecks.Size = New System.Drawing.Size(860, 164)
        Me.dgChecks.TabIndex = 6
        Me.dgChecks.UseLazyLoad = False
        Me.dgChecks.ViewSettingsFolderName = "Caliber"
        '
        'colReconciled
        '
        Me.colReconciled.HeaderText = "Checked"
        Me.colReconciled.MinimumWidth = 22
        Me.colReconciled.Name = "colReconciled"
        Me.colReconciled.Width = 22
        '
        'colChecksPostingDate
        '
        Me.colChecksPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colChecksPostingDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.colChecksPostingDate.HeaderText = "Posting Date"
        Me.colChecksPostingDate.Name = "colChecksPostingDate"
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        '
        'colCheckNumber
        '
        Me.colCheckNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCheckNumber.HeaderText = "Check"
        Me.colCheckNumber.Name = "colCheckNumber"
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        '
        'txtInterestEarned
        '
        Me.txtInterestEarned.AcceptsReturn = False
        Me.txtInterestEarned.AutoCompleteCustomSource = Nothing
        Me.txtInterestEarned.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtInterestEarned.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtInterestEarned.EditValue = "0.00"
        Me.txtInterestEarned.Location = New System.Drawing.Point(276, 64)
        Me.txtInterestEarned.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInterestEarned.Name = "txtInterestEarned"
        Me.txtInterestEarned.PasswordChar = ""
        Me.txtInterestEarned.ShortCutsEnabled = False
        Me.txtInterestEarned.Size = New System.Drawing.Size(67, 20)
        Me.txtInterestEarned.TabIndex = 5
        Me.txtInterestEarned.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBankFees
        '
        Me.txtBankFees.AcceptsReturn = False
        Me.txtBankFees.AutoCompleteCustomSource = Nothing
        Me.txtBankFees.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBankFees.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBankFees.EditValue = "0.00"
        Me.txtBankFees.Location = New System.Drawing.Point(276, 40)
        Me.txtBankFees.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBankFees.Name = "txtBankFees"
        Me.txtBankFees.PasswordChar = ""
        Me.txtBankFees.ShortCutsEnabled = False
        Me.txtBankFees.Size = New System.Drawing.Size(67, 20)
        Me.txtBankFees.TabIndex = 2
        Me.txtBankFees.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dtpStatementDate
        '
        Me.dtpStatementDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpStatementDate.Checked = False
        Me.dtpStatementDate.CustomFormat = "d"
        Me.dtpStatementDate.DisplayWhenDisabled = False
        Me.dtpStatementDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpStatementDate.Format = Nothing
        Me.dtpStatementDate.Location = New System.Drawing.Point(110, 40)
        Me.dtpStatementDate.Name = "dtpStatementDate"
        Me.dtpStatementDate.OverrideParentEnabledCheck = False
        Me.dtpStatementDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStatementDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStatementDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpStatementDate.Properties.NullText = " "
        Me.dtpStatementDate.ShowCheckBox = False
        Me.dtpStatementDate.Size = New System.Drawing.Size(80, 20)
        Me.dtpStatementDate.TabIndex = 0
        Me.dtpStatementDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(192, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Bank Fees:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(192, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Interest Earned:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(9, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Statement Date:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageOptions.ImageUri.Uri = "SaveAs;Size16x16"
        Me.btnPost.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPost.Location = New System.Drawing.Point(727, 603)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(67, 24)
        Me.btnPost.TabIndex = 12
        Me.btnPost.Text = "Post"
        Me.btnPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnPost.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(800, 603)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 24)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'dgDeposits
        '
        Me.dgDeposits.AllowGridPopupMenu = True
        Me.dgDeposits.AllowUserToAddRows = False
        Me.dgDeposits.AllowUserToDeleteRows = False
        Me.dgDeposits.AllowUserToEditRows = False
        Me.dgDeposits.AllowUserToOrderColumns = False
        Me.dgDeposits.AllowUserToResizeColumns = False
        Me.dgDeposits.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.AliceBlue
        Me.dgDeposits.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgDeposits.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDeposits.AutoSelectFirstRow = False
        Me.dgDeposits.AutoSizeColumnsMode = Nothing
        Me.dgDeposits.BackGroundColor = System.Drawing.Color.Empty
        Me.dgDeposits.CellBorderStyle = Nothing
        Me.dgDeposits.Cells = Nothing
        Me.dgDeposits.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgDeposits.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgDeposits.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.colDepositsPostingDate, Me.colDepositAmount, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.colGLID})
        Me.dgDeposits.CurrentCell = Nothing
        Me.dgDeposits.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgDeposits.CustomDraw = False
        Me.dgDeposits.CustomSort = False
        Me.dgDeposits.DisableColumnChanging = False
        Me.dgDeposits.DisableReorder = False
        Me.dgDeposits.ExtraViewSettingsString = ""
        Me.dgDeposits.IsNotAdmin = False
        Me.dgDeposits.LazyLoadBatchSize = 1000
        Me.dgDeposits.Location = New System.Drawing.Point(12, 22)
        Me.dgDeposits.MultiSelect = False
        Me.dgDeposits.Name = "dgDeposits"
        Me.dgDeposits.ReadOnly = False
        Me.dgDeposits.RowHeadersVisible = False
        Me.dgDeposits.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgDeposits.Rows = CType(resources.GetObject("dgDeposits.Rows"), System.Collections.ArrayList)
        Me.dgDeposits.RowsDefaultCellStyle = Nothing
        Me.dgDeposits.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgDeposits.SelectionMode = False
        Me.dgDeposits.ShowEditingIcon = False
        Me.dgDeposits.Size = New System.Drawing.Size(860, 204)
        Me.dgDeposits.TabIndex = 7
        Me.dgDeposits.UseLazyLoad = False
        Me.dgDeposits.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Checked"
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 22
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 22
        '
        'colDepositsPostingDate
        '
        Me.colDepositsPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colDepositsPostingDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDepositsPostingDate.HeaderText = "Posting Date"
        Me.colDepositsPostingDate.Name = "colDepositsPostingDate"
        '
        'colDepositAmount
        '
        Me.colDepositAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colDepositAmount.DefaultCellStyle = DataGridViewCellStyle5
        Me.colDepositAmount.HeaderText = "Amount"
        Me.colDepositAmount.Name = "colDepositAmount"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Check"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'colGLID
        '
        Me.colGLID.HeaderText = "GLID"
        Me.colGLID.MinimumWidth = 72
        Me.colGLID.Name = "colGLID"
        Me.colGLID.ReadOnly = True
        Me.colGLID.Width = 72
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 261)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Checks"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Deposits"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(9, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Statement Balance:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtStatementBalance
        '
        Me.txtStatementBalance.AcceptsReturn = False
        Me.txtStatementBalance.AutoCompleteCustomSource = Nothing
        Me.txtStatementBalance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStatementBalance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStatementBalance.EditValue = "0.00"
        Me.txtStatementBalance.Location = New System.Drawing.Point(110, 66)
        Me.txtStatementBalance.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatementBalance.Name = "txtStatementBalance"
        Me.txtStatementBalance.PasswordChar = ""
        Me.txtStatementBalance.ShortCutsEnabled = False
        Me.txtStatementBalance.Size = New System.Drawing.Size(80, 20)
        Me.txtStatementBalance.TabIndex = 1
        Me.txtStatementBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlProps
        '
        Me.pnlProps.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlProps.BackColor = System.Drawing.Color.Transparent
        Me.pnlProps.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProps.Controls.Add(Me.Label16)
        Me.pnlProps.Controls.Add(Me.lblCalcBalance)
        Me.pnlProps.Controls.Add(Me.Label14)
        Me.pnlProps.Controls.Add(Me.lblStatementBalance)
        Me.pnlProps.Controls.Add(Me.Label13)
        Me.pnlProps.Controls.Add(Me.lblGLDifference)
        Me.pnlProps.Controls.Add(Me.Label9)
        Me.pnlProps.Controls.Add(Me.lblGLBalance)
        Me.pnlProps.Location = New System.Drawing.Point(622, 515)
        Me.pnlProps.Name = "pnlProps"
        Me.pnlProps.Size = New System.Drawing.Size(246, 80)
        Me.pnlProps.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Appearance.Options.UseBackColor = True
        Me.Label16.Location = New System.Drawing.Point(30, 35)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(94, 13)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "Calculated Balance:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCalcBalance
        '
        Me.lblCalcBalance.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCalcBalance.Appearance.Options.UseBackColor = True
        Me.lblCalcBalance.Appearance.Options.UseTextOptions = True
        Me.lblCalcBalance.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblCalcBalance.Location = New System.Drawing.Point(126, 35)
        Me.lblCalcBalance.Name = "lblCalcBalance"
        Me.lblCalcBalance.Size = New System.Drawing.Size(28, 13)
        Me.lblCalcBalance.TabIndex = 27
        Me.lblCalcBalance.Text = "$0.00"
        Me.lblCalcBalance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Appearance.Options.UseBackColor = True
        Me.Label14.Location = New System.Drawing.Point(30, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(94, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Statement Balance:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatementBalance
        '
        Me.lblStatementBalance.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblStatementBalance.Appearance.Options.UseBackColor = True
        Me.lblStatementBalance.Appearance.Options.UseTextOptions = True
        Me.lblStatementBalance.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblStatementBalance.Location = New System.Drawing.Point(126, 20)
        Me.lblStatementBalance.Name = "lblStatementBalance"
        Me.lblStatementBalance.Size = New System.Drawing.Size(28, 13)
        Me.lblStatementBalance.TabIndex = 25
        Me.lblStatementBalance.Text = "$0.00"
        Me.lblStatementBalance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Appearance.Options.UseBackColor = True
        Me.Label13.Location = New System.Drawing.Point(52, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Difference:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGLDifference
        '
        Me.lblGLDifference.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblGLDifference.Appearance.Options.UseBackColor = True
        Me.lblGLDifference.Appearance.Options.UseTextOptions = True
        Me.lblGLDifference.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblGLDifference.Location = New System.Drawing.Point(126, 54)
        Me.lblGLDifference.Name = "lblGLDifference"
        Me.lblGLDifference.Size = New System.Drawing.Size(28, 13)
        Me.lblGLDifference.TabIndex = 23
        Me.lblGLDifference.Text = "$0.00"
        Me.lblGLDifference.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Appearance.Options.UseBackColor = True
        Me.Label9.Location = New System.Drawing.Point(30, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "GL Balance:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGLBalance
        '
        Me.lblGLBalance.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblGLBalance.Appearance.Options.UseBackColor = True
        Me.lblGLBalance.Appearance.Options.UseTextOptions = True
        Me.lblGLBalance.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblGLBalance.Location = New System.Drawing.Point(126, 5)
        Me.lblGLBalance.Name = "lblGLBalance"
        Me.lblGLBalance.Size = New System.Drawing.Size(28, 13)
        Me.lblGLBalance.TabIndex = 5
        Me.lblGLBalance.Text = "$0.00"
        Me.lblGLBalance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Appearance.Options.UseBackColor = True
        Me.Label20.Location = New System.Drawing.Point(3, 51)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 13)
        Me.Label20.TabIndex = 32
        Me.Label20.Text = "Interest:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInterest
        '
        Me.lblInterest.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblInterest.Appearance.Options.UseBackColor = True
        Me.lblInterest.Appearance.Options.UseTextOptions = True
        Me.lblInterest.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblInterest.Location = New System.Drawing.Point(126, 51)
        Me.lblInterest.Name = "lblInterest"
        Me.lblInterest.Size = New System.Drawing.Size(28, 13)
        Me.lblInterest.TabIndex = 31
        Me.lblInterest.Text = "$0.00"
        Me.lblInterest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFees
        '
        Me.lblFees.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblFees.Appearance.Options.UseBackColor = True
        Me.lblFees.Location = New System.Drawing.Point(3, 36)
        Me.lblFees.Name = "lblFees"
        Me.lblFees.Size = New System.Drawing.Size(53, 13)
        Me.lblFees.TabIndex = 30
        Me.lblFees.Text = "Bank Fees:"
        Me.lblFees.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBankFees
        '
        Me.lblBankFees.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblBankFees.Appearance.Options.UseBackColor = True
        Me.lblBankFees.Appearance.Options.UseTextOptions = True
        Me.lblBankFees.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblBankFees.Location = New System.Drawing.Point(126, 36)
        Me.lblBankFees.Name = "lblBankFees"
        Me.lblBankFees.Size = New System.Drawing.Size(28, 13)
        Me.lblBankFees.TabIndex = 29
        Me.lblBankFees.Text = "$0.00"
        Me.lblBankFees.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Appearance.Options.UseBackColor = True
        Me.Label11.Location = New System.Drawing.Point(201, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Cleared Checks:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Appearance.Options.UseBackColor = True
        Me.Label12.Location = New System.Drawing.Point(201, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Cleared Deposits:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClearedChecks
        '
        Me.lblClearedChecks.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClearedChecks.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblClearedChecks.Appearance.Options.UseBackColor = True
        Me.lblClearedChecks.Appearance.Options.UseTextOptions = True
        Me.lblClearedChecks.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblClearedChecks.Location = New System.Drawing.Point(294, 5)
        Me.lblClearedChecks.Name = "lblClearedChecks"
        Me.lblClearedChecks.Size = New System.Drawing.Size(28, 13)
        Me.lblClearedChecks.TabIndex = 20
        Me.lblClearedChecks.Text = "$0.00"
        Me.lblClearedChecks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClearedDeposits
        '
        Me.lblClearedDeposits.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClearedDeposits.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblClearedDeposits.Appearance.Options.UseBackColor = True
        Me.lblClearedDeposits.Appearance.Options.UseTextOptions = True
        Me.lblClearedDeposits.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblClearedDeposits.Location = New System.Drawing.Point(294, 20)
        Me.lblClearedDeposits.Name = "lblClearedDeposits"
        Me.lblClearedDeposits.Size = New System.Drawing.Size(28, 13)
        Me.lblClearedDeposits.TabIndex = 19
        Me.lblClearedDeposits.Text = "$0.00"
        Me.lblClearedDeposits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Appearance.Options.UseBackColor = True
        Me.Label7.Location = New System.Drawing.Point(3, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Outstanding Checks:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Appearance.Options.UseBackColor = True
        Me.Label8.Location = New System.Drawing.Point(3, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Outstanding Deposits:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'llOutstandingChecks
        '
        Me.llOutstandingChecks.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llOutstandingChecks.Appearance.Options.UseBackColor = True
        Me.llOutstandingChecks.Appearance.Options.UseTextOptions = True
        Me.llOutstandingChecks.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.llOutstandingChecks.Location = New System.Drawing.Point(126, 5)
        Me.llOutstandingChecks.Name = "llOutstandingChecks"
        Me.llOutstandingChecks.Size = New System.Drawing.Size(28, 13)
        Me.llOutstandingChecks.TabIndex = 7
        Me.llOutstandingChecks.Text = "$0.00"
        Me.llOutstandingChecks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'llOutstandingPayments
        '
        Me.llOutstandingPayments.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llOutstandingPayments.Appearance.Options.UseBackColor = True
        Me.llOutstandingPayments.Appearance.Options.UseTextOptions = True
        Me.llOutstandingPayments.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.llOutstandingPayments.Location = New System.Drawing.Point(126, 20)
        Me.llOutstandingPayments.Name = "llOutstandingPayments"
        Me.llOutstandingPayments.Size = New System.Drawing.Size(28, 13)
        Me.llOutstandingPayments.TabIndex = 6
        Me.llOutstandingPayments.Text = "$0.00"
        Me.llOutstandingPayments.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblReconciledBalance
        '
        Me.lblReconciledBalance.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblReconciledBalance.Appearance.Options.UseBackColor = True
        Me.lblReconciledBalance.Location = New System.Drawing.Point(9, 23)
        Me.lblReconciledBalance.Name = "lblReconciledBalance"
        Me.lblReconciledBalance.Size = New System.Drawing.Size(95, 13)
        Me.lblReconciledBalance.TabIndex = 15
        Me.lblReconciledBalance.Text = "Reconciled Balance:"
        Me.lblReconciledBalance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAccountNumber.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccountNumber.Appearance.Options.UseBackColor = True
        Me.lblAccountNumber.Appearance.Options.UseFont = True
        Me.lblAccountNumber.Location = New System.Drawing.Point(4, 3)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.lblAccountNumber.Size = New System.Drawing.Size(109, 15)
        Me.lblAccountNumber.TabIndex = 17
        Me.lblAccountNumber.Text = "Account Number:"
        Me.lblAccountNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbBankFeeGLAccount
        '
        Me.cmbBankFeeGLAccount.AutoCompleteCustomSource = resources.GetObject("cmbBankFeeGLAccount.AutoCompleteCustomSource")
        Me.cmbBankFeeGLAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBankFeeGLAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBankFeeGLAccount.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBankFeeGLAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBankFeeGLAccount.DropDownWidth = 0
        Me.cmbBankFeeGLAccount.DroppedDown = False
        Me.cmbBankFeeGLAccount.FormattingEnabled = False
        Me.cmbBankFeeGLAccount.Location = New System.Drawing.Point(431, 40)
        Me.cmbBankFeeGLAccount.MaxDropDownItems = 7
        Me.cmbBankFeeGLAccount.Name = "cmbBankFeeGLAccount"
        Me.cmbBankFeeGLAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBankFeeGLAccount.Size = New System.Drawing.Size(198, 20)
        Me.cmbBankFeeGLAccount.Sorted = False
        Me.cmbBankFeeGLAccount.TabIndex = 3
        '
        'cmbInterestGLAccount
        '
        Me.cmbInterestGLAccount.AutoCompleteCustomSource = resources.GetObject("cmbInterestGLAccount.AutoCompleteCustomSource")
        Me.cmbInterestGLAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbInterestGLAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbInterestGLAccount.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbInterestGLAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterestGLAccount.DropDownWidth = 0
        Me.cmbInterestGLAccount.DroppedDown = False
        Me.cmbInterestGLAccount.FormattingEnabled = False
        Me.cmbInterestGLAccount.Location = New System.Drawing.Point(431, 64)
        Me.cmbInterestGLAccount.MaxDropDownItems = 7
        Me.cmbInterestGLAccount.Name = "cmbInterestGLAccount"
        Me.cmbInterestGLAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbInterestGLAccount.Size = New System.Drawing.Size(198, 20)
        Me.cmbInterestGLAccount.Sorted = False
        Me.cmbInterestGLAccount.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnAttachDocument)
        Me.Panel1.Controls.Add(Me.btnViewBankStatement)
        Me.Panel1.Controls.Add(Me.btnImport)
        Me.Panel1.Controls.Add(Me.btnAutoRecPopup)
        Me.Panel1.Controls.Add(Me.dtpInterestPostDate)
        Me.Panel1.Controls.Add(Me.dtpBankFeesPostDate)
        Me.Panel1.Controls.Add(Me.lblAccountNumber)
        Me.Panel1.Controls.Add(Me.cmbBankFeeCC)
        Me.Panel1.Controls.Add(Me.btnCCSplit)
        Me.Panel1.Controls.Add(Me.cmbInterestGLAccount)
        Me.Panel1.Controls.Add(Me.txtInterestEarned)
        Me.Panel1.Controls.Add(Me.cmbBankFeeGLAccount)
        Me.Panel1.Controls.Add(Me.txtBankFees)
        Me.Panel1.Controls.Add(Me.dtpStatementDate)
        Me.Panel1.Controls.Add(Me.lblReconciledBalance)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtStatementBalance)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(883, 88)
        Me.Panel1.TabIndex = 20
        '
        'btnAttachDocument
        '
        Me.btnAttachDocument.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAttachDocument.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttachDocument.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAttachDocument.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttachDocument.ImageKey = ""
        Me.btnAttachDocument.ImageOptions.Image = CType(resources.GetObject("btnAttachDocument.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAttachDocument.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnAttachDocument.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAttachDocument.Location = New System.Drawing.Point(634, 10)
        Me.btnAttachDocument.Name = "btnAttachDocument"
        Me.btnAttachDocument.Size = New System.Drawing.Size(148, 24)
        Me.btnAttachDocument.TabIndex = 22
        Me.btnAttachDocument.Text = "Add Attachments"
        Me.btnAttachDocument.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttachDocument.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttachDocument.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAttachDocument.ToolTip = "Reconciliation Attachments"
        Me.btnAttachDocument.UseVisualStyleBackColor = False
        '
        'btnViewBankStatement
        '
        Me.btnViewBankStatement.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnViewBankStatement.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewBankStatement.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewBankStatement.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewBankStatement.ImageKey = ""
        Me.btnViewBankStatement.ImageOptions.Image = CType(resources.GetObject("btnViewBankStatement.ImageOptions.Image"), System.Drawing.Image)
        Me.btnViewBankStatement.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewBankStatement.Location = New System.Drawing.Point(788, 10)
        Me.btnViewBankStatement.Name = "btnViewBankStatement"
        Me.btnViewBankStatement.Size = New System.Drawing.Size(24, 24)
        Me.btnViewBankStatement.TabIndex = 21
        Me.btnViewBankStatement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewBankStatement.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewBankStatement.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnViewBankStatement.UseVisualStyleBackColor = False
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.ImageKey = ""
        Me.btnImport.ImageOptions.Image = CType(resources.GetObject("btnImport.ImageOptions.Image"), System.Drawing.Image)
        Me.btnImport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnImport.Location = New System.Drawing.Point(818, 10)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(24, 24)
        Me.btnImport.TabIndex = 20
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnImport.UseVisualStyleBackColor = False
        '
        'btnAutoRecPopup
        '
        Me.btnAutoRecPopup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAutoRecPopup.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAutoRecPopup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAutoRecPopup.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnAutoRecPopup.ImageKey = ""
        Me.btnAutoRecPopup.ImageOptions.Image = CType(resources.GetObject("btnAutoRecPopup.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAutoRecPopup.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnAutoRecPopup.Location = New System.Drawing.Point(848, 10)
        Me.btnAutoRecPopup.Name = "btnAutoRecPopup"
        Me.btnAutoRecPopup.Size = New System.Drawing.Size(24, 24)
        Me.btnAutoRecPopup.TabIndex = 19
        Me.btnAutoRecPopup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAutoRecPopup.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAutoRecPopup.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnAutoRecPopup.UseVisualStyleBackColor = False
        '
        'dtpInterestPostDate
        '
        Me.dtpInterestPostDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpInterestPostDate.Checked = False
        Me.dtpInterestPostDate.CustomFormat = "d"
        Me.dtpInterestPostDate.DisplayWhenDisabled = False
        Me.dtpInterestPostDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpInterestPostDate.Format = Nothing
        Me.dtpInterestPostDate.Location = New System.Drawing.Point(347, 64)
        Me.dtpInterestPostDate.Name = "dtpInterestPostDate"
        Me.dtpInterestPostDate.OverrideParentEnabledCheck = False
        Me.dtpInterestPostDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpInterestPostDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpInterestPostDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpInterestPostDate.Properties.NullText = " "
        Me.dtpInterestPostDate.ShowCheckBox = False
        Me.dtpInterestPostDate.Size = New System.Drawing.Size(80, 20)
        Me.dtpInterestPostDate.TabIndex = 6
        Me.dtpInterestPostDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dtpBankFeesPostDate
        '
        Me.dtpBankFeesPostDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpBankFeesPostDate.Checked = False
        Me.dtpBankFeesPostDate.CustomFormat = "d"
        Me.dtpBankFeesPostDate.DisplayWhenDisabled = False
        Me.dtpBankFeesPostDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpBankFeesPostDate.Format = Nothing
        Me.dtpBankFeesPostDate.Location = New System.Drawing.Point(347, 40)
        Me.dtpBankFeesPostDate.Name = "dtpBankFeesPostDate"
        Me.dtpBankFeesPostDate.OverrideParentEnabledCheck = False
        Me.dtpBankFeesPostDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpBankFeesPostDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpBankFeesPostDate.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpBankFeesPostDate.Properties.NullText = " "
        Me.dtpBankFeesPostDate.ShowCheckBox = False
        Me.dtpBankFeesPostDate.Size = New System.Drawing.Size(80, 20)
        Me.dtpBankFeesPostDate.TabIndex = 3
        Me.dtpBankFeesPostDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'cmbBankFeeCC
        '
        Me.cmbBankFeeCC.AutoCompleteCustomSource = resources.GetObject("cmbBankFeeCC.AutoCompleteCustomSource")
        Me.cmbBankFeeCC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBankFeeCC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBankFeeCC.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBankFeeCC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBankFeeCC.DropDownWidth = 0
        Me.cmbBankFeeCC.DroppedDown = False
        Me.cmbBankFeeCC.FormattingEnabled = False
        Me.cmbBankFeeCC.Location = New System.Drawing.Point(634, 40)
        Me.cmbBankFeeCC.MaxDropDownItems = 7
        Me.cmbBankFeeCC.Name = "cmbBankFeeCC"
        Me.cmbBankFeeCC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBankFeeCC.Size = New System.Drawing.Size(148, 20)
        Me.cmbBankFeeCC.Sorted = False
        Me.cmbBankFeeCC.TabIndex = 4
        '
        'btnCCSplit
        '
        Me.btnCCSplit.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCCSplit.Appearance.ForeColor = System.Drawing.Color.White
        Me.btnCCSplit.Appearance.Options.UseFont = True
        Me.btnCCSplit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCCSplit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCCSplit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCCSplit.ImageKey = ""
        Me.btnCCSplit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCCSplit.Location = New System.Drawing.Point(634, 63)
        Me.btnCCSplit.Name = "btnCCSplit"
        Me.btnCCSplit.Size = New System.Drawing.Size(128, 23)
        Me.btnCCSplit.TabIndex = 8
        Me.btnCCSplit.Text = "Cost Center Split"
        Me.btnCCSplit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCCSplit.TextAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnCCSplit.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCCSplit.UseVisualStyleBackColor = False
        '
        'chkHide
        '
        Me.chkHide.AutoCheck = False
        Me.chkHide.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHide.EditValue = True
        Me.chkHide.Location = New System.Drawing.Point(82, 1)
        Me.chkHide.Name = "chkHide"
        Me.chkHide.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHide.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHide.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkHide.Properties.AutoHeight = False
        Me.chkHide.Properties.Caption = "Hide transactions after statement date."
        Me.chkHide.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHide.Size = New System.Drawing.Size(226, 19)
        Me.chkHide.TabIndex = 20
        Me.chkHide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHide.UseVisualStyleBackColor = False
        '
        'pnlDGS
        '
        Me.pnlDGS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDGS.BackColor = System.Drawing.Color.Transparent
        Me.pnlDGS.Controls.Add(Me.SplitContainer1)
        Me.pnlDGS.Location = New System.Drawing.Point(0, 91)
        Me.pnlDGS.Name = "pnlDGS"
        Me.pnlDGS.Size = New System.Drawing.Size(883, 418)
        Me.pnlDGS.TabIndex = 21
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgChecks)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkHide)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label15)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgDeposits)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkCombineDeposits)
        Me.SplitContainer1.Size = New System.Drawing.Size(883, 418)
        Me.SplitContainer1.SplitterDistance = 185
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Tomato
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(749, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(46, 14)
        Me.Panel3.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Appearance.Options.UseBackColor = True
        Me.Label15.Location = New System.Drawing.Point(12, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Checks"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Location = New System.Drawing.Point(794, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = " = Voided Check"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkCombineDeposits
        '
        Me.chkCombineDeposits.AutoCheck = False
        Me.chkCombineDeposits.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCombineDeposits.EditValue = True
        Me.chkCombineDeposits.Location = New System.Drawing.Point(82, 5)
        Me.chkCombineDeposits.Name = "chkCombineDeposits"
        Me.chkCombineDeposits.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCombineDeposits.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombineDeposits.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCombineDeposits.Properties.AutoHeight = False
        Me.chkCombineDeposits.Properties.Caption = "Combine deposits into deposit slip entries."
        Me.chkCombineDeposits.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombineDeposits.Size = New System.Drawing.Size(247, 19)
        Me.chkCombineDeposits.TabIndex = 12
        Me.chkCombineDeposits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCombineDeposits.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.lblInterest)
        Me.Panel2.Controls.Add(Me.llOutstandingPayments)
        Me.Panel2.Controls.Add(Me.lblFees)
        Me.Panel2.Controls.Add(Me.lblBankFees)
        Me.Panel2.Controls.Add(Me.llOutstandingChecks)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.lblClearedDeposits)
        Me.Panel2.Controls.Add(Me.lblClearedChecks)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Location = New System.Drawing.Point(13, 515)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(377, 80)
        Me.Panel2.TabIndex = 22
        '
        'btnRollBack
        '
        Me.btnRollBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRollBack.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRollBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRollBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRollBack.ImageKey = ""
        Me.btnRollBack.ImageOptions.ImageUri.Uri = "Reset;Size16x16"
        Me.btnRollBack.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnRollBack.Location = New System.Drawing.Point(12, 603)
        Me.btnRollBack.Name = "btnRollBack"
        Me.btnRollBack.Size = New System.Drawing.Size(184, 24)
        Me.btnRollBack.TabIndex = 10
        Me.btnRollBack.Text = "Roll Back Last Reconciliation"
        Me.btnRollBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRollBack.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRollBack.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnRollBack.UseVisualStyleBackColor = False
        '
        'ofd
        '
        Me.ofd.DefaultExt = "dat"
        Me.ofd.Filter = "Caliber Reconciliation Session File (*.dat)|*.dat"
        '
        'sfd
        '
        Me.sfd.DefaultExt = "dat"
        Me.sfd.Filter = "Caliber Reconciliation Session File (*.dat)|*.dat"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageOptions.Image = CType(resources.GetObject("btnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(622, 599)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(28, 28)
        Me.btnSave.TabIndex = 54
        Me.btnSave.ToolTip = "Save Session"
        '
        'btnRestoreSession
        '
        Me.btnRestoreSession.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRestoreSession.ImageOptions.Image = CType(resources.GetObject("btnRestoreSession.ImageOptions.Image"), System.Drawing.Image)
        Me.btnRestoreSession.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRestoreSession.Location = New System.Drawing.Point(656, 599)
        Me.btnRestoreSession.Name = "btnRestoreSession"
        Me.btnRestoreSession.Size = New System.Drawing.Size(28, 28)
        Me.btnRestoreSession.TabIndex = 55
        Me.btnRestoreSession.ToolTip = "Restore Session"
        '
        'frmReconciliation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(879, 636)
        Me.Controls.Add(Me.btnRestoreSession)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnRollBack)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlDGS)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlProps)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPost)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmReconciliation"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Account Reconciliation"
        CType(Me.dgChecks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInterestEarned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankFees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStatementDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStatementDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStatementDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDeposits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatementBalance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProps.ResumeLayout(False)
        Me.pnlProps.PerformLayout()
        CType(Me.cmbBankFeeGLAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBankFeeGLAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInterestGLAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInterestGLAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.btnAttachDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnViewBankStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAutoRecPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpInterestPostDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpInterestPostDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpInterestPostDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBankFeesPostDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBankFeesPostDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBankFeesPostDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBankFeeCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBankFeeCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCCSplit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHide.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDGS.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.chkCombineDeposits.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombineDeposits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.btnRollBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
