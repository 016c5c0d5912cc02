Partial Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDepositEntry))
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbARDeposits = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbGLDeposits = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbOpenFile = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSaveFile = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.uSGL = New Caliber.ucSearchGL()
        Me.uSO = New Caliber.ucSearchOwner()
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.pbGear = New DevExpress.XtraEditors.PictureEdit()
        Me.pbClear = New DevExpress.XtraEditors.PictureEdit()
        Me.dpPostingDate = New System.Windows.Forms.DateTimePicker()
        Me.cboDebitGLAccount = New System.Windows.Forms.ComboBox()
        Me.lblEntryType = New DevExpress.XtraEditors.LabelControl()
        Me.lblDebitGLAccount = New DevExpress.XtraEditors.LabelControl()
        Me.lblTransactionAccount = New DevExpress.XtraEditors.LabelControl()
        Me.lblSelection = New DevExpress.XtraEditors.LabelControl()
        Me.cboTransactionAccount = New System.Windows.Forms.ComboBox()
        Me.btnEnter = New ControlsLib.DJButton()
        Me.lblPostingCode = New DevExpress.XtraEditors.LabelControl()
        Me.chkAddToDepositSlip = New ControlsLib.TGCheckBox()
        Me.cboPostingCode = New System.Windows.Forms.ComboBox()
        Me.txtDescription = New DevExpress.XtraEditors.TextEdit()
        Me.lblCostCenter = New DevExpress.XtraEditors.LabelControl()
        Me.lblDescription = New DevExpress.XtraEditors.LabelControl()
        Me.cboCostCenter = New System.Windows.Forms.ComboBox()
        Me.txtAmount = New DevExpress.XtraEditors.TextEdit()
        Me.lblPostingDate = New DevExpress.XtraEditors.LabelControl()
        Me.lblAmount = New DevExpress.XtraEditors.LabelControl()
        Me.txtRefNumber = New DevExpress.XtraEditors.TextEdit()
        Me.lblRefNumber = New DevExpress.XtraEditors.LabelControl()
        Me.gcBatch = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewChangeApplicationOfPaymentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvBatch = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Panel2 = New DevExpress.XtraEditors.PanelControl()
        Me.lblBatchTotal = New DevExpress.XtraEditors.LabelControl()
        Me.btnPost = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Panel3 = New DevExpress.XtraEditors.GroupControl()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.pbGear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbClear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEnter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddToDepositSlip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddToDepositSlip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbARDeposits, Me.tsbGLDeposits, Me.tsbOpenFile, Me.tsbSaveFile, Me.tsbPrint})
        Me.BarManager1.MaxItemId = 5
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbARDeposits), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbGLDeposits), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbOpenFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSaveFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbARDeposits
        '
        Me.tsbARDeposits.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbARDeposits.Caption = "Enter A/R Deposits"
        Me.tsbARDeposits.Down = True
        Me.tsbARDeposits.Id = 0
        Me.tsbARDeposits.ImageOptions.Image = CType(resources.GetObject("tsbARDeposits.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbARDeposits.ImageOptions.LargeImage = CType(resources.GetObject("tsbARDeposits.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbARDeposits.Name = "tsbARDeposits"
        '
        'tsbGLDeposits
        '
        Me.tsbGLDeposits.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbGLDeposits.Caption = "Enter G/L Deposits"
        Me.tsbGLDeposits.Id = 1
        Me.tsbGLDeposits.ImageOptions.Image = CType(resources.GetObject("tsbGLDeposits.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbGLDeposits.ImageOptions.LargeImage = CType(resources.GetObject("tsbGLDeposits.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbGLDeposits.Name = "tsbGLDeposits"
        '
        'tsbOpenFile
        '
        Me.tsbOpenFile.Caption = "Open Pending Batch file"
        Me.tsbOpenFile.Id = 2
        Me.tsbOpenFile.ImageOptions.Image = CType(resources.GetObject("tsbOpenFile.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbOpenFile.ImageOptions.LargeImage = CType(resources.GetObject("tsbOpenFile.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbOpenFile.Name = "tsbOpenFile"
        '
        'tsbSaveFile
        '
        Me.tsbSaveFile.Caption = "Save Pending Batch file"
        Me.tsbSaveFile.Id = 3
        Me.tsbSaveFile.ImageOptions.Image = CType(resources.GetObject("tsbSaveFile.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbSaveFile.ImageOptions.LargeImage = CType(resources.GetObject("tsbSaveFile.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbSaveFile.Name = "tsbSaveFile"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print Pending Batch Report"
        Me.tsbPrint.Id = 4
        Me.tsbPrint.ImageOptions.Image = CType(resources.GetObject("tsbPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbPrint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(784, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 561)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(784, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 530)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(784, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 530)
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 31)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.uSGL)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.uSO)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SplitContainerControl2)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(784, 530)
        Me.SplitContainerControl1.SplitterPosition = 253
        Me.SplitContainerControl1.TabIndex = 9
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'uSGL
        '
        Me.uSGL.BackColor = System.Drawing.Color.Transparent
        Me.uSGL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uSGL.Location = New System.Drawing.Point(0, 0)
        Me.uSGL.Name = "uSGL"
        Me.uSGL.Size = New System.Drawing.Size(784, 253)
        Me.uSGL.TabIndex = 6
        Me.uSGL.Visible = False
        '
        'uSO
        '
        Me.uSO.BackColor = System.Drawing.Color.Transparent
        Me.uSO.ColumnHeaderHeight = 30
        Me.uSO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uSO.Location = New System.Drawing.Point(0, 0)
        Me.uSO.Name = "uSO"
        Me.uSO.RowHeight = 24
        Me.uSO.Size = New System.Drawing.Size(784, 253)
        Me.uSO.TabIndex = 5
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Horizontal = False
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        '
        'SplitContainerControl2.Panel1
        '
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.pbGear)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.pbClear)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.dpPostingDate)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.cboDebitGLAccount)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblEntryType)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblDebitGLAccount)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblTransactionAccount)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblSelection)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.cboTransactionAccount)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.btnEnter)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblPostingCode)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.chkAddToDepositSlip)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.cboPostingCode)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.txtDescription)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblCostCenter)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblDescription)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.cboCostCenter)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.txtAmount)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblPostingDate)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblAmount)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.txtRefNumber)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.lblRefNumber)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        '
        'SplitContainerControl2.Panel2
        '
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.gcBatch)
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(784, 272)
        Me.SplitContainerControl2.SplitterPosition = 116
        Me.SplitContainerControl2.TabIndex = 0
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'pbGear
        '
        Me.pbGear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbGear.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbGear.EditValue = resources.GetObject("pbGear.EditValue")
        Me.pbGear.Location = New System.Drawing.Point(759, 3)
        Me.pbGear.MenuManager = Me.BarManager1
        Me.pbGear.Name = "pbGear"
        Me.pbGear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbGear.Properties.Appearance.Options.UseBackColor = True
        Me.pbGear.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbGear.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbGear.Size = New System.Drawing.Size(20, 20)
        Me.pbGear.TabIndex = 124
        Me.pbGear.ToolTip = "Configure data entry and pending batch area"
        '
        'pbClear
        '
        Me.pbClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbClear.EditValue = resources.GetObject("pbClear.EditValue")
        Me.pbClear.Location = New System.Drawing.Point(737, 3)
        Me.pbClear.MenuManager = Me.BarManager1
        Me.pbClear.Name = "pbClear"
        Me.pbClear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbClear.Properties.Appearance.Options.UseBackColor = True
        Me.pbClear.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbClear.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbClear.Size = New System.Drawing.Size(20, 20)
        Me.pbClear.TabIndex = 123
        Me.pbClear.ToolTip = "Clear data entry area"
        '
        'dpPostingDate
        '
        Me.dpPostingDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpPostingDate.Location = New System.Drawing.Point(487, 44)
        Me.dpPostingDate.Name = "dpPostingDate"
        Me.dpPostingDate.Size = New System.Drawing.Size(93, 21)
        Me.dpPostingDate.TabIndex = 122
        Me.dpPostingDate.Visible = False
        '
        'cboDebitGLAccount
        '
        Me.cboDebitGLAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboDebitGLAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDebitGLAccount.FormattingEnabled = True
        Me.cboDebitGLAccount.Location = New System.Drawing.Point(463, 87)
        Me.cboDebitGLAccount.Name = "cboDebitGLAccount"
        Me.cboDebitGLAccount.Size = New System.Drawing.Size(260, 21)
        Me.cboDebitGLAccount.TabIndex = 121
        Me.cboDebitGLAccount.Visible = False
        '
        'lblEntryType
        '
        Me.lblEntryType.Location = New System.Drawing.Point(7, 4)
        Me.lblEntryType.Name = "lblEntryType"
        Me.lblEntryType.Size = New System.Drawing.Size(71, 13)
        Me.lblEntryType.TabIndex = 118
        Me.lblEntryType.Text = "New entry for:"
        '
        'lblDebitGLAccount
        '
        Me.lblDebitGLAccount.Location = New System.Drawing.Point(460, 71)
        Me.lblDebitGLAccount.Name = "lblDebitGLAccount"
        Me.lblDebitGLAccount.Size = New System.Drawing.Size(125, 13)
        Me.lblDebitGLAccount.TabIndex = 120
        Me.lblDebitGLAccount.Text = "Deposit Debit GL Account:"
        Me.lblDebitGLAccount.Visible = False
        '
        'lblTransactionAccount
        '
        Me.lblTransactionAccount.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTransactionAccount.Appearance.Options.UseBackColor = True
        Me.lblTransactionAccount.Location = New System.Drawing.Point(7, 28)
        Me.lblTransactionAccount.Name = "lblTransactionAccount"
        Me.lblTransactionAccount.Size = New System.Drawing.Size(102, 13)
        Me.lblTransactionAccount.TabIndex = 101
        Me.lblTransactionAccount.Text = "Transaction Account:"
        Me.lblTransactionAccount.Visible = False
        '
        'lblSelection
        '
        Me.lblSelection.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSelection.Appearance.Options.UseFont = True
        Me.lblSelection.Location = New System.Drawing.Point(100, 4)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(120, 13)
        Me.lblSelection.TabIndex = 117
        Me.lblSelection.Text = "[make selection above]"
        '
        'cboTransactionAccount
        '
        Me.cboTransactionAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboTransactionAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTransactionAccount.FormattingEnabled = True
        Me.cboTransactionAccount.Location = New System.Drawing.Point(10, 44)
        Me.cboTransactionAccount.Name = "cboTransactionAccount"
        Me.cboTransactionAccount.Size = New System.Drawing.Size(153, 21)
        Me.cboTransactionAccount.TabIndex = 102
        Me.cboTransactionAccount.Visible = False
        '
        'btnEnter
        '
        Me.btnEnter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnter.ImageKey = ""
        Me.btnEnter.ImageOptions.ImageUri.Uri = "AddItem;Size16x16"
        Me.btnEnter.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEnter.Location = New System.Drawing.Point(700, 82)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(75, 23)
        Me.btnEnter.TabIndex = 116
        Me.btnEnter.Text = "Enter"
        Me.btnEnter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnter.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnter.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEnter.UseVisualStyleBackColor = False
        '
        'lblPostingCode
        '
        Me.lblPostingCode.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblPostingCode.Appearance.Options.UseBackColor = True
        Me.lblPostingCode.Location = New System.Drawing.Point(166, 28)
        Me.lblPostingCode.Name = "lblPostingCode"
        Me.lblPostingCode.Size = New System.Drawing.Size(67, 13)
        Me.lblPostingCode.TabIndex = 103
        Me.lblPostingCode.Text = "Posting Code:"
        Me.lblPostingCode.Visible = False
        '
        'chkAddToDepositSlip
        '
        Me.chkAddToDepositSlip.AutoCheck = False
        Me.chkAddToDepositSlip.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAddToDepositSlip.Location = New System.Drawing.Point(328, 89)
        Me.chkAddToDepositSlip.Name = "chkAddToDepositSlip"
        Me.chkAddToDepositSlip.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAddToDepositSlip.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAddToDepositSlip.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAddToDepositSlip.Properties.AutoHeight = False
        Me.chkAddToDepositSlip.Properties.Caption = "Add to Deposit Slip"
        Me.chkAddToDepositSlip.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAddToDepositSlip.Size = New System.Drawing.Size(116, 19)
        Me.chkAddToDepositSlip.TabIndex = 115
        Me.chkAddToDepositSlip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAddToDepositSlip.UseVisualStyleBackColor = False
        Me.chkAddToDepositSlip.Visible = False
        '
        'cboPostingCode
        '
        Me.cboPostingCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboPostingCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPostingCode.FormattingEnabled = True
        Me.cboPostingCode.Location = New System.Drawing.Point(169, 44)
        Me.cboPostingCode.Name = "cboPostingCode"
        Me.cboPostingCode.Size = New System.Drawing.Size(153, 21)
        Me.cboPostingCode.TabIndex = 104
        Me.cboPostingCode.Visible = False
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(10, 87)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(312, 20)
        Me.txtDescription.TabIndex = 113
        Me.txtDescription.Tag = "LotNumber"
        Me.txtDescription.Visible = False
        '
        'lblCostCenter
        '
        Me.lblCostCenter.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCenter.Appearance.Options.UseBackColor = True
        Me.lblCostCenter.Location = New System.Drawing.Point(325, 28)
        Me.lblCostCenter.Name = "lblCostCenter"
        Me.lblCostCenter.Size = New System.Drawing.Size(62, 13)
        Me.lblCostCenter.TabIndex = 105
        Me.lblCostCenter.Text = "Cost Center:"
        Me.lblCostCenter.Visible = False
        '
        'lblDescription
        '
        Me.lblDescription.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Appearance.Options.UseBackColor = True
        Me.lblDescription.Location = New System.Drawing.Point(7, 71)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(57, 13)
        Me.lblDescription.TabIndex = 114
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.Visible = False
        '
        'cboCostCenter
        '
        Me.cboCostCenter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboCostCenter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCostCenter.FormattingEnabled = True
        Me.cboCostCenter.Location = New System.Drawing.Point(328, 44)
        Me.cboCostCenter.Name = "cboCostCenter"
        Me.cboCostCenter.Size = New System.Drawing.Size(153, 21)
        Me.cboCostCenter.TabIndex = 106
        Me.cboCostCenter.Visible = False
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(660, 45)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(68, 20)
        Me.txtAmount.TabIndex = 111
        Me.txtAmount.Tag = "LotNumber"
        Me.txtAmount.Visible = False
        '
        'lblPostingDate
        '
        Me.lblPostingDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblPostingDate.Appearance.Options.UseBackColor = True
        Me.lblPostingDate.Location = New System.Drawing.Point(484, 28)
        Me.lblPostingDate.Name = "lblPostingDate"
        Me.lblPostingDate.Size = New System.Drawing.Size(65, 13)
        Me.lblPostingDate.TabIndex = 107
        Me.lblPostingDate.Text = "Posting Date:"
        Me.lblPostingDate.Visible = False
        '
        'lblAmount
        '
        Me.lblAmount.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAmount.Appearance.Options.UseBackColor = True
        Me.lblAmount.Location = New System.Drawing.Point(657, 29)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(41, 13)
        Me.lblAmount.TabIndex = 112
        Me.lblAmount.Text = "Amount:"
        Me.lblAmount.Visible = False
        '
        'txtRefNumber
        '
        Me.txtRefNumber.Location = New System.Drawing.Point(586, 45)
        Me.txtRefNumber.Name = "txtRefNumber"
        Me.txtRefNumber.Size = New System.Drawing.Size(68, 20)
        Me.txtRefNumber.TabIndex = 109
        Me.txtRefNumber.Tag = "LotNumber"
        Me.txtRefNumber.Visible = False
        '
        'lblRefNumber
        '
        Me.lblRefNumber.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRefNumber.Appearance.Options.UseBackColor = True
        Me.lblRefNumber.Location = New System.Drawing.Point(583, 29)
        Me.lblRefNumber.Name = "lblRefNumber"
        Me.lblRefNumber.Size = New System.Drawing.Size(32, 13)
        Me.lblRefNumber.TabIndex = 110
        Me.lblRefNumber.Text = "Ref #:"
        Me.lblRefNumber.Visible = False
        '
        'gcBatch
        '
        Me.gcBatch.ContextMenuStrip = Me.ContextMenuStrip1
        Me.gcBatch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcBatch.Location = New System.Drawing.Point(0, 19)
        Me.gcBatch.MainView = Me.gvBatch
        Me.gcBatch.MenuManager = Me.BarManager1
        Me.gcBatch.Name = "gcBatch"
        Me.gcBatch.Size = New System.Drawing.Size(784, 81)
        Me.gcBatch.TabIndex = 3
        Me.gcBatch.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvBatch})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripMenuItem1, Me.ViewChangeApplicationOfPaymentToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(274, 76)
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(270, 6)
        '
        'ViewChangeApplicationOfPaymentToolStripMenuItem
        '
        Me.ViewChangeApplicationOfPaymentToolStripMenuItem.Name = "ViewChangeApplicationOfPaymentToolStripMenuItem"
        Me.ViewChangeApplicationOfPaymentToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.ViewChangeApplicationOfPaymentToolStripMenuItem.Text = "View/Change Application of Payment"
        '
        'gvBatch
        '
        Me.gvBatch.GridControl = Me.gcBatch
        Me.gvBatch.Name = "gvBatch"
        Me.gvBatch.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvBatch.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvBatch.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvBatch.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseUp
        Me.gvBatch.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvBatch.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvBatch.OptionsView.ColumnAutoWidth = False
        Me.gvBatch.OptionsView.EnableAppearanceOddRow = True
        Me.gvBatch.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvBatch.OptionsView.ShowGroupPanel = False
        Me.gvBatch.OptionsView.ShowIndicator = False
        '
        'Panel2
        '
        Me.Panel2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Appearance.Options.UseBackColor = True
        Me.Panel2.Controls.Add(Me.lblBatchTotal)
        Me.Panel2.Controls.Add(Me.btnPost)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 100)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(784, 51)
        Me.Panel2.TabIndex = 0
        '
        'lblBatchTotal
        '
        Me.lblBatchTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBatchTotal.Appearance.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblBatchTotal.Appearance.Options.UseFont = True
        Me.lblBatchTotal.Appearance.Options.UseTextOptions = True
        Me.lblBatchTotal.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblBatchTotal.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblBatchTotal.Location = New System.Drawing.Point(443, 17)
        Me.lblBatchTotal.Name = "lblBatchTotal"
        Me.lblBatchTotal.Size = New System.Drawing.Size(164, 17)
        Me.lblBatchTotal.TabIndex = 125
        Me.lblBatchTotal.Text = "lblBatchTotal"
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageOptions.ImageIndex = 3
        Me.btnPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPost.ImageOptions.ImageUri.Uri = "SaveAll;Size16x16"
        Me.btnPost.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPost.Location = New System.Drawing.Point(620, 12)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(74, 27)
        Me.btnPost.TabIndex = 124
        Me.btnPost.Text = " Post"
        Me.btnPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPost.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(700, 12)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 126
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Appearance.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Panel3.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.Panel3.Appearance.Options.UseBackColor = True
        Me.Panel3.Appearance.Options.UseTextOptions = True
        Me.Panel3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Panel3.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Panel3.AppearanceCaption.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Panel3.AppearanceCaption.ForeColor = System.Drawing.Color.Black
        Me.Panel3.AppearanceCaption.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.Panel3.AppearanceCaption.Options.UseBackColor = True
        Me.Panel3.AppearanceCaption.Options.UseForeColor = True
        Me.Panel3.AppearanceCaption.Options.UseTextOptions = True
        Me.Panel3.AppearanceCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Panel3.AppearanceCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.Panel3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(784, 19)
        Me.Panel3.TabIndex = 2
        Me.Panel3.Text = "PENDING BATCH"
        '
        'ofd
        '
        Me.ofd.DefaultExt = "cde"
        Me.ofd.Filter = "Deposit Entry Files (.cde)|*.cde"
        Me.ofd.Title = "Load Pending Deposit Entries"
        '
        'sfd
        '
        Me.sfd.DefaultExt = "cde"
        Me.sfd.Filter = "Deposit Entry Files (.cde)|*.cde"
        Me.sfd.Title = "Save Pending Deposit Entries"
        '
        'frmDepositEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmDepositEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Deposit Entry"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.pbGear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbClear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEnter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddToDepositSlip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddToDepositSlip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcBatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvBatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
