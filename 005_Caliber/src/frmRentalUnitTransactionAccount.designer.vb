Partial Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRentalUnitTransactionAccount))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgMain = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewCouponToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddNewEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReverseEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniPartialCreditReversal = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniTransferTransaction = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepReturnedItem = New System.Windows.Forms.ToolStripSeparator()
        Me.ReturnedItemWizardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RequestNewEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RequestCorrectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RequestReversalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RequestRefundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mniPrintConfirmation = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAsterisk = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.dgTAccts = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTodaysBal = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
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
        Me.tsbRefund = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbChangeTransactionAccounts = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbApplyPayments = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbLateHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrintCouponBook = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbBreakdownbyPC = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPreviewStatement = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbOpenChargeReport = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNotes = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeposits = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tsbCalculateInterest = New DevExpress.XtraBars.BarButtonItem()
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
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewDetailsToolStripMenuItem, Me.ViewCheckToolStripMenuItem, Me.ViewCouponToolStripMenuItem, Me.sep1, Me.AddNewEntryToolStripMenuItem, Me.EditEntryToolStripMenuItem, Me.ReverseEntryToolStripMenuItem, Me.mniPartialCreditReversal, Me.RefundToolStripMenuItem, Me.mniTransferTransaction, Me.sepReturnedItem, Me.ReturnedItemWizardToolStripMenuItem, Me.sep2, Me.RequestNewEntryToolStripMenuItem, Me.RequestCorrectionToolStripMenuItem, Me.RequestReversalToolStripMenuItem, Me.RequestRefundToolStripMenuItem, Me.ToolStripSeparator3, Me.mniPrintConfirmation})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(198, 358)
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details"
        '
        'ViewCheckToolStripMenuItem
        '
        Me.ViewCheckToolStripMenuItem.Name = "ViewCheckToolStripMenuItem"
        Me.ViewCheckToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ViewCheckToolStripMenuItem.Text = "View Check"
        Me.ViewCheckToolStripMenuItem.Visible = False
        '
        'ViewCouponToolStripMenuItem
        '
        Me.ViewCouponToolStripMenuItem.Name = "ViewCouponToolStripMenuItem"
        Me.ViewCouponToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ViewCouponToolStripMenuItem.Text = "View Coupon"
        Me.ViewCouponToolStripMenuItem.Visible = False
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(194, 6)
        '
        'AddNewEntryToolStripMenuItem
        '
        Me.AddNewEntryToolStripMenuItem.Name = "AddNewEntryToolStripMenuItem"
        Me.AddNewEntryToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.AddNewEntryToolStripMenuItem.Text = "Add New Entry"
        '
        'EditEntryToolStripMenuItem
        '
        Me.EditEntryToolStripMenuItem.Name = "EditEntryToolStripMenuItem"
        Me.EditEntryToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.EditEntryToolStripMenuItem.Text = "Edit Entry"
        '
        'ReverseEntryToolStripMenuItem
        '
        Me.ReverseEntryToolStripMenuItem.Name = "ReverseEntryToolStripMenuItem"
        Me.ReverseEntryToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ReverseEntryToolStripMenuItem.Text = "Reverse Entry"
        '
        'mniPartialCreditReversal
        '
        Me.mniPartialCreditReversal.Name = "mniPartialCreditReversal"
        Me.mniPartialCreditReversal.Size = New System.Drawing.Size(197, 22)
        Me.mniPartialCreditReversal.Text = "Partial Credit Reversal"
        '
        'RefundToolStripMenuItem
        '
        Me.RefundToolStripMenuItem.Name = "RefundToolStripMenuItem"
        Me.RefundToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RefundToolStripMenuItem.Text = "Refund"
        '
        'mniTransferTransaction
        '
        Me.mniTransferTransaction.Name = "mniTransferTransaction"
        Me.mniTransferTransaction.Size = New System.Drawing.Size(197, 22)
        Me.mniTransferTransaction.Text = "Transfer Transaction"
        '
        'sepReturnedItem
        '
        Me.sepReturnedItem.Name = "sepReturnedItem"
        Me.sepReturnedItem.Size = New System.Drawing.Size(194, 6)
        '
        'ReturnedItemWizardToolStripMenuItem
        '
        Me.ReturnedItemWizardToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.ReturnedItemWizardToolStripMenuItem.ForeColor = System.Drawing.Color.Blue
        Me.ReturnedItemWizardToolStripMenuItem.Name = "ReturnedItemWizardToolStripMenuItem"
        Me.ReturnedItemWizardToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ReturnedItemWizardToolStripMenuItem.Text = "Returned Item Wizard..."
        '
        'sep2
        '
        Me.sep2.Name = "sep2"
        Me.sep2.Size = New System.Drawing.Size(194, 6)
        '
        'RequestNewEntryToolStripMenuItem
        '
        Me.RequestNewEntryToolStripMenuItem.Name = "RequestNewEntryToolStripMenuItem"
        Me.RequestNewEntryToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RequestNewEntryToolStripMenuItem.Text = "Request New Entry"
        '
        'RequestCorrectionToolStripMenuItem
        '
        Me.RequestCorrectionToolStripMenuItem.Name = "RequestCorrectionToolStripMenuItem"
        Me.RequestCorrectionToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RequestCorrectionToolStripMenuItem.Text = "Request Correction"
        '
        'RequestReversalToolStripMenuItem
        '
        Me.RequestReversalToolStripMenuItem.Name = "RequestReversalToolStripMenuItem"
        Me.RequestReversalToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RequestReversalToolStripMenuItem.Text = "Request Reversal"
        '
        'RequestRefundToolStripMenuItem
        '
        Me.RequestRefundToolStripMenuItem.Name = "RequestRefundToolStripMenuItem"
        Me.RequestRefundToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RequestRefundToolStripMenuItem.Text = "Request Refund"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(194, 6)
        '
        'mniPrintConfirmation
        '
        Me.mniPrintConfirmation.Name = "mniPrintConfirmation"
        Me.mniPrintConfirmation.Size = New System.Drawing.Size(197, 22)
        Me.mniPrintConfirmation.Text = "Print Confirmation"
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
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPostingDate.Width = 85
        '
        'colPostingCode
        '
        Me.colPostingCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingCode.DefaultCellStyle = DataGridViewCellStyle6
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.MinimumWidth = 76
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.ReadOnly = True
        Me.colPostingCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDesc.DefaultCellStyle = DataGridViewCellStyle7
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
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRefNumber.DefaultCellStyle = DataGridViewCellStyle8
        Me.colRefNumber.HeaderText = "Ref #"
        Me.colRefNumber.Name = "colRefNumber"
        Me.colRefNumber.ReadOnly = True
        Me.colRefNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle9
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colOpenAmount
        '
        Me.colOpenAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colOpenAmount.DefaultCellStyle = DataGridViewCellStyle10
        Me.colOpenAmount.HeaderText = "Open Amount"
        Me.colOpenAmount.Name = "colOpenAmount"
        Me.colOpenAmount.ReadOnly = True
        Me.colOpenAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBalance
        '
        Me.colBalance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colBalance.DefaultCellStyle = DataGridViewCellStyle11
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
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.DarkRed
        Me.Label4.Location = New System.Drawing.Point(34, 557)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(276, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "- Denotes a charge under an open delinquency process."
        '
        'lblAsterisk
        '
        Me.lblAsterisk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAsterisk.BackColor = System.Drawing.Color.Transparent
        Me.lblAsterisk.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsterisk.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAsterisk.Location = New System.Drawing.Point(20, 556)
        Me.lblAsterisk.Name = "lblAsterisk"
        Me.lblAsterisk.Size = New System.Drawing.Size(16, 13)
        Me.lblAsterisk.TabIndex = 11
        Me.lblAsterisk.Text = "*"
        Me.lblAsterisk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTAccts.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgTAccts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgTAccts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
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
        Me.dgTAccts.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgTAccts.Rows = CType(resources.GetObject("dgTAccts.Rows"), System.Collections.ArrayList)
        Me.dgTAccts.RowsDefaultCellStyle = Nothing
        Me.dgTAccts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgTAccts.SelectionMode = True
        Me.dgTAccts.ShowEditingIcon = False
        Me.dgTAccts.Size = New System.Drawing.Size(256, 89)
        Me.dgTAccts.TabIndex = 2
        Me.dgTAccts.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn1.HeaderText = "Account Number"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "C2"
        DataGridViewCellStyle2.NullValue = "0.00"
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn3.HeaderText = "Balance"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lblTodaysBal
        '
        Me.lblTodaysBal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTodaysBal.BackColor = System.Drawing.Color.Transparent
        Me.lblTodaysBal.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTodaysBal.ForeColor = System.Drawing.Color.Blue
        Me.lblTodaysBal.Location = New System.Drawing.Point(584, 536)
        Me.lblTodaysBal.Name = "lblTodaysBal"
        Me.lblTodaysBal.Size = New System.Drawing.Size(196, 16)
        Me.lblTodaysBal.TabIndex = 12
        Me.lblTodaysBal.Text = "Balance as of today:  $9,999.99"
        Me.lblTodaysBal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(508, 536)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "= In Dispute"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.DarkOrange
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(492, 536)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(14, 14)
        Me.Panel4.TabIndex = 13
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
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar5})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbView, Me.tsbShowReversals, Me.tsbNotationColumn, Me.tsbNew, Me.tsbEdit, Me.tsbReverse, Me.tsbRefund, Me.tsbChangeTransactionAccounts, Me.tsbApplyPayments, Me.tsbLateHistory, Me.tsbPrintCouponBook, Me.tsbCalculateInterest, Me.tsbBreakdownbyPC, Me.tsbPreviewStatement, Me.tsbPrint, Me.tsbOpenChargeReport, Me.tsbNotes, Me.tsbDeposits})
        Me.BarManager1.MaxItemId = 18
        '
        'Bar5
        '
        Me.Bar5.BarName = "Custom 6"
        Me.Bar5.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 0
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbView), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowReversals), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNotationColumn), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbReverse), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRefund), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbChangeTransactionAccounts), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbApplyPayments), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbLateHistory, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintCouponBook), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbBreakdownbyPC), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPreviewStatement, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbOpenChargeReport), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNotes), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeposits)})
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
        'tsbRefund
        '
        Me.tsbRefund.AccessibleName = "tsbRefund"
        Me.tsbRefund.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbRefund.Caption = "Refund"
        Me.tsbRefund.Hint = "Refund"
        Me.tsbRefund.Id = 6
        Me.tsbRefund.ImageOptions.ImageUri.Uri = "Currency"
        Me.tsbRefund.Name = "tsbRefund"
        Me.tsbRefund.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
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
        'tsbApplyPayments
        '
        Me.tsbApplyPayments.AccessibleName = "tsbApplyPayments"
        Me.tsbApplyPayments.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbApplyPayments.Caption = "Run Application of Payments"
        Me.tsbApplyPayments.Hint = "Run Application of Payments"
        Me.tsbApplyPayments.Id = 8
        Me.tsbApplyPayments.ImageOptions.ImageUri.Uri = "Replace"
        Me.tsbApplyPayments.Name = "tsbApplyPayments"
        Me.tsbApplyPayments.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbLateHistory
        '
        Me.tsbLateHistory.AccessibleName = "tsbLateHistory"
        Me.tsbLateHistory.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbLateHistory.Caption = "Create New Delinquency"
        Me.tsbLateHistory.Hint = "Create New Delinquency"
        Me.tsbLateHistory.Id = 9
        Me.tsbLateHistory.ImageOptions.ImageUri.Uri = "SwitchTimeScalesTo"
        Me.tsbLateHistory.Name = "tsbLateHistory"
        Me.tsbLateHistory.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbPrintCouponBook
        '
        Me.tsbPrintCouponBook.AccessibleName = "tsbPrintCouponBook"
        Me.tsbPrintCouponBook.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbPrintCouponBook.Caption = "Send Coupon Book"
        Me.tsbPrintCouponBook.Hint = "Send Coupon Book"
        Me.tsbPrintCouponBook.Id = 10
        Me.tsbPrintCouponBook.ImageOptions.ImageUri.Uri = "ShowWorkTimeOnly"
        Me.tsbPrintCouponBook.Name = "tsbPrintCouponBook"
        Me.tsbPrintCouponBook.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbBreakdownbyPC
        '
        Me.tsbBreakdownbyPC.AccessibleName = "tsbBreakdownByPC"
        Me.tsbBreakdownbyPC.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbBreakdownbyPC.Caption = "Breakdown by Posting Code"
        Me.tsbBreakdownbyPC.Hint = "Breakdown by Posting Code"
        Me.tsbBreakdownbyPC.Id = 12
        Me.tsbBreakdownbyPC.ImageOptions.ImageUri.Uri = "BringForward"
        Me.tsbBreakdownbyPC.Name = "tsbBreakdownbyPC"
        Me.tsbBreakdownbyPC.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tsbPreviewStatement
        '
        Me.tsbPreviewStatement.AccessibleName = "tsbPreviewStatement"
        Me.tsbPreviewStatement.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbPreviewStatement.Caption = "Preview Statement"
        Me.tsbPreviewStatement.Hint = "Preview Statement"
        Me.tsbPreviewStatement.Id = 13
        Me.tsbPreviewStatement.ImageOptions.ImageUri.Uri = "Preview"
        Me.tsbPreviewStatement.Name = "tsbPreviewStatement"
        Me.tsbPreviewStatement.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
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
        'tsbOpenChargeReport
        '
        Me.tsbOpenChargeReport.AccessibleName = "tsbOpenChargeReport"
        Me.tsbOpenChargeReport.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbOpenChargeReport.Caption = "Open Charge Report"
        Me.tsbOpenChargeReport.Hint = "Open Charge Report"
        Me.tsbOpenChargeReport.Id = 15
        Me.tsbOpenChargeReport.ImageOptions.ImageUri.Uri = "Columns"
        Me.tsbOpenChargeReport.Name = "tsbOpenChargeReport"
        Me.tsbOpenChargeReport.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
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
        'tsbCalculateInterest
        '
        Me.tsbCalculateInterest.AccessibleName = "tsbCalculateInterest"
        Me.tsbCalculateInterest.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbCalculateInterest.Caption = "Calculate Interest"
        Me.tsbCalculateInterest.Hint = "Calculate Interest"
        Me.tsbCalculateInterest.Id = 11
        Me.tsbCalculateInterest.ImageOptions.ImageUri.Uri = "Superscript"
        Me.tsbCalculateInterest.Name = "tsbCalculateInterest"
        Me.tsbCalculateInterest.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'frmRentalUnitTransactionAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.lblTodaysBal)
        Me.Controls.Add(Me.lblAsterisk)
        Me.Controls.Add(Me.Label4)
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
        Me.Name = "frmRentalUnitTransactionAccount"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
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
