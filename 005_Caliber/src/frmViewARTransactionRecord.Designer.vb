Partial Class frmViewARTransactionRecord
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewARTransactionRecord))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New ControlsLib.DJLabel()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.Label3 = New ControlsLib.DJLabel()
        Me.Label4 = New ControlsLib.DJLabel()
        Me.Label5 = New ControlsLib.DJLabel()
        Me.Label6 = New ControlsLib.DJLabel()
        Me.Label7 = New ControlsLib.DJLabel()
        Me.lblPayments = New ControlsLib.DJLabel()
        Me.lblBalanceDue = New ControlsLib.DJLabel()
        Me.Label10 = New ControlsLib.DJLabel()
        Me.txtPaymentType = New ControlsLib.DJTextBox()
        Me.txtDateCreated = New ControlsLib.DJTextBox()
        Me.txtPostingDate = New ControlsLib.DJTextBox()
        Me.txtPostingCode = New ControlsLib.DJTextBox()
        Me.txtRefNumber = New ControlsLib.DJTextBox()
        Me.txtDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.txtBalanceDue = New ControlsLib.DJTextBox()
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.dgApplication = New ControlsLib.DJDataGridView()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalanceDue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApply = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApplicationDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCreateDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgGL = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLDebit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLCredit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblNA = New ControlsLib.DJLabel()
        Me.dgPayments = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblMessage = New ControlsLib.DJLabel()
        Me.dgReverse = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.llChange = New ControlsLib.DJLinkLabel()
        Me.llViewInvoice = New ControlsLib.DJLinkLabel()
        Me.SplitContainer1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.llViewInterestSummary = New ControlsLib.DJLinkLabel()
        Me.dgInterestApplied = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInterest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.llViewBatch = New ControlsLib.DJLinkLabel()
        Me.chkACH = New ControlsLib.TGCheckBox()
        Me.chkShowReversal = New ControlsLib.TGCheckBox()
        Me.btnViewCheck = New ControlsLib.DJButton()
        Me.btnApplicationTimeline = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        CType(Me.txtPaymentType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateCreated.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostingCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBalanceDue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgApplication, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgGL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgReverse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgInterestApplied, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowReversal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowReversal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnViewCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnApplicationTimeline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date Created:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(6, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Posting Date:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(6, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Posting Code:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.Options.UseBackColor = True
        Me.Label4.Location = New System.Drawing.Point(6, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Payment Type:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Appearance.Options.UseBackColor = True
        Me.Label5.Location = New System.Drawing.Point(6, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Reference #:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(382, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Amount:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Appearance.Options.UseBackColor = True
        Me.Label7.Location = New System.Drawing.Point(6, 121)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Description:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPayments
        '
        Me.lblPayments.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblPayments.Appearance.Options.UseBackColor = True
        Me.lblPayments.Location = New System.Drawing.Point(3, 6)
        Me.lblPayments.Name = "lblPayments"
        Me.lblPayments.Size = New System.Drawing.Size(114, 13)
        Me.lblPayments.TabIndex = 7
        Me.lblPayments.Text = "Application of Payment:"
        Me.lblPayments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBalanceDue
        '
        Me.lblBalanceDue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBalanceDue.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceDue.Appearance.Options.UseBackColor = True
        Me.lblBalanceDue.Location = New System.Drawing.Point(382, 31)
        Me.lblBalanceDue.Name = "lblBalanceDue"
        Me.lblBalanceDue.Size = New System.Drawing.Size(63, 13)
        Me.lblBalanceDue.TabIndex = 8
        Me.lblBalanceDue.Text = "Balance Due:"
        Me.lblBalanceDue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Appearance.Options.UseBackColor = True
        Me.Label10.Location = New System.Drawing.Point(3, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(113, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "General Ledger Entries:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPaymentType
        '
        Me.txtPaymentType.AcceptsReturn = False
        Me.txtPaymentType.AutoCompleteCustomSource = Nothing
        Me.txtPaymentType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPaymentType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPaymentType.Location = New System.Drawing.Point(90, 73)
        Me.txtPaymentType.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPaymentType.Name = "txtPaymentType"
        Me.txtPaymentType.PasswordChar = ""
        Me.txtPaymentType.Properties.ReadOnly = True
        Me.txtPaymentType.ShortCutsEnabled = False
        Me.txtPaymentType.Size = New System.Drawing.Size(116, 20)
        Me.txtPaymentType.TabIndex = 5
        Me.txtPaymentType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDateCreated
        '
        Me.txtDateCreated.AcceptsReturn = False
        Me.txtDateCreated.AutoCompleteCustomSource = Nothing
        Me.txtDateCreated.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDateCreated.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDateCreated.Location = New System.Drawing.Point(90, 6)
        Me.txtDateCreated.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDateCreated.Name = "txtDateCreated"
        Me.txtDateCreated.PasswordChar = ""
        Me.txtDateCreated.Properties.ReadOnly = True
        Me.txtDateCreated.ShortCutsEnabled = False
        Me.txtDateCreated.Size = New System.Drawing.Size(116, 20)
        Me.txtDateCreated.TabIndex = 2
        Me.txtDateCreated.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPostingDate
        '
        Me.txtPostingDate.AcceptsReturn = False
        Me.txtPostingDate.AutoCompleteCustomSource = Nothing
        Me.txtPostingDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPostingDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPostingDate.Location = New System.Drawing.Point(90, 28)
        Me.txtPostingDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPostingDate.Name = "txtPostingDate"
        Me.txtPostingDate.PasswordChar = ""
        Me.txtPostingDate.Properties.ReadOnly = True
        Me.txtPostingDate.ShortCutsEnabled = False
        Me.txtPostingDate.Size = New System.Drawing.Size(116, 20)
        Me.txtPostingDate.TabIndex = 3
        Me.txtPostingDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPostingCode
        '
        Me.txtPostingCode.AcceptsReturn = False
        Me.txtPostingCode.AutoCompleteCustomSource = Nothing
        Me.txtPostingCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPostingCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPostingCode.Location = New System.Drawing.Point(90, 51)
        Me.txtPostingCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPostingCode.Name = "txtPostingCode"
        Me.txtPostingCode.PasswordChar = ""
        Me.txtPostingCode.Properties.ReadOnly = True
        Me.txtPostingCode.ShortCutsEnabled = False
        Me.txtPostingCode.Size = New System.Drawing.Size(116, 20)
        Me.txtPostingCode.TabIndex = 4
        Me.txtPostingCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtRefNumber
        '
        Me.txtRefNumber.AcceptsReturn = False
        Me.txtRefNumber.AutoCompleteCustomSource = Nothing
        Me.txtRefNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRefNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRefNumber.Location = New System.Drawing.Point(90, 95)
        Me.txtRefNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRefNumber.Name = "txtRefNumber"
        Me.txtRefNumber.PasswordChar = ""
        Me.txtRefNumber.Properties.ReadOnly = True
        Me.txtRefNumber.ShortCutsEnabled = False
        Me.txtRefNumber.Size = New System.Drawing.Size(116, 20)
        Me.txtRefNumber.TabIndex = 6
        Me.txtRefNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(90, 118)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Properties.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(447, 51)
        Me.txtDescription.TabIndex = 7
        '
        'txtBalanceDue
        '
        Me.txtBalanceDue.AcceptsReturn = False
        Me.txtBalanceDue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBalanceDue.AutoCompleteCustomSource = Nothing
        Me.txtBalanceDue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBalanceDue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBalanceDue.Location = New System.Drawing.Point(460, 28)
        Me.txtBalanceDue.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBalanceDue.Name = "txtBalanceDue"
        Me.txtBalanceDue.PasswordChar = ""
        Me.txtBalanceDue.Properties.ReadOnly = True
        Me.txtBalanceDue.ShortCutsEnabled = False
        Me.txtBalanceDue.Size = New System.Drawing.Size(77, 20)
        Me.txtBalanceDue.TabIndex = 9
        Me.txtBalanceDue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = False
        Me.txtAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAmount.AutoCompleteCustomSource = Nothing
        Me.txtAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAmount.Location = New System.Drawing.Point(460, 6)
        Me.txtAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.PasswordChar = ""
        Me.txtAmount.Properties.ReadOnly = True
        Me.txtAmount.ShortCutsEnabled = False
        Me.txtAmount.Size = New System.Drawing.Size(77, 20)
        Me.txtAmount.TabIndex = 8
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'dgApplication
        '
        Me.dgApplication.AllowGridPopupMenu = True
        Me.dgApplication.AllowUserToAddRows = False
        Me.dgApplication.AllowUserToDeleteRows = False
        Me.dgApplication.AllowUserToEditRows = False
        Me.dgApplication.AllowUserToOrderColumns = False
        Me.dgApplication.AllowUserToResizeColumns = False
        Me.dgApplication.AllowUserToResizeRows = False
        Me.dgApplication.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgApplication.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgApplication.AutoSelectFirstRow = True
        Me.dgApplication.AutoSizeColumnsMode = Nothing
        Me.dgApplication.BackGroundColor = System.Drawing.Color.Empty
        Me.dgApplication.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgApplication.Cells = Nothing
        Me.dgApplication.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgApplication.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgApplication.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPostingDate, Me.colPostingCode, Me.colDescription, Me.colAmount, Me.colBalanceDue, Me.colApply, Me.colApplicationDate, Me.colCreateDate, Me.Column5})
        Me.dgApplication.CurrentCell = Nothing
        Me.dgApplication.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgApplication.CustomDraw = False
        Me.dgApplication.CustomSort = False
        Me.dgApplication.DisableColumnChanging = False
        Me.dgApplication.DisableReorder = False
        Me.dgApplication.ExtraViewSettingsString = ""
        Me.dgApplication.Location = New System.Drawing.Point(6, 22)
        Me.dgApplication.MultiSelect = False
        Me.dgApplication.Name = "dgApplication"
        Me.dgApplication.ReadOnly = False
        Me.dgApplication.RowHeadersVisible = False
        Me.dgApplication.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgApplication.Rows = CType(resources.GetObject("dgApplication.Rows"), System.Collections.ArrayList)
        Me.dgApplication.RowsDefaultCellStyle = Nothing
        Me.dgApplication.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgApplication.SelectionMode = True
        Me.dgApplication.ShowEditingIcon = False
        Me.dgApplication.Size = New System.Drawing.Size(528, 95)
        Me.dgApplication.TabIndex = 10
        Me.dgApplication.ViewSettingsFolderName = "Caliber"
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle7
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPostingDate.Width = 85
        '
        'colPostingCode
        '
        Me.colPostingCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.ReadOnly = True
        Me.colPostingCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "C2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle8
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBalanceDue
        '
        Me.colBalanceDue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "C2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.colBalanceDue.DefaultCellStyle = DataGridViewCellStyle9
        Me.colBalanceDue.HeaderText = "Balance"
        Me.colBalanceDue.MinimumWidth = 53
        Me.colBalanceDue.Name = "colBalanceDue"
        Me.colBalanceDue.ReadOnly = True
        Me.colBalanceDue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colApply
        '
        Me.colApply.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "C2"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.colApply.DefaultCellStyle = DataGridViewCellStyle10
        Me.colApply.HeaderText = "Applied"
        Me.colApply.MinimumWidth = 49
        Me.colApply.Name = "colApply"
        Me.colApply.ReadOnly = True
        Me.colApply.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colApplicationDate
        '
        Me.colApplicationDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.Format = "d"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.colApplicationDate.DefaultCellStyle = DataGridViewCellStyle11
        Me.colApplicationDate.HeaderText = "Applied Date"
        Me.colApplicationDate.Name = "colApplicationDate"
        Me.colApplicationDate.ReadOnly = True
        Me.colApplicationDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colApplicationDate.Width = 85
        '
        'colCreateDate
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.Format = "d"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.colCreateDate.DefaultCellStyle = DataGridViewCellStyle12
        Me.colCreateDate.HeaderText = "Application Created"
        Me.colCreateDate.Name = "colCreateDate"
        Me.colCreateDate.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column5.HeaderText = ""
        Me.Column5.Name = "Column5"
        '
        'dgGL
        '
        Me.dgGL.AllowGridPopupMenu = True
        Me.dgGL.AllowUserToAddRows = False
        Me.dgGL.AllowUserToDeleteRows = False
        Me.dgGL.AllowUserToEditRows = False
        Me.dgGL.AllowUserToOrderColumns = False
        Me.dgGL.AllowUserToResizeColumns = False
        Me.dgGL.AllowUserToResizeRows = False
        Me.dgGL.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgGL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgGL.AutoSelectFirstRow = True
        Me.dgGL.AutoSizeColumnsMode = Nothing
        Me.dgGL.BackGroundColor = System.Drawing.Color.Empty
        Me.dgGL.CellBorderStyle = Nothing
        Me.dgGL.Cells = Nothing
        Me.dgGL.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgGL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgGL.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn5, Me.colGLDescription, Me.colGLDebit, Me.colGLCredit})
        Me.dgGL.CurrentCell = Nothing
        Me.dgGL.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgGL.CustomDraw = False
        Me.dgGL.CustomSort = False
        Me.dgGL.DisableColumnChanging = False
        Me.dgGL.DisableReorder = False
        Me.dgGL.ExtraViewSettingsString = ""
        Me.dgGL.Location = New System.Drawing.Point(6, 22)
        Me.dgGL.MultiSelect = False
        Me.dgGL.Name = "dgGL"
        Me.dgGL.ReadOnly = False
        Me.dgGL.RowHeadersVisible = False
        Me.dgGL.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgGL.Rows = CType(resources.GetObject("dgGL.Rows"), System.Collections.ArrayList)
        Me.dgGL.RowsDefaultCellStyle = Nothing
        Me.dgGL.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgGL.SelectionMode = True
        Me.dgGL.ShowEditingIcon = False
        Me.dgGL.Size = New System.Drawing.Size(528, 80)
        Me.dgGL.TabIndex = 11
        Me.dgGL.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Account"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "Cost Center"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 70
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLDescription
        '
        Me.colGLDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLDescription.HeaderText = "Description"
        Me.colGLDescription.MinimumWidth = 100
        Me.colGLDescription.Name = "colGLDescription"
        Me.colGLDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLDebit
        '
        Me.colGLDebit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLDebit.HeaderText = "Debit"
        Me.colGLDebit.Name = "colGLDebit"
        Me.colGLDebit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLCredit
        '
        Me.colGLCredit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLCredit.HeaderText = "Credit"
        Me.colGLCredit.Name = "colGLCredit"
        Me.colGLCredit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lblNA
        '
        Me.lblNA.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblNA.Appearance.Options.UseBackColor = True
        Me.lblNA.Location = New System.Drawing.Point(90, 76)
        Me.lblNA.Name = "lblNA"
        Me.lblNA.Size = New System.Drawing.Size(18, 13)
        Me.lblNA.TabIndex = 22
        Me.lblNA.Text = "N/A"
        Me.lblNA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgPayments
        '
        Me.dgPayments.AllowGridPopupMenu = True
        Me.dgPayments.AllowUserToAddRows = False
        Me.dgPayments.AllowUserToDeleteRows = False
        Me.dgPayments.AllowUserToEditRows = False
        Me.dgPayments.AllowUserToOrderColumns = False
        Me.dgPayments.AllowUserToResizeColumns = False
        Me.dgPayments.AllowUserToResizeRows = False
        Me.dgPayments.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgPayments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPayments.AutoSelectFirstRow = True
        Me.dgPayments.AutoSizeColumnsMode = Nothing
        Me.dgPayments.BackGroundColor = System.Drawing.Color.Empty
        Me.dgPayments.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgPayments.Cells = Nothing
        Me.dgPayments.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgPayments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgPayments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.Column2, Me.Column1, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn12, Me.Column4})
        Me.dgPayments.CurrentCell = Nothing
        Me.dgPayments.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgPayments.CustomDraw = False
        Me.dgPayments.CustomSort = False
        Me.dgPayments.DisableColumnChanging = False
        Me.dgPayments.DisableReorder = False
        Me.dgPayments.ExtraViewSettingsString = ""
        Me.dgPayments.Location = New System.Drawing.Point(6, 22)
        Me.dgPayments.MultiSelect = False
        Me.dgPayments.Name = "dgPayments"
        Me.dgPayments.ReadOnly = False
        Me.dgPayments.RowHeadersVisible = False
        Me.dgPayments.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgPayments.Rows = CType(resources.GetObject("dgPayments.Rows"), System.Collections.ArrayList)
        Me.dgPayments.RowsDefaultCellStyle = Nothing
        Me.dgPayments.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgPayments.SelectionMode = True
        Me.dgPayments.ShowEditingIcon = False
        Me.dgPayments.Size = New System.Drawing.Size(528, 95)
        Me.dgPayments.TabIndex = 23
        Me.dgPayments.ViewSettingsFolderName = "Caliber"
        Me.dgPayments.Visible = False
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.HeaderText = "Posting Date"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 85
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Description"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Payment Type"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn10.HeaderText = "Amount"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn12.HeaderText = "Applied"
        Me.DataGridViewTextBoxColumn12.MinimumWidth = 49
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column4.HeaderText = ""
        Me.Column4.Name = "Column4"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.Options.UseBackColor = True
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Appearance.Options.UseTextOptions = True
        Me.lblMessage.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblMessage.Location = New System.Drawing.Point(344, 58)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(0, 16)
        Me.lblMessage.TabIndex = 24
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgReverse
        '
        Me.dgReverse.AllowGridPopupMenu = True
        Me.dgReverse.AllowUserToAddRows = False
        Me.dgReverse.AllowUserToDeleteRows = False
        Me.dgReverse.AllowUserToEditRows = False
        Me.dgReverse.AllowUserToOrderColumns = False
        Me.dgReverse.AllowUserToResizeColumns = False
        Me.dgReverse.AllowUserToResizeRows = False
        Me.dgReverse.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgReverse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgReverse.AutoSelectFirstRow = True
        Me.dgReverse.AutoSizeColumnsMode = Nothing
        Me.dgReverse.BackGroundColor = System.Drawing.Color.Empty
        Me.dgReverse.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgReverse.Cells = Nothing
        Me.dgReverse.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgReverse.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgReverse.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn11, Me.Column6, Me.DataGridViewTextBoxColumn14})
        Me.dgReverse.CurrentCell = Nothing
        Me.dgReverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgReverse.CustomDraw = False
        Me.dgReverse.CustomSort = False
        Me.dgReverse.DisableColumnChanging = False
        Me.dgReverse.DisableReorder = False
        Me.dgReverse.ExtraViewSettingsString = ""
        Me.dgReverse.Location = New System.Drawing.Point(6, 22)
        Me.dgReverse.MultiSelect = False
        Me.dgReverse.Name = "dgReverse"
        Me.dgReverse.ReadOnly = False
        Me.dgReverse.RowHeadersVisible = False
        Me.dgReverse.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgReverse.Rows = CType(resources.GetObject("dgReverse.Rows"), System.Collections.ArrayList)
        Me.dgReverse.RowsDefaultCellStyle = Nothing
        Me.dgReverse.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgReverse.SelectionMode = True
        Me.dgReverse.ShowEditingIcon = False
        Me.dgReverse.Size = New System.Drawing.Size(528, 103)
        Me.dgReverse.TabIndex = 25
        Me.dgReverse.ViewSettingsFolderName = "Caliber"
        Me.dgReverse.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "Posting Date"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 85
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn8.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Amount"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column6.HeaderText = "Relationship"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'llChange
        '
        Me.llChange.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llChange.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llChange.Appearance.Options.UseBackColor = True
        Me.llChange.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llChange.LinkColor = System.Drawing.Color.Empty
        Me.llChange.Location = New System.Drawing.Point(324, 6)
        Me.llChange.Name = "llChange"
        Me.llChange.Size = New System.Drawing.Size(99, 13)
        Me.llChange.TabIndex = 26
        Me.llChange.TabStop = True
        Me.llChange.Text = "View Change History"
        Me.llChange.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llViewInvoice
        '
        Me.llViewInvoice.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llViewInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llViewInvoice.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llViewInvoice.Appearance.Options.UseBackColor = True
        Me.llViewInvoice.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llViewInvoice.LinkColor = System.Drawing.Color.Empty
        Me.llViewInvoice.Location = New System.Drawing.Point(469, 102)
        Me.llViewInvoice.Name = "llViewInvoice"
        Me.llViewInvoice.Size = New System.Drawing.Size(60, 13)
        Me.llViewInvoice.TabIndex = 27
        Me.llViewInvoice.TabStop = True
        Me.llViewInvoice.Text = "View Invoice"
        Me.llViewInvoice.Visible = False
        Me.llViewInvoice.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Horizontal = False
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 177)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.llViewInterestSummary)
        Me.SplitContainer1.Panel1.Controls.Add(Me.llChange)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgInterestApplied)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgReverse)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgApplication)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgPayments)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPayments)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgGL)
        Me.SplitContainer1.Size = New System.Drawing.Size(537, 242)
        Me.SplitContainer1.SplitterPosition = 121
        Me.SplitContainer1.TabIndex = 28
        '
        'llViewInterestSummary
        '
        Me.llViewInterestSummary.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llViewInterestSummary.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llViewInterestSummary.Appearance.Options.UseBackColor = True
        Me.llViewInterestSummary.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llViewInterestSummary.LinkColor = System.Drawing.Color.Empty
        Me.llViewInterestSummary.Location = New System.Drawing.Point(197, 6)
        Me.llViewInterestSummary.Name = "llViewInterestSummary"
        Me.llViewInterestSummary.Size = New System.Drawing.Size(107, 13)
        Me.llViewInterestSummary.TabIndex = 27
        Me.llViewInterestSummary.TabStop = True
        Me.llViewInterestSummary.Text = "View Interest Charges"
        Me.llViewInterestSummary.Visible = False
        Me.llViewInterestSummary.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'dgInterestApplied
        '
        Me.dgInterestApplied.AllowGridPopupMenu = True
        Me.dgInterestApplied.AllowUserToAddRows = False
        Me.dgInterestApplied.AllowUserToDeleteRows = False
        Me.dgInterestApplied.AllowUserToEditRows = False
        Me.dgInterestApplied.AllowUserToOrderColumns = False
        Me.dgInterestApplied.AllowUserToResizeColumns = False
        Me.dgInterestApplied.AllowUserToResizeRows = False
        Me.dgInterestApplied.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgInterestApplied.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgInterestApplied.AutoSelectFirstRow = True
        Me.dgInterestApplied.AutoSizeColumnsMode = Nothing
        Me.dgInterestApplied.BackGroundColor = System.Drawing.Color.Empty
        Me.dgInterestApplied.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgInterestApplied.Cells = Nothing
        Me.dgInterestApplied.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgInterestApplied.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgInterestApplied.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn6, Me.colIAmount, Me.colIBalance, Me.colInterest})
        Me.dgInterestApplied.CurrentCell = Nothing
        Me.dgInterestApplied.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgInterestApplied.CustomDraw = False
        Me.dgInterestApplied.CustomSort = False
        Me.dgInterestApplied.DisableColumnChanging = False
        Me.dgInterestApplied.DisableReorder = False
        Me.dgInterestApplied.ExtraViewSettingsString = ""
        Me.dgInterestApplied.Location = New System.Drawing.Point(6, 22)
        Me.dgInterestApplied.MultiSelect = False
        Me.dgInterestApplied.Name = "dgInterestApplied"
        Me.dgInterestApplied.ReadOnly = False
        Me.dgInterestApplied.RowHeadersVisible = False
        Me.dgInterestApplied.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgInterestApplied.Rows = CType(resources.GetObject("dgInterestApplied.Rows"), System.Collections.ArrayList)
        Me.dgInterestApplied.RowsDefaultCellStyle = Nothing
        Me.dgInterestApplied.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgInterestApplied.SelectionMode = True
        Me.dgInterestApplied.ShowEditingIcon = False
        Me.dgInterestApplied.Size = New System.Drawing.Size(528, 103)
        Me.dgInterestApplied.TabIndex = 28
        Me.dgInterestApplied.ViewSettingsFolderName = "Caliber"
        Me.dgInterestApplied.Visible = False
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.HeaderText = "Posting Date"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 85
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colIAmount
        '
        Me.colIAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colIAmount.HeaderText = "Amount"
        Me.colIAmount.Name = "colIAmount"
        Me.colIAmount.ReadOnly = True
        Me.colIAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colIBalance
        '
        Me.colIBalance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colIBalance.HeaderText = "Balance"
        Me.colIBalance.Name = "colIBalance"
        Me.colIBalance.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colInterest
        '
        Me.colInterest.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colInterest.HeaderText = "Interest"
        Me.colInterest.Name = "colInterest"
        Me.colInterest.ReadOnly = True
        Me.colInterest.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'llViewBatch
        '
        Me.llViewBatch.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llViewBatch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llViewBatch.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llViewBatch.Appearance.Options.UseBackColor = True
        Me.llViewBatch.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llViewBatch.LinkColor = System.Drawing.Color.Empty
        Me.llViewBatch.Location = New System.Drawing.Point(475, 102)
        Me.llViewBatch.Name = "llViewBatch"
        Me.llViewBatch.Size = New System.Drawing.Size(52, 13)
        Me.llViewBatch.TabIndex = 29
        Me.llViewBatch.TabStop = True
        Me.llViewBatch.Text = "View Batch"
        Me.llViewBatch.Visible = False
        Me.llViewBatch.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'chkACH
        '
        Me.chkACH.AutoCheck = False
        Me.chkACH.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.Enabled = False
        Me.chkACH.Location = New System.Drawing.Point(210, 9)
        Me.chkACH.Name = "chkACH"
        Me.chkACH.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkACH.Properties.Appearance.Options.UseBackColor = True
        Me.chkACH.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACH.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACH.Properties.Caption = "ACH"
        Me.chkACH.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACH.Size = New System.Drawing.Size(48, 19)
        Me.chkACH.TabIndex = 30
        Me.chkACH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.UseVisualStyleBackColor = False
        '
        'chkShowReversal
        '
        Me.chkShowReversal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowReversal.AutoCheck = False
        Me.chkShowReversal.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowReversal.Location = New System.Drawing.Point(9, 429)
        Me.chkShowReversal.Name = "chkShowReversal"
        Me.chkShowReversal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowReversal.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowReversal.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowReversal.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowReversal.Properties.Caption = "Show reversal on ledger"
        Me.chkShowReversal.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowReversal.Size = New System.Drawing.Size(150, 19)
        Me.chkShowReversal.TabIndex = 31
        Me.chkShowReversal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowReversal.UseVisualStyleBackColor = False
        '
        'btnViewCheck
        '
        Me.btnViewCheck.Appearance.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewCheck.Appearance.Options.UseFont = True
        Me.btnViewCheck.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewCheck.ImageKey = ""
        Me.btnViewCheck.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnViewCheck.Location = New System.Drawing.Point(212, 73)
        Me.btnViewCheck.Name = "btnViewCheck"
        Me.btnViewCheck.Size = New System.Drawing.Size(69, 20)
        Me.btnViewCheck.TabIndex = 32
        Me.btnViewCheck.Text = "VIEW CHECK"
        Me.btnViewCheck.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewCheck.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewCheck.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnViewCheck.UseVisualStyleBackColor = False
        Me.btnViewCheck.Visible = False
        '
        'btnApplicationTimeline
        '
        Me.btnApplicationTimeline.Appearance.Font = New System.Drawing.Font("Segoe UI", 7.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplicationTimeline.Appearance.Options.UseFont = True
        Me.btnApplicationTimeline.Appearance.Options.UseTextOptions = True
        Me.btnApplicationTimeline.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.btnApplicationTimeline.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApplicationTimeline.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplicationTimeline.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApplicationTimeline.ImageKey = ""
        Me.btnApplicationTimeline.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnApplicationTimeline.Location = New System.Drawing.Point(4, 137)
        Me.btnApplicationTimeline.Name = "btnApplicationTimeline"
        Me.btnApplicationTimeline.Size = New System.Drawing.Size(74, 37)
        Me.btnApplicationTimeline.TabIndex = 33
        Me.btnApplicationTimeline.Text = "Application Timeline"
        Me.btnApplicationTimeline.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnApplicationTimeline.TextAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.btnApplicationTimeline.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnApplicationTimeline.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 0
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.ImageUri.Uri = "Close;Size16x16"
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(463, 423)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'frmViewARTransactionRecord
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(546, 456)
        Me.Controls.Add(Me.btnApplicationTimeline)
        Me.Controls.Add(Me.btnViewCheck)
        Me.Controls.Add(Me.chkShowReversal)
        Me.Controls.Add(Me.chkACH)
        Me.Controls.Add(Me.llViewBatch)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.llViewInvoice)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblNA)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.txtBalanceDue)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtRefNumber)
        Me.Controls.Add(Me.txtPostingCode)
        Me.Controls.Add(Me.txtPostingDate)
        Me.Controls.Add(Me.txtDateCreated)
        Me.Controls.Add(Me.txtPaymentType)
        Me.Controls.Add(Me.lblBalanceDue)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewARTransactionRecord"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " View AR Transaction Record"
        CType(Me.txtPaymentType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateCreated.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostingCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBalanceDue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgApplication, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgGL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgReverse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgInterestApplied, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowReversal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowReversal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnViewCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnApplicationTimeline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
