Partial Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquency))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblRecipient = New System.Windows.Forms.Label()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.lblLotNumber = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.chkOwner = New ControlsLib.TGCheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkOccupant = New ControlsLib.TGCheckBox()
        Me.lblHCommunity = New System.Windows.Forms.Label()
        Me.lblHUnitNumber = New System.Windows.Forms.Label()
        Me.lblFollowUpDate = New System.Windows.Forms.Label()
        Me.btnSend = New ControlsLib.DJButton()
        Me.chkPrint = New ControlsLib.TGCheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboStatus = New ControlsLib.BMComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnReset = New ControlsLib.DJButton()
        Me.btnActionNow = New ControlsLib.DJButton()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cboNextActions = New ControlsLib.BMComboBox()
        Me.dpNextFollowUpDate = New ControlsLib.BMDatePicker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.dgActions = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.dgFines = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNextFine = New ControlsLib.DJTextBox()
        Me.txtTotalFine = New ControlsLib.DJTextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpInfo = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbManualReasons = New ControlsLib.BMComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbVendor = New ControlsLib.BMComboBox()
        Me.chkManualONly = New ControlsLib.TGCheckBox()
        Me.lblCurrentStage = New System.Windows.Forms.Label()
        Me.lblDelinquencyDate = New System.Windows.Forms.Label()
        Me.btnSendStatement = New ControlsLib.DJButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtProcessName = New ControlsLib.DJTextBox()
        Me.tpActions = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.dgLetters = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuLetters = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReprintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniViewDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tpFines = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.tpNotes = New DevExpress.XtraTab.XtraTabPage()
        Me.dgNotes = New ControlsLib.DJDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuthor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsMainContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbNewNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbViewNoteDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrintDX = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tpCharges = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.dgCharges = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpDocuments = New DevExpress.XtraTab.XtraTabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dgDocuments = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmDocs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniViewDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.imgTrafficLights = New System.Windows.Forms.ImageList(Me.components)
        Me.pd = New System.Windows.Forms.PrintDialog()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOccupant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOccupant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActionNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNextActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNextActions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNextFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmImage.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpInfo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.cmbManualReasons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbManualReasons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualONly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualONly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSendStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpActions.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuLetters.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tpFines.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.tpNotes.SuspendLayout()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCharges.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.dgCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDocuments.SuspendLayout()
        CType(Me.dgDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmDocs.SuspendLayout()
        Me.Panel4.SuspendLayout()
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
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = "saveHS.png"
        Me.btnSave.ImageOptions.ImageList = Me.ImageList2
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(453, 336)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 34
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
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
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 3
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList2
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(533, 336)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 33
        Me.btnCancel.Text = " Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblAddress)
        Me.Panel1.Controls.Add(Me.lblRecipient)
        Me.Panel1.Controls.Add(Me.lblClient)
        Me.Panel1.Controls.Add(Me.lblGroup)
        Me.Panel1.Controls.Add(Me.lblLotNumber)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.chkOwner)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.chkOccupant)
        Me.Panel1.Controls.Add(Me.lblHCommunity)
        Me.Panel1.Controls.Add(Me.lblHUnitNumber)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(612, 96)
        Me.Panel1.TabIndex = 31
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(122, 75)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(106, 13)
        Me.lblAddress.TabIndex = 34
        Me.lblAddress.Text = "100 Sample Ave."
        '
        'lblRecipient
        '
        Me.lblRecipient.AutoSize = True
        Me.lblRecipient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecipient.Location = New System.Drawing.Point(122, 58)
        Me.lblRecipient.Name = "lblRecipient"
        Me.lblRecipient.Size = New System.Drawing.Size(173, 13)
        Me.lblRecipient.TabIndex = 1
        Me.lblRecipient.Text = "Mr. and Mrs. Daniel T. Parker"
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClient.Location = New System.Drawing.Point(122, 5)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(163, 13)
        Me.lblClient.TabIndex = 9
        Me.lblClient.Text = "Maple Grove Association"
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Location = New System.Drawing.Point(122, 22)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(95, 13)
        Me.lblGroup.TabIndex = 6
        Me.lblGroup.Text = "Maple Grove North"
        '
        'lblLotNumber
        '
        Me.lblLotNumber.AutoSize = True
        Me.lblLotNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLotNumber.Location = New System.Drawing.Point(122, 41)
        Me.lblLotNumber.Name = "lblLotNumber"
        Me.lblLotNumber.Size = New System.Drawing.Size(14, 13)
        Me.lblLotNumber.TabIndex = 7
        Me.lblLotNumber.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Unit Address:"
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(545, 75)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(53, 13)
        Me.Label32.TabIndex = 32
        Me.Label32.Text = "Occupant"
        '
        'chkOwner
        '
        Me.chkOwner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOwner.AutoCheck = False
        Me.chkOwner.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwner.Enabled = False
        Me.chkOwner.Location = New System.Drawing.Point(527, 58)
        Me.chkOwner.Name = "chkOwner"
        Me.chkOwner.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOwner.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwner.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOwner.Properties.AutoHeight = False
        Me.chkOwner.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwner.Size = New System.Drawing.Size(15, 19)
        Me.chkOwner.TabIndex = 2
        Me.chkOwner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwner.UseVisualStyleBackColor = False
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(545, 58)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(39, 13)
        Me.Label31.TabIndex = 31
        Me.Label31.Text = "Owner"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Primary Recipient:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Client/Association:"
        '
        'chkOccupant
        '
        Me.chkOccupant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOccupant.AutoCheck = False
        Me.chkOccupant.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOccupant.Enabled = False
        Me.chkOccupant.Location = New System.Drawing.Point(527, 75)
        Me.chkOccupant.Name = "chkOccupant"
        Me.chkOccupant.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOccupant.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOccupant.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOccupant.Properties.AutoHeight = False
        Me.chkOccupant.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOccupant.Size = New System.Drawing.Size(15, 19)
        Me.chkOccupant.TabIndex = 3
        Me.chkOccupant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOccupant.UseVisualStyleBackColor = False
        '
        'lblHCommunity
        '
        Me.lblHCommunity.AutoSize = True
        Me.lblHCommunity.Location = New System.Drawing.Point(6, 22)
        Me.lblHCommunity.Name = "lblHCommunity"
        Me.lblHCommunity.Size = New System.Drawing.Size(111, 13)
        Me.lblHCommunity.TabIndex = 4
        Me.lblHCommunity.Text = "Group/Neighborhood:"
        '
        'lblHUnitNumber
        '
        Me.lblHUnitNumber.AutoSize = True
        Me.lblHUnitNumber.Location = New System.Drawing.Point(6, 41)
        Me.lblHUnitNumber.Name = "lblHUnitNumber"
        Me.lblHUnitNumber.Size = New System.Drawing.Size(66, 13)
        Me.lblHUnitNumber.TabIndex = 5
        Me.lblHUnitNumber.Text = "Lot Number:"
        '
        'lblFollowUpDate
        '
        Me.lblFollowUpDate.AutoSize = True
        Me.lblFollowUpDate.Location = New System.Drawing.Point(120, 162)
        Me.lblFollowUpDate.Name = "lblFollowUpDate"
        Me.lblFollowUpDate.Size = New System.Drawing.Size(83, 13)
        Me.lblFollowUpDate.TabIndex = 31
        Me.lblFollowUpDate.Text = "lblFollowUpDate"
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Appearance.ForeColor = System.Drawing.Color.White
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSend.Location = New System.Drawing.Point(439, 250)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(142, 23)
        Me.btnSend.TabIndex = 29
        Me.btnSend.Text = "Send Notification Letter"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'chkPrint
        '
        Me.chkPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPrint.AutoCheck = False
        Me.chkPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.Location = New System.Drawing.Point(533, 11)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrint.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPrint.Properties.AutoHeight = False
        Me.chkPrint.Properties.Caption = "Print"
        Me.chkPrint.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Size = New System.Drawing.Size(48, 19)
        Me.chkPrint.TabIndex = 23
        Me.chkPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 162)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Next Stage Date:"
        '
        'cboStatus
        '
        Me.cboStatus.AutoCompleteCustomSource = resources.GetObject("cboStatus.AutoCompleteCustomSource")
        Me.cboStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.DropDownWidth = 0
        Me.cboStatus.DroppedDown = False
        Me.cboStatus.FormattingEnabled = False
        Me.cboStatus.Items.Add("Open")
        Me.cboStatus.Items.Add("Closed")
        Me.cboStatus.Location = New System.Drawing.Point(123, 80)
        Me.cboStatus.MaxDropDownItems = 7
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStatus.Size = New System.Drawing.Size(97, 20)
        Me.cboStatus.Sorted = False
        Me.cboStatus.TabIndex = 24
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 83)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Delinquency Status:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(11, 123)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(95, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Delinquency Date:"
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Appearance.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset.Appearance.ForeColor = System.Drawing.Color.White
        Me.btnReset.Appearance.Options.UseFont = True
        Me.btnReset.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.Enabled = False
        Me.btnReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.ImageKey = ""
        Me.btnReset.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnReset.Location = New System.Drawing.Point(478, 35)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(102, 20)
        Me.btnReset.TabIndex = 71
        Me.btnReset.Text = "Reset to 1st Stage"
        Me.btnReset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnReset.UseVisualStyleBackColor = False
        Me.btnReset.Visible = False
        '
        'btnActionNow
        '
        Me.btnActionNow.Appearance.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActionNow.Appearance.ForeColor = System.Drawing.Color.White
        Me.btnActionNow.Appearance.Options.UseFont = True
        Me.btnActionNow.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnActionNow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.ImageKey = ""
        Me.btnActionNow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnActionNow.Location = New System.Drawing.Point(194, 35)
        Me.btnActionNow.Name = "btnActionNow"
        Me.btnActionNow.Size = New System.Drawing.Size(110, 20)
        Me.btnActionNow.TabIndex = 70
        Me.btnActionNow.Text = "Take This Action Now"
        Me.btnActionNow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnActionNow.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 69)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(221, 13)
        Me.Label28.TabIndex = 69
        Me.Label28.Text = "History of Actions taken on this delinquency:"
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
        Me.cboNextActions.Location = New System.Drawing.Point(93, 8)
        Me.cboNextActions.MaxDropDownItems = 7
        Me.cboNextActions.Name = "cboNextActions"
        Me.cboNextActions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNextActions.Size = New System.Drawing.Size(487, 20)
        Me.cboNextActions.Sorted = False
        Me.cboNextActions.TabIndex = 68
        '
        'dpNextFollowUpDate
        '
        Me.dpNextFollowUpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpNextFollowUpDate.Checked = False
        Me.dpNextFollowUpDate.CustomFormat = "d"
        Me.dpNextFollowUpDate.DisplayWhenDisabled = False
        Me.dpNextFollowUpDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpNextFollowUpDate.Format = Nothing
        Me.dpNextFollowUpDate.Location = New System.Drawing.Point(93, 35)
        Me.dpNextFollowUpDate.Name = "dpNextFollowUpDate"
        Me.dpNextFollowUpDate.OverrideParentEnabledCheck = False
        Me.dpNextFollowUpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpNextFollowUpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpNextFollowUpDate.Properties.NullText = " "
        Me.dpNextFollowUpDate.ShowCheckBox = False
        Me.dpNextFollowUpDate.Size = New System.Drawing.Size(95, 20)
        Me.dpNextFollowUpDate.TabIndex = 67
        Me.dpNextFollowUpDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(8, 38)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(79, 13)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "Scheduled For:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 11)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(65, 13)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "Next Stage:"
        '
        'dgActions
        '
        Me.dgActions.AllowGridPopupMenu = True
        Me.dgActions.AllowUserToAddRows = False
        Me.dgActions.AllowUserToDeleteRows = False
        Me.dgActions.AllowUserToEditRows = False
        Me.dgActions.AllowUserToOrderColumns = False
        Me.dgActions.AllowUserToResizeColumns = False
        Me.dgActions.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgActions.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgActions.AutoSelectFirstRow = True
        Me.dgActions.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgActions.BackGroundColor = System.Drawing.Color.Empty
        Me.dgActions.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgActions.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgActions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgActions.ColumnHeadersHeightSizeMode = 0
        Me.dgActions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.Column3})
        Me.dgActions.CurrentCell = Nothing
        Me.dgActions.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgActions.CustomDraw = False
        Me.dgActions.CustomSort = False
        Me.dgActions.DisableColumnChanging = False
        Me.dgActions.DisableReorder = False
        Me.dgActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgActions.ExtraViewSettingsString = ""
        Me.dgActions.Location = New System.Drawing.Point(0, 0)
        Me.dgActions.MultiSelect = False
        Me.dgActions.Name = "dgActions"
        Me.dgActions.ReadOnly = True
        Me.dgActions.RowHeadersVisible = False
        Me.dgActions.RowHeadersWidthSizeMode = 0
        Me.dgActions.Rows = CType(resources.GetObject("dgActions.Rows"), System.Collections.ArrayList)
        Me.dgActions.RowsDefaultCellStyle = Nothing
        Me.dgActions.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgActions.SelectionMode = True
        Me.dgActions.ShowEditingIcon = False
        Me.dgActions.Size = New System.Drawing.Size(295, 188)
        Me.dgActions.TabIndex = 59
        Me.dgActions.ViewSettingsFolderName = "Caliber"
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
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = ""
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 69)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 53
        Me.Label23.Text = "Fee History:"
        '
        'dgFines
        '
        Me.dgFines.AllowGridPopupMenu = True
        Me.dgFines.AllowUserToAddRows = False
        Me.dgFines.AllowUserToDeleteRows = False
        Me.dgFines.AllowUserToEditRows = False
        Me.dgFines.AllowUserToOrderColumns = False
        Me.dgFines.AllowUserToResizeColumns = False
        Me.dgFines.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgFines.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgFines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFines.AutoSelectFirstRow = True
        Me.dgFines.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgFines.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFines.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFines.Cells = Nothing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFines.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgFines.ColumnHeadersHeightSizeMode = 0
        Me.dgFines.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.User, Me.DataGridViewTextBoxColumn5})
        Me.dgFines.CurrentCell = Nothing
        Me.dgFines.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFines.CustomDraw = False
        Me.dgFines.CustomSort = False
        Me.dgFines.DisableColumnChanging = False
        Me.dgFines.DisableReorder = False
        Me.dgFines.ExtraViewSettingsString = ""
        Me.dgFines.Location = New System.Drawing.Point(8, 85)
        Me.dgFines.MultiSelect = False
        Me.dgFines.Name = "dgFines"
        Me.dgFines.ReadOnly = True
        Me.dgFines.RowHeadersVisible = False
        Me.dgFines.RowHeadersWidthSizeMode = 0
        Me.dgFines.Rows = CType(resources.GetObject("dgFines.Rows"), System.Collections.ArrayList)
        Me.dgFines.RowsDefaultCellStyle = Nothing
        Me.dgFines.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgFines.SelectionMode = True
        Me.dgFines.ShowEditingIcon = False
        Me.dgFines.Size = New System.Drawing.Size(569, 188)
        Me.dgFines.TabIndex = 52
        Me.dgFines.ViewSettingsFolderName = "Caliber"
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
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle5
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
        'txtNextFine
        '
        Me.txtNextFine.AcceptsReturn = False
        Me.txtNextFine.AutoCompleteCustomSource = Nothing
        Me.txtNextFine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNextFine.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNextFine.EditValue = "0.00"
        Me.txtNextFine.Location = New System.Drawing.Point(183, 35)
        Me.txtNextFine.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNextFine.Name = "txtNextFine"
        Me.txtNextFine.PasswordChar = ""
        Me.txtNextFine.Properties.ReadOnly = True
        Me.txtNextFine.ShortCutsEnabled = False
        Me.txtNextFine.Size = New System.Drawing.Size(62, 20)
        Me.txtNextFine.TabIndex = 36
        Me.txtNextFine.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtTotalFine
        '
        Me.txtTotalFine.AcceptsReturn = False
        Me.txtTotalFine.AutoCompleteCustomSource = Nothing
        Me.txtTotalFine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTotalFine.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTotalFine.EditValue = "0.00"
        Me.txtTotalFine.Location = New System.Drawing.Point(183, 8)
        Me.txtTotalFine.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTotalFine.Name = "txtTotalFine"
        Me.txtTotalFine.PasswordChar = ""
        Me.txtTotalFine.Properties.ReadOnly = True
        Me.txtTotalFine.ShortCutsEnabled = False
        Me.txtTotalFine.Size = New System.Drawing.Size(62, 20)
        Me.txtTotalFine.TabIndex = 34
        Me.txtTotalFine.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(170, 11)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(13, 13)
        Me.Label33.TabIndex = 38
        Me.Label33.Text = "$"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(170, 38)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(13, 13)
        Me.Label34.TabIndex = 37
        Me.Label34.Text = "$"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(8, 38)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(135, 13)
        Me.Label35.TabIndex = 35
        Me.Label35.Text = "Next Fee (if not resolved):"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(8, 11)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(155, 13)
        Me.Label36.TabIndex = 33
        Me.Label36.Text = "Total Assessed Fees (to date):"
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
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TabControl1.Location = New System.Drawing.Point(8, 10)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.tpInfo
        Me.TabControl1.Size = New System.Drawing.Size(593, 310)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpInfo, Me.tpActions, Me.tpFines, Me.tpNotes, Me.tpCharges, Me.tpDocuments})
        '
        'tpInfo
        '
        Me.tpInfo.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpInfo.Appearance.PageClient.Options.UseBackColor = True
        Me.tpInfo.Controls.Add(Me.Panel2)
        Me.tpInfo.Name = "tpInfo"
        Me.tpInfo.Size = New System.Drawing.Size(587, 282)
        Me.tpInfo.Text = "Delinquency Info"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmbManualReasons)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.cmbVendor)
        Me.Panel2.Controls.Add(Me.chkManualONly)
        Me.Panel2.Controls.Add(Me.lblCurrentStage)
        Me.Panel2.Controls.Add(Me.lblDelinquencyDate)
        Me.Panel2.Controls.Add(Me.btnSendStatement)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.txtProcessName)
        Me.Panel2.Controls.Add(Me.lblFollowUpDate)
        Me.Panel2.Controls.Add(Me.btnSend)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.chkPrint)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.cboStatus)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(587, 282)
        Me.Panel2.TabIndex = 42
        '
        'cmbManualReasons
        '
        Me.cmbManualReasons.AutoCompleteCustomSource = resources.GetObject("cmbManualReasons.AutoCompleteCustomSource")
        Me.cmbManualReasons.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbManualReasons.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbManualReasons.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbManualReasons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbManualReasons.DropDownWidth = 0
        Me.cmbManualReasons.DroppedDown = False
        Me.cmbManualReasons.FormattingEnabled = False
        Me.cmbManualReasons.Items.Add("Open")
        Me.cmbManualReasons.Items.Add("Closed")
        Me.cmbManualReasons.Location = New System.Drawing.Point(193, 187)
        Me.cmbManualReasons.MaxDropDownItems = 7
        Me.cmbManualReasons.Name = "cmbManualReasons"
        Me.cmbManualReasons.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbManualReasons.Size = New System.Drawing.Size(223, 20)
        Me.cmbManualReasons.Sorted = False
        Me.cmbManualReasons.TabIndex = 42
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 219)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 13)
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
        Me.cmbVendor.Items.Add("Closed")
        Me.cmbVendor.Location = New System.Drawing.Point(123, 215)
        Me.cmbVendor.MaxDropDownItems = 7
        Me.cmbVendor.Name = "cmbVendor"
        Me.cmbVendor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbVendor.Size = New System.Drawing.Size(293, 20)
        Me.cmbVendor.Sorted = False
        Me.cmbVendor.TabIndex = 41
        '
        'chkManualONly
        '
        Me.chkManualONly.AutoCheck = False
        Me.chkManualONly.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManualONly.Location = New System.Drawing.Point(16, 191)
        Me.chkManualONly.Name = "chkManualONly"
        Me.chkManualONly.Properties.Appearance.Options.UseTextOptions = True
        Me.chkManualONly.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManualONly.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkManualONly.Properties.AutoHeight = False
        Me.chkManualONly.Properties.Caption = "Set to manual process only."
        Me.chkManualONly.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkManualONly.Size = New System.Drawing.Size(159, 19)
        Me.chkManualONly.TabIndex = 39
        Me.chkManualONly.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManualONly.UseVisualStyleBackColor = False
        '
        'lblCurrentStage
        '
        Me.lblCurrentStage.AutoSize = True
        Me.lblCurrentStage.Location = New System.Drawing.Point(122, 52)
        Me.lblCurrentStage.Name = "lblCurrentStage"
        Me.lblCurrentStage.Size = New System.Drawing.Size(0, 13)
        Me.lblCurrentStage.TabIndex = 38
        '
        'lblDelinquencyDate
        '
        Me.lblDelinquencyDate.AutoSize = True
        Me.lblDelinquencyDate.Location = New System.Drawing.Point(120, 123)
        Me.lblDelinquencyDate.Name = "lblDelinquencyDate"
        Me.lblDelinquencyDate.Size = New System.Drawing.Size(38, 13)
        Me.lblDelinquencyDate.TabIndex = 37
        Me.lblDelinquencyDate.Text = "Label5"
        '
        'btnSendStatement
        '
        Me.btnSendStatement.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSendStatement.Appearance.ForeColor = System.Drawing.Color.White
        Me.btnSendStatement.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendStatement.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSendStatement.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendStatement.ImageKey = ""
        Me.btnSendStatement.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSendStatement.Location = New System.Drawing.Point(439, 221)
        Me.btnSendStatement.Name = "btnSendStatement"
        Me.btnSendStatement.Size = New System.Drawing.Size(142, 23)
        Me.btnSendStatement.TabIndex = 36
        Me.btnSendStatement.Text = "Send Statement"
        Me.btnSendStatement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendStatement.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendStatement.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSendStatement.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Delinquency Stage:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Process Name:"
        '
        'txtProcessName
        '
        Me.txtProcessName.AcceptsReturn = False
        Me.txtProcessName.AutoCompleteCustomSource = Nothing
        Me.txtProcessName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProcessName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtProcessName.Location = New System.Drawing.Point(123, 10)
        Me.txtProcessName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProcessName.Name = "txtProcessName"
        Me.txtProcessName.PasswordChar = ""
        Me.txtProcessName.Properties.ReadOnly = True
        Me.txtProcessName.ShortCutsEnabled = False
        Me.txtProcessName.Size = New System.Drawing.Size(220, 20)
        Me.txtProcessName.TabIndex = 32
        Me.txtProcessName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'tpActions
        '
        Me.tpActions.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpActions.Appearance.PageClient.Options.UseBackColor = True
        Me.tpActions.Controls.Add(Me.Panel6)
        Me.tpActions.Name = "tpActions"
        Me.tpActions.Size = New System.Drawing.Size(587, 282)
        Me.tpActions.Text = "Actions/Notifications"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label25)
        Me.Panel6.Controls.Add(Me.Panel5)
        Me.Panel6.Controls.Add(Me.Panel3)
        Me.Panel6.Controls.Add(Me.btnReset)
        Me.Panel6.Controls.Add(Me.Label26)
        Me.Panel6.Controls.Add(Me.btnActionNow)
        Me.Panel6.Controls.Add(Me.Label28)
        Me.Panel6.Controls.Add(Me.cboNextActions)
        Me.Panel6.Controls.Add(Me.dpNextFollowUpDate)
        Me.Panel6.Controls.Add(Me.Label27)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(587, 282)
        Me.Panel6.TabIndex = 74
        '
        'Label25
        '
        Me.Label25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(327, 69)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(95, 13)
        Me.Label25.TabIndex = 60
        Me.Label25.Text = "History of Letters:"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.Controls.Add(Me.dgLetters)
        Me.Panel5.Location = New System.Drawing.Point(329, 85)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(250, 188)
        Me.Panel5.TabIndex = 73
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
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgLetters.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgLetters.AutoSelectFirstRow = True
        Me.dgLetters.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgLetters.BackGroundColor = System.Drawing.Color.Empty
        Me.dgLetters.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgLetters.Cells = Nothing
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLetters.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgLetters.ColumnHeadersHeightSizeMode = 0
        Me.dgLetters.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        Me.dgLetters.ContextMenuStrip = Me.cmnuLetters
        Me.dgLetters.CurrentCell = Nothing
        Me.dgLetters.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgLetters.CustomDraw = False
        Me.dgLetters.CustomSort = False
        Me.dgLetters.DisableColumnChanging = False
        Me.dgLetters.DisableReorder = False
        Me.dgLetters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLetters.ExtraViewSettingsString = ""
        Me.dgLetters.Location = New System.Drawing.Point(0, 0)
        Me.dgLetters.MultiSelect = False
        Me.dgLetters.Name = "dgLetters"
        Me.dgLetters.ReadOnly = True
        Me.dgLetters.RowHeadersVisible = False
        Me.dgLetters.RowHeadersWidthSizeMode = 0
        Me.dgLetters.Rows = CType(resources.GetObject("dgLetters.Rows"), System.Collections.ArrayList)
        Me.dgLetters.RowsDefaultCellStyle = Nothing
        Me.dgLetters.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgLetters.SelectionMode = True
        Me.dgLetters.ShowEditingIcon = False
        Me.dgLetters.Size = New System.Drawing.Size(250, 188)
        Me.dgLetters.TabIndex = 59
        Me.dgLetters.ViewSettingsFolderName = "Caliber"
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
        Me.cmnuLetters.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmnuLetters.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReprintToolStripMenuItem, Me.mniViewDocument, Me.DeleteToolStripMenuItem})
        Me.cmnuLetters.Name = "cmnuLetters"
        Me.cmnuLetters.Size = New System.Drawing.Size(113, 70)
        '
        'ReprintToolStripMenuItem
        '
        Me.ReprintToolStripMenuItem.Name = "ReprintToolStripMenuItem"
        Me.ReprintToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.ReprintToolStripMenuItem.Text = "Reprint"
        '
        'mniViewDocument
        '
        Me.mniViewDocument.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.mniViewDocument.Name = "mniViewDocument"
        Me.mniViewDocument.Size = New System.Drawing.Size(112, 22)
        Me.mniViewDocument.Text = "View"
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
        Me.Panel3.Location = New System.Drawing.Point(11, 85)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(295, 188)
        Me.Panel3.TabIndex = 72
        '
        'tpFines
        '
        Me.tpFines.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpFines.Appearance.PageClient.Options.UseBackColor = True
        Me.tpFines.Controls.Add(Me.Panel7)
        Me.tpFines.Name = "tpFines"
        Me.tpFines.Size = New System.Drawing.Size(587, 282)
        Me.tpFines.Text = "Fees"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label23)
        Me.Panel7.Controls.Add(Me.Label35)
        Me.Panel7.Controls.Add(Me.dgFines)
        Me.Panel7.Controls.Add(Me.Label34)
        Me.Panel7.Controls.Add(Me.Label33)
        Me.Panel7.Controls.Add(Me.txtNextFine)
        Me.Panel7.Controls.Add(Me.txtTotalFine)
        Me.Panel7.Controls.Add(Me.Label36)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(587, 282)
        Me.Panel7.TabIndex = 54
        '
        'tpNotes
        '
        Me.tpNotes.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpNotes.Appearance.PageClient.Options.UseBackColor = True
        Me.tpNotes.Controls.Add(Me.dgNotes)
        Me.tpNotes.Controls.Add(Me.tsMainContainer)
        Me.tpNotes.Name = "tpNotes"
        Me.tpNotes.Padding = New System.Windows.Forms.Padding(2)
        Me.tpNotes.Size = New System.Drawing.Size(587, 282)
        Me.tpNotes.Text = "Notes"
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
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgNotes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgNotes.AutoSelectFirstRow = True
        Me.dgNotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNotes.Cells = Nothing
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgNotes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgNotes.ColumnHeadersHeightSizeMode = 0
        Me.dgNotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colNote, Me.colAuthor, Me.colCategory})
        Me.dgNotes.CurrentCell = Nothing
        Me.dgNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNotes.CustomDraw = False
        Me.dgNotes.CustomSort = False
        Me.dgNotes.DisableColumnChanging = False
        Me.dgNotes.DisableReorder = False
        Me.dgNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgNotes.ExtraViewSettingsString = ""
        Me.dgNotes.Location = New System.Drawing.Point(2, 2)
        Me.dgNotes.MultiSelect = False
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.ReadOnly = True
        Me.dgNotes.RowHeadersVisible = False
        Me.dgNotes.RowHeadersWidthSizeMode = 0
        Me.dgNotes.Rows = CType(resources.GetObject("dgNotes.Rows"), System.Collections.ArrayList)
        Me.dgNotes.RowsDefaultCellStyle = Nothing
        Me.dgNotes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNotes.SelectionMode = True
        Me.dgNotes.ShowEditingIcon = False
        Me.dgNotes.Size = New System.Drawing.Size(583, 248)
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
        'tsMainContainer
        '
        Me.tsMainContainer.CausesValidation = False
        Me.tsMainContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsMainContainer.Location = New System.Drawing.Point(2, 250)
        Me.tsMainContainer.Manager = Me.barMain
        Me.tsMainContainer.Name = "tsMainContainer"
        Me.tsMainContainer.Size = New System.Drawing.Size(583, 30)
        Me.tsMainContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsMainContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNewNoteDX, Me.tsbEditNoteDX, Me.tsbDeleteNoteDX, Me.tsbViewNoteDX, Me.tsbPrintDX})
        Me.barMain.MaxItemId = 5
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewNoteDX, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintDX)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.StandaloneBarDockControl = Me.tsMainContainer
        Me.tsMain.Text = "Tools"
        '
        'tsbNewNoteDX
        '
        Me.tsbNewNoteDX.Caption = "New Note"
        Me.tsbNewNoteDX.Id = 0
        Me.tsbNewNoteDX.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNewNoteDX.Name = "tsbNewNoteDX"
        '
        'tsbEditNoteDX
        '
        Me.tsbEditNoteDX.Caption = "Edit Note"
        Me.tsbEditNoteDX.Id = 1
        Me.tsbEditNoteDX.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditNoteDX.Name = "tsbEditNoteDX"
        '
        'tsbDeleteNoteDX
        '
        Me.tsbDeleteNoteDX.Caption = "Delete Note"
        Me.tsbDeleteNoteDX.Id = 2
        Me.tsbDeleteNoteDX.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeleteNoteDX.Name = "tsbDeleteNoteDX"
        '
        'tsbViewNoteDX
        '
        Me.tsbViewNoteDX.Caption = "View Note"
        Me.tsbViewNoteDX.Id = 3
        Me.tsbViewNoteDX.ImageOptions.ImageUri.Uri = "Find"
        Me.tsbViewNoteDX.Name = "tsbViewNoteDX"
        '
        'tsbPrintDX
        '
        Me.tsbPrintDX.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintDX.Caption = "Print"
        Me.tsbPrintDX.Id = 4
        Me.tsbPrintDX.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbPrintDX.Name = "tsbPrintDX"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Size = New System.Drawing.Size(612, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 463)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(612, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 463)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(612, 0)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 463)
        '
        'tpCharges
        '
        Me.tpCharges.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpCharges.Appearance.PageClient.Options.UseBackColor = True
        Me.tpCharges.Controls.Add(Me.Panel8)
        Me.tpCharges.Name = "tpCharges"
        Me.tpCharges.Size = New System.Drawing.Size(587, 282)
        Me.tpCharges.Text = "Charges"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        Me.Panel8.Controls.Add(Me.dgCharges)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(587, 282)
        Me.Panel8.TabIndex = 54
        '
        'dgCharges
        '
        Me.dgCharges.AllowGridPopupMenu = True
        Me.dgCharges.AllowUserToAddRows = False
        Me.dgCharges.AllowUserToDeleteRows = False
        Me.dgCharges.AllowUserToEditRows = False
        Me.dgCharges.AllowUserToOrderColumns = False
        Me.dgCharges.AllowUserToResizeColumns = False
        Me.dgCharges.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgCharges.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgCharges.AutoSelectFirstRow = True
        Me.dgCharges.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgCharges.BackGroundColor = System.Drawing.Color.Empty
        Me.dgCharges.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgCharges.Cells = Nothing
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgCharges.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgCharges.ColumnHeadersHeightSizeMode = 0
        Me.dgCharges.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.colBalance, Me.colPostingCode, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12})
        Me.dgCharges.CurrentCell = Nothing
        Me.dgCharges.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgCharges.CustomDraw = False
        Me.dgCharges.CustomSort = False
        Me.dgCharges.DisableColumnChanging = False
        Me.dgCharges.DisableReorder = False
        Me.dgCharges.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCharges.ExtraViewSettingsString = ""
        Me.dgCharges.Location = New System.Drawing.Point(0, 0)
        Me.dgCharges.MultiSelect = False
        Me.dgCharges.Name = "dgCharges"
        Me.dgCharges.ReadOnly = True
        Me.dgCharges.RowHeadersVisible = False
        Me.dgCharges.RowHeadersWidthSizeMode = 0
        Me.dgCharges.Rows = CType(resources.GetObject("dgCharges.Rows"), System.Collections.ArrayList)
        Me.dgCharges.RowsDefaultCellStyle = Nothing
        Me.dgCharges.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgCharges.SelectionMode = True
        Me.dgCharges.ShowEditingIcon = False
        Me.dgCharges.Size = New System.Drawing.Size(587, 282)
        Me.dgCharges.TabIndex = 53
        Me.dgCharges.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.HeaderText = "Posting Date"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn10.HeaderText = "Charge Amount"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'colBalance
        '
        Me.colBalance.HeaderText = "Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.ReadOnly = True
        Me.colBalance.Width = 69
        '
        'colPostingCode
        '
        Me.colPostingCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.HeaderText = ""
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'tpDocuments
        '
        Me.tpDocuments.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpDocuments.Appearance.PageClient.Options.UseBackColor = True
        Me.tpDocuments.Controls.Add(Me.Label7)
        Me.tpDocuments.Controls.Add(Me.dgDocuments)
        Me.tpDocuments.Name = "tpDocuments"
        Me.tpDocuments.Size = New System.Drawing.Size(587, 282)
        Me.tpDocuments.Text = "Documents"
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(1, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "History of Letters:"
        '
        'dgDocuments
        '
        Me.dgDocuments.AllowGridPopupMenu = True
        Me.dgDocuments.AllowUserToAddRows = False
        Me.dgDocuments.AllowUserToDeleteRows = False
        Me.dgDocuments.AllowUserToEditRows = False
        Me.dgDocuments.AllowUserToOrderColumns = False
        Me.dgDocuments.AllowUserToResizeColumns = False
        Me.dgDocuments.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgDocuments.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDocuments.AutoSelectFirstRow = True
        Me.dgDocuments.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgDocuments.BackGroundColor = System.Drawing.Color.Empty
        Me.dgDocuments.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgDocuments.Cells = Nothing
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDocuments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgDocuments.ColumnHeadersHeightSizeMode = 0
        Me.dgDocuments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15})
        Me.dgDocuments.ContextMenuStrip = Me.cmDocs
        Me.dgDocuments.CurrentCell = Nothing
        Me.dgDocuments.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgDocuments.CustomDraw = False
        Me.dgDocuments.CustomSort = False
        Me.dgDocuments.DisableColumnChanging = False
        Me.dgDocuments.DisableReorder = False
        Me.dgDocuments.ExtraViewSettingsString = ""
        Me.dgDocuments.Location = New System.Drawing.Point(0, 21)
        Me.dgDocuments.MultiSelect = False
        Me.dgDocuments.Name = "dgDocuments"
        Me.dgDocuments.ReadOnly = True
        Me.dgDocuments.RowHeadersVisible = False
        Me.dgDocuments.RowHeadersWidthSizeMode = 0
        Me.dgDocuments.Rows = CType(resources.GetObject("dgDocuments.Rows"), System.Collections.ArrayList)
        Me.dgDocuments.RowsDefaultCellStyle = Nothing
        Me.dgDocuments.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgDocuments.SelectionMode = True
        Me.dgDocuments.ShowEditingIcon = False
        Me.dgDocuments.Size = New System.Drawing.Size(572, 240)
        Me.dgDocuments.TabIndex = 61
        Me.dgDocuments.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn13.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn13.Width = 50
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Letter"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn14.Width = 42
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn15.HeaderText = ""
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cmDocs
        '
        Me.cmDocs.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmDocs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniViewDoc})
        Me.cmDocs.Name = "cmnuLetters"
        Me.cmDocs.Size = New System.Drawing.Size(100, 26)
        '
        'mniViewDoc
        '
        Me.mniViewDoc.Name = "mniViewDoc"
        Me.mniViewDoc.Size = New System.Drawing.Size(99, 22)
        Me.mniViewDoc.Text = "View"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.btnSave)
        Me.Panel4.Controls.Add(Me.TabControl1)
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(612, 367)
        Me.Panel4.TabIndex = 35
        '
        'imgTrafficLights
        '
        Me.imgTrafficLights.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgTrafficLights.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTrafficLights.TransparentColor = System.Drawing.Color.Transparent
        '
        'pd
        '
        Me.pd.UseEXDialog = True
        '
        'frmDelinquency
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(612, 463)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDelinquency"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquency"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOccupant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOccupant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActionNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNextActions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNextActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNextFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmImage.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpInfo.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cmbManualReasons.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbManualReasons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualONly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualONly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSendStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpActions.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLetters.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.tpFines.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.tpNotes.ResumeLayout(False)
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCharges.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        CType(Me.dgCharges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDocuments.ResumeLayout(False)
        Me.tpDocuments.PerformLayout()
        CType(Me.dgDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmDocs.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
