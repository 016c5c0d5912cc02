Partial Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchitectural))
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblRecipient = New System.Windows.Forms.Label()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.lblRequestNumber = New System.Windows.Forms.Label()
        Me.lblLotNumber = New System.Windows.Forms.Label()
        Me.dpNextFollowUpDate = New ControlsLib.BMDatePicker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cboNextActions = New ControlsLib.BMComboBox()
        Me.lblFollowUpDate = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.dgActions = New ControlsLib.BMDataGridView()
        Me.mniDeleteStep = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteStepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvActions = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgFees = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblRequestType = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtApplicationNumber = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbVendor = New ControlsLib.BMComboBox()
        Me.lblCurrentStage = New System.Windows.Forms.Label()
        Me.lblArchitecturalDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtProcessName = New ControlsLib.DJTextBox()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuLetters = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReprintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.dgSteps = New ControlsLib.BMDataGridView()
        Me.gvSteps = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRequiredItemCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgNotes = New ControlsLib.DJDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuthor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgDocs = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn52 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn53 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn54 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnProcessSteps = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAdvanceStage = New DevExpress.XtraEditors.SimpleButton()
        Me.btnApprove = New DevExpress.XtraEditors.SimpleButton()
        Me.btnReject = New DevExpress.XtraEditors.SimpleButton()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpArchitecturalInfoDX = New DevExpress.XtraTab.XtraTabPage()
        Me.lblProcessName = New System.Windows.Forms.Label()
        Me.lblNextStage = New System.Windows.Forms.Label()
        Me.lblCurrentStatus = New System.Windows.Forms.Label()
        Me.tpActionsDX = New DevExpress.XtraTab.XtraTabPage()
        Me.actionsdock = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsNotesDX = New DevExpress.XtraBars.Bar()
        Me.tsbViewNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNewNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrintNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsNotesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsDocumentsDX = New DevExpress.XtraBars.Bar()
        Me.tsbViewDocDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNewDocDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditDocDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteDocDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocumentsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.bbiView = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiReprint = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar4 = New DevExpress.XtraBars.Bar()
        Me.bbiDeleteAction = New DevExpress.XtraBars.BarButtonItem()
        Me.mnuSteps = New DevExpress.XtraBars.Bar()
        Me.bbiAddStep = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiInsert = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiRemoveStep = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockControl2 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar5 = New DevExpress.XtraBars.Bar()
        Me.bbiViewFee = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiReverseFee = New DevExpress.XtraBars.BarButtonItem()
        Me.bardockfees = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.bbiViewDetails = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.tpCheckListItemsDX = New DevExpress.XtraTab.XtraTabPage()
        Me.tpFeesDX = New DevExpress.XtraTab.XtraTabPage()
        Me.tpNotesDX = New DevExpress.XtraTab.XtraTabPage()
        Me.tpDocumentsDX = New DevExpress.XtraTab.XtraTabPage()
        Me.tpLetters = New DevExpress.XtraTab.XtraTabPage()
        Me.dgLetters = New ControlsLib.DJDataGridView()
        Me.imgTrafficLights = New System.Windows.Forms.ImageList(Me.components)
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.Panel1.SuspendLayout()
        CType(Me.dpNextFollowUpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNextActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNextActions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mniDeleteStep.SuspendLayout()
        CType(Me.gvActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmImage.SuspendLayout()
        CType(Me.txtApplicationNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuLetters.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.dgSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpArchitecturalInfoDX.SuspendLayout()
        Me.tpActionsDX.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCheckListItemsDX.SuspendLayout()
        Me.tpFeesDX.SuspendLayout()
        Me.tpNotesDX.SuspendLayout()
        Me.tpDocumentsDX.SuspendLayout()
        Me.tpLetters.SuspendLayout()
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 225)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 13)
        Me.Label24.TabIndex = 32
        Me.Label24.Text = "Pending Fine:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 113)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(54, 13)
        Me.Label30.TabIndex = 27
        Me.Label30.Text = "Inspector:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 198)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Follow Up By:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(199, 138)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Time:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Violation Number:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 172)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 13)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "Status:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 138)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(85, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Inspection Date:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Violation:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Category:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Appearance.Options.UseForeColor = True
        Me.btnSave.ImageOptions.Image = CType(resources.GetObject("btnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSave.ImageOptions.ImageList = Me.ImageList2
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(590, 361)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 34
        Me.btnSave.Text = " Save"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(4, "RightArrowHS.png")
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Appearance.Options.UseForeColor = True
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(670, 361)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 33
        Me.btnCancel.Text = " Close"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblAddress)
        Me.Panel1.Controls.Add(Me.lblRecipient)
        Me.Panel1.Controls.Add(Me.lblClient)
        Me.Panel1.Controls.Add(Me.lblRequestNumber)
        Me.Panel1.Controls.Add(Me.lblLotNumber)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(755, 96)
        Me.Panel1.TabIndex = 31
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAddress.Location = New System.Drawing.Point(2, 50)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(100, 13)
        Me.lblAddress.TabIndex = 34
        Me.lblAddress.Text = "1234 W. Main St."
        '
        'lblRecipient
        '
        Me.lblRecipient.AutoSize = True
        Me.lblRecipient.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRecipient.Location = New System.Drawing.Point(4, 28)
        Me.lblRecipient.Name = "lblRecipient"
        Me.lblRecipient.Size = New System.Drawing.Size(167, 13)
        Me.lblRecipient.TabIndex = 1
        Me.lblRecipient.Text = "Mr. and Mrs. John Q. Sample"
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblClient.Location = New System.Drawing.Point(4, 7)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(157, 13)
        Me.lblClient.TabIndex = 9
        Me.lblClient.Text = "Greenfield Park Association"
        '
        'lblRequestNumber
        '
        Me.lblRequestNumber.AutoSize = True
        Me.lblRequestNumber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRequestNumber.Location = New System.Drawing.Point(559, 7)
        Me.lblRequestNumber.Name = "lblRequestNumber"
        Me.lblRequestNumber.Size = New System.Drawing.Size(120, 13)
        Me.lblRequestNumber.TabIndex = 43
        Me.lblRequestNumber.Text = "Application Number:"
        '
        'lblLotNumber
        '
        Me.lblLotNumber.AutoSize = True
        Me.lblLotNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLotNumber.Location = New System.Drawing.Point(4, 69)
        Me.lblLotNumber.Name = "lblLotNumber"
        Me.lblLotNumber.Size = New System.Drawing.Size(14, 13)
        Me.lblLotNumber.TabIndex = 7
        Me.lblLotNumber.Text = "1"
        '
        'dpNextFollowUpDate
        '
        Me.dpNextFollowUpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpNextFollowUpDate.Checked = False
        Me.dpNextFollowUpDate.CustomFormat = "d"
        Me.dpNextFollowUpDate.DisplayWhenDisabled = False
        Me.dpNextFollowUpDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpNextFollowUpDate.Format = Nothing
        Me.dpNextFollowUpDate.Location = New System.Drawing.Point(138, 277)
        Me.dpNextFollowUpDate.Name = "dpNextFollowUpDate"
        Me.dpNextFollowUpDate.OverrideParentEnabledCheck = False
        Me.dpNextFollowUpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpNextFollowUpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpNextFollowUpDate.Properties.NullText = " "
        Me.dpNextFollowUpDate.ShowCheckBox = False
        Me.dpNextFollowUpDate.Size = New System.Drawing.Size(95, 20)
        Me.dpNextFollowUpDate.TabIndex = 67
        Me.dpNextFollowUpDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpNextFollowUpDate.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(13, 281)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(79, 13)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "Scheduled For:"
        Me.Label27.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label26.Location = New System.Drawing.Point(14, 162)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(72, 13)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "Next Stage:"
        '
        'cboNextActions
        '
        Me.cboNextActions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNextActions.AutoCompleteCustomSource = resources.GetObject("cboNextActions.AutoCompleteCustomSource")
        Me.cboNextActions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNextActions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboNextActions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboNextActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNextActions.DropDownWidth = 0
        Me.cboNextActions.DroppedDown = False
        Me.cboNextActions.FormattingEnabled = False
        Me.cboNextActions.Location = New System.Drawing.Point(377, 249)
        Me.cboNextActions.MaxDropDownItems = 7
        Me.cboNextActions.Name = "cboNextActions"
        Me.cboNextActions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNextActions.Size = New System.Drawing.Size(300, 20)
        Me.cboNextActions.Sorted = False
        Me.cboNextActions.TabIndex = 68
        Me.cboNextActions.Visible = False
        '
        'lblFollowUpDate
        '
        Me.lblFollowUpDate.AutoSize = True
        Me.lblFollowUpDate.Location = New System.Drawing.Point(139, 192)
        Me.lblFollowUpDate.Name = "lblFollowUpDate"
        Me.lblFollowUpDate.Size = New System.Drawing.Size(83, 13)
        Me.lblFollowUpDate.TabIndex = 31
        Me.lblFollowUpDate.Text = "lblFollowUpDate"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(14, 192)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Next Stage Date:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(14, 102)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(124, 13)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Architectural Status:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(14, 132)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Architectural Date:"
        '
        'dgActions
        '
        Me.dgActions.ContextMenuStrip = Me.mniDeleteStep
        Me.dgActions.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgActions.ExtraViewSettingsString = ""
        Me.dgActions.Location = New System.Drawing.Point(0, 0)
        Me.dgActions.MainView = Me.gvActions
        Me.dgActions.ManualLoading = False
        Me.dgActions.Name = "dgActions"
        Me.dgActions.Size = New System.Drawing.Size(730, 288)
        Me.dgActions.TabIndex = 59
        Me.dgActions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvActions})
        Me.dgActions.ViewSettingsFolderName = "Caliber"
        '
        'mniDeleteStep
        '
        Me.mniDeleteStep.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteStepToolStripMenuItem})
        Me.mniDeleteStep.Name = "ContextMenuStrip1"
        Me.mniDeleteStep.Size = New System.Drawing.Size(146, 26)
        '
        'DeleteStepToolStripMenuItem
        '
        Me.DeleteStepToolStripMenuItem.Name = "DeleteStepToolStripMenuItem"
        Me.DeleteStepToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.DeleteStepToolStripMenuItem.Text = "Delete Action"
        '
        'gvActions
        '
        Me.gvActions.GridControl = Me.dgActions
        Me.gvActions.Name = "gvActions"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 50
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Action"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 43
        '
        'Column3
        '
        Me.Column3.HeaderText = "Author"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgFees
        '
        Me.dgFees.AllowGridPopupMenu = True
        Me.dgFees.AllowUserToAddRows = False
        Me.dgFees.AllowUserToDeleteRows = False
        Me.dgFees.AllowUserToEditRows = False
        Me.dgFees.AllowUserToOrderColumns = False
        Me.dgFees.AllowUserToResizeColumns = False
        Me.dgFees.AllowUserToResizeRows = False
        Me.dgFees.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgFees.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFees.AutoSelectFirstRow = True
        Me.dgFees.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgFees.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFees.Cells = Nothing
        Me.dgFees.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgFees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.User, Me.DataGridViewTextBoxColumn5})
        Me.dgFees.CurrentCell = Nothing
        Me.dgFees.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFees.CustomDraw = False
        Me.dgFees.CustomSort = False
        Me.dgFees.DisableColumnChanging = False
        Me.dgFees.DisableReorder = False
        Me.dgFees.ExtraViewSettingsString = ""
        Me.dgFees.IsNotAdmin = False
        Me.dgFees.Location = New System.Drawing.Point(0, 0)
        Me.dgFees.MultiSelect = False
        Me.dgFees.Name = "dgFees"
        Me.dgFees.ReadOnly = False
        Me.dgFees.RowHeadersVisible = False
        Me.dgFees.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgFees.Rows = CType(resources.GetObject("dgFees.Rows"), System.Collections.ArrayList)
        Me.dgFees.RowsDefaultCellStyle = Nothing
        Me.dgFees.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgFees.SelectionMode = True
        Me.dgFees.ShowEditingIcon = False
        Me.dgFees.Size = New System.Drawing.Size(730, 288)
        Me.dgFees.TabIndex = 52
        Me.dgFees.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Fee Amount"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'User
        '
        Me.User.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.User.HeaderText = "Description"
        Me.User.Name = "User"
        Me.User.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'cmImage
        '
        Me.cmImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewPictureToolStripMenuItem, Me.SaveToFileToolStripMenuItem})
        Me.cmImage.Name = "cmImage"
        Me.cmImage.Size = New System.Drawing.Size(146, 48)
        '
        'ViewPictureToolStripMenuItem
        '
        Me.ViewPictureToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewPictureToolStripMenuItem.Name = "ViewPictureToolStripMenuItem"
        Me.ViewPictureToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.ViewPictureToolStripMenuItem.Text = "View Picture"
        '
        'SaveToFileToolStripMenuItem
        '
        Me.SaveToFileToolStripMenuItem.Name = "SaveToFileToolStripMenuItem"
        Me.SaveToFileToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.SaveToFileToolStripMenuItem.Text = "Save To File"
        '
        'lblRequestType
        '
        Me.lblRequestType.AutoSize = True
        Me.lblRequestType.Location = New System.Drawing.Point(139, 42)
        Me.lblRequestType.Name = "lblRequestType"
        Me.lblRequestType.Size = New System.Drawing.Size(81, 13)
        Me.lblRequestType.TabIndex = 45
        Me.lblRequestType.Text = "lblRequestType"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(14, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Request Type:"
        '
        'txtApplicationNumber
        '
        Me.txtApplicationNumber.AcceptsReturn = False
        Me.txtApplicationNumber.AutoCompleteCustomSource = Nothing
        Me.txtApplicationNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtApplicationNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtApplicationNumber.Location = New System.Drawing.Point(377, 223)
        Me.txtApplicationNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtApplicationNumber.Name = "txtApplicationNumber"
        Me.txtApplicationNumber.PasswordChar = ""
        Me.txtApplicationNumber.Properties.ReadOnly = True
        Me.txtApplicationNumber.ShortCutsEnabled = False
        Me.txtApplicationNumber.Size = New System.Drawing.Size(210, 20)
        Me.txtApplicationNumber.TabIndex = 42
        Me.txtApplicationNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtApplicationNumber.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(14, 222)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Assigned Vendor:"
        '
        'cmbVendor
        '
        Me.cmbVendor.AutoCompleteCustomSource = resources.GetObject("cmbVendor.AutoCompleteCustomSource")
        Me.cmbVendor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbVendor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbVendor.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbVendor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVendor.DropDownWidth = 0
        Me.cmbVendor.DroppedDown = False
        Me.cmbVendor.FormattingEnabled = False
        Me.cmbVendor.Items.Add("Open")
        Me.cmbVendor.Items.Add("Approved")
        Me.cmbVendor.Items.Add("Rejected")
        Me.cmbVendor.Location = New System.Drawing.Point(138, 215)
        Me.cmbVendor.MaxDropDownItems = 7
        Me.cmbVendor.Name = "cmbVendor"
        Me.cmbVendor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbVendor.Properties.Items.AddRange(New Object() {"Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected", "Open", "Approved", "Rejected"})
        Me.cmbVendor.Size = New System.Drawing.Size(290, 20)
        Me.cmbVendor.Sorted = False
        Me.cmbVendor.TabIndex = 39
        '
        'lblCurrentStage
        '
        Me.lblCurrentStage.AutoSize = True
        Me.lblCurrentStage.Location = New System.Drawing.Point(138, 72)
        Me.lblCurrentStage.Name = "lblCurrentStage"
        Me.lblCurrentStage.Size = New System.Drawing.Size(82, 13)
        Me.lblCurrentStage.TabIndex = 38
        Me.lblCurrentStage.Text = "lblCurrentStage"
        '
        'lblArchitecturalDate
        '
        Me.lblArchitecturalDate.AutoSize = True
        Me.lblArchitecturalDate.Location = New System.Drawing.Point(139, 132)
        Me.lblArchitecturalDate.Name = "lblArchitecturalDate"
        Me.lblArchitecturalDate.Size = New System.Drawing.Size(38, 13)
        Me.lblArchitecturalDate.TabIndex = 37
        Me.lblArchitecturalDate.Text = "Label5"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(14, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Architectural Stage:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(14, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Process Name:"
        '
        'txtProcessName
        '
        Me.txtProcessName.AcceptsReturn = False
        Me.txtProcessName.AutoCompleteCustomSource = Nothing
        Me.txtProcessName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProcessName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtProcessName.Location = New System.Drawing.Point(425, 3)
        Me.txtProcessName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProcessName.Name = "txtProcessName"
        Me.txtProcessName.PasswordChar = ""
        Me.txtProcessName.Properties.ReadOnly = True
        Me.txtProcessName.ShortCutsEnabled = False
        Me.txtProcessName.Size = New System.Drawing.Size(220, 20)
        Me.txtProcessName.TabIndex = 32
        Me.txtProcessName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProcessName.Visible = False
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 50
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Letter"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 42
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn8.HeaderText = ""
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cmnuLetters
        '
        Me.cmnuLetters.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReprintToolStripMenuItem, Me.ViewToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.cmnuLetters.Name = "cmnuLetters"
        Me.cmnuLetters.Size = New System.Drawing.Size(113, 70)
        '
        'ReprintToolStripMenuItem
        '
        Me.ReprintToolStripMenuItem.Name = "ReprintToolStripMenuItem"
        Me.ReprintToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ReprintToolStripMenuItem.Text = "Reprint"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.dgActions)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(730, 288)
        Me.Panel3.TabIndex = 72
        '
        'dgSteps
        '
        Me.dgSteps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSteps.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgSteps.ExtraViewSettingsString = ""
        Me.dgSteps.Location = New System.Drawing.Point(0, 0)
        Me.dgSteps.MainView = Me.gvSteps
        Me.dgSteps.ManualLoading = False
        Me.dgSteps.Name = "dgSteps"
        Me.dgSteps.Size = New System.Drawing.Size(730, 288)
        Me.dgSteps.TabIndex = 53
        Me.dgSteps.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSteps})
        Me.dgSteps.ViewSettingsFolderName = "Caliber"
        '
        'gvSteps
        '
        Me.gvSteps.GridControl = Me.dgSteps
        Me.gvSteps.Name = "gvSteps"
        '
        'colRequiredItemCheck
        '
        Me.colRequiredItemCheck.HeaderText = "Text"
        Me.colRequiredItemCheck.MinimumWidth = 36
        Me.colRequiredItemCheck.Name = "colRequiredItemCheck"
        Me.colRequiredItemCheck.Width = 36
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.HeaderText = ""
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'dgNotes
        '
        Me.dgNotes.AllowGridPopupMenu = True
        Me.dgNotes.AllowUserToAddRows = False
        Me.dgNotes.AllowUserToDeleteRows = False
        Me.dgNotes.AllowUserToEditRows = False
        Me.dgNotes.AllowUserToOrderColumns = False
        Me.dgNotes.AllowUserToResizeColumns = False
        Me.dgNotes.AllowUserToResizeRows = False
        Me.dgNotes.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgNotes.AutoSelectFirstRow = True
        Me.dgNotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNotes.Cells = Nothing
        Me.dgNotes.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgNotes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgNotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colNote, Me.colAuthor, Me.colCategory})
        Me.dgNotes.CurrentCell = Nothing
        Me.dgNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNotes.CustomDraw = False
        Me.dgNotes.CustomSort = False
        Me.dgNotes.DisableColumnChanging = False
        Me.dgNotes.DisableReorder = False
        Me.dgNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgNotes.ExtraViewSettingsString = ""
        Me.dgNotes.IsNotAdmin = False
        Me.dgNotes.Location = New System.Drawing.Point(0, 0)
        Me.dgNotes.MultiSelect = False
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.ReadOnly = False
        Me.dgNotes.RowHeadersVisible = False
        Me.dgNotes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgNotes.Rows = CType(resources.GetObject("dgNotes.Rows"), System.Collections.ArrayList)
        Me.dgNotes.RowsDefaultCellStyle = Nothing
        Me.dgNotes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNotes.SelectionMode = True
        Me.dgNotes.ShowEditingIcon = False
        Me.dgNotes.Size = New System.Drawing.Size(730, 289)
        Me.dgNotes.TabIndex = 85
        Me.dgNotes.ViewSettingsFolderName = "Caliber"
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        '
        'colNote
        '
        Me.colNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNote.HeaderText = "Note"
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'colAuthor
        '
        Me.colAuthor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAuthor.HeaderText = "Author"
        Me.colAuthor.Name = "colAuthor"
        Me.colAuthor.ReadOnly = True
        '
        'colCategory
        '
        Me.colCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        '
        'dgDocs
        '
        Me.dgDocs.AllowGridPopupMenu = True
        Me.dgDocs.AllowUserToAddRows = False
        Me.dgDocs.AllowUserToDeleteRows = False
        Me.dgDocs.AllowUserToEditRows = False
        Me.dgDocs.AllowUserToOrderColumns = False
        Me.dgDocs.AllowUserToResizeColumns = False
        Me.dgDocs.AllowUserToResizeRows = False
        Me.dgDocs.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgDocs.AutoSelectFirstRow = True
        Me.dgDocs.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgDocs.BackGroundColor = System.Drawing.Color.Empty
        Me.dgDocs.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgDocs.Cells = Nothing
        Me.dgDocs.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgDocs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgDocs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn13, Me.Column1, Me.Column2, Me.DataGridViewTextBoxColumn14})
        Me.dgDocs.CurrentCell = Nothing
        Me.dgDocs.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgDocs.CustomDraw = False
        Me.dgDocs.CustomSort = False
        Me.dgDocs.DisableColumnChanging = False
        Me.dgDocs.DisableReorder = False
        Me.dgDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDocs.ExtraViewSettingsString = ""
        Me.dgDocs.IsNotAdmin = False
        Me.dgDocs.Location = New System.Drawing.Point(0, 0)
        Me.dgDocs.MultiSelect = False
        Me.dgDocs.Name = "dgDocs"
        Me.dgDocs.ReadOnly = False
        Me.dgDocs.RowHeadersVisible = False
        Me.dgDocs.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgDocs.Rows = CType(resources.GetObject("dgDocs.Rows"), System.Collections.ArrayList)
        Me.dgDocs.RowsDefaultCellStyle = Nothing
        Me.dgDocs.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgDocs.SelectionMode = True
        Me.dgDocs.ShowEditingIcon = False
        Me.dgDocs.Size = New System.Drawing.Size(730, 289)
        Me.dgDocs.TabIndex = 60
        Me.dgDocs.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn10.HeaderText = "Document Name"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn13.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Upload Date"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Uploaded By"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewTextBoxColumn52
        '
        Me.DataGridViewTextBoxColumn52.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn52.Name = "DataGridViewTextBoxColumn52"
        '
        'DataGridViewTextBoxColumn53
        '
        Me.DataGridViewTextBoxColumn53.HeaderText = "Letter"
        Me.DataGridViewTextBoxColumn53.Name = "DataGridViewTextBoxColumn53"
        '
        'DataGridViewTextBoxColumn54
        '
        Me.DataGridViewTextBoxColumn54.HeaderText = "Recipient"
        Me.DataGridViewTextBoxColumn54.Name = "DataGridViewTextBoxColumn54"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.btnProcessSteps)
        Me.Panel4.Controls.Add(Me.btnAdvanceStage)
        Me.Panel4.Controls.Add(Me.btnApprove)
        Me.Panel4.Controls.Add(Me.btnReject)
        Me.Panel4.Controls.Add(Me.btnSave)
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Controls.Add(Me.tabMain)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(755, 396)
        Me.Panel4.TabIndex = 35
        '
        'btnProcessSteps
        '
        Me.btnProcessSteps.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnProcessSteps.ImageOptions.Image = CType(resources.GetObject("btnProcessSteps.ImageOptions.Image"), System.Drawing.Image)
        Me.btnProcessSteps.Location = New System.Drawing.Point(434, 361)
        Me.btnProcessSteps.Name = "btnProcessSteps"
        Me.btnProcessSteps.Size = New System.Drawing.Size(123, 27)
        Me.btnProcessSteps.TabIndex = 40
        Me.btnProcessSteps.Text = "Process Steps"
        '
        'btnAdvanceStage
        '
        Me.btnAdvanceStage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdvanceStage.ImageOptions.Image = CType(resources.GetObject("btnAdvanceStage.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAdvanceStage.Location = New System.Drawing.Point(305, 361)
        Me.btnAdvanceStage.Name = "btnAdvanceStage"
        Me.btnAdvanceStage.Size = New System.Drawing.Size(123, 27)
        Me.btnAdvanceStage.TabIndex = 39
        Me.btnAdvanceStage.Text = "Advance Stage"
        '
        'btnApprove
        '
        Me.btnApprove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnApprove.ImageOptions.Image = CType(resources.GetObject("btnApprove.ImageOptions.Image"), System.Drawing.Image)
        Me.btnApprove.Location = New System.Drawing.Point(9, 361)
        Me.btnApprove.Name = "btnApprove"
        Me.btnApprove.Size = New System.Drawing.Size(141, 27)
        Me.btnApprove.TabIndex = 38
        Me.btnApprove.Text = "Approve This Request"
        '
        'btnReject
        '
        Me.btnReject.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReject.ImageOptions.Image = CType(resources.GetObject("btnReject.ImageOptions.Image"), System.Drawing.Image)
        Me.btnReject.Location = New System.Drawing.Point(156, 361)
        Me.btnReject.Name = "btnReject"
        Me.btnReject.Size = New System.Drawing.Size(143, 27)
        Me.btnReject.TabIndex = 37
        Me.btnReject.Text = "Reject This Request"
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.tabMain.Location = New System.Drawing.Point(8, 10)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpArchitecturalInfoDX
        Me.tabMain.Size = New System.Drawing.Size(736, 345)
        Me.tabMain.TabIndex = 36
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpArchitecturalInfoDX, Me.tpActionsDX, Me.tpCheckListItemsDX, Me.tpFeesDX, Me.tpNotesDX, Me.tpDocumentsDX, Me.tpLetters})
        '
        'tpArchitecturalInfoDX
        '
        Me.tpArchitecturalInfoDX.Controls.Add(Me.lblProcessName)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.lblNextStage)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.lblCurrentStatus)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.dpNextFollowUpDate)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.lblRequestType)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label27)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label2)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label26)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label14)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label6)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label17)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label18)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label5)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.lblFollowUpDate)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.cmbVendor)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.txtProcessName)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.lblCurrentStage)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.Label3)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.lblArchitecturalDate)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.cboNextActions)
        Me.tpArchitecturalInfoDX.Controls.Add(Me.txtApplicationNumber)
        Me.tpArchitecturalInfoDX.Name = "tpArchitecturalInfoDX"
        Me.tpArchitecturalInfoDX.Size = New System.Drawing.Size(730, 317)
        Me.tpArchitecturalInfoDX.Text = "Architectural Info"
        '
        'lblProcessName
        '
        Me.lblProcessName.AutoSize = True
        Me.lblProcessName.Location = New System.Drawing.Point(139, 12)
        Me.lblProcessName.Name = "lblProcessName"
        Me.lblProcessName.Size = New System.Drawing.Size(38, 13)
        Me.lblProcessName.TabIndex = 71
        Me.lblProcessName.Text = "Label1"
        '
        'lblNextStage
        '
        Me.lblNextStage.AutoSize = True
        Me.lblNextStage.Location = New System.Drawing.Point(139, 162)
        Me.lblNextStage.Name = "lblNextStage"
        Me.lblNextStage.Size = New System.Drawing.Size(38, 13)
        Me.lblNextStage.TabIndex = 70
        Me.lblNextStage.Text = "Label7"
        '
        'lblCurrentStatus
        '
        Me.lblCurrentStatus.AutoSize = True
        Me.lblCurrentStatus.Location = New System.Drawing.Point(139, 102)
        Me.lblCurrentStatus.Name = "lblCurrentStatus"
        Me.lblCurrentStatus.Size = New System.Drawing.Size(44, 13)
        Me.lblCurrentStatus.TabIndex = 69
        Me.lblCurrentStatus.Text = "Label19"
        '
        'tpActionsDX
        '
        Me.tpActionsDX.Controls.Add(Me.actionsdock)
        Me.tpActionsDX.Controls.Add(Me.Panel3)
        Me.tpActionsDX.Name = "tpActionsDX"
        Me.tpActionsDX.Size = New System.Drawing.Size(730, 317)
        Me.tpActionsDX.Text = "Actions/Notifications"
        '
        'actionsdock
        '
        Me.actionsdock.CausesValidation = False
        Me.actionsdock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.actionsdock.Location = New System.Drawing.Point(0, 289)
        Me.actionsdock.Manager = Me.barMain
        Me.actionsdock.Name = "actionsdock"
        Me.actionsdock.Size = New System.Drawing.Size(730, 28)
        Me.actionsdock.Text = "StandaloneBarDockControl2"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsNotesDX, Me.tsDocumentsDX, Me.Bar3, Me.Bar4, Me.mnuSteps, Me.Bar5})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsNotesContainer)
        Me.barMain.DockControls.Add(Me.tsDocumentsContainer)
        Me.barMain.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.barMain.DockControls.Add(Me.actionsdock)
        Me.barMain.DockControls.Add(Me.StandaloneBarDockControl2)
        Me.barMain.DockControls.Add(Me.bardockfees)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbViewNoteDX, Me.tsbNewNoteDX, Me.tsbEditNoteDX, Me.tsbDeleteNoteDX, Me.tsbPrintNoteDX, Me.tsbViewDocDX, Me.tsbNewDocDX, Me.tsbEditDocDX, Me.tsbDeleteDocDX, Me.bbiView, Me.bbiReprint, Me.bbiDelete, Me.bbiViewDetails, Me.bbiDeleteAction, Me.BarButtonItem3, Me.bbiAddStep, Me.bbiRemoveStep, Me.bbiInsert, Me.bbiViewFee, Me.bbiReverseFee})
        Me.barMain.MaxItemId = 20
        '
        'tsNotesDX
        '
        Me.tsNotesDX.BarName = "Notes"
        Me.tsNotesDX.DockCol = 0
        Me.tsNotesDX.DockRow = 0
        Me.tsNotesDX.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsNotesDX.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewNoteDX, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintNoteDX)})
        Me.tsNotesDX.OptionsBar.AllowQuickCustomization = False
        Me.tsNotesDX.OptionsBar.DisableClose = True
        Me.tsNotesDX.OptionsBar.DisableCustomization = True
        Me.tsNotesDX.OptionsBar.DrawBorder = False
        Me.tsNotesDX.OptionsBar.DrawDragBorder = False
        Me.tsNotesDX.OptionsBar.UseWholeRow = True
        Me.tsNotesDX.StandaloneBarDockControl = Me.tsNotesContainer
        Me.tsNotesDX.Text = "Tools"
        '
        'tsbViewNoteDX
        '
        Me.tsbViewNoteDX.Caption = "View Note"
        Me.tsbViewNoteDX.Id = 0
        Me.tsbViewNoteDX.ImageOptions.ImageUri.Uri = "Find"
        Me.tsbViewNoteDX.Name = "tsbViewNoteDX"
        '
        'tsbNewNoteDX
        '
        Me.tsbNewNoteDX.Caption = "New Note"
        Me.tsbNewNoteDX.Id = 1
        Me.tsbNewNoteDX.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNewNoteDX.Name = "tsbNewNoteDX"
        '
        'tsbEditNoteDX
        '
        Me.tsbEditNoteDX.Caption = "Edit Note"
        Me.tsbEditNoteDX.Id = 2
        Me.tsbEditNoteDX.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditNoteDX.Name = "tsbEditNoteDX"
        '
        'tsbDeleteNoteDX
        '
        Me.tsbDeleteNoteDX.Caption = "Delete Note"
        Me.tsbDeleteNoteDX.Id = 3
        Me.tsbDeleteNoteDX.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeleteNoteDX.Name = "tsbDeleteNoteDX"
        '
        'tsbPrintNoteDX
        '
        Me.tsbPrintNoteDX.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintNoteDX.Caption = "Print"
        Me.tsbPrintNoteDX.Id = 4
        Me.tsbPrintNoteDX.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbPrintNoteDX.Name = "tsbPrintNoteDX"
        '
        'tsNotesContainer
        '
        Me.tsNotesContainer.CausesValidation = False
        Me.tsNotesContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsNotesContainer.Location = New System.Drawing.Point(0, 289)
        Me.tsNotesContainer.Manager = Me.barMain
        Me.tsNotesContainer.Name = "tsNotesContainer"
        Me.tsNotesContainer.Size = New System.Drawing.Size(730, 28)
        Me.tsNotesContainer.Text = "StandaloneBarDockControl1"
        '
        'tsDocumentsDX
        '
        Me.tsDocumentsDX.BarName = "Attachments"
        Me.tsDocumentsDX.DockCol = 0
        Me.tsDocumentsDX.DockRow = 0
        Me.tsDocumentsDX.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsDocumentsDX.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewDocDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewDocDX, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditDocDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteDocDX)})
        Me.tsDocumentsDX.OptionsBar.AllowQuickCustomization = False
        Me.tsDocumentsDX.OptionsBar.DisableClose = True
        Me.tsDocumentsDX.OptionsBar.DisableCustomization = True
        Me.tsDocumentsDX.OptionsBar.DrawBorder = False
        Me.tsDocumentsDX.OptionsBar.DrawDragBorder = False
        Me.tsDocumentsDX.OptionsBar.UseWholeRow = True
        Me.tsDocumentsDX.StandaloneBarDockControl = Me.tsDocumentsContainer
        Me.tsDocumentsDX.Text = "Custom 4"
        '
        'tsbViewDocDX
        '
        Me.tsbViewDocDX.Caption = "View Document"
        Me.tsbViewDocDX.Id = 5
        Me.tsbViewDocDX.ImageOptions.ImageUri.Uri = "Find"
        Me.tsbViewDocDX.Name = "tsbViewDocDX"
        '
        'tsbNewDocDX
        '
        Me.tsbNewDocDX.Caption = "New Document"
        Me.tsbNewDocDX.Id = 6
        Me.tsbNewDocDX.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNewDocDX.Name = "tsbNewDocDX"
        '
        'tsbEditDocDX
        '
        Me.tsbEditDocDX.Caption = "Edit Document"
        Me.tsbEditDocDX.Id = 7
        Me.tsbEditDocDX.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditDocDX.Name = "tsbEditDocDX"
        '
        'tsbDeleteDocDX
        '
        Me.tsbDeleteDocDX.Caption = "Delete Document"
        Me.tsbDeleteDocDX.Id = 8
        Me.tsbDeleteDocDX.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeleteDocDX.Name = "tsbDeleteDocDX"
        '
        'tsDocumentsContainer
        '
        Me.tsDocumentsContainer.CausesValidation = False
        Me.tsDocumentsContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsDocumentsContainer.Location = New System.Drawing.Point(0, 289)
        Me.tsDocumentsContainer.Manager = Me.barMain
        Me.tsDocumentsContainer.Name = "tsDocumentsContainer"
        Me.tsDocumentsContainer.Size = New System.Drawing.Size(730, 28)
        Me.tsDocumentsContainer.Text = "StandaloneBarDockControl1"
        '
        'Bar3
        '
        Me.Bar3.BarName = "mnuLetters"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiView), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiReprint), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete, True)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DisableClose = True
        Me.Bar3.OptionsBar.DisableCustomization = True
        Me.Bar3.OptionsBar.DrawBorder = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar3.Text = "mnuLetters"
        '
        'bbiView
        '
        Me.bbiView.Caption = "View Letter"
        Me.bbiView.Id = 9
        Me.bbiView.ImageOptions.ImageUri.Uri = "Zoom"
        Me.bbiView.Name = "bbiView"
        '
        'bbiReprint
        '
        Me.bbiReprint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiReprint.Caption = "Reprint Letter"
        Me.bbiReprint.Id = 10
        Me.bbiReprint.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiReprint.Name = "bbiReprint"
        '
        'bbiDelete
        '
        Me.bbiDelete.Caption = "Delete Letter"
        Me.bbiDelete.Id = 11
        Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 289)
        Me.StandaloneBarDockControl1.Manager = Me.barMain
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(730, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'Bar4
        '
        Me.Bar4.BarName = "mnuActions"
        Me.Bar4.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Standalone
        Me.Bar4.DockCol = 0
        Me.Bar4.DockRow = 0
        Me.Bar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDeleteAction)})
        Me.Bar4.OptionsBar.AllowQuickCustomization = False
        Me.Bar4.OptionsBar.DisableCustomization = True
        Me.Bar4.OptionsBar.DrawBorder = False
        Me.Bar4.OptionsBar.DrawDragBorder = False
        Me.Bar4.OptionsBar.UseWholeRow = True
        Me.Bar4.StandaloneBarDockControl = Me.actionsdock
        Me.Bar4.Text = "mnuActions"
        '
        'bbiDeleteAction
        '
        Me.bbiDeleteAction.Caption = "Delete Action"
        Me.bbiDeleteAction.Id = 13
        Me.bbiDeleteAction.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDeleteAction.Name = "bbiDeleteAction"
        '
        'mnuSteps
        '
        Me.mnuSteps.BarName = "mnuSteps"
        Me.mnuSteps.DockCol = 0
        Me.mnuSteps.DockRow = 0
        Me.mnuSteps.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.mnuSteps.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAddStep), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiInsert), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRemoveStep)})
        Me.mnuSteps.OptionsBar.AllowQuickCustomization = False
        Me.mnuSteps.OptionsBar.DrawBorder = False
        Me.mnuSteps.OptionsBar.DrawDragBorder = False
        Me.mnuSteps.OptionsBar.UseWholeRow = True
        Me.mnuSteps.StandaloneBarDockControl = Me.StandaloneBarDockControl2
        Me.mnuSteps.Text = "mnuSteps"
        '
        'bbiAddStep
        '
        Me.bbiAddStep.Caption = "Add Step"
        Me.bbiAddStep.Id = 15
        Me.bbiAddStep.ImageOptions.ImageUri.Uri = "additem"
        Me.bbiAddStep.Name = "bbiAddStep"
        '
        'bbiInsert
        '
        Me.bbiInsert.Caption = "Insert Step"
        Me.bbiInsert.Id = 17
        Me.bbiInsert.ImageOptions.ImageUri.Uri = "Zoom2"
        Me.bbiInsert.Name = "bbiInsert"
        '
        'bbiRemoveStep
        '
        Me.bbiRemoveStep.Caption = "Remove Step"
        Me.bbiRemoveStep.Id = 16
        Me.bbiRemoveStep.ImageOptions.ImageUri.Uri = "Clear"
        Me.bbiRemoveStep.Name = "bbiRemoveStep"
        '
        'StandaloneBarDockControl2
        '
        Me.StandaloneBarDockControl2.CausesValidation = False
        Me.StandaloneBarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl2.Location = New System.Drawing.Point(0, 289)
        Me.StandaloneBarDockControl2.Manager = Me.barMain
        Me.StandaloneBarDockControl2.Name = "StandaloneBarDockControl2"
        Me.StandaloneBarDockControl2.Size = New System.Drawing.Size(730, 28)
        Me.StandaloneBarDockControl2.Text = "StandaloneBarDockControl2"
        '
        'Bar5
        '
        Me.Bar5.BarName = "barfees"
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 0
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiViewFee), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiReverseFee, True)})
        Me.Bar5.OptionsBar.AllowQuickCustomization = False
        Me.Bar5.OptionsBar.DisableClose = True
        Me.Bar5.OptionsBar.DisableCustomization = True
        Me.Bar5.OptionsBar.DrawBorder = False
        Me.Bar5.OptionsBar.DrawDragBorder = False
        Me.Bar5.OptionsBar.UseWholeRow = True
        Me.Bar5.StandaloneBarDockControl = Me.bardockfees
        Me.Bar5.Text = "barfees"
        '
        'bbiViewFee
        '
        Me.bbiViewFee.Caption = "View Transaction"
        Me.bbiViewFee.Id = 18
        Me.bbiViewFee.ImageOptions.ImageUri.Uri = "Zoom"
        Me.bbiViewFee.Name = "bbiViewFee"
        '
        'bbiReverseFee
        '
        Me.bbiReverseFee.Caption = "Reverse Fee"
        Me.bbiReverseFee.Id = 19
        Me.bbiReverseFee.ImageOptions.ImageUri.Uri = "Reset"
        Me.bbiReverseFee.Name = "bbiReverseFee"
        '
        'bardockfees
        '
        Me.bardockfees.CausesValidation = False
        Me.bardockfees.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bardockfees.Location = New System.Drawing.Point(0, 289)
        Me.bardockfees.Manager = Me.barMain
        Me.bardockfees.Name = "bardockfees"
        Me.bardockfees.Size = New System.Drawing.Size(730, 28)
        Me.bardockfees.Text = "StandaloneBarDockControl3"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Size = New System.Drawing.Size(755, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 492)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(755, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 492)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(755, 0)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 492)
        '
        'bbiViewDetails
        '
        Me.bbiViewDetails.Caption = "BarButtonItem1"
        Me.bbiViewDetails.Id = 12
        Me.bbiViewDetails.ImageOptions.ImageUri.Uri = "Preview"
        Me.bbiViewDetails.Name = "bbiViewDetails"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "BarButtonItem3"
        Me.BarButtonItem3.Id = 14
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'tpCheckListItemsDX
        '
        Me.tpCheckListItemsDX.Controls.Add(Me.StandaloneBarDockControl2)
        Me.tpCheckListItemsDX.Controls.Add(Me.dgSteps)
        Me.tpCheckListItemsDX.Name = "tpCheckListItemsDX"
        Me.tpCheckListItemsDX.Size = New System.Drawing.Size(730, 317)
        Me.tpCheckListItemsDX.Text = "Steps"
        '
        'tpFeesDX
        '
        Me.tpFeesDX.Controls.Add(Me.bardockfees)
        Me.tpFeesDX.Controls.Add(Me.dgFees)
        Me.tpFeesDX.Name = "tpFeesDX"
        Me.tpFeesDX.Size = New System.Drawing.Size(730, 317)
        Me.tpFeesDX.Text = "Fees"
        '
        'tpNotesDX
        '
        Me.tpNotesDX.Controls.Add(Me.dgNotes)
        Me.tpNotesDX.Controls.Add(Me.tsNotesContainer)
        Me.tpNotesDX.Name = "tpNotesDX"
        Me.tpNotesDX.Size = New System.Drawing.Size(730, 317)
        Me.tpNotesDX.Text = "Notes"
        '
        'tpDocumentsDX
        '
        Me.tpDocumentsDX.Controls.Add(Me.dgDocs)
        Me.tpDocumentsDX.Controls.Add(Me.tsDocumentsContainer)
        Me.tpDocumentsDX.Name = "tpDocumentsDX"
        Me.tpDocumentsDX.Size = New System.Drawing.Size(730, 317)
        Me.tpDocumentsDX.Text = "Documents"
        '
        'tpLetters
        '
        Me.tpLetters.Controls.Add(Me.StandaloneBarDockControl1)
        Me.tpLetters.Controls.Add(Me.dgLetters)
        Me.tpLetters.Name = "tpLetters"
        Me.tpLetters.Size = New System.Drawing.Size(730, 317)
        Me.tpLetters.Text = "Letters"
        '
        'dgLetters
        '
        Me.dgLetters.AllowGridPopupMenu = True
        Me.dgLetters.AllowUserToAddRows = False
        Me.dgLetters.AllowUserToDeleteRows = False
        Me.dgLetters.AllowUserToEditRows = False
        Me.dgLetters.AllowUserToOrderColumns = False
        Me.dgLetters.AllowUserToResizeColumns = False
        Me.dgLetters.AllowUserToResizeRows = False
        Me.dgLetters.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgLetters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgLetters.AutoSelectFirstRow = True
        Me.dgLetters.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgLetters.BackGroundColor = System.Drawing.Color.Empty
        Me.dgLetters.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgLetters.Cells = Nothing
        Me.dgLetters.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgLetters.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgLetters.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn52, Me.DataGridViewTextBoxColumn53, Me.DataGridViewTextBoxColumn54})
        Me.dgLetters.CurrentCell = Nothing
        Me.dgLetters.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgLetters.CustomDraw = False
        Me.dgLetters.CustomSort = False
        Me.dgLetters.DisableColumnChanging = False
        Me.dgLetters.DisableReorder = False
        Me.dgLetters.ExtraViewSettingsString = ""
        Me.dgLetters.IsNotAdmin = False
        Me.dgLetters.Location = New System.Drawing.Point(0, 0)
        Me.dgLetters.MultiSelect = False
        Me.dgLetters.Name = "dgLetters"
        Me.dgLetters.ReadOnly = False
        Me.dgLetters.RowHeadersVisible = False
        Me.dgLetters.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgLetters.Rows = CType(resources.GetObject("dgLetters.Rows"), System.Collections.ArrayList)
        Me.dgLetters.RowsDefaultCellStyle = Nothing
        Me.dgLetters.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgLetters.SelectionMode = True
        Me.dgLetters.ShowEditingIcon = False
        Me.dgLetters.Size = New System.Drawing.Size(725, 332)
        Me.dgLetters.TabIndex = 61
        Me.dgLetters.ViewSettingsFolderName = "Caliber"
        '
        'imgTrafficLights
        '
        Me.imgTrafficLights.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgTrafficLights.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTrafficLights.TransparentColor = System.Drawing.Color.Transparent
        '
        'ofd1
        '
        Me.ofd1.FileName = "OpenFileDialog1"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Documents"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewDocDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewDocDX, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditDocDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteDocDX)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.tsDocumentsContainer
        Me.Bar1.Text = "Custom 4"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Documents"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewDocDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewDocDX, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditDocDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteDocDX)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.StandaloneBarDockControl = Me.tsDocumentsContainer
        Me.Bar2.Text = "Custom 4"
        '
        'frmArchitectural
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(755, 492)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(744, 524)
        Me.Name = "frmArchitectural"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Architectural Process"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dpNextFollowUpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNextActions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNextActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mniDeleteStep.ResumeLayout(False)
        CType(Me.gvActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmImage.ResumeLayout(False)
        CType(Me.txtApplicationNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLetters.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.dgSteps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSteps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpArchitecturalInfoDX.ResumeLayout(False)
        Me.tpArchitecturalInfoDX.PerformLayout()
        Me.tpActionsDX.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCheckListItemsDX.ResumeLayout(False)
        Me.tpFeesDX.ResumeLayout(False)
        Me.tpNotesDX.ResumeLayout(False)
        Me.tpDocumentsDX.ResumeLayout(False)
        Me.tpLetters.ResumeLayout(False)
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
