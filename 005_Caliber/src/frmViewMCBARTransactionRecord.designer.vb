<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewMCBARTransactionRecord
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewMCBARTransactionRecord))
        Me.Label1 = New ControlsLib.DJLabel()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.Label3 = New ControlsLib.DJLabel()
        Me.Label4 = New ControlsLib.DJLabel()
        Me.Label5 = New ControlsLib.DJLabel()
        Me.Label6 = New ControlsLib.DJLabel()
        Me.Label7 = New ControlsLib.DJLabel()
        Me.lblBalanceDue = New ControlsLib.DJLabel()
        Me.txtPaymentType = New ControlsLib.DJTextBox()
        Me.txtDateCreated = New ControlsLib.DJTextBox()
        Me.txtPostingDate = New ControlsLib.DJTextBox()
        Me.txtTransactionType = New ControlsLib.DJTextBox()
        Me.txtRefNumber = New ControlsLib.DJTextBox()
        Me.txtDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.txtOpenAmount = New ControlsLib.DJTextBox()
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalanceDue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApply = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApplicationDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCreateDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgCorporateGeneralLedgerEntries = New ControlsLib.DJDataGridView()
        Me.dgClientGeneralLedgerEntries = New ControlsLib.DJDataGridView()
        Me.dgLineItems = New ControlsLib.DJDataGridView()
        Me.tabControlTransactionItems = New DevExpress.XtraTab.XtraTabControl()
        Me.tabLineItems = New DevExpress.XtraTab.XtraTabPage()
        Me.tabCorporateGeneralEntries = New DevExpress.XtraTab.XtraTabPage()
        Me.tabClientGeneralEntries = New DevExpress.XtraTab.XtraTabPage()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1cl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3cl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5cl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLDescriptioncl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLDebit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLDebitcl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLCredit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGLCreditcl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblNA = New ControlsLib.DJLabel()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblMessage = New ControlsLib.DJLabel()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDescriptionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvLongDescriptionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvExpenseGLAccountColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvExtendedPriceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCostCenterColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvQuantityColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvUnitOfMeasureColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvUnitPriceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1099ItemColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvAdjustmentColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvWorkOrderNumColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvPostingDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvVendorCreditColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvManualVendorCreditColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvRentalAddressColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvPostingCodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.llViewInvoice = New ControlsLib.DJLinkLabel()
        Me.llViewPayment = New ControlsLib.DJLinkLabel()
        Me.SplitContainer1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInterest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.llViewBatch = New ControlsLib.DJLinkLabel()
        Me.btnClose = New ControlsLib.DJButton()
        Me.pbMain = New System.Windows.Forms.PictureBox()
        CType(Me.txtPaymentType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateCreated.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTransactionType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOpenAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgCorporateGeneralLedgerEntries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgClientGeneralLedgerEntries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgLineItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabControlTransactionItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControlTransactionItems.SuspendLayout()
        Me.tabCorporateGeneralEntries.SuspendLayout()
        Me.tabClientGeneralEntries.SuspendLayout()
        Me.tabLineItems.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label3.Text = "Transaction Type:"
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
        Me.Label6.Location = New System.Drawing.Point(555, 9)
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
        'lblBalanceDue
        '
        Me.lblBalanceDue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBalanceDue.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceDue.Appearance.Options.UseBackColor = True
        Me.lblBalanceDue.Location = New System.Drawing.Point(555, 31)
        Me.lblBalanceDue.Name = "lblBalanceDue"
        Me.lblBalanceDue.Size = New System.Drawing.Size(63, 13)
        Me.lblBalanceDue.TabIndex = 8
        Me.lblBalanceDue.Text = "Balance Due:"
        Me.lblBalanceDue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPaymentType
        '
        Me.txtPaymentType.AcceptsReturn = False
        Me.txtPaymentType.AutoCompleteCustomSource = Nothing
        Me.txtPaymentType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPaymentType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPaymentType.Location = New System.Drawing.Point(96, 73)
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
        Me.txtDateCreated.Location = New System.Drawing.Point(96, 6)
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
        Me.txtPostingDate.Location = New System.Drawing.Point(96, 28)
        Me.txtPostingDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPostingDate.Name = "txtPostingDate"
        Me.txtPostingDate.PasswordChar = ""
        Me.txtPostingDate.Properties.ReadOnly = True
        Me.txtPostingDate.ShortCutsEnabled = False
        Me.txtPostingDate.Size = New System.Drawing.Size(116, 20)
        Me.txtPostingDate.TabIndex = 3
        Me.txtPostingDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtTransactionType
        '
        Me.txtTransactionType.AcceptsReturn = False
        Me.txtTransactionType.AutoCompleteCustomSource = Nothing
        Me.txtTransactionType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTransactionType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTransactionType.Location = New System.Drawing.Point(96, 51)
        Me.txtTransactionType.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTransactionType.Name = "txtTransactionType"
        Me.txtTransactionType.PasswordChar = ""
        Me.txtTransactionType.Properties.ReadOnly = True
        Me.txtTransactionType.ShortCutsEnabled = False
        Me.txtTransactionType.Size = New System.Drawing.Size(116, 20)
        Me.txtTransactionType.TabIndex = 4
        Me.txtTransactionType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtRefNumber
        '
        Me.txtRefNumber.AcceptsReturn = False
        Me.txtRefNumber.AutoCompleteCustomSource = Nothing
        Me.txtRefNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRefNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRefNumber.Location = New System.Drawing.Point(96, 95)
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
        Me.txtDescription.Location = New System.Drawing.Point(96, 118)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Properties.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(640, 51)
        Me.txtDescription.TabIndex = 7
        '
        'txtOpenAmount
        '
        Me.txtOpenAmount.AcceptsReturn = False
        Me.txtOpenAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpenAmount.AutoCompleteCustomSource = Nothing
        Me.txtOpenAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOpenAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOpenAmount.Location = New System.Drawing.Point(620, 28)
        Me.txtOpenAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOpenAmount.Name = "txtOpenAmount"
        Me.txtOpenAmount.PasswordChar = ""
        Me.txtOpenAmount.Properties.ReadOnly = True
        Me.txtOpenAmount.ShortCutsEnabled = False
        Me.txtOpenAmount.Size = New System.Drawing.Size(77, 20)
        Me.txtOpenAmount.TabIndex = 9
        Me.txtOpenAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = False
        Me.txtAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAmount.AutoCompleteCustomSource = Nothing
        Me.txtAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAmount.Location = New System.Drawing.Point(620, 6)
        Me.txtAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.PasswordChar = ""
        Me.txtAmount.Properties.ReadOnly = True
        Me.txtAmount.ShortCutsEnabled = False
        Me.txtAmount.Size = New System.Drawing.Size(77, 20)
        Me.txtAmount.TabIndex = 8
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle1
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "C2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle2
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBalanceDue
        '
        Me.colBalanceDue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colBalanceDue.DefaultCellStyle = DataGridViewCellStyle3
        Me.colBalanceDue.HeaderText = "Balance"
        Me.colBalanceDue.MinimumWidth = 53
        Me.colBalanceDue.Name = "colBalanceDue"
        Me.colBalanceDue.ReadOnly = True
        Me.colBalanceDue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colApply
        '
        Me.colApply.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "C2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.colApply.DefaultCellStyle = DataGridViewCellStyle9
        Me.colApply.HeaderText = "Applied"
        Me.colApply.MinimumWidth = 49
        Me.colApply.Name = "colApply"
        Me.colApply.ReadOnly = True
        Me.colApply.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colApplicationDate
        '
        Me.colApplicationDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Format = "d"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.colApplicationDate.DefaultCellStyle = DataGridViewCellStyle10
        Me.colApplicationDate.HeaderText = "Applied Date"
        Me.colApplicationDate.Name = "colApplicationDate"
        Me.colApplicationDate.ReadOnly = True
        Me.colApplicationDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colApplicationDate.Width = 85
        '
        'colCreateDate
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.Format = "d"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.colCreateDate.DefaultCellStyle = DataGridViewCellStyle11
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
        'dgCorporateGeneralLedgerEntries
        '
        Me.dgCorporateGeneralLedgerEntries.AllowGridPopupMenu = True
        Me.dgCorporateGeneralLedgerEntries.AllowUserToAddRows = False
        Me.dgCorporateGeneralLedgerEntries.AllowUserToDeleteRows = False
        Me.dgCorporateGeneralLedgerEntries.AllowUserToEditRows = False
        Me.dgCorporateGeneralLedgerEntries.AllowUserToOrderColumns = False
        Me.dgCorporateGeneralLedgerEntries.AllowUserToResizeColumns = False
        Me.dgCorporateGeneralLedgerEntries.AllowUserToResizeRows = False
        Me.dgCorporateGeneralLedgerEntries.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgCorporateGeneralLedgerEntries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCorporateGeneralLedgerEntries.AutoSelectFirstRow = True
        Me.dgCorporateGeneralLedgerEntries.AutoSizeColumnsMode = Nothing
        Me.dgCorporateGeneralLedgerEntries.BackGroundColor = System.Drawing.Color.Empty
        Me.dgCorporateGeneralLedgerEntries.CellBorderStyle = Nothing
        Me.dgCorporateGeneralLedgerEntries.Cells = Nothing
        Me.dgCorporateGeneralLedgerEntries.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgCorporateGeneralLedgerEntries.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgCorporateGeneralLedgerEntries.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn5, Me.colGLDescription, Me.colGLDebit, Me.colGLCredit})
        Me.dgCorporateGeneralLedgerEntries.CurrentCell = Nothing
        Me.dgCorporateGeneralLedgerEntries.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgCorporateGeneralLedgerEntries.CustomDraw = False
        Me.dgCorporateGeneralLedgerEntries.CustomSort = False
        Me.dgCorporateGeneralLedgerEntries.DisableColumnChanging = False
        Me.dgCorporateGeneralLedgerEntries.DisableReorder = False
        Me.dgCorporateGeneralLedgerEntries.ExtraViewSettingsString = ""
        Me.dgCorporateGeneralLedgerEntries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCorporateGeneralLedgerEntries.MultiSelect = False
        Me.dgCorporateGeneralLedgerEntries.Name = "dgCorporateGeneralLedgerEntries"
        Me.dgCorporateGeneralLedgerEntries.ReadOnly = False
        Me.dgCorporateGeneralLedgerEntries.RowHeadersVisible = False
        Me.dgCorporateGeneralLedgerEntries.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgCorporateGeneralLedgerEntries.Rows = CType(resources.GetObject("dgCorporateGeneralLedgerEntries.Rows"), System.Collections.ArrayList)
        Me.dgCorporateGeneralLedgerEntries.RowsDefaultCellStyle = Nothing
        Me.dgCorporateGeneralLedgerEntries.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgCorporateGeneralLedgerEntries.SelectionMode = True
        Me.dgCorporateGeneralLedgerEntries.ShowEditingIcon = False
        Me.dgCorporateGeneralLedgerEntries.Size = New System.Drawing.Size(725, 131)
        Me.dgCorporateGeneralLedgerEntries.TabIndex = 11
        Me.dgCorporateGeneralLedgerEntries.ViewSettingsFolderName = "Caliber"
        '
        'dgClientGeneralLedgerEntries
        '
        Me.dgClientGeneralLedgerEntries.AllowGridPopupMenu = True
        Me.dgClientGeneralLedgerEntries.AllowUserToAddRows = False
        Me.dgClientGeneralLedgerEntries.AllowUserToDeleteRows = False
        Me.dgClientGeneralLedgerEntries.AllowUserToEditRows = False
        Me.dgClientGeneralLedgerEntries.AllowUserToOrderColumns = False
        Me.dgClientGeneralLedgerEntries.AllowUserToResizeColumns = False
        Me.dgClientGeneralLedgerEntries.AllowUserToResizeRows = False
        Me.dgClientGeneralLedgerEntries.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgClientGeneralLedgerEntries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgClientGeneralLedgerEntries.AutoSelectFirstRow = True
        Me.dgClientGeneralLedgerEntries.AutoSizeColumnsMode = Nothing
        Me.dgClientGeneralLedgerEntries.BackGroundColor = System.Drawing.Color.Empty
        Me.dgClientGeneralLedgerEntries.CellBorderStyle = Nothing
        Me.dgClientGeneralLedgerEntries.Cells = Nothing
        Me.dgClientGeneralLedgerEntries.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgClientGeneralLedgerEntries.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgClientGeneralLedgerEntries.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1cl, Me.DataGridViewTextBoxColumn3cl, Me.DataGridViewTextBoxColumn5cl, Me.colGLDescriptioncl, Me.colGLDebitcl, Me.colGLCreditcl})
        Me.dgClientGeneralLedgerEntries.CurrentCell = Nothing
        Me.dgClientGeneralLedgerEntries.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgClientGeneralLedgerEntries.CustomDraw = False
        Me.dgClientGeneralLedgerEntries.CustomSort = False
        Me.dgClientGeneralLedgerEntries.DisableColumnChanging = False
        Me.dgClientGeneralLedgerEntries.DisableReorder = False
        Me.dgClientGeneralLedgerEntries.ExtraViewSettingsString = ""
        Me.dgClientGeneralLedgerEntries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgClientGeneralLedgerEntries.MultiSelect = False
        Me.dgClientGeneralLedgerEntries.Name = "dgClientGeneralLedgerEntries"
        Me.dgClientGeneralLedgerEntries.ReadOnly = False
        Me.dgClientGeneralLedgerEntries.RowHeadersVisible = False
        Me.dgClientGeneralLedgerEntries.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgClientGeneralLedgerEntries.Rows = CType(resources.GetObject("dgClientGeneralLedgerEntries.Rows"), System.Collections.ArrayList)
        Me.dgClientGeneralLedgerEntries.RowsDefaultCellStyle = Nothing
        Me.dgClientGeneralLedgerEntries.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgClientGeneralLedgerEntries.SelectionMode = True
        Me.dgClientGeneralLedgerEntries.ShowEditingIcon = False
        Me.dgClientGeneralLedgerEntries.Size = New System.Drawing.Size(725, 131)
        Me.dgClientGeneralLedgerEntries.TabIndex = 25
        Me.dgClientGeneralLedgerEntries.ViewSettingsFolderName = "Caliber"
        '
        'dgLineItems
        '
        Me.dgLineItems.AllowGridPopupMenu = True
        Me.dgLineItems.AllowUserToAddRows = False
        Me.dgLineItems.AllowUserToDeleteRows = False
        Me.dgLineItems.AllowUserToEditRows = False
        Me.dgLineItems.AllowUserToResizeColumns = False
        Me.dgLineItems.AllowUserToOrderColumns = False
        Me.dgLineItems.AllowUserToResizeRows = False
        Me.dgLineItems.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgLineItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgLineItems.AutoSelectFirstRow = True
        Me.dgLineItems.AutoSizeColumnsMode = Nothing
        Me.dgLineItems.BackGroundColor = System.Drawing.Color.Empty
        Me.dgLineItems.CellBorderStyle = Nothing
        Me.dgLineItems.Cells = Nothing
        Me.dgLineItems.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgLineItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgLineItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvDescriptionColumn, Me.dgvLongDescriptionColumn, Me.dgvExpenseGLAccountColumn, Me.dgvExtendedPriceColumn, Me.dgvCostCenterColumn, Me.dgvQuantityColumn, Me.dgvUnitOfMeasureColumn, Me.dgvUnitPriceColumn, Me.dgv1099ItemColumn, Me.dgvAdjustmentColumn, Me.dgvPostingDateColumn, Me.dgvVendorCreditColumn, Me.dgvManualVendorCreditColumn, Me.dgvRentalAddressColumn, Me.dgvPostingCodeColumn})
        Me.dgLineItems.CurrentCell = Nothing
        Me.dgLineItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgLineItems.CustomDraw = False
        Me.dgLineItems.CustomSort = False
        Me.dgLineItems.DisableColumnChanging = False
        Me.dgLineItems.DisableReorder = False
        Me.dgLineItems.ExtraViewSettingsString = ""
        Me.dgLineItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLineItems.MultiSelect = False
        Me.dgLineItems.Name = "dgLineItems"
        Me.dgLineItems.ReadOnly = False
        Me.dgLineItems.RowHeadersVisible = False
        Me.dgLineItems.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgLineItems.Rows = CType(resources.GetObject("dgLineItems.Rows"), System.Collections.ArrayList)
        Me.dgLineItems.RowsDefaultCellStyle = Nothing
        Me.dgLineItems.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgLineItems.SelectionMode = True
        Me.dgLineItems.ShowEditingIcon = False
        Me.dgLineItems.Size = New System.Drawing.Size(725, 131)
        Me.dgLineItems.TabIndex = 11
        Me.dgLineItems.ViewSettingsFolderName = "Caliber"
        '
        'tabControlTransactionItems
        '
        Me.tabControlTransactionItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControlTransactionItems.Location = New System.Drawing.Point(6, 0)
        Me.tabControlTransactionItems.Name = "tabControlTransactionItems"
        Me.tabControlTransactionItems.SelectedTabPage = Me.tabCorporateGeneralEntries
        Me.tabControlTransactionItems.Size = New System.Drawing.Size(730, 281)
        Me.tabControlTransactionItems.TabIndex = 13
        Me.tabControlTransactionItems.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabCorporateGeneralEntries})
        '
        'tabLineItems
        '
        Me.tabLineItems.Controls.Add(Me.dgLineItems)
        Me.tabLineItems.Name = "tabLineItems"
        Me.tabLineItems.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLineItems.Text = "Line Items"
        Me.tabLineItems.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'tabCorporateGeneralEntries
        '
        Me.tabCorporateGeneralEntries.Controls.Add(Me.dgCorporateGeneralLedgerEntries)
        Me.tabCorporateGeneralEntries.Name = "tabCorporateGeneralEntries"
        Me.tabCorporateGeneralEntries.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCorporateGeneralEntries.Size = New System.Drawing.Size(424, 266)
        Me.tabCorporateGeneralEntries.Text = "Corporate General Ledger"
        Me.tabCorporateGeneralEntries.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'tabClientGeneralEntries
        '
        Me.tabClientGeneralEntries.Controls.Add(Me.dgClientGeneralLedgerEntries)
        Me.tabClientGeneralEntries.Name = "tabClientGeneralEntries"
        Me.tabClientGeneralEntries.Padding = New System.Windows.Forms.Padding(3)
        Me.tabClientGeneralEntries.Size = New System.Drawing.Size(424, 266)
        Me.tabClientGeneralEntries.Text = "Client General Ledger"
        Me.tabClientGeneralEntries.Dock = System.Windows.Forms.DockStyle.Fill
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
        'DataGridViewTextBoxColumn1cl
        '
        Me.DataGridViewTextBoxColumn1cl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1cl.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn1cl.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn1cl.Name = "DataGridViewTextBoxColumn1cl"
        Me.DataGridViewTextBoxColumn1cl.ReadOnly = True
        Me.DataGridViewTextBoxColumn1cl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        'DataGridViewTextBoxColumn3cl
        '
        Me.DataGridViewTextBoxColumn3cl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3cl.HeaderText = "Account"
        Me.DataGridViewTextBoxColumn3cl.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn3cl.Name = "DataGridViewTextBoxColumn3cl"
        Me.DataGridViewTextBoxColumn3cl.ReadOnly = True
        Me.DataGridViewTextBoxColumn3cl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        'DataGridViewTextBoxColumn5cl
        '
        Me.DataGridViewTextBoxColumn5cl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5cl.HeaderText = "Cost Center"
        Me.DataGridViewTextBoxColumn5cl.MinimumWidth = 70
        Me.DataGridViewTextBoxColumn5cl.Name = "DataGridViewTextBoxColumn5cl"
        Me.DataGridViewTextBoxColumn5cl.ReadOnly = True
        Me.DataGridViewTextBoxColumn5cl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLDescription
        '
        Me.colGLDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLDescription.HeaderText = "Description"
        Me.colGLDescription.MinimumWidth = 100
        Me.colGLDescription.Name = "colGLDescription"
        Me.colGLDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLDescriptioncl
        '
        Me.colGLDescriptioncl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLDescriptioncl.HeaderText = "Description"
        Me.colGLDescriptioncl.MinimumWidth = 100
        Me.colGLDescriptioncl.Name = "colGLDescriptioncl"
        Me.colGLDescriptioncl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLDebit
        '
        Me.colGLDebit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLDebit.HeaderText = "Debit"
        Me.colGLDebit.Name = "colGLDebit"
        Me.colGLDebit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLDebitcl
        '
        Me.colGLDebitcl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLDebitcl.HeaderText = "Debit"
        Me.colGLDebitcl.Name = "colGLDebitcl"
        Me.colGLDebitcl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLCredit
        '
        Me.colGLCredit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLCredit.HeaderText = "Credit"
        Me.colGLCredit.Name = "colGLCredit"
        Me.colGLCredit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGLCreditcl
        '
        Me.colGLCreditcl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGLCreditcl.HeaderText = "Credit"
        Me.colGLCreditcl.Name = "colGLCreditcl"
        Me.colGLCreditcl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "ClosePreviewHS.bmp")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "red.bmp")
        Me.ImageList1.Images.SetKeyName(1, "yellow.bmp")
        Me.ImageList1.Images.SetKeyName(2, "green.bmp")
        '
        'lblNA
        '
        Me.lblNA.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblNA.Appearance.Options.UseBackColor = True
        Me.lblNA.Location = New System.Drawing.Point(96, 76)
        Me.lblNA.Name = "lblNA"
        Me.lblNA.Size = New System.Drawing.Size(18, 13)
        Me.lblNA.TabIndex = 22
        Me.lblNA.Text = "N/A"
        Me.lblNA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.lblMessage.Location = New System.Drawing.Point(580, 58)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(0, 16)
        Me.lblMessage.TabIndex = 24
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'dgvDescriptionColumn
        '
        Me.dgvDescriptionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvDescriptionColumn.HeaderText = "Description"
        Me.dgvDescriptionColumn.Name = "dgvDescriptionColumn"
        Me.dgvDescriptionColumn.ReadOnly = True
        Me.dgvDescriptionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvLongDescriptionColumn
        '
        Me.dgvLongDescriptionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvLongDescriptionColumn.HeaderText = "Long Description"
        Me.dgvLongDescriptionColumn.Name = "dgvLongDescriptionColumn"
        Me.dgvLongDescriptionColumn.ReadOnly = True
        Me.dgvLongDescriptionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvExpenseGLAccountColumn
        '
        Me.dgvExpenseGLAccountColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvExpenseGLAccountColumn.HeaderText = "Expense GL Account"
        Me.dgvExpenseGLAccountColumn.Name = "dgvExpenseGLAccountColumn"
        Me.dgvExpenseGLAccountColumn.ReadOnly = True
        Me.dgvExpenseGLAccountColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvExtendedPriceColumn
        '
        Me.dgvExtendedPriceColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvExtendedPriceColumn.HeaderText = "Amount"
        Me.dgvExtendedPriceColumn.Name = "dgvExtendedPriceColumn"
        Me.dgvExtendedPriceColumn.ReadOnly = True
        Me.dgvExtendedPriceColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvCostCenterColumn
        '
        Me.dgvCostCenterColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvCostCenterColumn.HeaderText = "Cost Center"
        Me.dgvCostCenterColumn.Name = "dgvCostCenterColumn"
        Me.dgvCostCenterColumn.ReadOnly = True
        Me.dgvCostCenterColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvQuantityColumn
        '
        Me.dgvQuantityColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvQuantityColumn.HeaderText = "Quantity"
        Me.dgvQuantityColumn.Name = "dgvQuantityColumn"
        Me.dgvQuantityColumn.ReadOnly = True
        Me.dgvQuantityColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvUnitOfMeasureColumn
        '
        Me.dgvUnitOfMeasureColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvUnitOfMeasureColumn.HeaderText = "Unit of Measure"
        Me.dgvUnitOfMeasureColumn.Name = "dgvUnitOfMeasureColumn"
        Me.dgvUnitOfMeasureColumn.ReadOnly = True
        Me.dgvUnitOfMeasureColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvUnitPriceColumn
        '
        Me.dgvUnitPriceColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvUnitPriceColumn.HeaderText = "Unit Price"
        Me.dgvUnitPriceColumn.Name = "dgvUnitPriceColumn"
        Me.dgvUnitPriceColumn.ReadOnly = True
        Me.dgvUnitPriceColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgv1099ItemColumn
        '
        Me.dgv1099ItemColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgv1099ItemColumn.HeaderText = "1099 Item"
        Me.dgv1099ItemColumn.Name = "dgv1099ItemColumn"
        Me.dgv1099ItemColumn.ReadOnly = True
        Me.dgv1099ItemColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvAdjustmentColumn
        '
        Me.dgvAdjustmentColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvAdjustmentColumn.HeaderText = "Adjustment"
        Me.dgvAdjustmentColumn.Name = "dgvAdjustmentColumn"
        Me.dgvAdjustmentColumn.ReadOnly = True
        Me.dgvAdjustmentColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvWorkOrderNumColumn
        '
        Me.dgvWorkOrderNumColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvWorkOrderNumColumn.HeaderText = "Work Order Number"
        Me.dgvWorkOrderNumColumn.Name = "dgvWorkOrderNumColumn"
        Me.dgvWorkOrderNumColumn.ReadOnly = True
        Me.dgvWorkOrderNumColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvPostingDateColumn
        '
        Me.dgvPostingDateColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvPostingDateColumn.HeaderText = "Posting Date"
        Me.dgvPostingDateColumn.Name = "dgvPostingDateColumn"
        Me.dgvPostingDateColumn.ReadOnly = True
        Me.dgvPostingDateColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvVendorCreditColumn
        '
        Me.dgvVendorCreditColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvVendorCreditColumn.HeaderText = "Vendor Credit"
        Me.dgvVendorCreditColumn.Name = "dgvVendorCreditColumn"
        Me.dgvVendorCreditColumn.ReadOnly = True
        Me.dgvVendorCreditColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvManualVendorCreditColumn
        '
        Me.dgvManualVendorCreditColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvManualVendorCreditColumn.HeaderText = "Manual Vendor Credit"
        Me.dgvManualVendorCreditColumn.Name = "dgvManualVendorCreditColumn"
        Me.dgvManualVendorCreditColumn.ReadOnly = True
        Me.dgvManualVendorCreditColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvRentalAddressColumn
        '
        Me.dgvRentalAddressColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvRentalAddressColumn.HeaderText = "Rental Address"
        Me.dgvRentalAddressColumn.Name = "dgvRentalAddressColumn"
        Me.dgvRentalAddressColumn.ReadOnly = True
        Me.dgvRentalAddressColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgvPostingCodeColumn
        '
        Me.dgvPostingCodeColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgvPostingCodeColumn.HeaderText = "Posting Code"
        Me.dgvPostingCodeColumn.Name = "dgvPostingCodeColumn"
        Me.dgvPostingCodeColumn.ReadOnly = True
        Me.dgvPostingCodeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        'llViewInvoice
        '
        Me.llViewInvoice.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llViewInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llViewInvoice.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llViewInvoice.Appearance.Options.UseBackColor = True
        Me.llViewInvoice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llViewInvoice.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llViewInvoice.LinkColor = System.Drawing.Color.Empty
        Me.llViewInvoice.Location = New System.Drawing.Point(669, 102)
        Me.llViewInvoice.Name = "llViewInvoice"
        Me.llViewInvoice.Size = New System.Drawing.Size(60, 13)
        Me.llViewInvoice.TabIndex = 27
        Me.llViewInvoice.TabStop = True
        Me.llViewInvoice.Text = "View Invoice"
        Me.llViewInvoice.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llViewPayment
        '
        Me.llViewPayment.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llViewPayment.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llViewPayment.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llViewPayment.Appearance.Options.UseBackColor = True
        Me.llViewPayment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llViewPayment.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llViewPayment.LinkColor = System.Drawing.Color.Empty
        Me.llViewPayment.Location = New System.Drawing.Point(590, 102)
        Me.llViewPayment.Name = "llViewPayment"
        Me.llViewPayment.Size = New System.Drawing.Size(60, 13)
        Me.llViewPayment.TabIndex = 26
        Me.llViewPayment.TabStop = True
        Me.llViewPayment.Text = "View Payment"
        Me.llViewPayment.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Horizontal = False
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 177)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabControlTransactionItems)
        Me.SplitContainer1.Size = New System.Drawing.Size(733, 172)
        Me.SplitContainer1.SplitterPosition = 0
        Me.SplitContainer1.TabIndex = 28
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
        Me.llViewBatch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llViewBatch.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llViewBatch.LinkColor = System.Drawing.Color.Empty
        Me.llViewBatch.Location = New System.Drawing.Point(677, 73)
        Me.llViewBatch.Name = "llViewBatch"
        Me.llViewBatch.Size = New System.Drawing.Size(52, 13)
        Me.llViewBatch.TabIndex = 29
        Me.llViewBatch.TabStop = True
        Me.llViewBatch.Text = "View Batch"
        Me.llViewBatch.Visible = False
        Me.llViewBatch.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 0
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(663, 353)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pbMain
        '
        Me.pbMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbMain.Location = New System.Drawing.Point(700, 6)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(32, 32)
        Me.pbMain.TabIndex = 21
        Me.pbMain.TabStop = False
        '
        'frmViewMCBARTransactionRecord
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(746, 386)
        Me.Controls.Add(Me.llViewBatch)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.llViewInvoice)
        Me.Controls.Add(Me.llViewPayment)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblNA)
        Me.Controls.Add(Me.pbMain)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.txtOpenAmount)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtRefNumber)
        Me.Controls.Add(Me.txtTransactionType)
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
        Me.Name = "frmViewMCBARTransactionRecord"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " View AR Transaction Record"
        CType(Me.txtPaymentType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateCreated.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTransactionType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOpenAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgCorporateGeneralLedgerEntries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgClientGeneralLedgerEntries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgLineItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabControlTransactionItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControlTransactionItems.ResumeLayout(False)
        Me.tabCorporateGeneralEntries.ResumeLayout(False)
        Me.tabClientGeneralEntries.ResumeLayout(False)
        Me.tabLineItems.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As ControlsLib.DJLabel
    Friend WithEvents Label2 As ControlsLib.DJLabel
    Friend WithEvents Label3 As ControlsLib.DJLabel
    Friend WithEvents Label4 As ControlsLib.DJLabel
    Friend WithEvents Label5 As ControlsLib.DJLabel
    Friend WithEvents Label6 As ControlsLib.DJLabel
    Friend WithEvents Label7 As ControlsLib.DJLabel
    Friend WithEvents lblBalanceDue As ControlsLib.DJLabel
    Friend WithEvents txtPaymentType As ControlsLib.DJTextBox
    Friend WithEvents txtDateCreated As ControlsLib.DJTextBox
    Friend WithEvents txtPostingDate As ControlsLib.DJTextBox
    Friend WithEvents txtTransactionType As ControlsLib.DJTextBox
    Friend WithEvents txtRefNumber As ControlsLib.DJTextBox
    Friend WithEvents txtDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtOpenAmount As ControlsLib.DJTextBox
    Friend WithEvents txtAmount As ControlsLib.DJTextBox
    Friend WithEvents dgCorporateGeneralLedgerEntries As ControlsLib.DJDataGridView
    Friend WithEvents dgClientGeneralLedgerEntries As ControlsLib.DJDataGridView
    Friend WithEvents dgLineItems As ControlsLib.DJDataGridView
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents pbMain As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblNA As ControlsLib.DJLabel
    Friend WithEvents lblMessage As ControlsLib.DJLabel
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents llViewInvoice As ControlsLib.DJLinkLabel
    Friend WithEvents llViewPayment As ControlsLib.DJLinkLabel
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1cl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvDescriptionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvLongDescriptionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvExpenseGLAccountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvExtendedPriceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvCostCenterColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvQuantityColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvUnitOfMeasureColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvUnitPriceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv1099ItemColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvAdjustmentColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvWorkOrderNumColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvPostingDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvVendorCreditColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvManualVendorCreditColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvRentalAddressColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvPostingCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3cl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5cl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGLDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGLDescriptioncl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGLDebit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGLDebitcl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGLCredit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGLCreditcl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents llViewBatch As ControlsLib.DJLinkLabel
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIBalance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInterest As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPostingCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBalanceDue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colApply As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colApplicationDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCreateDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tabControlTransactionItems As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabCorporateGeneralEntries As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabClientGeneralEntries As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabLineItems As DevExpress.XtraTab.XtraTabPage
End Class
