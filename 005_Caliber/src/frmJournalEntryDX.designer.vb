Partial Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJournalEntryDX))
        Me.pnlCode = New System.Windows.Forms.Panel()
        Me.cboCodes = New SharedObjects.kwCombobox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlClient = New System.Windows.Forms.Panel()
        Me.cboClients = New SharedObjects.kwCombobox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dtpReversalDate = New ControlsLib.BMDatePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlRecurring = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.btnSchedule = New ControlsLib.DJButton()
        Me.cboRecCategories = New ControlsLib.BMComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkRecurring = New ControlsLib.TGCheckBox()
        Me.dtpPostingDate = New ControlsLib.BMDatePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pbClient = New System.Windows.Forms.PictureBox()
        Me.chkAutoReverse = New ControlsLib.TGCheckBox()
        Me.btnSaveNew = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllEntriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblDebitsLabel = New System.Windows.Forms.Label()
        Me.lblCreditsLabel = New System.Windows.Forms.Label()
        Me.lblBalanceLabel = New System.Windows.Forms.Label()
        Me.lblDebits = New System.Windows.Forms.Label()
        Me.lblCredits = New System.Windows.Forms.Label()
        Me.lblBalance = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlTotals = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiSaveSession = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiRestoreSession = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrintList = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.bbiSOrt = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.dgMain = New ControlsLib.BMDataGridView()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.chkAutoFill = New ControlsLib.TGCheckBox()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.bwLoadAccounts = New System.ComponentModel.BackgroundWorker()
        Me.pnlCode.SuspendLayout()
        CType(Me.cboCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClient.SuspendLayout()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dtpReversalDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReversalDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReversalDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecurring.SuspendLayout()
        Me.Panel14.SuspendLayout()
        CType(Me.btnSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoReverse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoReverse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlTotals.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoFill, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoFill.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlCode
        '
        Me.pnlCode.Controls.Add(Me.cboCodes)
        Me.pnlCode.Controls.Add(Me.Label15)
        Me.pnlCode.Location = New System.Drawing.Point(283, 7)
        Me.pnlCode.Name = "pnlCode"
        Me.pnlCode.Size = New System.Drawing.Size(83, 40)
        Me.pnlCode.TabIndex = 1
        '
        'cboCodes
        '
        Me.cboCodes.AutoCompleteCustomSource = CType(resources.GetObject("cboCodes.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCodes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCodes.DropDownWidth = 0
        Me.cboCodes.DroppedDown = False
        Me.cboCodes.FormattingEnabled = False
        Me.cboCodes.Location = New System.Drawing.Point(3, 16)
        Me.cboCodes.MaxDropDownItems = 7
        Me.cboCodes.MustMatch = True
        Me.cboCodes.Name = "cboCodes"
        Me.cboCodes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCodes.Properties.Sorted = True
        Me.cboCodes.Size = New System.Drawing.Size(77, 20)
        Me.cboCodes.Sorted = True
        Me.cboCodes.TabIndex = 1
        Me.cboCodes.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "Code:"
        '
        'pnlClient
        '
        Me.pnlClient.Controls.Add(Me.cboClients)
        Me.pnlClient.Controls.Add(Me.Label1)
        Me.pnlClient.Location = New System.Drawing.Point(7, 7)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(277, 40)
        Me.pnlClient.TabIndex = 1
        '
        'cboClients
        '
        Me.cboClients.AutoCompleteCustomSource = CType(resources.GetObject("cboClients.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboClients.DropDownWidth = 0
        Me.cboClients.DroppedDown = False
        Me.cboClients.FormattingEnabled = False
        Me.cboClients.Location = New System.Drawing.Point(3, 16)
        Me.cboClients.MaxDropDownItems = 7
        Me.cboClients.MustMatch = True
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboClients.Properties.Sorted = True
        Me.cboClients.Size = New System.Drawing.Size(272, 20)
        Me.cboClients.Sorted = True
        Me.cboClients.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Client:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.dtpReversalDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.pnlRecurring)
        Me.Panel1.Controls.Add(Me.dtpPostingDate)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.pbClient)
        Me.Panel1.Controls.Add(Me.pnlClient)
        Me.Panel1.Controls.Add(Me.pnlCode)
        Me.Panel1.Controls.Add(Me.chkAutoReverse)
        Me.Panel1.Location = New System.Drawing.Point(7, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(942, 93)
        Me.Panel1.TabIndex = 4
        '
        'dtpReversalDate
        '
        Me.dtpReversalDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpReversalDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpReversalDate.Checked = False
        Me.dtpReversalDate.CustomFormat = "d"
        Me.dtpReversalDate.DisplayWhenDisabled = False
        Me.dtpReversalDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpReversalDate.Enabled = False
        Me.dtpReversalDate.Format = Nothing
        Me.dtpReversalDate.Location = New System.Drawing.Point(824, 64)
        Me.dtpReversalDate.Name = "dtpReversalDate"
        Me.dtpReversalDate.OverrideParentEnabledCheck = False
        Me.dtpReversalDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpReversalDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpReversalDate.Properties.NullText = " "
        Me.dtpReversalDate.ShowCheckBox = False
        Me.dtpReversalDate.Size = New System.Drawing.Size(105, 20)
        Me.dtpReversalDate.TabIndex = 101
        Me.dtpReversalDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(746, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 102
        Me.Label3.Text = "Reversal Date:"
        '
        'pnlRecurring
        '
        Me.pnlRecurring.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRecurring.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRecurring.Controls.Add(Me.Panel14)
        Me.pnlRecurring.Controls.Add(Me.chkRecurring)
        Me.pnlRecurring.Location = New System.Drawing.Point(631, 5)
        Me.pnlRecurring.Name = "pnlRecurring"
        Me.pnlRecurring.Size = New System.Drawing.Size(305, 34)
        Me.pnlRecurring.TabIndex = 100
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.Transparent
        Me.Panel14.Controls.Add(Me.btnSchedule)
        Me.Panel14.Controls.Add(Me.cboRecCategories)
        Me.Panel14.Controls.Add(Me.Label31)
        Me.Panel14.Enabled = False
        Me.Panel14.Location = New System.Drawing.Point(78, 5)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(219, 25)
        Me.Panel14.TabIndex = 36
        '
        'btnSchedule
        '
        Me.btnSchedule.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedule.Appearance.Options.UseFont = True
        Me.btnSchedule.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSchedule.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.ImageKey = ""
        Me.btnSchedule.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSchedule.Location = New System.Drawing.Point(175, 2)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(41, 21)
        Me.btnSchedule.TabIndex = 2
        Me.btnSchedule.Text = "SCHED"
        Me.btnSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'cboRecCategories
        '
        Me.cboRecCategories.AutoCompleteCustomSource = CType(resources.GetObject("cboRecCategories.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboRecCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRecCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRecCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRecCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecCategories.DropDownWidth = 0
        Me.cboRecCategories.DroppedDown = False
        Me.cboRecCategories.FormattingEnabled = False
        Me.cboRecCategories.Location = New System.Drawing.Point(59, 2)
        Me.cboRecCategories.MaxDropDownItems = 7
        Me.cboRecCategories.Name = "cboRecCategories"
        Me.cboRecCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRecCategories.Size = New System.Drawing.Size(112, 20)
        Me.cboRecCategories.Sorted = False
        Me.cboRecCategories.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(3, 5)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(56, 13)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Category:"
        '
        'chkRecurring
        '
        Me.chkRecurring.AutoCheck = False
        Me.chkRecurring.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.Location = New System.Drawing.Point(5, 9)
        Me.chkRecurring.Name = "chkRecurring"
        Me.chkRecurring.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRecurring.Properties.Appearance.Options.UseBackColor = True
        Me.chkRecurring.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRecurring.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRecurring.Properties.AutoHeight = False
        Me.chkRecurring.Properties.Caption = "Memorized"
        Me.chkRecurring.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Size = New System.Drawing.Size(76, 19)
        Me.chkRecurring.TabIndex = 35
        Me.chkRecurring.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.UseVisualStyleBackColor = False
        '
        'dtpPostingDate
        '
        Me.dtpPostingDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpPostingDate.Checked = False
        Me.dtpPostingDate.CustomFormat = "d"
        Me.dtpPostingDate.DisplayWhenDisabled = False
        Me.dtpPostingDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpPostingDate.Format = Nothing
        Me.dtpPostingDate.Location = New System.Drawing.Point(84, 56)
        Me.dtpPostingDate.Name = "dtpPostingDate"
        Me.dtpPostingDate.OverrideParentEnabledCheck = False
        Me.dtpPostingDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPostingDate.Properties.NullText = " "
        Me.dtpPostingDate.ShowCheckBox = False
        Me.dtpPostingDate.Size = New System.Drawing.Size(105, 20)
        Me.dtpPostingDate.TabIndex = 2
        Me.dtpPostingDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(7, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Posting Date:"
        '
        'pbClient
        '
        Me.pbClient.Location = New System.Drawing.Point(46, 5)
        Me.pbClient.Name = "pbClient"
        Me.pbClient.Size = New System.Drawing.Size(16, 16)
        Me.pbClient.TabIndex = 68
        Me.pbClient.TabStop = False
        '
        'chkAutoReverse
        '
        Me.chkAutoReverse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutoReverse.AutoCheck = False
        Me.chkAutoReverse.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoReverse.Location = New System.Drawing.Point(664, 42)
        Me.chkAutoReverse.Name = "chkAutoReverse"
        Me.chkAutoReverse.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoReverse.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoReverse.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoReverse.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoReverse.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAutoReverse.Properties.AutoHeight = False
        Me.chkAutoReverse.Properties.Caption = "Auto Reverse These Journal Entries"
        Me.chkAutoReverse.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoReverse.Size = New System.Drawing.Size(204, 19)
        Me.chkAutoReverse.TabIndex = 103
        Me.chkAutoReverse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoReverse.UseVisualStyleBackColor = False
        '
        'btnSaveNew
        '
        Me.btnSaveNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNew.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.ImageKey = ""
        Me.btnSaveNew.ImageOptions.ImageIndex = 6
        Me.btnSaveNew.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveNew.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveNew.Location = New System.Drawing.Point(685, 652)
        Me.btnSaveNew.Name = "btnSaveNew"
        Me.btnSaveNew.Size = New System.Drawing.Size(104, 27)
        Me.btnSaveNew.TabIndex = 97
        Me.btnSaveNew.Text = " Post && New"
        Me.btnSaveNew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveNew.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(9, "PropertiesHS.png")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 3
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(795, 652)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 98
        Me.btnSave.Text = " Post"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(875, 652)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 99
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Webcontrol_ConnectionsZone.bmp")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveEntryToolStripMenuItem, Me.ClearAllEntriesToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(157, 48)
        '
        'RemoveEntryToolStripMenuItem
        '
        Me.RemoveEntryToolStripMenuItem.Name = "RemoveEntryToolStripMenuItem"
        Me.RemoveEntryToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.RemoveEntryToolStripMenuItem.Text = "Remove Entry"
        '
        'ClearAllEntriesToolStripMenuItem
        '
        Me.ClearAllEntriesToolStripMenuItem.Name = "ClearAllEntriesToolStripMenuItem"
        Me.ClearAllEntriesToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.ClearAllEntriesToolStripMenuItem.Text = "Clear All Entries"
        '
        'lblDebitsLabel
        '
        Me.lblDebitsLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDebitsLabel.AutoSize = True
        Me.lblDebitsLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblDebitsLabel.Location = New System.Drawing.Point(48, 3)
        Me.lblDebitsLabel.Name = "lblDebitsLabel"
        Me.lblDebitsLabel.Size = New System.Drawing.Size(41, 13)
        Me.lblDebitsLabel.TabIndex = 43
        Me.lblDebitsLabel.Text = "Debits:"
        '
        'lblCreditsLabel
        '
        Me.lblCreditsLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCreditsLabel.AutoSize = True
        Me.lblCreditsLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblCreditsLabel.Location = New System.Drawing.Point(46, 18)
        Me.lblCreditsLabel.Name = "lblCreditsLabel"
        Me.lblCreditsLabel.Size = New System.Drawing.Size(45, 13)
        Me.lblCreditsLabel.TabIndex = 44
        Me.lblCreditsLabel.Text = "Credits:"
        '
        'lblBalanceLabel
        '
        Me.lblBalanceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBalanceLabel.AutoSize = True
        Me.lblBalanceLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblBalanceLabel.Location = New System.Drawing.Point(39, 33)
        Me.lblBalanceLabel.Name = "lblBalanceLabel"
        Me.lblBalanceLabel.Size = New System.Drawing.Size(48, 13)
        Me.lblBalanceLabel.TabIndex = 45
        Me.lblBalanceLabel.Text = "Balance:"
        '
        'lblDebits
        '
        Me.lblDebits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDebits.AutoSize = True
        Me.lblDebits.BackColor = System.Drawing.Color.Transparent
        Me.lblDebits.Location = New System.Drawing.Point(100, 3)
        Me.lblDebits.Name = "lblDebits"
        Me.lblDebits.Size = New System.Drawing.Size(35, 13)
        Me.lblDebits.TabIndex = 46
        Me.lblDebits.Text = "$0.00"
        Me.lblDebits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCredits
        '
        Me.lblCredits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCredits.AutoSize = True
        Me.lblCredits.BackColor = System.Drawing.Color.Transparent
        Me.lblCredits.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblCredits.Location = New System.Drawing.Point(91, 18)
        Me.lblCredits.Name = "lblCredits"
        Me.lblCredits.Size = New System.Drawing.Size(43, 13)
        Me.lblCredits.TabIndex = 47
        Me.lblCredits.Text = "   $0.00"
        Me.lblCredits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBalance
        '
        Me.lblBalance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBalance.AutoSize = True
        Me.lblBalance.BackColor = System.Drawing.Color.Transparent
        Me.lblBalance.Location = New System.Drawing.Point(100, 33)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(35, 13)
        Me.lblBalance.TabIndex = 48
        Me.lblBalance.Text = "$0.00"
        Me.lblBalance.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.pnlTotals)
        Me.pnlMain.Controls.Add(Me.Panel3)
        Me.pnlMain.Controls.Add(Me.chkAutoFill)
        Me.pnlMain.Controls.Add(Me.btnClose)
        Me.pnlMain.Controls.Add(Me.Panel1)
        Me.pnlMain.Controls.Add(Me.btnSaveNew)
        Me.pnlMain.Controls.Add(Me.btnSave)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(956, 686)
        Me.pnlMain.TabIndex = 49
        '
        'pnlTotals
        '
        Me.pnlTotals.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTotals.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTotals.Controls.Add(Me.lblDebitsLabel)
        Me.pnlTotals.Controls.Add(Me.lblDebits)
        Me.pnlTotals.Controls.Add(Me.lblCredits)
        Me.pnlTotals.Controls.Add(Me.lblBalanceLabel)
        Me.pnlTotals.Controls.Add(Me.lblBalance)
        Me.pnlTotals.Controls.Add(Me.lblCreditsLabel)
        Me.pnlTotals.Location = New System.Drawing.Point(809, 588)
        Me.pnlTotals.Name = "pnlTotals"
        Me.pnlTotals.Size = New System.Drawing.Size(140, 51)
        Me.pnlTotals.TabIndex = 100
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Panel3.Controls.Add(Me.dgMain)
        Me.Panel3.Location = New System.Drawing.Point(7, 106)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(942, 476)
        Me.Panel3.TabIndex = 53
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 442)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(942, 34)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiSOrt, Me.bbiSaveSession, Me.bbiRestoreSession, Me.bbiPrint, Me.bbiPrintList})
        Me.BarManager1.MaxItemId = 5
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSaveSession), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRestoreSession), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrintList)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "Tools"
        '
        'bbiSaveSession
        '
        Me.bbiSaveSession.Caption = "Save Session"
        Me.bbiSaveSession.Id = 1
        Me.bbiSaveSession.ImageOptions.ImageUri.Uri = "SaveAndNew"
        Me.bbiSaveSession.Name = "bbiSaveSession"
        '
        'bbiRestoreSession
        '
        Me.bbiRestoreSession.Caption = "Reopen Session"
        Me.bbiRestoreSession.Id = 2
        Me.bbiRestoreSession.ImageOptions.ImageUri.Uri = "Up"
        Me.bbiRestoreSession.Name = "bbiRestoreSession"
        '
        'bbiPrintList
        '
        Me.bbiPrintList.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiPrintList.Caption = "Print"
        Me.bbiPrintList.Id = 4
        Me.bbiPrintList.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiPrintList.Name = "bbiPrintList"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(956, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 686)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(956, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 686)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(956, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 686)
        '
        'bbiSOrt
        '
        Me.bbiSOrt.Caption = "Adjust Sort Order"
        Me.bbiSOrt.Id = 0
        Me.bbiSOrt.ImageOptions.ImageUri.Uri = "SortAsc"
        Me.bbiSOrt.Name = "bbiSOrt"
        '
        'bbiPrint
        '
        Me.bbiPrint.Caption = "BarButtonItem4"
        Me.bbiPrint.Id = 3
        Me.bbiPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiPrint.Name = "bbiPrint"
        '
        'dgMain
        '
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(0, 3)
        Me.dgMain.MainView = Me.gvMain
        Me.dgMain.ManualLoading = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(942, 439)
        Me.dgMain.TabIndex = 10
        Me.dgMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.dgMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AlignGroupSummaryInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvMain.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsEditForm.ActionOnModifiedRowChange = DevExpress.XtraGrid.Views.Grid.EditFormModifiedAction.Show
        Me.gvMain.OptionsFilter.AllowFilterEditor = False
        Me.gvMain.OptionsFind.AllowFindPanel = False
        Me.gvMain.OptionsFind.ShowClearButton = False
        Me.gvMain.OptionsFind.ShowCloseButton = False
        Me.gvMain.OptionsFind.ShowFindButton = False
        Me.gvMain.OptionsNavigation.AutoFocusNewRow = True
        Me.gvMain.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.gvMain.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.gvMain.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.RowHeight = 22
        '
        'chkAutoFill
        '
        Me.chkAutoFill.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoFill.AutoCheck = False
        Me.chkAutoFill.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoFill.Location = New System.Drawing.Point(7, 598)
        Me.chkAutoFill.Name = "chkAutoFill"
        Me.chkAutoFill.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoFill.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoFill.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoFill.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoFill.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAutoFill.Properties.AutoHeight = False
        Me.chkAutoFill.Properties.Caption = "Auto Fill"
        Me.chkAutoFill.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoFill.Size = New System.Drawing.Size(69, 19)
        Me.chkAutoFill.TabIndex = 10
        Me.chkAutoFill.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoFill.UseVisualStyleBackColor = False
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'ofd
        '
        Me.ofd.DefaultExt = "dat"
        Me.ofd.FileName = "OpenFileDialog1"
        Me.ofd.Filter = "Caliber Journal Entry File (*.dat)|*.dat"
        '
        'sfd
        '
        Me.sfd.DefaultExt = "dat"
        Me.sfd.Filter = "Caliber Journal Entry File (*.dat)|*.dat"
        '
        'bwLoadAccounts
        '
        Me.bwLoadAccounts.WorkerReportsProgress = True
        Me.bwLoadAccounts.WorkerSupportsCancellation = True
        '
        'frmJournalEntryDX
        '
        Me.AcceptButton = Me.btnSaveNew
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(956, 686)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmJournalEntryDX"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Journal Entries"
        Me.pnlCode.ResumeLayout(False)
        Me.pnlCode.PerformLayout()
        CType(Me.cboCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClient.ResumeLayout(False)
        Me.pnlClient.PerformLayout()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dtpReversalDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReversalDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReversalDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecurring.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.btnSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRecCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRecCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoReverse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoReverse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlTotals.ResumeLayout(False)
        Me.pnlTotals.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoFill.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
