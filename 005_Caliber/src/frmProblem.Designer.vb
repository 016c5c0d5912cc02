Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProblem))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblHCommunity = New System.Windows.Forms.Label()
        Me.lblHCommonArea = New System.Windows.Forms.Label()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.lblCommonArea = New System.Windows.Forms.Label()
        Me.lblDeadlineDate = New System.Windows.Forms.Label()
        Me.btnSend = New ControlsLib.DJButton()
        Me.chkPrint = New ControlsLib.TGCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboStatus = New ControlsLib.BMComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dpProblemDate = New ControlsLib.BMDatePicker()
        Me.txtWorkOrderNumber = New ControlsLib.DJTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboItems = New ControlsLib.BMComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cboTemplates = New ControlsLib.BMComboBox()
        Me.dpDeadlineDate = New ControlsLib.BMDatePicker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.dgActions = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtLongitude = New ControlsLib.DJTextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtLatitude = New ControlsLib.DJTextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btnClear = New ControlsLib.DJButton()
        Me.txtLocY = New ControlsLib.DJTextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtLocX = New ControlsLib.DJTextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtPicAuthor = New ControlsLib.DJTextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtPicCaption = New ControlsLib.BMMultiLineTextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtPicFilename = New ControlsLib.DJTextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.lstPictures = New ControlsLib.TGListBox()
        Me.pbMain = New System.Windows.Forms.PictureBox()
        Me.cmImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOpenRecording = New ControlsLib.DJButton()
        Me.txtRecAuthor = New ControlsLib.DJTextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtRecCaption = New ControlsLib.BMMultiLineTextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtRecFilename = New ControlsLib.DJTextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.lstRecs = New ControlsLib.TGListBox()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpInfo = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lblInsuranceExpired = New DevExpress.XtraEditors.LabelControl()
        Me.dpProblemTime = New DevExpress.XtraEditors.TimeEdit()
        Me.btnManageTypes = New ControlsLib.DJButton()
        Me.cmbProblemStatus = New ControlsLib.BMComboBox()
        Me.cboRequestedBy = New ControlsLib.BMComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.llWhyBlank = New ControlsLib.DJLinkLabel()
        Me.lblCreatedBy = New System.Windows.Forms.Label()
        Me.cboInspectors = New ControlsLib.BMComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboVendors = New ControlsLib.BMComboBox()
        Me.tpActions = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.dgLetters = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuLetters = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReprintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tpLocation = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.pnlPlat = New System.Windows.Forms.Panel()
        Me.tpPictures = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.tsPicturesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsPictures = New DevExpress.XtraBars.Bar()
        Me.tsbAddPicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditPicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeletePicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbViewPicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSavePicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsVoiceRecordings = New DevExpress.XtraBars.Bar()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsVoiceRecordingsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsNotes = New DevExpress.XtraBars.Bar()
        Me.tsbNewNote = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditNote = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteNote = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbViewNote = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbReloadNotes = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsNotesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsMaintenanceCo = New DevExpress.XtraBars.Bar()
        Me.tsbTMNewTime = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbTMNewMaterials = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbTMEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbTMDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbTMCreateInvoice = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbViewInvoices = New DevExpress.XtraBars.BarButtonItem()
        Me.tsMaintenanceCoContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tpVoiceRecordings = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tpNotes = New DevExpress.XtraTab.XtraTabPage()
        Me.dgNotes = New ControlsLib.DJDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuthor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpMaintCo = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.chkPrintInvoiceOnly = New ControlsLib.TGCheckBox()
        Me.chkHomeownerBillable = New ControlsLib.TGCheckBox()
        Me.cboAssignedTo = New ControlsLib.BMComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cboLocations = New ControlsLib.BMComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkFixedPrice = New ControlsLib.TGCheckBox()
        Me.txtEstimatedCost = New ControlsLib.DJTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.dgTM = New ControlsLib.DJDataGridView()
        Me.colTMInvoiced = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colTMDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTMType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTMEmployee = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTMDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTMQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTMUnitCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTMExtendedCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTMSalesTax = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnSaveAndClose = New ControlsLib.DJButton()
        Me.Panel15 = New DevExpress.XtraEditors.PanelControl()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.btnSchedule = New ControlsLib.DJButton()
        Me.cboRecCategories = New ControlsLib.BMComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkRecurring = New ControlsLib.TGCheckBox()
        Me.pd = New System.Windows.Forms.PrintDialog()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpProblemDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpProblemDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpProblemDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWorkOrderNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDeadlineDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDeadlineDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDeadlineDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuActions.SuspendLayout()
        CType(Me.txtLongitude.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLatitude.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLocY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLocX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPicAuthor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPicCaption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPicFilename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstPictures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmImage.SuspendLayout()
        CType(Me.btnOpenRecording, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRecAuthor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRecCaption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRecFilename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstRecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpInfo.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.dpProblemTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnManageTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProblemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProblemStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRequestedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRequestedBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInspectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInspectors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpActions.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuLetters.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tpLocation.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.tpPictures.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpVoiceRecordings.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tpNotes.SuspendLayout()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMaintCo.SuspendLayout()
        Me.Panel13.SuspendLayout()
        CType(Me.chkPrintInvoiceOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintInvoiceOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHomeownerBillable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHomeownerBillable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAssignedTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAssignedTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLocations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLocations.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFixedPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFixedPrice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEstimatedCost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.dgTM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.btnSaveAndClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        CType(Me.btnSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(627, 504)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(111, 40)
        Me.btnSave.TabIndex = 34
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "RightArrowHS.png")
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
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(933, 504)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(111, 40)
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
        Me.Panel1.Controls.Add(Me.pbHelp)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lblVendor)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.lblDescription)
        Me.Panel1.Controls.Add(Me.lblHCommunity)
        Me.Panel1.Controls.Add(Me.lblHCommonArea)
        Me.Panel1.Controls.Add(Me.lblClient)
        Me.Panel1.Controls.Add(Me.lblGroup)
        Me.Panel1.Controls.Add(Me.lblCommonArea)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1051, 142)
        Me.Panel1.TabIndex = 31
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = Global.Caliber.My.Resources.Resources.help
        Me.pbHelp.Location = New System.Drawing.Point(1009, 8)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 162
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 110)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 19)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Vendor:"
        '
        'lblVendor
        '
        Me.lblVendor.AutoSize = True
        Me.lblVendor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendor.Location = New System.Drawing.Point(200, 110)
        Me.lblVendor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(139, 20)
        Me.lblVendor.TabIndex = 34
        Me.lblVendor.Text = "Acme Plumbing"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 84)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Description:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 8)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(141, 19)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Client/Association:"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(200, 84)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(302, 20)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "Large park in center of community."
        '
        'lblHCommunity
        '
        Me.lblHCommunity.AutoSize = True
        Me.lblHCommunity.Location = New System.Drawing.Point(9, 33)
        Me.lblHCommunity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHCommunity.Name = "lblHCommunity"
        Me.lblHCommunity.Size = New System.Drawing.Size(166, 19)
        Me.lblHCommunity.TabIndex = 4
        Me.lblHCommunity.Text = "Group/Neighborhood:"
        '
        'lblHCommonArea
        '
        Me.lblHCommonArea.AutoSize = True
        Me.lblHCommonArea.Location = New System.Drawing.Point(9, 58)
        Me.lblHCommonArea.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHCommonArea.Name = "lblHCommonArea"
        Me.lblHCommonArea.Size = New System.Drawing.Size(118, 19)
        Me.lblHCommonArea.TabIndex = 5
        Me.lblHCommonArea.Text = "Common Area:"
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClient.Location = New System.Drawing.Point(200, 8)
        Me.lblClient.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(246, 20)
        Me.lblClient.TabIndex = 9
        Me.lblClient.Text = "Maple Grove Association"
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Location = New System.Drawing.Point(200, 33)
        Me.lblGroup.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(141, 20)
        Me.lblGroup.TabIndex = 6
        Me.lblGroup.Text = "Maple Grove Phase 1"
        '
        'lblCommonArea
        '
        Me.lblCommonArea.AutoSize = True
        Me.lblCommonArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommonArea.Location = New System.Drawing.Point(200, 58)
        Me.lblCommonArea.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCommonArea.Name = "lblCommonArea"
        Me.lblCommonArea.Size = New System.Drawing.Size(47, 20)
        Me.lblCommonArea.TabIndex = 7
        Me.lblCommonArea.Text = "Park"
        '
        'lblDeadlineDate
        '
        Me.lblDeadlineDate.AutoSize = True
        Me.lblDeadlineDate.Location = New System.Drawing.Point(152, 392)
        Me.lblDeadlineDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDeadlineDate.Name = "lblDeadlineDate"
        Me.lblDeadlineDate.Size = New System.Drawing.Size(119, 19)
        Me.lblDeadlineDate.TabIndex = 31
        Me.lblDeadlineDate.Text = "lblDeadlineDate"
        '
        'btnSend
        '
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSend.Location = New System.Drawing.Point(773, 377)
        Me.btnSend.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(213, 34)
        Me.btnSend.TabIndex = 29
        Me.btnSend.Text = "Send Work Order"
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
        Me.chkPrint.Location = New System.Drawing.Point(425, 12)
        Me.chkPrint.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrint.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPrint.Properties.AutoHeight = False
        Me.chkPrint.Properties.Caption = "Print"
        Me.chkPrint.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Size = New System.Drawing.Size(75, 28)
        Me.chkPrint.TabIndex = 23
        Me.chkPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 261)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 19)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Inspector:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 392)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 19)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Deadline Date:"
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
        Me.cboStatus.Location = New System.Drawing.Point(709, 209)
        Me.cboStatus.Margin = New System.Windows.Forms.Padding(4)
        Me.cboStatus.MaxDropDownItems = 10
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStatus.Properties.DropDownRows = 10
        Me.cboStatus.Properties.Items.AddRange(New Object() {"Open", "Closed", "Monitored", "Service Request"})
        Me.cboStatus.Size = New System.Drawing.Size(116, 28)
        Me.cboStatus.Sorted = False
        Me.cboStatus.TabIndex = 24
        Me.cboStatus.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(318, 304)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 19)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Time:"
        '
        'dpProblemDate
        '
        Me.dpProblemDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpProblemDate.Checked = False
        Me.dpProblemDate.CustomFormat = "d"
        Me.dpProblemDate.DisplayWhenDisabled = False
        Me.dpProblemDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpProblemDate.Format = Nothing
        Me.dpProblemDate.Location = New System.Drawing.Point(156, 298)
        Me.dpProblemDate.Margin = New System.Windows.Forms.Padding(4)
        Me.dpProblemDate.Name = "dpProblemDate"
        Me.dpProblemDate.OverrideParentEnabledCheck = False
        Me.dpProblemDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpProblemDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpProblemDate.Properties.NullText = " "
        Me.dpProblemDate.ShowCheckBox = False
        Me.dpProblemDate.Size = New System.Drawing.Size(146, 28)
        Me.dpProblemDate.TabIndex = 21
        Me.dpProblemDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'txtWorkOrderNumber
        '
        Me.txtWorkOrderNumber.AcceptsReturn = False
        Me.txtWorkOrderNumber.AutoCompleteCustomSource = Nothing
        Me.txtWorkOrderNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWorkOrderNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtWorkOrderNumber.EditValue = "2006-1-00052"
        Me.txtWorkOrderNumber.Enabled = False
        Me.txtWorkOrderNumber.Location = New System.Drawing.Point(156, 213)
        Me.txtWorkOrderNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.txtWorkOrderNumber.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWorkOrderNumber.Name = "txtWorkOrderNumber"
        Me.txtWorkOrderNumber.PasswordChar = ""
        Me.txtWorkOrderNumber.Properties.ReadOnly = True
        Me.txtWorkOrderNumber.ShortCutsEnabled = False
        Me.txtWorkOrderNumber.Size = New System.Drawing.Size(146, 28)
        Me.txtWorkOrderNumber.TabIndex = 20
        Me.txtWorkOrderNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 218)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 19)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Work Order #:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 348)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 19)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Status:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 304)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(125, 19)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Inspection Date:"
        '
        'cboItems
        '
        Me.cboItems.AutoCompleteCustomSource = resources.GetObject("cboItems.AutoCompleteCustomSource")
        Me.cboItems.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboItems.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboItems.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItems.DropDownWidth = 0
        Me.cboItems.DroppedDown = False
        Me.cboItems.FormattingEnabled = False
        Me.cboItems.Location = New System.Drawing.Point(124, 108)
        Me.cboItems.Margin = New System.Windows.Forms.Padding(4)
        Me.cboItems.MaxDropDownItems = 10
        Me.cboItems.Name = "cboItems"
        Me.cboItems.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboItems.Properties.DropDownRows = 10
        Me.cboItems.Size = New System.Drawing.Size(564, 28)
        Me.cboItems.Sorted = False
        Me.cboItems.TabIndex = 13
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 112)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 19)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Maint. Item:"
        '
        'cboCategories
        '
        Me.cboCategories.AutoCompleteCustomSource = resources.GetObject("cboCategories.AutoCompleteCustomSource")
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(124, 54)
        Me.cboCategories.Margin = New System.Windows.Forms.Padding(4)
        Me.cboCategories.MaxDropDownItems = 10
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Properties.DropDownRows = 10
        Me.cboCategories.Size = New System.Drawing.Size(564, 28)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 11
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 62)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 19)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Category:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 104)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(371, 19)
        Me.Label28.TabIndex = 69
        Me.Label28.Text = "History of Actions taken on this maintenance issue:"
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
        Me.cboTemplates.FormattingEnabled = False
        Me.cboTemplates.Location = New System.Drawing.Point(104, 12)
        Me.cboTemplates.MaxDropDownItems = 10
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTemplates.Properties.DropDownRows = 10
        Me.cboTemplates.Size = New System.Drawing.Size(508, 20)
        Me.cboTemplates.Sorted = False
        Me.cboTemplates.TabIndex = 68
        '
        'dpDeadlineDate
        '
        Me.dpDeadlineDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpDeadlineDate.Checked = False
        Me.dpDeadlineDate.CustomFormat = "d"
        Me.dpDeadlineDate.DisplayWhenDisabled = False
        Me.dpDeadlineDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpDeadlineDate.Format = Nothing
        Me.dpDeadlineDate.Location = New System.Drawing.Point(104, 51)
        Me.dpDeadlineDate.Margin = New System.Windows.Forms.Padding(4)
        Me.dpDeadlineDate.Name = "dpDeadlineDate"
        Me.dpDeadlineDate.OverrideParentEnabledCheck = False
        Me.dpDeadlineDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDeadlineDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDeadlineDate.Properties.NullText = " "
        Me.dpDeadlineDate.ShowCheckBox = False
        Me.dpDeadlineDate.Size = New System.Drawing.Size(142, 28)
        Me.dpDeadlineDate.TabIndex = 67
        Me.dpDeadlineDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 57)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(76, 19)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "Deadline:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(12, 16)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(81, 19)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "Template:"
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
        Me.dgActions.ContextMenuStrip = Me.cmnuActions
        Me.dgActions.CurrentCell = Nothing
        Me.dgActions.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgActions.CustomDraw = False
        Me.dgActions.CustomSort = False
        Me.dgActions.DisableColumnChanging = False
        Me.dgActions.DisableReorder = False
        Me.dgActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgActions.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.dgActions.ExtraViewSettingsString = ""
        Me.dgActions.Location = New System.Drawing.Point(0, 0)
        Me.dgActions.Margin = New System.Windows.Forms.Padding(4)
        Me.dgActions.MultiSelect = False
        Me.dgActions.Name = "dgActions"
        Me.dgActions.ReadOnly = False
        Me.dgActions.RowHeadersVisible = False
        Me.dgActions.RowHeadersWidthSizeMode = 0
        Me.dgActions.Rows = CType(resources.GetObject("dgActions.Rows"), System.Collections.ArrayList)
        Me.dgActions.RowsDefaultCellStyle = Nothing
        Me.dgActions.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgActions.SelectionMode = True
        Me.dgActions.ShowEditingIcon = False
        Me.dgActions.Size = New System.Drawing.Size(575, 285)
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
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 43
        '
        'Column3
        '
        Me.Column3.HeaderText = "User"
        Me.Column3.MinimumWidth = 8
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 35
        '
        'cmnuActions
        '
        Me.cmnuActions.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmnuActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem1})
        Me.cmnuActions.Name = "cmnuActions"
        Me.cmnuActions.Size = New System.Drawing.Size(135, 36)
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(134, 32)
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        '
        'txtLongitude
        '
        Me.txtLongitude.AcceptsReturn = False
        Me.txtLongitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLongitude.AutoCompleteCustomSource = Nothing
        Me.txtLongitude.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLongitude.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLongitude.Location = New System.Drawing.Point(810, 296)
        Me.txtLongitude.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLongitude.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLongitude.Name = "txtLongitude"
        Me.txtLongitude.PasswordChar = ""
        Me.txtLongitude.ShortCutsEnabled = False
        Me.txtLongitude.Size = New System.Drawing.Size(183, 28)
        Me.txtLongitude.TabIndex = 20
        Me.txtLongitude.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(713, 301)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(85, 19)
        Me.Label42.TabIndex = 19
        Me.Label42.Text = "Longitude:"
        '
        'txtLatitude
        '
        Me.txtLatitude.AcceptsReturn = False
        Me.txtLatitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLatitude.AutoCompleteCustomSource = Nothing
        Me.txtLatitude.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLatitude.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLatitude.Location = New System.Drawing.Point(810, 257)
        Me.txtLatitude.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLatitude.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLatitude.Name = "txtLatitude"
        Me.txtLatitude.PasswordChar = ""
        Me.txtLatitude.ShortCutsEnabled = False
        Me.txtLatitude.Size = New System.Drawing.Size(183, 28)
        Me.txtLatitude.TabIndex = 18
        Me.txtLatitude.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(713, 261)
        Me.Label41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(71, 19)
        Me.Label41.TabIndex = 17
        Me.Label41.Text = "Latitude:"
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Appearance.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Appearance.Options.UseFont = True
        Me.btnClear.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.ImageKey = ""
        Me.btnClear.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClear.Location = New System.Drawing.Point(924, 341)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(70, 30)
        Me.btnClear.TabIndex = 16
        Me.btnClear.Text = "CLEAR"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'txtLocY
        '
        Me.txtLocY.AcceptsReturn = False
        Me.txtLocY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocY.AutoCompleteCustomSource = Nothing
        Me.txtLocY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLocY.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLocY.Location = New System.Drawing.Point(835, 341)
        Me.txtLocY.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLocY.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLocY.Name = "txtLocY"
        Me.txtLocY.PasswordChar = ""
        Me.txtLocY.ShortCutsEnabled = False
        Me.txtLocY.Size = New System.Drawing.Size(56, 28)
        Me.txtLocY.TabIndex = 14
        Me.txtLocY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(807, 345)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(25, 19)
        Me.Label37.TabIndex = 13
        Me.Label37.Text = "Y:"
        '
        'txtLocX
        '
        Me.txtLocX.AcceptsReturn = False
        Me.txtLocX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocX.AutoCompleteCustomSource = Nothing
        Me.txtLocX.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLocX.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLocX.Location = New System.Drawing.Point(737, 341)
        Me.txtLocX.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLocX.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLocX.Name = "txtLocX"
        Me.txtLocX.PasswordChar = ""
        Me.txtLocX.ShortCutsEnabled = False
        Me.txtLocX.Size = New System.Drawing.Size(56, 28)
        Me.txtLocX.TabIndex = 12
        Me.txtLocX.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(708, 345)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(24, 19)
        Me.Label38.TabIndex = 11
        Me.Label38.Text = "X:"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(702, 44)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(291, 193)
        Me.txtDescription.TabIndex = 10
        Me.txtDescription.WordWrap = False
        '
        'Label43
        '
        Me.Label43.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(699, 20)
        Me.Label43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(94, 19)
        Me.Label43.TabIndex = 9
        Me.Label43.Text = "Description:"
        '
        'txtPicAuthor
        '
        Me.txtPicAuthor.AcceptsReturn = False
        Me.txtPicAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPicAuthor.AutoCompleteCustomSource = Nothing
        Me.txtPicAuthor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPicAuthor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPicAuthor.Location = New System.Drawing.Point(76, 375)
        Me.txtPicAuthor.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPicAuthor.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPicAuthor.Name = "txtPicAuthor"
        Me.txtPicAuthor.PasswordChar = ""
        Me.txtPicAuthor.Properties.ReadOnly = True
        Me.txtPicAuthor.ShortCutsEnabled = False
        Me.txtPicAuthor.Size = New System.Drawing.Size(276, 28)
        Me.txtPicAuthor.TabIndex = 62
        Me.txtPicAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(9, 380)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(64, 19)
        Me.Label44.TabIndex = 61
        Me.Label44.Text = "Author:"
        '
        'txtPicCaption
        '
        Me.txtPicCaption.AcceptsReturn = True
        Me.txtPicCaption.AcceptsTab = False
        Me.txtPicCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPicCaption.Location = New System.Drawing.Point(14, 290)
        Me.txtPicCaption.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPicCaption.MultiLine = True
        Me.txtPicCaption.Name = "txtPicCaption"
        Me.txtPicCaption.Properties.ReadOnly = True
        Me.txtPicCaption.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPicCaption.Size = New System.Drawing.Size(339, 69)
        Me.txtPicCaption.TabIndex = 60
        Me.txtPicCaption.WordWrap = False
        '
        'Label45
        '
        Me.Label45.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(9, 266)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(69, 19)
        Me.Label45.TabIndex = 59
        Me.Label45.Text = "Caption:"
        '
        'txtPicFilename
        '
        Me.txtPicFilename.AcceptsReturn = False
        Me.txtPicFilename.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPicFilename.AutoCompleteCustomSource = Nothing
        Me.txtPicFilename.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPicFilename.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPicFilename.Location = New System.Drawing.Point(14, 227)
        Me.txtPicFilename.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPicFilename.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPicFilename.Name = "txtPicFilename"
        Me.txtPicFilename.PasswordChar = ""
        Me.txtPicFilename.Properties.ReadOnly = True
        Me.txtPicFilename.ShortCutsEnabled = False
        Me.txtPicFilename.Size = New System.Drawing.Size(339, 28)
        Me.txtPicFilename.TabIndex = 58
        Me.txtPicFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(9, 205)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(78, 19)
        Me.Label46.TabIndex = 57
        Me.Label46.Text = "Filename:"
        '
        'lstPictures
        '
        Me.lstPictures.AllowDrop = True
        Me.lstPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPictures.FormattingEnabled = False
        Me.lstPictures.Location = New System.Drawing.Point(0, 46)
        Me.lstPictures.Margin = New System.Windows.Forms.Padding(4)
        Me.lstPictures.Name = "lstPictures"
        Me.lstPictures.Size = New System.Drawing.Size(339, 141)
        Me.lstPictures.Sorted = False
        Me.lstPictures.TabIndex = 1
        '
        'pbMain
        '
        Me.pbMain.BackColor = System.Drawing.Color.Silver
        Me.pbMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbMain.ContextMenuStrip = Me.cmImage
        Me.pbMain.Location = New System.Drawing.Point(370, 12)
        Me.pbMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(382, 382)
        Me.pbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbMain.TabIndex = 0
        Me.pbMain.TabStop = False
        '
        'cmImage
        '
        Me.cmImage.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewPictureToolStripMenuItem, Me.SaveToFileToolStripMenuItem})
        Me.cmImage.Name = "cmImage"
        Me.cmImage.Size = New System.Drawing.Size(191, 68)
        '
        'ViewPictureToolStripMenuItem
        '
        Me.ViewPictureToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewPictureToolStripMenuItem.Name = "ViewPictureToolStripMenuItem"
        Me.ViewPictureToolStripMenuItem.Size = New System.Drawing.Size(190, 32)
        Me.ViewPictureToolStripMenuItem.Text = "View Picture"
        '
        'SaveToFileToolStripMenuItem
        '
        Me.SaveToFileToolStripMenuItem.Name = "SaveToFileToolStripMenuItem"
        Me.SaveToFileToolStripMenuItem.Size = New System.Drawing.Size(190, 32)
        Me.SaveToFileToolStripMenuItem.Text = "Save To File"
        '
        'btnOpenRecording
        '
        Me.btnOpenRecording.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenRecording.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenRecording.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenRecording.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenRecording.ImageKey = ""
        Me.btnOpenRecording.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnOpenRecording.Location = New System.Drawing.Point(845, 21)
        Me.btnOpenRecording.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOpenRecording.Name = "btnOpenRecording"
        Me.btnOpenRecording.Size = New System.Drawing.Size(146, 34)
        Me.btnOpenRecording.TabIndex = 77
        Me.btnOpenRecording.Text = "Play Recording"
        Me.btnOpenRecording.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenRecording.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenRecording.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOpenRecording.UseVisualStyleBackColor = False
        '
        'txtRecAuthor
        '
        Me.txtRecAuthor.AcceptsReturn = False
        Me.txtRecAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRecAuthor.AutoCompleteCustomSource = Nothing
        Me.txtRecAuthor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRecAuthor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRecAuthor.Location = New System.Drawing.Point(414, 294)
        Me.txtRecAuthor.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRecAuthor.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRecAuthor.Name = "txtRecAuthor"
        Me.txtRecAuthor.PasswordChar = ""
        Me.txtRecAuthor.Properties.ReadOnly = True
        Me.txtRecAuthor.ShortCutsEnabled = False
        Me.txtRecAuthor.Size = New System.Drawing.Size(576, 28)
        Me.txtRecAuthor.TabIndex = 74
        Me.txtRecAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(410, 270)
        Me.Label49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(64, 19)
        Me.Label49.TabIndex = 73
        Me.Label49.Text = "Author:"
        '
        'txtRecCaption
        '
        Me.txtRecCaption.AcceptsReturn = True
        Me.txtRecCaption.AcceptsTab = False
        Me.txtRecCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRecCaption.Location = New System.Drawing.Point(414, 158)
        Me.txtRecCaption.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRecCaption.MultiLine = True
        Me.txtRecCaption.Name = "txtRecCaption"
        Me.txtRecCaption.Properties.ReadOnly = True
        Me.txtRecCaption.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRecCaption.Size = New System.Drawing.Size(576, 94)
        Me.txtRecCaption.TabIndex = 72
        Me.txtRecCaption.WordWrap = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(410, 134)
        Me.Label50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(69, 19)
        Me.Label50.TabIndex = 71
        Me.Label50.Text = "Caption:"
        '
        'txtRecFilename
        '
        Me.txtRecFilename.AcceptsReturn = False
        Me.txtRecFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRecFilename.AutoCompleteCustomSource = Nothing
        Me.txtRecFilename.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRecFilename.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRecFilename.Location = New System.Drawing.Point(414, 84)
        Me.txtRecFilename.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRecFilename.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRecFilename.Name = "txtRecFilename"
        Me.txtRecFilename.PasswordChar = ""
        Me.txtRecFilename.Properties.ReadOnly = True
        Me.txtRecFilename.ShortCutsEnabled = False
        Me.txtRecFilename.Size = New System.Drawing.Size(576, 28)
        Me.txtRecFilename.TabIndex = 70
        Me.txtRecFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(410, 60)
        Me.Label51.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(78, 19)
        Me.Label51.TabIndex = 69
        Me.Label51.Text = "Filename:"
        '
        'lstRecs
        '
        Me.lstRecs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstRecs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRecs.FormattingEnabled = False
        Me.lstRecs.Location = New System.Drawing.Point(0, 46)
        Me.lstRecs.Margin = New System.Windows.Forms.Padding(4)
        Me.lstRecs.Name = "lstRecs"
        Me.lstRecs.Size = New System.Drawing.Size(386, 347)
        Me.lstRecs.Sorted = False
        Me.lstRecs.TabIndex = 63
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.tabMain.Location = New System.Drawing.Point(12, 15)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(4)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpInfo
        Me.tabMain.Size = New System.Drawing.Size(1023, 467)
        Me.tabMain.TabIndex = 34
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpInfo, Me.tpActions, Me.tpLocation, Me.tpPictures, Me.tpVoiceRecordings, Me.tpNotes, Me.tpMaintCo})
        '
        'tpInfo
        '
        Me.tpInfo.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpInfo.Appearance.PageClient.Options.UseBackColor = True
        Me.tpInfo.Controls.Add(Me.Panel7)
        Me.tpInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.tpInfo.Name = "tpInfo"
        Me.tpInfo.Size = New System.Drawing.Size(1015, 428)
        Me.tpInfo.Text = "Problem Info"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lblInsuranceExpired)
        Me.Panel7.Controls.Add(Me.dpProblemTime)
        Me.Panel7.Controls.Add(Me.btnManageTypes)
        Me.Panel7.Controls.Add(Me.cmbProblemStatus)
        Me.Panel7.Controls.Add(Me.cboRequestedBy)
        Me.Panel7.Controls.Add(Me.Label33)
        Me.Panel7.Controls.Add(Me.llWhyBlank)
        Me.Panel7.Controls.Add(Me.lblCreatedBy)
        Me.Panel7.Controls.Add(Me.cboInspectors)
        Me.Panel7.Controls.Add(Me.lblType)
        Me.Panel7.Controls.Add(Me.Label3)
        Me.Panel7.Controls.Add(Me.dpProblemDate)
        Me.Panel7.Controls.Add(Me.Label20)
        Me.Panel7.Controls.Add(Me.cboCategories)
        Me.Panel7.Controls.Add(Me.lblDeadlineDate)
        Me.Panel7.Controls.Add(Me.Label19)
        Me.Panel7.Controls.Add(Me.cboItems)
        Me.Panel7.Controls.Add(Me.btnSend)
        Me.Panel7.Controls.Add(Me.Label18)
        Me.Panel7.Controls.Add(Me.chkPrint)
        Me.Panel7.Controls.Add(Me.Label17)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Controls.Add(Me.Label5)
        Me.Panel7.Controls.Add(Me.txtWorkOrderNumber)
        Me.Panel7.Controls.Add(Me.Label6)
        Me.Panel7.Controls.Add(Me.cboStatus)
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Controls.Add(Me.cboVendors)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1015, 428)
        Me.Panel7.TabIndex = 42
        '
        'lblInsuranceExpired
        '
        Me.lblInsuranceExpired.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblInsuranceExpired.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblInsuranceExpired.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.lblInsuranceExpired.Appearance.Options.UseBackColor = True
        Me.lblInsuranceExpired.Appearance.Options.UseFont = True
        Me.lblInsuranceExpired.Appearance.Options.UseForeColor = True
        Me.lblInsuranceExpired.Location = New System.Drawing.Point(712, 164)
        Me.lblInsuranceExpired.Margin = New System.Windows.Forms.Padding(4)
        Me.lblInsuranceExpired.Name = "lblInsuranceExpired"
        Me.lblInsuranceExpired.Size = New System.Drawing.Size(274, 23)
        Me.lblInsuranceExpired.TabIndex = 101
        Me.lblInsuranceExpired.Text = "INSURANCE MISSING OR EXPIRED"
        Me.lblInsuranceExpired.Visible = False
        '
        'dpProblemTime
        '
        Me.dpProblemTime.EditValue = New Date(2016, 9, 21, 0, 0, 0, 0)
        Me.dpProblemTime.Location = New System.Drawing.Point(376, 300)
        Me.dpProblemTime.Margin = New System.Windows.Forms.Padding(4)
        Me.dpProblemTime.Name = "dpProblemTime"
        Me.dpProblemTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpProblemTime.Properties.DisplayFormat.FormatString = "h:mm tt"
        Me.dpProblemTime.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpProblemTime.Size = New System.Drawing.Size(126, 28)
        Me.dpProblemTime.TabIndex = 50
        '
        'btnManageTypes
        '
        Me.btnManageTypes.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnManageTypes.Appearance.Options.UseFont = True
        Me.btnManageTypes.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnManageTypes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.ImageKey = ""
        Me.btnManageTypes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnManageTypes.Location = New System.Drawing.Point(512, 344)
        Me.btnManageTypes.Margin = New System.Windows.Forms.Padding(4)
        Me.btnManageTypes.Name = "btnManageTypes"
        Me.btnManageTypes.Size = New System.Drawing.Size(75, 32)
        Me.btnManageTypes.TabIndex = 49
        Me.btnManageTypes.Text = "MANAGE"
        Me.btnManageTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnManageTypes.UseVisualStyleBackColor = False
        '
        'cmbProblemStatus
        '
        Me.cmbProblemStatus.AutoCompleteCustomSource = resources.GetObject("cmbProblemStatus.AutoCompleteCustomSource")
        Me.cmbProblemStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbProblemStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbProblemStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbProblemStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProblemStatus.DropDownWidth = 0
        Me.cmbProblemStatus.DroppedDown = False
        Me.cmbProblemStatus.FormattingEnabled = False
        Me.cmbProblemStatus.Location = New System.Drawing.Point(156, 344)
        Me.cmbProblemStatus.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbProblemStatus.MaxDropDownItems = 10
        Me.cmbProblemStatus.Name = "cmbProblemStatus"
        Me.cmbProblemStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProblemStatus.Properties.DropDownRows = 10
        Me.cmbProblemStatus.Size = New System.Drawing.Size(346, 28)
        Me.cmbProblemStatus.Sorted = False
        Me.cmbProblemStatus.TabIndex = 48
        '
        'cboRequestedBy
        '
        Me.cboRequestedBy.AutoCompleteCustomSource = resources.GetObject("cboRequestedBy.AutoCompleteCustomSource")
        Me.cboRequestedBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRequestedBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRequestedBy.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRequestedBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRequestedBy.DropDownWidth = 0
        Me.cboRequestedBy.DroppedDown = False
        Me.cboRequestedBy.FormattingEnabled = False
        Me.cboRequestedBy.Location = New System.Drawing.Point(652, 300)
        Me.cboRequestedBy.Margin = New System.Windows.Forms.Padding(4)
        Me.cboRequestedBy.MaxDropDownItems = 10
        Me.cboRequestedBy.Name = "cboRequestedBy"
        Me.cboRequestedBy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRequestedBy.Properties.DropDownRows = 10
        Me.cboRequestedBy.Properties.Items.AddRange(New Object() {"Inspector", "Manager", "Web"})
        Me.cboRequestedBy.Size = New System.Drawing.Size(334, 28)
        Me.cboRequestedBy.Sorted = False
        Me.cboRequestedBy.TabIndex = 47
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(525, 304)
        Me.Label33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 19)
        Me.Label33.TabIndex = 46
        Me.Label33.Text = "Requested By:"
        '
        'llWhyBlank
        '
        Me.llWhyBlank.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llWhyBlank.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llWhyBlank.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llWhyBlank.LinkColor = System.Drawing.Color.Empty
        Me.llWhyBlank.Location = New System.Drawing.Point(310, 218)
        Me.llWhyBlank.Margin = New System.Windows.Forms.Padding(4)
        Me.llWhyBlank.Name = "llWhyBlank"
        Me.llWhyBlank.Size = New System.Drawing.Size(155, 19)
        Me.llWhyBlank.TabIndex = 45
        Me.llWhyBlank.TabStop = True
        Me.llWhyBlank.Text = "<-- why is this blank?"
        Me.llWhyBlank.Visible = False
        Me.llWhyBlank.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'lblCreatedBy
        '
        Me.lblCreatedBy.AutoSize = True
        Me.lblCreatedBy.Location = New System.Drawing.Point(525, 261)
        Me.lblCreatedBy.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCreatedBy.Name = "lblCreatedBy"
        Me.lblCreatedBy.Size = New System.Drawing.Size(97, 19)
        Me.lblCreatedBy.TabIndex = 41
        Me.lblCreatedBy.Text = "lblCreatedBy"
        '
        'cboInspectors
        '
        Me.cboInspectors.AutoCompleteCustomSource = resources.GetObject("cboInspectors.AutoCompleteCustomSource")
        Me.cboInspectors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboInspectors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboInspectors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboInspectors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInspectors.DropDownWidth = 0
        Me.cboInspectors.DroppedDown = False
        Me.cboInspectors.FormattingEnabled = False
        Me.cboInspectors.Location = New System.Drawing.Point(156, 256)
        Me.cboInspectors.Margin = New System.Windows.Forms.Padding(4)
        Me.cboInspectors.MaxDropDownItems = 10
        Me.cboInspectors.Name = "cboInspectors"
        Me.cboInspectors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboInspectors.Properties.DropDownRows = 10
        Me.cboInspectors.Size = New System.Drawing.Size(346, 28)
        Me.cboInspectors.Sorted = False
        Me.cboInspectors.TabIndex = 40
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(144, 14)
        Me.lblType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(61, 19)
        Me.lblType.TabIndex = 39
        Me.lblType.Text = "lblType"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 14)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 19)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Maint. Type:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 165)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 19)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Vendor:"
        '
        'cboVendors
        '
        Me.cboVendors.AutoCompleteCustomSource = resources.GetObject("cboVendors.AutoCompleteCustomSource")
        Me.cboVendors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVendors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVendors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVendors.DropDownWidth = 0
        Me.cboVendors.DroppedDown = False
        Me.cboVendors.FormattingEnabled = False
        Me.cboVendors.Location = New System.Drawing.Point(124, 160)
        Me.cboVendors.Margin = New System.Windows.Forms.Padding(4)
        Me.cboVendors.MaxDropDownItems = 10
        Me.cboVendors.Name = "cboVendors"
        Me.cboVendors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboVendors.Properties.DropDownRows = 10
        Me.cboVendors.Size = New System.Drawing.Size(564, 28)
        Me.cboVendors.Sorted = False
        Me.cboVendors.TabIndex = 33
        '
        'tpActions
        '
        Me.tpActions.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpActions.Appearance.PageClient.Options.UseBackColor = True
        Me.tpActions.Controls.Add(Me.Panel8)
        Me.tpActions.Margin = New System.Windows.Forms.Padding(4)
        Me.tpActions.Name = "tpActions"
        Me.tpActions.Size = New System.Drawing.Size(1015, 428)
        Me.tpActions.Text = "Actions/Notifications"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label25)
        Me.Panel8.Controls.Add(Me.Panel5)
        Me.Panel8.Controls.Add(Me.Panel3)
        Me.Panel8.Controls.Add(Me.Label26)
        Me.Panel8.Controls.Add(Me.Label28)
        Me.Panel8.Controls.Add(Me.cboTemplates)
        Me.Panel8.Controls.Add(Me.dpDeadlineDate)
        Me.Panel8.Controls.Add(Me.Label27)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1015, 428)
        Me.Panel8.TabIndex = 74
        '
        'Label25
        '
        Me.Label25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(621, 104)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(179, 19)
        Me.Label25.TabIndex = 60
        Me.Label25.Text = "History of Work Orders:"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.Controls.Add(Me.dgLetters)
        Me.Panel5.Location = New System.Drawing.Point(625, 128)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(375, 285)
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
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgLetters.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgLetters.AutoSelectFirstRow = True
        Me.dgLetters.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgLetters.BackGroundColor = System.Drawing.Color.Empty
        Me.dgLetters.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgLetters.Cells = Nothing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLetters.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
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
        Me.dgLetters.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.dgLetters.ExtraViewSettingsString = ""
        Me.dgLetters.Location = New System.Drawing.Point(0, 0)
        Me.dgLetters.Margin = New System.Windows.Forms.Padding(4)
        Me.dgLetters.MultiSelect = False
        Me.dgLetters.Name = "dgLetters"
        Me.dgLetters.ReadOnly = False
        Me.dgLetters.RowHeadersVisible = False
        Me.dgLetters.RowHeadersWidthSizeMode = 0
        Me.dgLetters.Rows = CType(resources.GetObject("dgLetters.Rows"), System.Collections.ArrayList)
        Me.dgLetters.RowsDefaultCellStyle = Nothing
        Me.dgLetters.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgLetters.SelectionMode = True
        Me.dgLetters.ShowEditingIcon = False
        Me.dgLetters.Size = New System.Drawing.Size(375, 285)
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
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 42
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "User"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 35
        '
        'cmnuLetters
        '
        Me.cmnuLetters.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmnuLetters.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReprintToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolStripMenuItem1, Me.DeleteToolStripMenuItem})
        Me.cmnuLetters.Name = "cmnuLetters"
        Me.cmnuLetters.Size = New System.Drawing.Size(141, 106)
        '
        'ReprintToolStripMenuItem
        '
        Me.ReprintToolStripMenuItem.Name = "ReprintToolStripMenuItem"
        Me.ReprintToolStripMenuItem.Size = New System.Drawing.Size(140, 32)
        Me.ReprintToolStripMenuItem.Text = "Reprint"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(140, 32)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(137, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(140, 32)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.dgActions)
        Me.Panel3.Location = New System.Drawing.Point(16, 128)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(575, 285)
        Me.Panel3.TabIndex = 72
        '
        'tpLocation
        '
        Me.tpLocation.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpLocation.Appearance.PageClient.Options.UseBackColor = True
        Me.tpLocation.Controls.Add(Me.Panel9)
        Me.tpLocation.Margin = New System.Windows.Forms.Padding(4)
        Me.tpLocation.Name = "tpLocation"
        Me.tpLocation.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLocation.Size = New System.Drawing.Size(1015, 428)
        Me.tpLocation.Text = "Location"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.pnlPlat)
        Me.Panel9.Controls.Add(Me.txtLongitude)
        Me.Panel9.Controls.Add(Me.txtDescription)
        Me.Panel9.Controls.Add(Me.Label42)
        Me.Panel9.Controls.Add(Me.Label43)
        Me.Panel9.Controls.Add(Me.txtLatitude)
        Me.Panel9.Controls.Add(Me.Label38)
        Me.Panel9.Controls.Add(Me.Label41)
        Me.Panel9.Controls.Add(Me.txtLocX)
        Me.Panel9.Controls.Add(Me.btnClear)
        Me.Panel9.Controls.Add(Me.Label37)
        Me.Panel9.Controls.Add(Me.txtLocY)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(3, 3)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1009, 422)
        Me.Panel9.TabIndex = 22
        '
        'pnlPlat
        '
        Me.pnlPlat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPlat.Location = New System.Drawing.Point(4, 4)
        Me.pnlPlat.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlPlat.Name = "pnlPlat"
        Me.pnlPlat.Size = New System.Drawing.Size(673, 398)
        Me.pnlPlat.TabIndex = 21
        '
        'tpPictures
        '
        Me.tpPictures.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpPictures.Appearance.PageClient.Options.UseBackColor = True
        Me.tpPictures.Controls.Add(Me.Panel10)
        Me.tpPictures.Margin = New System.Windows.Forms.Padding(4)
        Me.tpPictures.Name = "tpPictures"
        Me.tpPictures.Size = New System.Drawing.Size(1015, 428)
        Me.tpPictures.Text = "Pictures"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Panel6)
        Me.Panel10.Controls.Add(Me.txtPicAuthor)
        Me.Panel10.Controls.Add(Me.Label44)
        Me.Panel10.Controls.Add(Me.pbMain)
        Me.Panel10.Controls.Add(Me.txtPicCaption)
        Me.Panel10.Controls.Add(Me.Label45)
        Me.Panel10.Controls.Add(Me.txtPicFilename)
        Me.Panel10.Controls.Add(Me.Label46)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1015, 428)
        Me.Panel10.TabIndex = 64
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel6.Controls.Add(Me.lstPictures)
        Me.Panel6.Controls.Add(Me.tsPicturesContainer)
        Me.Panel6.Location = New System.Drawing.Point(14, 12)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(339, 187)
        Me.Panel6.TabIndex = 63
        '
        'tsPicturesContainer
        '
        Me.tsPicturesContainer.CausesValidation = False
        Me.tsPicturesContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsPicturesContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsPicturesContainer.Manager = Me.barMain
        Me.tsPicturesContainer.Margin = New System.Windows.Forms.Padding(4)
        Me.tsPicturesContainer.Name = "tsPicturesContainer"
        Me.tsPicturesContainer.Size = New System.Drawing.Size(339, 46)
        Me.tsPicturesContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsPictures, Me.tsVoiceRecordings, Me.tsNotes, Me.tsMaintenanceCo})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsPicturesContainer)
        Me.barMain.DockControls.Add(Me.tsVoiceRecordingsContainer)
        Me.barMain.DockControls.Add(Me.tsNotesContainer)
        Me.barMain.DockControls.Add(Me.tsMaintenanceCoContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbAddPicture, Me.tsbEditPicture, Me.tsbDeletePicture, Me.tsbViewPicture, Me.tsbSavePicture, Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.tsbNewNote, Me.tsbEditNote, Me.tsbDeleteNote, Me.tsbViewNote, Me.tsbReloadNotes, Me.tsbPrint, Me.tsbTMNewTime, Me.tsbTMNewMaterials, Me.tsbTMEdit, Me.tsbTMDelete, Me.tsbTMCreateInvoice, Me.tsbViewInvoices})
        Me.barMain.MaxItemId = 21
        '
        'tsPictures
        '
        Me.tsPictures.BarName = "Pictures"
        Me.tsPictures.DockCol = 0
        Me.tsPictures.DockRow = 0
        Me.tsPictures.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsPictures.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAddPicture), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditPicture), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeletePicture), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewPicture, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSavePicture)})
        Me.tsPictures.OptionsBar.AllowQuickCustomization = False
        Me.tsPictures.OptionsBar.DisableCustomization = True
        Me.tsPictures.OptionsBar.DrawDragBorder = False
        Me.tsPictures.OptionsBar.UseWholeRow = True
        Me.tsPictures.StandaloneBarDockControl = Me.tsPicturesContainer
        Me.tsPictures.Text = "Custom 2"
        '
        'tsbAddPicture
        '
        Me.tsbAddPicture.Caption = "Add Picture"
        Me.tsbAddPicture.Id = 0
        Me.tsbAddPicture.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbAddPicture.Name = "tsbAddPicture"
        '
        'tsbEditPicture
        '
        Me.tsbEditPicture.Caption = "Edit Picture"
        Me.tsbEditPicture.Id = 1
        Me.tsbEditPicture.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditPicture.Name = "tsbEditPicture"
        '
        'tsbDeletePicture
        '
        Me.tsbDeletePicture.Caption = "Delete Picture"
        Me.tsbDeletePicture.Id = 2
        Me.tsbDeletePicture.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeletePicture.Name = "tsbDeletePicture"
        '
        'tsbViewPicture
        '
        Me.tsbViewPicture.Caption = "View Picture"
        Me.tsbViewPicture.Id = 3
        Me.tsbViewPicture.ImageOptions.ImageUri.Uri = "Zoom"
        Me.tsbViewPicture.Name = "tsbViewPicture"
        '
        'tsbSavePicture
        '
        Me.tsbSavePicture.Caption = "Save Picture"
        Me.tsbSavePicture.Id = 4
        Me.tsbSavePicture.ImageOptions.ImageUri.Uri = "Save"
        Me.tsbSavePicture.Name = "tsbSavePicture"
        '
        'tsVoiceRecordings
        '
        Me.tsVoiceRecordings.BarName = "Recordings"
        Me.tsVoiceRecordings.DockCol = 0
        Me.tsVoiceRecordings.DockRow = 0
        Me.tsVoiceRecordings.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsVoiceRecordings.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete)})
        Me.tsVoiceRecordings.OptionsBar.AllowQuickCustomization = False
        Me.tsVoiceRecordings.OptionsBar.DisableCustomization = True
        Me.tsVoiceRecordings.OptionsBar.DrawDragBorder = False
        Me.tsVoiceRecordings.OptionsBar.UseWholeRow = True
        Me.tsVoiceRecordings.StandaloneBarDockControl = Me.tsVoiceRecordingsContainer
        Me.tsVoiceRecordings.Text = "Voice Recordings"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add Recording"
        Me.tsbNew.Id = 5
        Me.tsbNew.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Recording"
        Me.tsbEdit.Id = 6
        Me.tsbEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Recording"
        Me.tsbDelete.Id = 7
        Me.tsbDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsVoiceRecordingsContainer
        '
        Me.tsVoiceRecordingsContainer.CausesValidation = False
        Me.tsVoiceRecordingsContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsVoiceRecordingsContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsVoiceRecordingsContainer.Manager = Me.barMain
        Me.tsVoiceRecordingsContainer.Margin = New System.Windows.Forms.Padding(4)
        Me.tsVoiceRecordingsContainer.Name = "tsVoiceRecordingsContainer"
        Me.tsVoiceRecordingsContainer.Size = New System.Drawing.Size(386, 46)
        Me.tsVoiceRecordingsContainer.Text = "StandaloneBarDockControl1"
        '
        'tsNotes
        '
        Me.tsNotes.BarName = "Notes"
        Me.tsNotes.DockCol = 0
        Me.tsNotes.DockRow = 0
        Me.tsNotes.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsNotes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewNote), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditNote), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteNote), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewNote, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbReloadNotes), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint)})
        Me.tsNotes.OptionsBar.AllowQuickCustomization = False
        Me.tsNotes.OptionsBar.DisableCustomization = True
        Me.tsNotes.OptionsBar.DrawDragBorder = False
        Me.tsNotes.OptionsBar.UseWholeRow = True
        Me.tsNotes.StandaloneBarDockControl = Me.tsNotesContainer
        Me.tsNotes.Text = "Notes"
        '
        'tsbNewNote
        '
        Me.tsbNewNote.Caption = "Add Note"
        Me.tsbNewNote.Id = 8
        Me.tsbNewNote.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNewNote.Name = "tsbNewNote"
        '
        'tsbEditNote
        '
        Me.tsbEditNote.Caption = "Edit Note"
        Me.tsbEditNote.Id = 9
        Me.tsbEditNote.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditNote.Name = "tsbEditNote"
        '
        'tsbDeleteNote
        '
        Me.tsbDeleteNote.Caption = "Delete Note"
        Me.tsbDeleteNote.Id = 10
        Me.tsbDeleteNote.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeleteNote.Name = "tsbDeleteNote"
        '
        'tsbViewNote
        '
        Me.tsbViewNote.Caption = "View Note"
        Me.tsbViewNote.Id = 11
        Me.tsbViewNote.ImageOptions.ImageUri.Uri = "Zoom"
        Me.tsbViewNote.Name = "tsbViewNote"
        '
        'tsbReloadNotes
        '
        Me.tsbReloadNotes.Caption = "Reload Notes"
        Me.tsbReloadNotes.Id = 12
        Me.tsbReloadNotes.ImageOptions.ImageUri.Uri = "Refresh"
        Me.tsbReloadNotes.Name = "tsbReloadNotes"
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrint.Caption = "Print Notes"
        Me.tsbPrint.Id = 13
        Me.tsbPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbPrint.Name = "tsbPrint"
        '
        'tsNotesContainer
        '
        Me.tsNotesContainer.CausesValidation = False
        Me.tsNotesContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsNotesContainer.Location = New System.Drawing.Point(3, 379)
        Me.tsNotesContainer.Manager = Me.barMain
        Me.tsNotesContainer.Margin = New System.Windows.Forms.Padding(4)
        Me.tsNotesContainer.Name = "tsNotesContainer"
        Me.tsNotesContainer.Size = New System.Drawing.Size(1009, 46)
        Me.tsNotesContainer.Text = "StandaloneBarDockControl1"
        '
        'tsMaintenanceCo
        '
        Me.tsMaintenanceCo.BarName = "Maintenance Company"
        Me.tsMaintenanceCo.DockCol = 0
        Me.tsMaintenanceCo.DockRow = 0
        Me.tsMaintenanceCo.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMaintenanceCo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbTMNewTime), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbTMNewMaterials), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbTMEdit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbTMDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbTMCreateInvoice, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewInvoices)})
        Me.tsMaintenanceCo.OptionsBar.AllowQuickCustomization = False
        Me.tsMaintenanceCo.OptionsBar.DisableCustomization = True
        Me.tsMaintenanceCo.OptionsBar.DrawDragBorder = False
        Me.tsMaintenanceCo.OptionsBar.UseWholeRow = True
        Me.tsMaintenanceCo.StandaloneBarDockControl = Me.tsMaintenanceCoContainer
        Me.tsMaintenanceCo.Text = "Custom 5"
        '
        'tsbTMNewTime
        '
        Me.tsbTMNewTime.Caption = "New Time"
        Me.tsbTMNewTime.Id = 14
        Me.tsbTMNewTime.ImageOptions.ImageUri.Uri = "SwitchTimeScalesTo"
        Me.tsbTMNewTime.Name = "tsbTMNewTime"
        '
        'tsbTMNewMaterials
        '
        Me.tsbTMNewMaterials.Caption = "New Materials"
        Me.tsbTMNewMaterials.Id = 15
        Me.tsbTMNewMaterials.ImageOptions.ImageUri.Uri = "Home"
        Me.tsbTMNewMaterials.Name = "tsbTMNewMaterials"
        '
        'tsbTMEdit
        '
        Me.tsbTMEdit.Caption = "Edit"
        Me.tsbTMEdit.Id = 16
        Me.tsbTMEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbTMEdit.Name = "tsbTMEdit"
        '
        'tsbTMDelete
        '
        Me.tsbTMDelete.Caption = "Delete"
        Me.tsbTMDelete.Id = 17
        Me.tsbTMDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbTMDelete.Name = "tsbTMDelete"
        '
        'tsbTMCreateInvoice
        '
        Me.tsbTMCreateInvoice.Caption = "Create Invoice"
        Me.tsbTMCreateInvoice.Id = 18
        Me.tsbTMCreateInvoice.ImageOptions.ImageUri.Uri = "Paste"
        Me.tsbTMCreateInvoice.Name = "tsbTMCreateInvoice"
        '
        'tsbViewInvoices
        '
        Me.tsbViewInvoices.Caption = "View Invoices"
        Me.tsbViewInvoices.Id = 19
        Me.tsbViewInvoices.ImageOptions.ImageUri.Uri = "Preview"
        Me.tsbViewInvoices.Name = "tsbViewInvoices"
        '
        'tsMaintenanceCoContainer
        '
        Me.tsMaintenanceCoContainer.CausesValidation = False
        Me.tsMaintenanceCoContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsMaintenanceCoContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsMaintenanceCoContainer.Manager = Me.barMain
        Me.tsMaintenanceCoContainer.Margin = New System.Windows.Forms.Padding(4)
        Me.tsMaintenanceCoContainer.Name = "tsMaintenanceCoContainer"
        Me.tsMaintenanceCoContainer.Size = New System.Drawing.Size(991, 46)
        Me.tsMaintenanceCoContainer.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1051, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 694)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1051, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 694)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1051, 0)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 694)
        '
        'tpVoiceRecordings
        '
        Me.tpVoiceRecordings.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpVoiceRecordings.Appearance.PageClient.Options.UseBackColor = True
        Me.tpVoiceRecordings.Controls.Add(Me.Panel11)
        Me.tpVoiceRecordings.Margin = New System.Windows.Forms.Padding(4)
        Me.tpVoiceRecordings.Name = "tpVoiceRecordings"
        Me.tpVoiceRecordings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpVoiceRecordings.Size = New System.Drawing.Size(1015, 428)
        Me.tpVoiceRecordings.Text = "Voice Recordings"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Panel2)
        Me.Panel11.Controls.Add(Me.btnOpenRecording)
        Me.Panel11.Controls.Add(Me.txtRecAuthor)
        Me.Panel11.Controls.Add(Me.Label49)
        Me.Panel11.Controls.Add(Me.txtRecCaption)
        Me.Panel11.Controls.Add(Me.Label50)
        Me.Panel11.Controls.Add(Me.txtRecFilename)
        Me.Panel11.Controls.Add(Me.Label51)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(3, 3)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1009, 422)
        Me.Panel11.TabIndex = 79
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.lstRecs)
        Me.Panel2.Controls.Add(Me.tsVoiceRecordingsContainer)
        Me.Panel2.Location = New System.Drawing.Point(9, 9)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(386, 393)
        Me.Panel2.TabIndex = 78
        '
        'tpNotes
        '
        Me.tpNotes.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpNotes.Appearance.PageClient.Options.UseBackColor = True
        Me.tpNotes.Controls.Add(Me.dgNotes)
        Me.tpNotes.Controls.Add(Me.tsNotesContainer)
        Me.tpNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.tpNotes.Name = "tpNotes"
        Me.tpNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNotes.Size = New System.Drawing.Size(1015, 428)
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
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgNotes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgNotes.AutoSelectFirstRow = True
        Me.dgNotes.AutoSizeColumnsMode = Nothing
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNotes.Cells = Nothing
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgNotes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgNotes.ColumnHeadersHeightSizeMode = 0
        Me.dgNotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colNote, Me.colAuthor, Me.colCategory})
        Me.dgNotes.CurrentCell = Nothing
        Me.dgNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNotes.CustomDraw = False
        Me.dgNotes.CustomSort = False
        Me.dgNotes.DisableColumnChanging = False
        Me.dgNotes.DisableReorder = False
        Me.dgNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgNotes.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.dgNotes.ExtraViewSettingsString = ""
        Me.dgNotes.Location = New System.Drawing.Point(3, 4)
        Me.dgNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.dgNotes.MultiSelect = False
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.ReadOnly = False
        Me.dgNotes.RowHeadersVisible = False
        Me.dgNotes.RowHeadersWidthSizeMode = 0
        Me.dgNotes.Rows = CType(resources.GetObject("dgNotes.Rows"), System.Collections.ArrayList)
        Me.dgNotes.RowsDefaultCellStyle = Nothing
        Me.dgNotes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNotes.SelectionMode = True
        Me.dgNotes.ShowEditingIcon = False
        Me.dgNotes.Size = New System.Drawing.Size(1009, 376)
        Me.dgNotes.TabIndex = 85
        Me.dgNotes.ViewSettingsFolderName = "Caliber"
        '
        'colDate
        '
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle7
        Me.colDate.HeaderText = "Date"
        Me.colDate.MinimumWidth = 65
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.Width = 65
        '
        'colNote
        '
        Me.colNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNote.HeaderText = "Note"
        Me.colNote.MinimumWidth = 8
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'colAuthor
        '
        Me.colAuthor.HeaderText = "Author"
        Me.colAuthor.MinimumWidth = 8
        Me.colAuthor.Name = "colAuthor"
        Me.colAuthor.ReadOnly = True
        Me.colAuthor.Width = 68
        '
        'colCategory
        '
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.MinimumWidth = 8
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        Me.colCategory.Width = 78
        '
        'tpMaintCo
        '
        Me.tpMaintCo.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpMaintCo.Appearance.PageClient.Options.UseBackColor = True
        Me.tpMaintCo.Controls.Add(Me.Panel13)
        Me.tpMaintCo.Margin = New System.Windows.Forms.Padding(4)
        Me.tpMaintCo.Name = "tpMaintCo"
        Me.tpMaintCo.Size = New System.Drawing.Size(1015, 428)
        Me.tpMaintCo.Text = "Maintenance Co."
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.chkPrintInvoiceOnly)
        Me.Panel13.Controls.Add(Me.chkHomeownerBillable)
        Me.Panel13.Controls.Add(Me.cboAssignedTo)
        Me.Panel13.Controls.Add(Me.Label32)
        Me.Panel13.Controls.Add(Me.cboLocations)
        Me.Panel13.Controls.Add(Me.Label29)
        Me.Panel13.Controls.Add(Me.Label21)
        Me.Panel13.Controls.Add(Me.chkFixedPrice)
        Me.Panel13.Controls.Add(Me.txtEstimatedCost)
        Me.Panel13.Controls.Add(Me.Label23)
        Me.Panel13.Controls.Add(Me.Label22)
        Me.Panel13.Controls.Add(Me.Panel12)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1015, 428)
        Me.Panel13.TabIndex = 42
        '
        'chkPrintInvoiceOnly
        '
        Me.chkPrintInvoiceOnly.AutoCheck = False
        Me.chkPrintInvoiceOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintInvoiceOnly.Location = New System.Drawing.Point(280, 57)
        Me.chkPrintInvoiceOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.chkPrintInvoiceOnly.Name = "chkPrintInvoiceOnly"
        Me.chkPrintInvoiceOnly.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintInvoiceOnly.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintInvoiceOnly.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrintInvoiceOnly.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintInvoiceOnly.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPrintInvoiceOnly.Properties.AutoHeight = False
        Me.chkPrintInvoiceOnly.Properties.Caption = "Print Invoice Only"
        Me.chkPrintInvoiceOnly.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintInvoiceOnly.Size = New System.Drawing.Size(174, 28)
        Me.chkPrintInvoiceOnly.TabIndex = 47
        Me.chkPrintInvoiceOnly.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintInvoiceOnly.UseVisualStyleBackColor = False
        '
        'chkHomeownerBillable
        '
        Me.chkHomeownerBillable.AutoCheck = False
        Me.chkHomeownerBillable.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHomeownerBillable.Location = New System.Drawing.Point(280, 33)
        Me.chkHomeownerBillable.Margin = New System.Windows.Forms.Padding(4)
        Me.chkHomeownerBillable.Name = "chkHomeownerBillable"
        Me.chkHomeownerBillable.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHomeownerBillable.Properties.Appearance.Options.UseBackColor = True
        Me.chkHomeownerBillable.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHomeownerBillable.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHomeownerBillable.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHomeownerBillable.Properties.AutoHeight = False
        Me.chkHomeownerBillable.Properties.Caption = "Homeowner Billable"
        Me.chkHomeownerBillable.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHomeownerBillable.Size = New System.Drawing.Size(195, 28)
        Me.chkHomeownerBillable.TabIndex = 46
        Me.chkHomeownerBillable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHomeownerBillable.UseVisualStyleBackColor = False
        '
        'cboAssignedTo
        '
        Me.cboAssignedTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAssignedTo.AutoCompleteCustomSource = resources.GetObject("cboAssignedTo.AutoCompleteCustomSource")
        Me.cboAssignedTo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAssignedTo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAssignedTo.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAssignedTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAssignedTo.DropDownWidth = 0
        Me.cboAssignedTo.DroppedDown = False
        Me.cboAssignedTo.FormattingEnabled = False
        Me.cboAssignedTo.Location = New System.Drawing.Point(773, 44)
        Me.cboAssignedTo.Margin = New System.Windows.Forms.Padding(4)
        Me.cboAssignedTo.MaxDropDownItems = 10
        Me.cboAssignedTo.Name = "cboAssignedTo"
        Me.cboAssignedTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAssignedTo.Properties.DropDownRows = 10
        Me.cboAssignedTo.Size = New System.Drawing.Size(231, 28)
        Me.cboAssignedTo.Sorted = False
        Me.cboAssignedTo.TabIndex = 45
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(651, 48)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(103, 19)
        Me.Label32.TabIndex = 44
        Me.Label32.Text = "Assigned To:"
        '
        'cboLocations
        '
        Me.cboLocations.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLocations.AutoCompleteCustomSource = resources.GetObject("cboLocations.AutoCompleteCustomSource")
        Me.cboLocations.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLocations.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboLocations.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboLocations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLocations.DropDownWidth = 0
        Me.cboLocations.DroppedDown = False
        Me.cboLocations.FormattingEnabled = False
        Me.cboLocations.Location = New System.Drawing.Point(773, 6)
        Me.cboLocations.Margin = New System.Windows.Forms.Padding(4)
        Me.cboLocations.MaxDropDownItems = 10
        Me.cboLocations.Name = "cboLocations"
        Me.cboLocations.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLocations.Properties.DropDownRows = 10
        Me.cboLocations.Size = New System.Drawing.Size(231, 28)
        Me.cboLocations.Sorted = False
        Me.cboLocations.TabIndex = 43
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(648, 10)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(104, 19)
        Me.Label29.TabIndex = 42
        Me.Label29.Text = "Job Location:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(8, 9)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 19)
        Me.Label21.TabIndex = 35
        Me.Label21.Text = "Estimated Cost:"
        '
        'chkFixedPrice
        '
        Me.chkFixedPrice.AutoCheck = False
        Me.chkFixedPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFixedPrice.Location = New System.Drawing.Point(280, 9)
        Me.chkFixedPrice.Margin = New System.Windows.Forms.Padding(4)
        Me.chkFixedPrice.Name = "chkFixedPrice"
        Me.chkFixedPrice.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFixedPrice.Properties.Appearance.Options.UseBackColor = True
        Me.chkFixedPrice.Properties.Appearance.Options.UseTextOptions = True
        Me.chkFixedPrice.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFixedPrice.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkFixedPrice.Properties.AutoHeight = False
        Me.chkFixedPrice.Properties.Caption = "Fixed Price"
        Me.chkFixedPrice.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkFixedPrice.Size = New System.Drawing.Size(120, 28)
        Me.chkFixedPrice.TabIndex = 41
        Me.chkFixedPrice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFixedPrice.UseVisualStyleBackColor = False
        '
        'txtEstimatedCost
        '
        Me.txtEstimatedCost.AcceptsReturn = False
        Me.txtEstimatedCost.AutoCompleteCustomSource = Nothing
        Me.txtEstimatedCost.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEstimatedCost.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEstimatedCost.Location = New System.Drawing.Point(148, 4)
        Me.txtEstimatedCost.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEstimatedCost.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEstimatedCost.Name = "txtEstimatedCost"
        Me.txtEstimatedCost.PasswordChar = ""
        Me.txtEstimatedCost.ShortCutsEnabled = False
        Me.txtEstimatedCost.Size = New System.Drawing.Size(123, 28)
        Me.txtEstimatedCost.TabIndex = 36
        Me.txtEstimatedCost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(877, 393)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(129, 28)
        Me.Label23.TabIndex = 40
        Me.Label23.Text = "Total:  $0.00"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(8, 58)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(183, 19)
        Me.Label22.TabIndex = 37
        Me.Label22.Text = "Actual Time && Materials:"
        '
        'Panel12
        '
        Me.Panel12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel12.Controls.Add(Me.dgTM)
        Me.Panel12.Controls.Add(Me.tsMaintenanceCoContainer)
        Me.Panel12.Location = New System.Drawing.Point(12, 86)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(991, 301)
        Me.Panel12.TabIndex = 39
        '
        'dgTM
        '
        Me.dgTM.AllowGridPopupMenu = True
        Me.dgTM.AllowUserToAddRows = False
        Me.dgTM.AllowUserToDeleteRows = False
        Me.dgTM.AllowUserToEditRows = False
        Me.dgTM.AllowUserToOrderColumns = False
        Me.dgTM.AllowUserToResizeColumns = False
        Me.dgTM.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.AliceBlue
        Me.dgTM.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgTM.AutoSelectFirstRow = True
        Me.dgTM.AutoSizeColumnsMode = Nothing
        Me.dgTM.BackGroundColor = System.Drawing.Color.Empty
        Me.dgTM.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgTM.Cells = Nothing
        Me.dgTM.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgTM.ColumnHeadersHeightSizeMode = 0
        Me.dgTM.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTMInvoiced, Me.colTMDate, Me.colTMType, Me.colTMEmployee, Me.colTMDescription, Me.colTMQuantity, Me.colTMUnitCost, Me.colTMExtendedCost, Me.colTMSalesTax})
        Me.dgTM.CurrentCell = Nothing
        Me.dgTM.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgTM.CustomDraw = False
        Me.dgTM.CustomSort = False
        Me.dgTM.DisableColumnChanging = False
        Me.dgTM.DisableReorder = False
        Me.dgTM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTM.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4)
        Me.dgTM.ExtraViewSettingsString = ""
        Me.dgTM.Location = New System.Drawing.Point(0, 46)
        Me.dgTM.Margin = New System.Windows.Forms.Padding(4)
        Me.dgTM.MultiSelect = False
        Me.dgTM.Name = "dgTM"
        Me.dgTM.ReadOnly = False
        Me.dgTM.RowHeadersVisible = False
        Me.dgTM.RowHeadersWidthSizeMode = 0
        Me.dgTM.Rows = CType(resources.GetObject("dgTM.Rows"), System.Collections.ArrayList)
        Me.dgTM.RowsDefaultCellStyle = Nothing
        Me.dgTM.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgTM.SelectionMode = True
        Me.dgTM.ShowEditingIcon = False
        Me.dgTM.Size = New System.Drawing.Size(991, 255)
        Me.dgTM.TabIndex = 38
        Me.dgTM.ViewSettingsFolderName = "Caliber"
        '
        'colTMInvoiced
        '
        Me.colTMInvoiced.HeaderText = "Inv'd"
        Me.colTMInvoiced.MinimumWidth = 8
        Me.colTMInvoiced.Name = "colTMInvoiced"
        Me.colTMInvoiced.ReadOnly = True
        Me.colTMInvoiced.Width = 150
        '
        'colTMDate
        '
        DataGridViewCellStyle9.Format = "d"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.colTMDate.DefaultCellStyle = DataGridViewCellStyle9
        Me.colTMDate.HeaderText = "Date"
        Me.colTMDate.MinimumWidth = 8
        Me.colTMDate.Name = "colTMDate"
        Me.colTMDate.ReadOnly = True
        Me.colTMDate.Width = 150
        '
        'colTMType
        '
        Me.colTMType.HeaderText = "Type"
        Me.colTMType.MinimumWidth = 8
        Me.colTMType.Name = "colTMType"
        Me.colTMType.ReadOnly = True
        Me.colTMType.Width = 150
        '
        'colTMEmployee
        '
        Me.colTMEmployee.HeaderText = "Employee"
        Me.colTMEmployee.MinimumWidth = 8
        Me.colTMEmployee.Name = "colTMEmployee"
        Me.colTMEmployee.ReadOnly = True
        Me.colTMEmployee.Width = 150
        '
        'colTMDescription
        '
        Me.colTMDescription.HeaderText = "Description"
        Me.colTMDescription.MinimumWidth = 8
        Me.colTMDescription.Name = "colTMDescription"
        Me.colTMDescription.ReadOnly = True
        Me.colTMDescription.Width = 150
        '
        'colTMQuantity
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colTMQuantity.DefaultCellStyle = DataGridViewCellStyle20
        Me.colTMQuantity.HeaderText = "Hours/Qty"
        Me.colTMQuantity.MinimumWidth = 8
        Me.colTMQuantity.Name = "colTMQuantity"
        Me.colTMQuantity.ReadOnly = True
        Me.colTMQuantity.Width = 150
        '
        'colTMUnitCost
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colTMUnitCost.DefaultCellStyle = DataGridViewCellStyle21
        Me.colTMUnitCost.HeaderText = "Unit Cost"
        Me.colTMUnitCost.MinimumWidth = 8
        Me.colTMUnitCost.Name = "colTMUnitCost"
        Me.colTMUnitCost.ReadOnly = True
        Me.colTMUnitCost.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTMUnitCost.Width = 150
        '
        'colTMExtendedCost
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colTMExtendedCost.DefaultCellStyle = DataGridViewCellStyle22
        Me.colTMExtendedCost.HeaderText = "Total Cost"
        Me.colTMExtendedCost.MinimumWidth = 8
        Me.colTMExtendedCost.Name = "colTMExtendedCost"
        Me.colTMExtendedCost.ReadOnly = True
        Me.colTMExtendedCost.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTMExtendedCost.Width = 150
        '
        'colTMSalesTax
        '
        Me.colTMSalesTax.HeaderText = "Sales Tax"
        Me.colTMSalesTax.MinimumWidth = 8
        Me.colTMSalesTax.Name = "colTMSalesTax"
        Me.colTMSalesTax.ReadOnly = True
        Me.colTMSalesTax.Width = 150
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.btnSaveAndClose)
        Me.Panel4.Controls.Add(Me.Panel15)
        Me.Panel4.Controls.Add(Me.btnSave)
        Me.Panel4.Controls.Add(Me.tabMain)
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 142)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1051, 552)
        Me.Panel4.TabIndex = 35
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSaveAndClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAndClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveAndClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAndClose.ImageKey = "saveHS.png"
        Me.btnSaveAndClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveAndClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveAndClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSaveAndClose.Location = New System.Drawing.Point(747, 506)
        Me.btnSaveAndClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(177, 40)
        Me.btnSaveAndClose.TabIndex = 38
        Me.btnSaveAndClose.Text = " Save && Close"
        Me.btnSaveAndClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAndClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAndClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveAndClose.UseVisualStyleBackColor = False
        '
        'Panel15
        '
        Me.Panel15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel15.Controls.Add(Me.Panel14)
        Me.Panel15.Controls.Add(Me.chkRecurring)
        Me.Panel15.Location = New System.Drawing.Point(12, 496)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(458, 51)
        Me.Panel15.TabIndex = 37
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.Transparent
        Me.Panel14.Controls.Add(Me.btnSchedule)
        Me.Panel14.Controls.Add(Me.cboRecCategories)
        Me.Panel14.Controls.Add(Me.Label31)
        Me.Panel14.Enabled = False
        Me.Panel14.Location = New System.Drawing.Point(117, 8)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(328, 38)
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
        Me.btnSchedule.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSchedule.Location = New System.Drawing.Point(262, 3)
        Me.btnSchedule.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(62, 32)
        Me.btnSchedule.TabIndex = 2
        Me.btnSchedule.Text = "SCHED"
        Me.btnSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'cboRecCategories
        '
        Me.cboRecCategories.AutoCompleteCustomSource = resources.GetObject("cboRecCategories.AutoCompleteCustomSource")
        Me.cboRecCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRecCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRecCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRecCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecCategories.DropDownWidth = 0
        Me.cboRecCategories.DroppedDown = False
        Me.cboRecCategories.FormattingEnabled = False
        Me.cboRecCategories.Location = New System.Drawing.Point(88, 3)
        Me.cboRecCategories.Margin = New System.Windows.Forms.Padding(4)
        Me.cboRecCategories.MaxDropDownItems = 10
        Me.cboRecCategories.Name = "cboRecCategories"
        Me.cboRecCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRecCategories.Properties.DropDownRows = 10
        Me.cboRecCategories.Size = New System.Drawing.Size(168, 28)
        Me.cboRecCategories.Sorted = False
        Me.cboRecCategories.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(4, 8)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(78, 19)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Category:"
        '
        'chkRecurring
        '
        Me.chkRecurring.AutoCheck = False
        Me.chkRecurring.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.Location = New System.Drawing.Point(8, 14)
        Me.chkRecurring.Margin = New System.Windows.Forms.Padding(4)
        Me.chkRecurring.Name = "chkRecurring"
        Me.chkRecurring.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRecurring.Properties.Appearance.Options.UseBackColor = True
        Me.chkRecurring.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRecurring.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRecurring.Properties.AutoHeight = False
        Me.chkRecurring.Properties.Caption = "Memorized"
        Me.chkRecurring.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Size = New System.Drawing.Size(114, 28)
        Me.chkRecurring.TabIndex = 35
        Me.chkRecurring.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.UseVisualStyleBackColor = False
        '
        'pd
        '
        Me.pd.UseEXDialog = True
        '
        'frmProblem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1051, 694)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmProblem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Maintenance Issue"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpProblemDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpProblemDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpProblemDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWorkOrderNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDeadlineDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDeadlineDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDeadlineDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuActions.ResumeLayout(False)
        CType(Me.txtLongitude.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLatitude.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLocY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLocX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPicAuthor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPicCaption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPicFilename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstPictures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmImage.ResumeLayout(False)
        CType(Me.btnOpenRecording, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRecAuthor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRecCaption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRecFilename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstRecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpInfo.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.dpProblemTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnManageTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProblemStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProblemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRequestedBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRequestedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInspectors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInspectors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpActions.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLetters.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.tpLocation.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.tpPictures.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpVoiceRecordings.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.tpNotes.ResumeLayout(False)
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMaintCo.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.chkPrintInvoiceOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintInvoiceOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHomeownerBillable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHomeownerBillable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAssignedTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAssignedTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLocations.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLocations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFixedPrice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFixedPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEstimatedCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        CType(Me.dgTM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.btnSaveAndClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel15.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.btnSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRecCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRecCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
