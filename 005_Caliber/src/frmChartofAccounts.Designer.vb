Imports ControlsLib
Imports DevExpress.XtraBars
Partial Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChartofAccounts))
        Me.dgMain = New ControlsLib.BMDataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepTransfer = New System.Windows.Forms.ToolStripSeparator()
        Me.BankTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewActualBankBalanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewPendingTransactionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewBankStatementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbCheckAccountStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRequestTALBEROAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepReports = New System.Windows.Forms.ToolStripSeparator()
        Me.mniReconcileTransactions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewReconciliationReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepCheckingReport = New System.Windows.Forms.ToolStripSeparator()
        Me.mniCheckRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropagateToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvCOA = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStrip1 = New ControlsLib.DJToolStrip()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl14 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl18 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl22 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl26 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl30 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl34 = New DevExpress.XtraBars.BarDockControl()
        Me.tsbImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbView = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbHideShow = New System.Windows.Forms.ToolStripButton()
        Me.tsbZeroByFiscalYear = New System.Windows.Forms.ToolStripButton()
        Me.lblProgress = New ControlsLib.DJProgressLabel()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl9 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl11 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl12 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl13 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl15 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl16 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl17 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl19 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl20 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl21 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl23 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl24 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl25 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl27 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl28 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl29 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl31 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl32 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl33 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl35 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl36 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl37 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl38 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl39 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl40 = New DevExpress.XtraBars.BarDockControl()
        Me.toolstripMenuItemOpenBankAcount = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvCOA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MainView = Me.gvCOA
        Me.dgMain.ManualLoading = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(776, 434)
        Me.dgMain.TabIndex = 1
        Me.dgMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCOA})
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.NewToolStripMenuItem, Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.sepTransfer, Me.BankTransferToolStripMenuItem, Me.ViewActualBankBalanceToolStripMenuItem, Me.ViewPendingTransactionsToolStripMenuItem, Me.ViewBankStatementToolStripMenuItem, Me.tsbCheckAccountStatus, Me.tsbRequestTALBEROAccount, Me.toolstripMenuItemOpenBankAcount, Me.sepReports, Me.mniReconcileTransactions, Me.ViewReconciliationReportsToolStripMenuItem, Me.sepCheckingReport, Me.mniCheckRegister, Me.ToolStripMenuItem1, Me.PropagateToToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(236, 380)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'sepTransfer
        '
        Me.sepTransfer.Name = "sepTransfer"
        Me.sepTransfer.Size = New System.Drawing.Size(232, 6)
        '
        'BankTransferToolStripMenuItem
        '
        Me.BankTransferToolStripMenuItem.Name = "BankTransferToolStripMenuItem"
        Me.BankTransferToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.BankTransferToolStripMenuItem.Text = "Bank Transfer..."
        '
        'ViewActualBankBalanceToolStripMenuItem
        '
        Me.ViewActualBankBalanceToolStripMenuItem.Name = "ViewActualBankBalanceToolStripMenuItem"
        Me.ViewActualBankBalanceToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ViewActualBankBalanceToolStripMenuItem.Text = "View Actual Bank Balance"
        '
        'ViewPendingTransactionsToolStripMenuItem
        '
        Me.ViewPendingTransactionsToolStripMenuItem.Name = "ViewPendingTransactionsToolStripMenuItem"
        Me.ViewPendingTransactionsToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ViewPendingTransactionsToolStripMenuItem.Text = "View Pending Transactions"
        '
        'ViewBankStatementToolStripMenuItem
        '
        Me.ViewBankStatementToolStripMenuItem.Name = "ViewBankStatementToolStripMenuItem"
        Me.ViewBankStatementToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ViewBankStatementToolStripMenuItem.Text = "View Bank Statement"
        '
        'tsbCheckAccountStatus
        '
        Me.tsbCheckAccountStatus.Name = "tsbCheckAccountStatus"
        Me.tsbCheckAccountStatus.Size = New System.Drawing.Size(235, 22)
        Me.tsbCheckAccountStatus.Text = "Check Account Request Status"
        Me.tsbCheckAccountStatus.Visible = False
        '
        'tsbRequestTALBEROAccount
        '
        Me.tsbRequestTALBEROAccount.Name = "tsbRequestTALBEROAccount"
        Me.tsbRequestTALBEROAccount.Size = New System.Drawing.Size(235, 22)
        Me.tsbRequestTALBEROAccount.Text = "Request Bank Account"
        Me.tsbRequestTALBEROAccount.Visible = False
        '
        'sepReports
        '
        Me.sepReports.Name = "sepReports"
        Me.sepReports.Size = New System.Drawing.Size(232, 6)
        '
        'mniReconcileTransactions
        '
        Me.mniReconcileTransactions.Name = "mniReconcileTransactions"
        Me.mniReconcileTransactions.Size = New System.Drawing.Size(235, 22)
        Me.mniReconcileTransactions.Text = "Reconcile Transactions"
        '
        'ViewReconciliationReportsToolStripMenuItem
        '
        Me.ViewReconciliationReportsToolStripMenuItem.Name = "ViewReconciliationReportsToolStripMenuItem"
        Me.ViewReconciliationReportsToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ViewReconciliationReportsToolStripMenuItem.Text = "View Reconciliation Reports"
        '
        'sepCheckingReport
        '
        Me.sepCheckingReport.Name = "sepCheckingReport"
        Me.sepCheckingReport.Size = New System.Drawing.Size(232, 6)
        '
        'mniCheckRegister
        '
        Me.mniCheckRegister.Name = "mniCheckRegister"
        Me.mniCheckRegister.Size = New System.Drawing.Size(235, 22)
        Me.mniCheckRegister.Text = "Check Register Report"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(232, 6)
        '
        'PropagateToToolStripMenuItem
        '
        Me.PropagateToToolStripMenuItem.Name = "PropagateToToolStripMenuItem"
        Me.PropagateToToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.PropagateToToolStripMenuItem.Text = "Propagate to..."
        '
        'gvCOA
        '
        Me.gvCOA.GridControl = Me.dgMain
        Me.gvCOA.Name = "gvCOA"
        Me.gvCOA.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCOA.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvCOA.OptionsBehavior.Editable = False
        Me.gvCOA.OptionsBehavior.ReadOnly = True
        '
        'colCode
        '
        Me.colCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCode.HeaderText = "Code"
        Me.colCode.Name = "colCode"
        Me.colCode.ReadOnly = True
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        '
        'colCategory
        '
        Me.colCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        '
        'colType
        '
        Me.colType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        '
        'colBalance
        '
        Me.colBalance.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colBalance.DefaultCellStyle = DataGridViewCellStyle1
        Me.colBalance.HeaderText = "Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.ReadOnly = True
        Me.colBalance.Visible = False
        '
        'ofd1
        '
        Me.ofd1.FileName = "OpenFileDialog1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Controls.Add(Me.barDockControlBottom)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl2)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl6)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl10)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl14)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl18)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl22)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl26)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl30)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl34)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl38)
        Me.ToolStrip1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ToolStrip1.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ToolStrip1.Items.Add(Me.tsbImport)
        Me.ToolStrip1.Items.Add(Me.tsbView)
        Me.ToolStrip1.Items.Add(Me.tsbPrint)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator1)
        Me.ToolStrip1.Items.Add(Me.tsbNew)
        Me.ToolStrip1.Items.Add(Me.tsbEdit)
        Me.ToolStrip1.Items.Add(Me.tsbDelete)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator2)
        Me.ToolStrip1.Items.Add(Me.tsbClose)
        Me.ToolStrip1.Items.Add(Me.tsbHideShow)
        Me.ToolStrip1.Items.Add(Me.tsbZeroByFiscalYear)
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 434)
        Me.ToolStrip1.MinimumSize = New System.Drawing.Size(0, 32)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(776, 32)
        Me.ToolStrip1.TabIndex = 3
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl6.Manager = Nothing
        Me.BarDockControl6.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl10.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl10.Manager = Nothing
        Me.BarDockControl10.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl14
        '
        Me.BarDockControl14.CausesValidation = False
        Me.BarDockControl14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl14.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl14.Manager = Nothing
        Me.BarDockControl14.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl18
        '
        Me.BarDockControl18.CausesValidation = False
        Me.BarDockControl18.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl18.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl18.Manager = Nothing
        Me.BarDockControl18.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl22
        '
        Me.BarDockControl22.CausesValidation = False
        Me.BarDockControl22.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl22.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl22.Manager = Nothing
        Me.BarDockControl22.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl26
        '
        Me.BarDockControl26.CausesValidation = False
        Me.BarDockControl26.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl26.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl26.Manager = Nothing
        Me.BarDockControl26.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl30
        '
        Me.BarDockControl30.CausesValidation = False
        Me.BarDockControl30.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl30.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl30.Manager = Nothing
        Me.BarDockControl30.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl34
        '
        Me.BarDockControl34.CausesValidation = False
        Me.BarDockControl34.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl34.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl34.Manager = Nothing
        Me.BarDockControl34.Size = New System.Drawing.Size(776, 0)
        '
        'tsbImport
        '
        Me.tsbImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbImport.Image = CType(resources.GetObject("tsbImport.Image"), System.Drawing.Image)
        Me.tsbImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImport.Name = "tsbImport"
        Me.tsbImport.Size = New System.Drawing.Size(23, 22)
        Me.tsbImport.Text = "Import Chart of Accounts"
        '
        'tsbView
        '
        Me.tsbView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbView.Enabled = False
        Me.tsbView.Image = CType(resources.GetObject("tsbView.Image"), System.Drawing.Image)
        Me.tsbView.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbView.Name = "tsbView"
        Me.tsbView.Size = New System.Drawing.Size(23, 22)
        Me.tsbView.Text = "Open"
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrint.Text = "Print Chart of Accounts"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbNew.Text = "New Account"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Account"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Account"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 22)
        Me.tsbClose.Text = "Close"
        '
        'tsbHideShow
        '
        Me.tsbHideShow.CheckOnClick = True
        Me.tsbHideShow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHideShow.Image = CType(resources.GetObject("tsbHideShow.Image"), System.Drawing.Image)
        Me.tsbHideShow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHideShow.Name = "tsbHideShow"
        Me.tsbHideShow.Size = New System.Drawing.Size(23, 22)
        Me.tsbHideShow.Text = "Hide Inactive Accounts"
        '
        'tsbZeroByFiscalYear
        '
        Me.tsbZeroByFiscalYear.CheckOnClick = True
        Me.tsbZeroByFiscalYear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZeroByFiscalYear.Image = CType(resources.GetObject("tsbZeroByFiscalYear.Image"), System.Drawing.Image)
        Me.tsbZeroByFiscalYear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZeroByFiscalYear.Name = "tsbZeroByFiscalYear"
        Me.tsbZeroByFiscalYear.Size = New System.Drawing.Size(23, 22)
        Me.tsbZeroByFiscalYear.Text = "Show Fiscal Year Balance of Income/Expense Accounts"
        '
        'lblProgress
        '
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Location = New System.Drawing.Point(299, 218)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(177, 42)
        Me.lblProgress.TabIndex = 4
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(776, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Nothing
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 466)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(776, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Nothing
        Me.BarDockControl1.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Nothing
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl4.Manager = Nothing
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Manager = Nothing
        Me.BarDockControl5.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Manager = Nothing
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl8.Manager = Nothing
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl9
        '
        Me.BarDockControl9.CausesValidation = False
        Me.BarDockControl9.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl9.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl9.Manager = Nothing
        Me.BarDockControl9.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl11.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl11.Manager = Nothing
        Me.BarDockControl11.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl12
        '
        Me.BarDockControl12.CausesValidation = False
        Me.BarDockControl12.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl12.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl12.Manager = Nothing
        Me.BarDockControl12.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl13
        '
        Me.BarDockControl13.CausesValidation = False
        Me.BarDockControl13.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl13.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl13.Manager = Nothing
        Me.BarDockControl13.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl15
        '
        Me.BarDockControl15.CausesValidation = False
        Me.BarDockControl15.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl15.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl15.Manager = Nothing
        Me.BarDockControl15.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl16
        '
        Me.BarDockControl16.CausesValidation = False
        Me.BarDockControl16.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl16.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl16.Manager = Nothing
        Me.BarDockControl16.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl17
        '
        Me.BarDockControl17.CausesValidation = False
        Me.BarDockControl17.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl17.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl17.Manager = Nothing
        Me.BarDockControl17.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl19
        '
        Me.BarDockControl19.CausesValidation = False
        Me.BarDockControl19.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl19.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl19.Manager = Nothing
        Me.BarDockControl19.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl20
        '
        Me.BarDockControl20.CausesValidation = False
        Me.BarDockControl20.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl20.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl20.Manager = Nothing
        Me.BarDockControl20.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl21
        '
        Me.BarDockControl21.CausesValidation = False
        Me.BarDockControl21.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl21.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl21.Manager = Nothing
        Me.BarDockControl21.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl23
        '
        Me.BarDockControl23.CausesValidation = False
        Me.BarDockControl23.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl23.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl23.Manager = Nothing
        Me.BarDockControl23.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl24
        '
        Me.BarDockControl24.CausesValidation = False
        Me.BarDockControl24.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl24.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl24.Manager = Nothing
        Me.BarDockControl24.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl25
        '
        Me.BarDockControl25.CausesValidation = False
        Me.BarDockControl25.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl25.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl25.Manager = Nothing
        Me.BarDockControl25.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl27
        '
        Me.BarDockControl27.CausesValidation = False
        Me.BarDockControl27.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl27.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl27.Manager = Nothing
        Me.BarDockControl27.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl28
        '
        Me.BarDockControl28.CausesValidation = False
        Me.BarDockControl28.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl28.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl28.Manager = Nothing
        Me.BarDockControl28.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl29
        '
        Me.BarDockControl29.CausesValidation = False
        Me.BarDockControl29.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl29.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl29.Manager = Nothing
        Me.BarDockControl29.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl31
        '
        Me.BarDockControl31.CausesValidation = False
        Me.BarDockControl31.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl31.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl31.Manager = Nothing
        Me.BarDockControl31.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl32
        '
        Me.BarDockControl32.CausesValidation = False
        Me.BarDockControl32.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl32.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl32.Manager = Nothing
        Me.BarDockControl32.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl33
        '
        Me.BarDockControl33.CausesValidation = False
        Me.BarDockControl33.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl33.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl33.Manager = Nothing
        Me.BarDockControl33.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl35
        '
        Me.BarDockControl35.CausesValidation = False
        Me.BarDockControl35.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl35.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl35.Manager = Nothing
        Me.BarDockControl35.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl36
        '
        Me.BarDockControl36.CausesValidation = False
        Me.BarDockControl36.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl36.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl36.Manager = Nothing
        Me.BarDockControl36.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl37
        '
        Me.BarDockControl37.CausesValidation = False
        Me.BarDockControl37.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl37.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl37.Size = New System.Drawing.Size(776, 0)
        '
        'BarDockControl38
        '
        Me.BarDockControl38.CausesValidation = False
        Me.BarDockControl38.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl38.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl38.Size = New System.Drawing.Size(776, 31)
        '
        'BarDockControl39
        '
        Me.BarDockControl39.CausesValidation = False
        Me.BarDockControl39.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl39.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl39.Size = New System.Drawing.Size(0, 466)
        '
        'BarDockControl40
        '
        Me.BarDockControl40.CausesValidation = False
        Me.BarDockControl40.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl40.Location = New System.Drawing.Point(776, 0)
        Me.BarDockControl40.Size = New System.Drawing.Size(0, 466)
        '
        'toolstripMenuItemOpenBankAcount
        '
        Me.toolstripMenuItemOpenBankAcount.Name = "toolstripMenuItemOpenBankAcount"
        Me.toolstripMenuItemOpenBankAcount.Size = New System.Drawing.Size(235, 22)
        Me.toolstripMenuItemOpenBankAcount.Text = "Open New Bank Account"
        '
        'frmChartofAccounts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Controls.Add(Me.BarDockControl11)
        Me.Controls.Add(Me.BarDockControl12)
        Me.Controls.Add(Me.BarDockControl9)
        Me.Controls.Add(Me.BarDockControl15)
        Me.Controls.Add(Me.BarDockControl16)
        Me.Controls.Add(Me.BarDockControl13)
        Me.Controls.Add(Me.BarDockControl19)
        Me.Controls.Add(Me.BarDockControl20)
        Me.Controls.Add(Me.BarDockControl17)
        Me.Controls.Add(Me.BarDockControl23)
        Me.Controls.Add(Me.BarDockControl24)
        Me.Controls.Add(Me.BarDockControl21)
        Me.Controls.Add(Me.BarDockControl27)
        Me.Controls.Add(Me.BarDockControl28)
        Me.Controls.Add(Me.BarDockControl25)
        Me.Controls.Add(Me.BarDockControl31)
        Me.Controls.Add(Me.BarDockControl32)
        Me.Controls.Add(Me.BarDockControl29)
        Me.Controls.Add(Me.BarDockControl35)
        Me.Controls.Add(Me.BarDockControl36)
        Me.Controls.Add(Me.BarDockControl33)
        Me.Controls.Add(Me.BarDockControl39)
        Me.Controls.Add(Me.BarDockControl40)
        Me.Controls.Add(Me.BarDockControl37)
        Me.Name = "frmChartofAccounts"
        Me.Size = New System.Drawing.Size(776, 466)
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvCOA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
