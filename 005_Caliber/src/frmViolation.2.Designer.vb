Partial Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViolation))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling3 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling4 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling5 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling6 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling7 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim OptionsSpelling8 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblHPreferredLanguage = New System.Windows.Forms.Label()
        Me.lblPreferredLanguage = New System.Windows.Forms.Label()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.chkOwner = New DevExpress.XtraEditors.CheckEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkOccupant = New DevExpress.XtraEditors.CheckEdit()
        Me.lblRecipient = New System.Windows.Forms.Label()
        Me.lblHCommunity = New System.Windows.Forms.Label()
        Me.lblHUnitNumber = New System.Windows.Forms.Label()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.lblLotNumber = New System.Windows.Forms.Label()
        Me.lblPendingFine = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblFollowUpDate = New System.Windows.Forms.Label()
        Me.btnSend = New ControlsLib.DJButton()
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboStatus = New ControlsLib.BMComboBox()
        Me.cboMonitoredReason = New ControlsLib.BMComboBox()
        Me.lblMonitoredReason = New System.Windows.Forms.Label()
        Me.btnAddMonitoredReason = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDeleteMonitoredReason = New DevExpress.XtraEditors.SimpleButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dpViolationDate = New ControlsLib.BMDatePicker()
        Me.txtViolationNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboItems = New ControlsLib.BMComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboCategories = New ControlsLib.BMComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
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
        Me.cmnuActions = New System.Windows.Forms.ContextMenuStrip()
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.bmMain = New DevExpress.XtraBars.BarManager()
        Me.tsHearings = New DevExpress.XtraBars.Bar()
        Me.tsbNewHearing = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditHearing = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteHearing = New DevExpress.XtraBars.BarButtonItem()
        Me.tsHearingContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsPictures = New DevExpress.XtraBars.Bar()
        Me.tsbAddPicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditPicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeletePicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbViewPicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSavePicture = New DevExpress.XtraBars.BarButtonItem()
        Me.tsPicturesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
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
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pmActionsDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.dgFines = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNextFine = New DevExpress.XtraEditors.TextEdit()
        Me.txtTotalFine = New DevExpress.XtraEditors.TextEdit()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtLongitude = New DevExpress.XtraEditors.TextEdit()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtLatitude = New DevExpress.XtraEditors.TextEdit()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btnClear = New ControlsLib.DJButton()
        Me.txtLocY = New DevExpress.XtraEditors.TextEdit()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtLocX = New DevExpress.XtraEditors.TextEdit()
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
        Me.cmImage = New System.Windows.Forms.ContextMenuStrip()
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
        Me.tbInfo = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.dpViolationTime = New ControlsLib.DJTimePicker()
        Me.llWhyBlank = New ControlsLib.DJLinkLabel()
        Me.lblCreatedBy = New System.Windows.Forms.Label()
        Me.dpAppealDate = New ControlsLib.BMDatePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboInspectors = New ControlsLib.BMComboBox()
        Me.tbActions = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.chkHistoryMode = New DevExpress.XtraEditors.CheckEdit()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.dgLetters = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuLetters = New System.Windows.Forms.ContextMenuStrip()
        Me.ReprintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tbHearings = New DevExpress.XtraTab.XtraTabPage()
        Me.dgHearings = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tbFines = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.chkAutoFines = New DevExpress.XtraEditors.CheckEdit()
        Me.tbLocation = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.pnlPlat = New System.Windows.Forms.Panel()
        Me.tbPictures = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.tbVoiceRecordings = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tpRequiredAction = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.txtRequiredAction = New DevExpress.XtraEditors.MemoEdit()
        Me.btnLoadOverride = New ControlsLib.DJButton()
        Me.btnLoadMaster = New ControlsLib.DJButton()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tbNotes = New DevExpress.XtraTab.XtraTabPage()
        Me.dgNotes = New ControlsLib.DJDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuthor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnSaveAndClose = New ControlsLib.DJButton()
        Me.pbHelpDuplicate = New System.Windows.Forms.PictureBox()
        Me.btnDuplicate = New ControlsLib.DJButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip()
        Me.pd = New System.Windows.Forms.PrintDialog()
        Me.spMain = New DevExpress.XtraSpellChecker.SpellChecker()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOccupant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMonitoredReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMonitoredReason.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpViolationDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpViolationDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpViolationDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtViolationNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnActionNow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNextActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNextActions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpNextFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuActions.SuspendLayout()
        CType(Me.bmMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNextFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.tbInfo.SuspendLayout()
        Me.Panel10.SuspendLayout()
        CType(Me.dpViolationTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpAppealDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpAppealDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpAppealDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInspectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInspectors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbActions.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.chkHistoryMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuLetters.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.tbHearings.SuspendLayout()
        CType(Me.dgHearings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbFines.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.chkAutoFines.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbLocation.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.tbPictures.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.tbVoiceRecordings.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tpRequiredAction.SuspendLayout()
        Me.Panel13.SuspendLayout()
        CType(Me.txtRequiredAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLoadOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLoadMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbNotes.SuspendLayout()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.btnSaveAndClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(365, 348)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 9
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
        Me.ImageList1.Images.SetKeyName(5, "page_copy.png")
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(569, 348)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 11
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
        Me.Panel1.Controls.Add(Me.lblHPreferredLanguage)
        Me.Panel1.Controls.Add(Me.lblPreferredLanguage)
        Me.Panel1.Controls.Add(Me.pbHelp)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lblAddress)
        Me.Panel1.Controls.Add(Me.chkOwner)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.chkOccupant)
        Me.Panel1.Controls.Add(Me.lblRecipient)
        Me.Panel1.Controls.Add(Me.lblHCommunity)
        Me.Panel1.Controls.Add(Me.lblHUnitNumber)
        Me.Panel1.Controls.Add(Me.lblClient)
        Me.Panel1.Controls.Add(Me.lblGroup)
        Me.Panel1.Controls.Add(Me.lblLotNumber)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(659, 113)
        Me.Panel1.TabIndex = 31
        '
        'lblHPreferredLanguage
        '
        Me.lblHPreferredLanguage.AutoSize = True
        Me.lblHPreferredLanguage.Location = New System.Drawing.Point(6, 73)
        Me.lblHPreferredLanguage.Name = "lblHPreferredLanguage"
        Me.lblHPreferredLanguage.Size = New System.Drawing.Size(107, 13)
        Me.lblHPreferredLanguage.TabIndex = 162
        Me.lblHPreferredLanguage.Text = "Preferred Language:"
        '
        'lblPreferredLanguage
        '
        Me.lblPreferredLanguage.AutoSize = True
        Me.lblPreferredLanguage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreferredLanguage.Location = New System.Drawing.Point(133, 73)
        Me.lblPreferredLanguage.Name = "lblPreferredLanguage"
        Me.lblPreferredLanguage.Size = New System.Drawing.Size(0, 13)
        Me.lblPreferredLanguage.TabIndex = 163
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(634, 5)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 161
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Unit Address:"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(133, 90)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(0, 13)
        Me.lblAddress.TabIndex = 34
        '
        'chkOwner
        '
        Me.chkOwner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOwner.Enabled = False
        Me.chkOwner.Location = New System.Drawing.Point(573, 67)
        Me.chkOwner.Name = "chkOwner"
        Me.chkOwner.Properties.Caption = "Owner"
        Me.chkOwner.Size = New System.Drawing.Size(58, 19)
        Me.chkOwner.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 56)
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
        Me.chkOccupant.Enabled = False
        Me.chkOccupant.Location = New System.Drawing.Point(573, 84)
        Me.chkOccupant.Name = "chkOccupant"
        Me.chkOccupant.Properties.Caption = "Occupant"
        Me.chkOccupant.Size = New System.Drawing.Size(72, 19)
        Me.chkOccupant.TabIndex = 3
        '
        'lblRecipient
        '
        Me.lblRecipient.AutoSize = True
        Me.lblRecipient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecipient.Location = New System.Drawing.Point(133, 56)
        Me.lblRecipient.Name = "lblRecipient"
        Me.lblRecipient.Size = New System.Drawing.Size(0, 13)
        Me.lblRecipient.TabIndex = 1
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
        Me.lblHUnitNumber.Location = New System.Drawing.Point(6, 39)
        Me.lblHUnitNumber.Name = "lblHUnitNumber"
        Me.lblHUnitNumber.Size = New System.Drawing.Size(66, 13)
        Me.lblHUnitNumber.TabIndex = 5
        Me.lblHUnitNumber.Text = "Lot Number:"
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClient.Location = New System.Drawing.Point(133, 5)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(0, 13)
        Me.lblClient.TabIndex = 9
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Location = New System.Drawing.Point(133, 22)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(0, 13)
        Me.lblGroup.TabIndex = 6
        '
        'lblLotNumber
        '
        Me.lblLotNumber.AutoSize = True
        Me.lblLotNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLotNumber.Location = New System.Drawing.Point(133, 39)
        Me.lblLotNumber.Name = "lblLotNumber"
        Me.lblLotNumber.Size = New System.Drawing.Size(0, 13)
        Me.lblLotNumber.TabIndex = 7
        '
        'lblPendingFine
        '
        Me.lblPendingFine.AutoSize = True
        Me.lblPendingFine.Location = New System.Drawing.Point(108, 218)
        Me.lblPendingFine.Name = "lblPendingFine"
        Me.lblPendingFine.Size = New System.Drawing.Size(0, 13)
        Me.lblPendingFine.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 218)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Pending Fine:"
        '
        'lblFollowUpDate
        '
        Me.lblFollowUpDate.AutoSize = True
        Me.lblFollowUpDate.Location = New System.Drawing.Point(108, 193)
        Me.lblFollowUpDate.Name = "lblFollowUpDate"
        Me.lblFollowUpDate.Size = New System.Drawing.Size(0, 13)
        Me.lblFollowUpDate.TabIndex = 31
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSend.Location = New System.Drawing.Point(477, 275)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(151, 27)
        Me.btnSend.TabIndex = 8
        Me.btnSend.Text = "Send Notification Letter"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'chkPrint
        '
        Me.chkPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPrint.Location = New System.Drawing.Point(580, 8)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Caption = "Print"
        Me.chkPrint.Size = New System.Drawing.Size(48, 19)
        Me.chkPrint.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Inspector:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Follow Up By:"
        '
        'cboStatus
        '
        Me.cboStatus.AutoCompleteCustomSource = resources.GetObject("cboStatus.AutoCompleteCustomSource")
        Me.cboStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboStatus.DropDownWidth = 0
        Me.cboStatus.DroppedDown = False
        Me.cboStatus.FormattingEnabled = False
        Me.cboStatus.Location = New System.Drawing.Point(111, 162)
        Me.cboStatus.MaxDropDownItems = 10
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStatus.Properties.DropDownRows = 10
        Me.cboStatus.Properties.Items.AddRange(New Object() {"Open", "Closed", "Monitored"})
        Me.cboStatus.Size = New System.Drawing.Size(103, 20)
        Me.cboStatus.Sorted = False
        Me.cboStatus.TabIndex = 5
        '
        'lblMonitoredReason
        '
        Me.lblMonitoredReason.AutoSize = True
        Me.lblMonitoredReason.Location = New System.Drawing.Point(230, 165)
        Me.lblMonitoredReason.Name = "lblMonitoredReason"
        Me.lblMonitoredReason.Size = New System.Drawing.Size(95, 13)
        Me.lblMonitoredReason.TabIndex = 200
        Me.lblMonitoredReason.Text = "Reason:"
        Me.lblMonitoredReason.Visible = False
        '
        'cboMonitoredReason
        '
        Me.cboMonitoredReason.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMonitoredReason.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboMonitoredReason.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboMonitoredReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonitoredReason.DropDownWidth = 0
        Me.cboMonitoredReason.DroppedDown = False
        Me.cboMonitoredReason.FormattingEnabled = False
        Me.cboMonitoredReason.Location = New System.Drawing.Point(290, 162)
        Me.cboMonitoredReason.MaxDropDownItems = 10
        Me.cboMonitoredReason.Name = "cboMonitoredReason"
        Me.cboMonitoredReason.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMonitoredReason.Properties.DropDownRows = 10
        Me.cboMonitoredReason.Size = New System.Drawing.Size(160, 20)
        Me.cboMonitoredReason.Sorted = False
        Me.cboMonitoredReason.TabIndex = 201
        Me.cboMonitoredReason.Visible = False
        '
        'btnAddMonitoredReason
        '
        Me.btnAddMonitoredReason.Location = New System.Drawing.Point(453, 161)
        Me.btnAddMonitoredReason.Name = "btnAddMonitoredReason"
        Me.btnAddMonitoredReason.Size = New System.Drawing.Size(22, 22)
        Me.btnAddMonitoredReason.TabIndex = 202
        Me.btnAddMonitoredReason.Text = "+"
        Me.btnAddMonitoredReason.Visible = False
        '
        'btnDeleteMonitoredReason
        '
        Me.btnDeleteMonitoredReason.Location = New System.Drawing.Point(477, 161)
        Me.btnDeleteMonitoredReason.Name = "btnDeleteMonitoredReason"
        Me.btnDeleteMonitoredReason.Size = New System.Drawing.Size(22, 22)
        Me.btnDeleteMonitoredReason.TabIndex = 203
        Me.btnDeleteMonitoredReason.Text = "-"
        Me.btnDeleteMonitoredReason.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(244, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Time:"
        '
        'dpViolationDate
        '
        Me.dpViolationDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpViolationDate.Checked = False
        Me.dpViolationDate.CustomFormat = "d"
        Me.dpViolationDate.DisplayWhenDisabled = False
        Me.dpViolationDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpViolationDate.Format = Nothing
        Me.dpViolationDate.Location = New System.Drawing.Point(111, 128)
        Me.dpViolationDate.Name = "dpViolationDate"
        Me.dpViolationDate.OverrideParentEnabledCheck = False
        Me.dpViolationDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpViolationDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpViolationDate.Properties.NullText = " "
        Me.dpViolationDate.ShowCheckBox = False
        Me.dpViolationDate.Size = New System.Drawing.Size(103, 20)
        Me.dpViolationDate.TabIndex = 3
        Me.dpViolationDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'txtViolationNumber
        '
        Me.txtViolationNumber.EditValue = "2006-1-00052"
        Me.txtViolationNumber.Enabled = False
        Me.txtViolationNumber.Location = New System.Drawing.Point(111, 74)
        Me.txtViolationNumber.Name = "txtViolationNumber"
        Me.txtViolationNumber.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.txtViolationNumber.Properties.Appearance.Options.UseBackColor = True
        Me.txtViolationNumber.Properties.ReadOnly = True
        Me.spMain.SetShowSpellCheckMenu(Me.txtViolationNumber, True)
        Me.txtViolationNumber.Size = New System.Drawing.Size(103, 20)
        Me.spMain.SetSpellCheckerOptions(Me.txtViolationNumber, OptionsSpelling1)
        Me.txtViolationNumber.TabIndex = 20
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 77)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(62, 13)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Violation #:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 166)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(42, 13)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Status:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(9, 132)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Violation Date:"
        '
        'cboItems
        '
        Me.cboItems.AutoCompleteCustomSource = resources.GetObject("cboItems.AutoCompleteCustomSource")
        Me.cboItems.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboItems.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboItems.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboItems.DropDownWidth = 0
        Me.cboItems.DroppedDown = False
        Me.cboItems.FormattingEnabled = False
        Me.cboItems.Location = New System.Drawing.Point(74, 38)
        Me.cboItems.MaxDropDownItems = 10
        Me.cboItems.Name = "cboItems"
        Me.cboItems.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboItems.Properties.DropDownRows = 10
        Me.cboItems.Size = New System.Drawing.Size(376, 20)
        Me.cboItems.Sorted = False
        Me.cboItems.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(9, 42)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(51, 13)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Violation:"
        '
        'cboCategories
        '
        Me.cboCategories.AutoCompleteCustomSource = resources.GetObject("cboCategories.AutoCompleteCustomSource")
        Me.cboCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboCategories.DropDownWidth = 0
        Me.cboCategories.DroppedDown = False
        Me.cboCategories.FormattingEnabled = False
        Me.cboCategories.Location = New System.Drawing.Point(74, 8)
        Me.cboCategories.MaxDropDownItems = 10
        Me.cboCategories.Name = "cboCategories"
        Me.cboCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategories.Properties.DropDownRows = 10
        Me.cboCategories.Size = New System.Drawing.Size(376, 20)
        Me.cboCategories.Sorted = False
        Me.cboCategories.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(9, 11)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Category:"
        '
        'btnReset
        '
        Me.btnReset.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.Enabled = False
        Me.btnReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.ImageKey = ""
        Me.btnReset.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnReset.Location = New System.Drawing.Point(521, 32)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(109, 20)
        Me.btnReset.TabIndex = 71
        Me.btnReset.Text = "Reset to 1st Action"
        Me.btnReset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReset.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnReset.UseVisualStyleBackColor = False
        Me.btnReset.Visible = False
        '
        'btnActionNow
        '
        Me.btnActionNow.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnActionNow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionNow.ImageKey = ""
        Me.btnActionNow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnActionNow.Location = New System.Drawing.Point(204, 33)
        Me.btnActionNow.Name = "btnActionNow"
        Me.btnActionNow.Size = New System.Drawing.Size(118, 20)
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
        Me.Label28.Location = New System.Drawing.Point(6, 66)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(204, 13)
        Me.Label28.TabIndex = 69
        Me.Label28.Text = "History of Actions taken on this violation:"
        '
        'cboNextActions
        '
        Me.cboNextActions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNextActions.AutoCompleteCustomSource = resources.GetObject("cboNextActions.AutoCompleteCustomSource")
        Me.cboNextActions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNextActions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboNextActions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboNextActions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboNextActions.DropDownWidth = 0
        Me.cboNextActions.DroppedDown = False
        Me.cboNextActions.FormattingEnabled = False
        Me.cboNextActions.Location = New System.Drawing.Point(96, 6)
        Me.cboNextActions.MaxDropDownItems = 10
        Me.cboNextActions.Name = "cboNextActions"
        Me.cboNextActions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNextActions.Properties.DropDownRows = 10
        Me.cboNextActions.Size = New System.Drawing.Size(535, 20)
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
        Me.dpNextFollowUpDate.Location = New System.Drawing.Point(96, 33)
        Me.dpNextFollowUpDate.Name = "dpNextFollowUpDate"
        Me.dpNextFollowUpDate.OverrideParentEnabledCheck = False
        Me.dpNextFollowUpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpNextFollowUpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpNextFollowUpDate.Properties.NullText = " "
        Me.dpNextFollowUpDate.ShowCheckBox = False
        Me.dpNextFollowUpDate.Size = New System.Drawing.Size(101, 20)
        Me.dpNextFollowUpDate.TabIndex = 67
        Me.dpNextFollowUpDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 36)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(79, 13)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "Scheduled For:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 10)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(67, 13)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "Next Action:"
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
        Me.dgActions.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgActions.AutoSelectFirstRow = True
        Me.dgActions.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgActions.BackGroundColor = System.Drawing.Color.Empty
        Me.dgActions.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgActions.Cells = Nothing
        Me.dgActions.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgActions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgActions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.Column3})
        Me.dgActions.ContextMenuStrip = Me.cmnuActions
        Me.dgActions.CurrentCell = Nothing
        Me.dgActions.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgActions.CustomDraw = False
        Me.dgActions.CustomSort = False
        Me.dgActions.DisableColumnChanging = False
        Me.dgActions.DisableReorder = False
        Me.dgActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgActions.ExtraViewSettingsString = ""
        Me.dgActions.IsNotAdmin = False
        Me.dgActions.Location = New System.Drawing.Point(0, 0)
        Me.dgActions.MenuManager = Me.bmMain
        Me.dgActions.MultiSelect = False
        Me.dgActions.Name = "dgActions"
        Me.dgActions.ReadOnly = False
        Me.dgActions.RowHeadersVisible = False
        Me.dgActions.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgActions.Rows = CType(resources.GetObject("dgActions.Rows"), System.Collections.ArrayList)
        Me.dgActions.RowsDefaultCellStyle = Nothing
        Me.dgActions.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgActions.SelectionMode = True
        Me.dgActions.ShowEditingIcon = False
        Me.dgActions.Size = New System.Drawing.Size(336, 221)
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
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 43
        '
        'Column3
        '
        Me.Column3.HeaderText = "User"
        Me.Column3.MinimumWidth = 6
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 35
        '
        'cmnuActions
        '
        Me.cmnuActions.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem1})
        Me.cmnuActions.Name = "cmnuActions"
        Me.cmnuActions.Size = New System.Drawing.Size(108, 26)
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(107, 22)
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        '
        'bmMain
        '
        Me.bmMain.AllowShowToolbarsPopup = False
        Me.bmMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsHearings, Me.tsPictures, Me.tsVoiceRecordings, Me.tsNotes})
        Me.bmMain.DockControls.Add(Me.tsHearingContainer)
        Me.bmMain.DockControls.Add(Me.barDockControlBottom)
        Me.bmMain.DockControls.Add(Me.barDockControlLeft)
        Me.bmMain.DockControls.Add(Me.barDockControlRight)
        Me.bmMain.DockControls.Add(Me.tsPicturesContainer)
        Me.bmMain.DockControls.Add(Me.tsVoiceRecordingsContainer)
        Me.bmMain.DockControls.Add(Me.tsNotesContainer)
        Me.bmMain.Form = Me
        Me.bmMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNewHearing, Me.tsbEditHearing, Me.tsbDeleteHearing, Me.tsbAddPicture, Me.tsbEditPicture, Me.tsbDeletePicture, Me.tsbViewPicture, Me.tsbSavePicture, Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.tsbNewNote, Me.tsbEditNote, Me.tsbDeleteNote, Me.tsbViewNote, Me.tsbReloadNotes, Me.tsbPrint, Me.pmActionsDelete})
        Me.bmMain.MaxItemId = 18
        '
        'tsHearings
        '
        Me.tsHearings.BarName = "tsHearings"
        Me.tsHearings.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Standalone
        Me.tsHearings.DockCol = 0
        Me.tsHearings.DockRow = 0
        Me.tsHearings.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsHearings.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewHearing), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditHearing), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteHearing)})
        Me.tsHearings.OptionsBar.AllowQuickCustomization = False
        Me.tsHearings.OptionsBar.DisableClose = True
        Me.tsHearings.OptionsBar.DisableCustomization = True
        Me.tsHearings.OptionsBar.DrawDragBorder = False
        Me.tsHearings.OptionsBar.UseWholeRow = True
        Me.tsHearings.StandaloneBarDockControl = Me.tsHearingContainer
        Me.tsHearings.Text = "Hearing Tools"
        '
        'tsbNewHearing
        '
        Me.tsbNewHearing.Caption = "New Hearing"
        Me.tsbNewHearing.Id = 0
        Me.tsbNewHearing.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNewHearing.Name = "tsbNewHearing"
        '
        'tsbEditHearing
        '
        Me.tsbEditHearing.Caption = "Edit Hearing"
        Me.tsbEditHearing.Id = 1
        Me.tsbEditHearing.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditHearing.Name = "tsbEditHearing"
        '
        'tsbDeleteHearing
        '
        Me.tsbDeleteHearing.Caption = "Delete Hearing"
        Me.tsbDeleteHearing.Id = 2
        Me.tsbDeleteHearing.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeleteHearing.Name = "tsbDeleteHearing"
        '
        'tsHearingContainer
        '
        Me.tsHearingContainer.AutoSize = True
        Me.tsHearingContainer.CausesValidation = False
        Me.tsHearingContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsHearingContainer.Location = New System.Drawing.Point(0, 276)
        Me.tsHearingContainer.Manager = Me.bmMain
        Me.tsHearingContainer.Name = "tsHearingContainer"
        Me.tsHearingContainer.Size = New System.Drawing.Size(633, 31)
        Me.tsHearingContainer.Text = "StandaloneBarDockControl1"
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
        Me.tsPictures.Text = "Pictures"
        '
        'tsbAddPicture
        '
        Me.tsbAddPicture.Caption = "Add Picture"
        Me.tsbAddPicture.Id = 3
        Me.tsbAddPicture.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbAddPicture.Name = "tsbAddPicture"
        '
        'tsbEditPicture
        '
        Me.tsbEditPicture.Caption = "Edit Picture"
        Me.tsbEditPicture.Id = 4
        Me.tsbEditPicture.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditPicture.Name = "tsbEditPicture"
        '
        'tsbDeletePicture
        '
        Me.tsbDeletePicture.Caption = "Delete Picture"
        Me.tsbDeletePicture.Id = 5
        Me.tsbDeletePicture.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeletePicture.Name = "tsbDeletePicture"
        '
        'tsbViewPicture
        '
        Me.tsbViewPicture.Caption = "View Picture"
        Me.tsbViewPicture.Id = 6
        Me.tsbViewPicture.ImageOptions.ImageUri.Uri = "Zoom"
        Me.tsbViewPicture.Name = "tsbViewPicture"
        '
        'tsbSavePicture
        '
        Me.tsbSavePicture.Caption = "Save Picture"
        Me.tsbSavePicture.Id = 7
        Me.tsbSavePicture.ImageOptions.ImageUri.Uri = "Save"
        Me.tsbSavePicture.Name = "tsbSavePicture"
        '
        'tsPicturesContainer
        '
        Me.tsPicturesContainer.CausesValidation = False
        Me.tsPicturesContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsPicturesContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsPicturesContainer.Manager = Me.bmMain
        Me.tsPicturesContainer.Name = "tsPicturesContainer"
        Me.tsPicturesContainer.Size = New System.Drawing.Size(241, 31)
        Me.tsPicturesContainer.Text = "StandaloneBarDockControl1"
        '
        'tsVoiceRecordings
        '
        Me.tsVoiceRecordings.BarName = "Voice Recordings"
        Me.tsVoiceRecordings.DockCol = 0
        Me.tsVoiceRecordings.DockRow = 0
        Me.tsVoiceRecordings.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsVoiceRecordings.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete)})
        Me.tsVoiceRecordings.OptionsBar.AllowQuickCustomization = False
        Me.tsVoiceRecordings.OptionsBar.DisableCustomization = True
        Me.tsVoiceRecordings.OptionsBar.DrawDragBorder = False
        Me.tsVoiceRecordings.OptionsBar.UseWholeRow = True
        Me.tsVoiceRecordings.StandaloneBarDockControl = Me.tsVoiceRecordingsContainer
        Me.tsVoiceRecordings.Text = "Custom 4"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "New Recording"
        Me.tsbNew.Id = 8
        Me.tsbNew.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Recording"
        Me.tsbEdit.Id = 9
        Me.tsbEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Recording"
        Me.tsbDelete.Id = 10
        Me.tsbDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsVoiceRecordingsContainer
        '
        Me.tsVoiceRecordingsContainer.CausesValidation = False
        Me.tsVoiceRecordingsContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsVoiceRecordingsContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsVoiceRecordingsContainer.Manager = Me.bmMain
        Me.tsVoiceRecordingsContainer.Name = "tsVoiceRecordingsContainer"
        Me.tsVoiceRecordingsContainer.Size = New System.Drawing.Size(274, 31)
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
        Me.tsNotes.OptionsBar.DrawDragBorder = False
        Me.tsNotes.OptionsBar.UseWholeRow = True
        Me.tsNotes.StandaloneBarDockControl = Me.tsNotesContainer
        Me.tsNotes.Text = "Custom 5"
        '
        'tsbNewNote
        '
        Me.tsbNewNote.Caption = "Add Note"
        Me.tsbNewNote.Id = 11
        Me.tsbNewNote.ImageOptions.ImageUri.Uri = "AddItem"
        Me.tsbNewNote.Name = "tsbNewNote"
        '
        'tsbEditNote
        '
        Me.tsbEditNote.Caption = "Edit Note"
        Me.tsbEditNote.Id = 12
        Me.tsbEditNote.ImageOptions.ImageUri.Uri = "Edit"
        Me.tsbEditNote.Name = "tsbEditNote"
        '
        'tsbDeleteNote
        '
        Me.tsbDeleteNote.Caption = "Delete Note"
        Me.tsbDeleteNote.Id = 13
        Me.tsbDeleteNote.ImageOptions.ImageUri.Uri = "Delete"
        Me.tsbDeleteNote.Name = "tsbDeleteNote"
        '
        'tsbViewNote
        '
        Me.tsbViewNote.Caption = "View Note"
        Me.tsbViewNote.Id = 14
        Me.tsbViewNote.ImageOptions.ImageUri.Uri = "Zoom"
        Me.tsbViewNote.Name = "tsbViewNote"
        '
        'tsbReloadNotes
        '
        Me.tsbReloadNotes.Caption = "Reload Notes"
        Me.tsbReloadNotes.Id = 15
        Me.tsbReloadNotes.ImageOptions.ImageUri.Uri = "Refresh"
        Me.tsbReloadNotes.Name = "tsbReloadNotes"
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrint.Caption = "Print Notes"
        Me.tsbPrint.Id = 16
        Me.tsbPrint.ImageOptions.ImageUri.Uri = "Print"
        Me.tsbPrint.Name = "tsbPrint"
        '
        'tsNotesContainer
        '
        Me.tsNotesContainer.CausesValidation = False
        Me.tsNotesContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsNotesContainer.Location = New System.Drawing.Point(2, 274)
        Me.tsNotesContainer.Manager = Me.bmMain
        Me.tsNotesContainer.Name = "tsNotesContainer"
        Me.tsNotesContainer.Size = New System.Drawing.Size(629, 31)
        Me.tsNotesContainer.Text = "StandaloneBarDockControl1"
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 491)
        Me.barDockControlBottom.Manager = Me.bmMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(659, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.bmMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 491)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(659, 0)
        Me.barDockControlRight.Manager = Me.bmMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 491)
        '
        'pmActionsDelete
        '
        Me.pmActionsDelete.Caption = "Delete"
        Me.pmActionsDelete.Id = 17
        Me.pmActionsDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.pmActionsDelete.Name = "pmActionsDelete"
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(9, 285)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(465, 13)
        Me.Label22.TabIndex = 54
        Me.Label22.Text = "To enter a fine, add a new Action, enter the fine amount and check the 'Assess Fi" &
    "ne' checkbox."
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(9, 68)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(68, 13)
        Me.Label23.TabIndex = 53
        Me.Label23.Text = "Fine History:"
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
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgFines.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgFines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFines.AutoSelectFirstRow = True
        Me.dgFines.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgFines.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFines.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFines.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFines.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgFines.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgFines.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.User, Me.DataGridViewTextBoxColumn5})
        Me.dgFines.CurrentCell = Nothing
        Me.dgFines.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFines.CustomDraw = False
        Me.dgFines.CustomSort = False
        Me.dgFines.DisableColumnChanging = False
        Me.dgFines.DisableReorder = False
        Me.dgFines.ExtraViewSettingsString = ""
        Me.dgFines.IsNotAdmin = False
        Me.dgFines.Location = New System.Drawing.Point(9, 84)
        Me.dgFines.MultiSelect = False
        Me.dgFines.Name = "dgFines"
        Me.dgFines.ReadOnly = False
        Me.dgFines.RowHeadersVisible = False
        Me.dgFines.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgFines.Rows = CType(resources.GetObject("dgFines.Rows"), System.Collections.ArrayList)
        Me.dgFines.RowsDefaultCellStyle = Nothing
        Me.dgFines.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgFines.SelectionMode = True
        Me.dgFines.ShowEditingIcon = False
        Me.dgFines.Size = New System.Drawing.Size(621, 197)
        Me.dgFines.TabIndex = 52
        Me.dgFines.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn1.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 55
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Fine Amount"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 92
        '
        'User
        '
        Me.User.HeaderText = "User"
        Me.User.MinimumWidth = 6
        Me.User.Name = "User"
        Me.User.ReadOnly = True
        Me.User.Width = 54
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'txtNextFine
        '
        Me.txtNextFine.EditValue = "0.00"
        Me.txtNextFine.Location = New System.Drawing.Point(195, 34)
        Me.txtNextFine.Name = "txtNextFine"
        Me.txtNextFine.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtNextFine.Properties.Appearance.Options.UseBackColor = True
        Me.txtNextFine.Properties.ReadOnly = True
        Me.spMain.SetShowSpellCheckMenu(Me.txtNextFine, True)
        Me.txtNextFine.Size = New System.Drawing.Size(66, 20)
        Me.spMain.SetSpellCheckerOptions(Me.txtNextFine, OptionsSpelling2)
        Me.txtNextFine.TabIndex = 36
        '
        'txtTotalFine
        '
        Me.txtTotalFine.EditValue = "0.00"
        Me.txtTotalFine.Location = New System.Drawing.Point(195, 8)
        Me.txtTotalFine.Name = "txtTotalFine"
        Me.txtTotalFine.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalFine.Properties.Appearance.Options.UseBackColor = True
        Me.txtTotalFine.Properties.ReadOnly = True
        Me.spMain.SetShowSpellCheckMenu(Me.txtTotalFine, True)
        Me.txtTotalFine.Size = New System.Drawing.Size(66, 20)
        Me.spMain.SetSpellCheckerOptions(Me.txtTotalFine, OptionsSpelling3)
        Me.txtTotalFine.TabIndex = 34
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(182, 11)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(13, 13)
        Me.Label33.TabIndex = 38
        Me.Label33.Text = "$"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(182, 38)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(13, 13)
        Me.Label34.TabIndex = 37
        Me.Label34.Text = "$"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(9, 38)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(137, 13)
        Me.Label35.TabIndex = 35
        Me.Label35.Text = "Next Fine (if not resolved):"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(9, 11)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(150, 13)
        Me.Label36.TabIndex = 33
        Me.Label36.Text = "Total Amount Fined (to date):"
        '
        'txtLongitude
        '
        Me.txtLongitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLongitude.Location = New System.Drawing.Point(487, 236)
        Me.txtLongitude.Name = "txtLongitude"
        Me.spMain.SetShowSpellCheckMenu(Me.txtLongitude, True)
        Me.txtLongitude.Size = New System.Drawing.Size(141, 20)
        Me.spMain.SetSpellCheckerOptions(Me.txtLongitude, OptionsSpelling4)
        Me.txtLongitude.TabIndex = 20
        '
        'Label42
        '
        Me.Label42.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(423, 239)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(58, 13)
        Me.Label42.TabIndex = 19
        Me.Label42.Text = "Longitude:"
        '
        'txtLatitude
        '
        Me.txtLatitude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLatitude.Location = New System.Drawing.Point(487, 212)
        Me.txtLatitude.Name = "txtLatitude"
        Me.spMain.SetShowSpellCheckMenu(Me.txtLatitude, True)
        Me.txtLatitude.Size = New System.Drawing.Size(141, 20)
        Me.spMain.SetSpellCheckerOptions(Me.txtLatitude, OptionsSpelling5)
        Me.txtLatitude.TabIndex = 18
        '
        'Label41
        '
        Me.Label41.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(423, 213)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(50, 13)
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
        Me.btnClear.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClear.Location = New System.Drawing.Point(577, 268)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(50, 20)
        Me.btnClear.TabIndex = 16
        Me.btnClear.Text = "CLEAR"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'txtLocY
        '
        Me.txtLocY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocY.Location = New System.Drawing.Point(513, 269)
        Me.txtLocY.Name = "txtLocY"
        Me.spMain.SetShowSpellCheckMenu(Me.txtLocY, True)
        Me.txtLocY.Size = New System.Drawing.Size(39, 20)
        Me.spMain.SetSpellCheckerOptions(Me.txtLocY, OptionsSpelling6)
        Me.txtLocY.TabIndex = 14
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(493, 272)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(17, 13)
        Me.Label37.TabIndex = 13
        Me.Label37.Text = "Y:"
        '
        'txtLocX
        '
        Me.txtLocX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocX.Location = New System.Drawing.Point(444, 269)
        Me.txtLocX.Name = "txtLocX"
        Me.spMain.SetShowSpellCheckMenu(Me.txtLocX, True)
        Me.txtLocX.Size = New System.Drawing.Size(39, 20)
        Me.spMain.SetSpellCheckerOptions(Me.txtLocX, OptionsSpelling7)
        Me.txtLocX.TabIndex = 12
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(423, 272)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(17, 13)
        Me.Label38.TabIndex = 11
        Me.Label38.Text = "X:"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(338, 19)
        Me.txtDescription.MultiLine = False
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.Size = New System.Drawing.Size(289, 168)
        Me.txtDescription.TabIndex = 10
        Me.txtDescription.WordWrap = False
        '
        'Label43
        '
        Me.Label43.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(336, 3)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(64, 13)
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
        Me.txtPicAuthor.Location = New System.Drawing.Point(53, 269)
        Me.txtPicAuthor.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPicAuthor.Name = "txtPicAuthor"
        Me.txtPicAuthor.PasswordChar = ""
        Me.txtPicAuthor.Properties.ReadOnly = True
        Me.txtPicAuthor.ShortCutsEnabled = False
        Me.txtPicAuthor.Size = New System.Drawing.Size(196, 20)
        Me.txtPicAuthor.TabIndex = 62
        Me.txtPicAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(5, 273)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(44, 13)
        Me.Label44.TabIndex = 61
        Me.Label44.Text = "Author:"
        '
        'txtPicCaption
        '
        Me.txtPicCaption.AcceptsReturn = True
        Me.txtPicCaption.AcceptsTab = False
        Me.txtPicCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPicCaption.Location = New System.Drawing.Point(8, 213)
        Me.txtPicCaption.MultiLine = False
        Me.txtPicCaption.Name = "txtPicCaption"
        Me.txtPicCaption.Properties.ReadOnly = True
        Me.txtPicCaption.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtPicCaption.Size = New System.Drawing.Size(241, 46)
        Me.txtPicCaption.TabIndex = 60
        Me.txtPicCaption.WordWrap = False
        '
        'Label45
        '
        Me.Label45.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(5, 197)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(48, 13)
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
        Me.txtPicFilename.Location = New System.Drawing.Point(8, 173)
        Me.txtPicFilename.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPicFilename.Name = "txtPicFilename"
        Me.txtPicFilename.PasswordChar = ""
        Me.txtPicFilename.Properties.ReadOnly = True
        Me.txtPicFilename.ShortCutsEnabled = False
        Me.txtPicFilename.Size = New System.Drawing.Size(241, 20)
        Me.txtPicFilename.TabIndex = 58
        Me.txtPicFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(5, 157)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(53, 13)
        Me.Label46.TabIndex = 57
        Me.Label46.Text = "Filename:"
        '
        'lstPictures
        '
        Me.lstPictures.AllowDrop = True
        Me.lstPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPictures.FormattingEnabled = False
        Me.lstPictures.Location = New System.Drawing.Point(0, 31)
        Me.lstPictures.Name = "lstPictures"
        Me.lstPictures.Size = New System.Drawing.Size(241, 114)
        Me.lstPictures.Sorted = False
        Me.lstPictures.TabIndex = 1
        '
        'pbMain
        '
        Me.pbMain.BackColor = System.Drawing.Color.Silver
        Me.pbMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbMain.ContextMenuStrip = Me.cmImage
        Me.pbMain.Location = New System.Drawing.Point(262, 8)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(289, 246)
        Me.pbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbMain.TabIndex = 0
        Me.pbMain.TabStop = False
        '
        'cmImage
        '
        Me.cmImage.ImageScalingSize = New System.Drawing.Size(20, 20)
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
        'btnOpenRecording
        '
        Me.btnOpenRecording.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenRecording.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenRecording.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenRecording.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenRecording.ImageKey = ""
        Me.btnOpenRecording.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOpenRecording.Location = New System.Drawing.Point(305, 14)
        Me.btnOpenRecording.Name = "btnOpenRecording"
        Me.btnOpenRecording.Size = New System.Drawing.Size(103, 22)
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
        Me.txtRecAuthor.Location = New System.Drawing.Point(293, 205)
        Me.txtRecAuthor.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRecAuthor.Name = "txtRecAuthor"
        Me.txtRecAuthor.PasswordChar = ""
        Me.txtRecAuthor.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecAuthor.Properties.Appearance.Options.UseBackColor = True
        Me.txtRecAuthor.Properties.ReadOnly = True
        Me.txtRecAuthor.ShortCutsEnabled = False
        Me.txtRecAuthor.Size = New System.Drawing.Size(255, 20)
        Me.txtRecAuthor.TabIndex = 74
        Me.txtRecAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(290, 189)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(44, 13)
        Me.Label49.TabIndex = 73
        Me.Label49.Text = "Author:"
        '
        'txtRecCaption
        '
        Me.txtRecCaption.AcceptsReturn = True
        Me.txtRecCaption.AcceptsTab = False
        Me.txtRecCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRecCaption.Location = New System.Drawing.Point(293, 115)
        Me.txtRecCaption.MultiLine = False
        Me.txtRecCaption.Name = "txtRecCaption"
        Me.txtRecCaption.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecCaption.Properties.Appearance.Options.UseBackColor = True
        Me.txtRecCaption.Properties.ReadOnly = True
        Me.txtRecCaption.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtRecCaption.Size = New System.Drawing.Size(255, 62)
        Me.txtRecCaption.TabIndex = 72
        Me.txtRecCaption.WordWrap = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(290, 99)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(48, 13)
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
        Me.txtRecFilename.Location = New System.Drawing.Point(293, 67)
        Me.txtRecFilename.mTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRecFilename.Name = "txtRecFilename"
        Me.txtRecFilename.PasswordChar = ""
        Me.txtRecFilename.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecFilename.Properties.Appearance.Options.UseBackColor = True
        Me.txtRecFilename.Properties.ReadOnly = True
        Me.txtRecFilename.ShortCutsEnabled = False
        Me.txtRecFilename.Size = New System.Drawing.Size(255, 20)
        Me.txtRecFilename.TabIndex = 70
        Me.txtRecFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(290, 51)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(53, 13)
        Me.Label51.TabIndex = 69
        Me.Label51.Text = "Filename:"
        '
        'lstRecs
        '
        Me.lstRecs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstRecs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRecs.FormattingEnabled = False
        Me.lstRecs.Location = New System.Drawing.Point(0, 31)
        Me.lstRecs.Name = "lstRecs"
        Me.lstRecs.Size = New System.Drawing.Size(274, 255)
        Me.lstRecs.Sorted = False
        Me.lstRecs.TabIndex = 63
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.tabMain.Location = New System.Drawing.Point(9, 10)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tbInfo
        Me.tabMain.Size = New System.Drawing.Size(639, 335)
        Me.tabMain.TabIndex = 34
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbInfo, Me.tbActions, Me.tbHearings, Me.tbFines, Me.tbLocation, Me.tbPictures, Me.tbVoiceRecordings, Me.tpRequiredAction, Me.tbNotes})
        '
        'tbInfo
        '
        Me.tbInfo.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tbInfo.Appearance.PageClient.Options.UseBackColor = True
        Me.tbInfo.Controls.Add(Me.Panel10)
        Me.tbInfo.Name = "tbInfo"
        Me.tbInfo.Size = New System.Drawing.Size(633, 307)
        Me.tbInfo.Text = "Violation Info"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.dpViolationTime)
        Me.Panel10.Controls.Add(Me.llWhyBlank)
        Me.Panel10.Controls.Add(Me.lblCreatedBy)
        Me.Panel10.Controls.Add(Me.dpAppealDate)
        Me.Panel10.Controls.Add(Me.Label2)
        Me.Panel10.Controls.Add(Me.dpViolationDate)
        Me.Panel10.Controls.Add(Me.lblPendingFine)
        Me.Panel10.Controls.Add(Me.Label20)
        Me.Panel10.Controls.Add(Me.Label3)
        Me.Panel10.Controls.Add(Me.lblFollowUpDate)
        Me.Panel10.Controls.Add(Me.Label19)
        Me.Panel10.Controls.Add(Me.cboItems)
        Me.Panel10.Controls.Add(Me.btnSend)
        Me.Panel10.Controls.Add(Me.Label18)
        Me.Panel10.Controls.Add(Me.chkPrint)
        Me.Panel10.Controls.Add(Me.Label17)
        Me.Panel10.Controls.Add(Me.Label14)
        Me.Panel10.Controls.Add(Me.Label5)
        Me.Panel10.Controls.Add(Me.txtViolationNumber)
        Me.Panel10.Controls.Add(Me.Label6)
        Me.Panel10.Controls.Add(Me.cboStatus)
        Me.Panel10.Controls.Add(Me.lblMonitoredReason)
        Me.Panel10.Controls.Add(Me.cboMonitoredReason)
        Me.Panel10.Controls.Add(Me.btnAddMonitoredReason)
        Me.Panel10.Controls.Add(Me.btnDeleteMonitoredReason)
        Me.Panel10.Controls.Add(Me.Label7)
        Me.Panel10.Controls.Add(Me.cboCategories)
        Me.Panel10.Controls.Add(Me.cboInspectors)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(633, 307)
        Me.Panel10.TabIndex = 36
        '
        'dpViolationTime
        '
        Me.dpViolationTime.CustomFormat = "h:mm tt"
        Me.dpViolationTime.EditValue = New Date(2016, 9, 19, 0, 0, 0, 0)
        Me.dpViolationTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpViolationTime.Location = New System.Drawing.Point(288, 128)
        Me.dpViolationTime.Name = "dpViolationTime"
        Me.dpViolationTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpViolationTime.Properties.DisplayFormat.FormatString = "h:mm tt"
        Me.dpViolationTime.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpViolationTime.Properties.EditFormat.FormatString = "h:mm tt"
        Me.dpViolationTime.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpViolationTime.ShowUpDown = False
        Me.dpViolationTime.Size = New System.Drawing.Size(87, 20)
        Me.dpViolationTime.TabIndex = 4
        Me.dpViolationTime.Value = New Date(2016, 9, 19, 0, 0, 0, 0)
        '
        'llWhyBlank
        '
        Me.llWhyBlank.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llWhyBlank.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llWhyBlank.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llWhyBlank.LinkColor = System.Drawing.Color.Empty
        Me.llWhyBlank.Location = New System.Drawing.Point(220, 77)
        Me.llWhyBlank.Name = "llWhyBlank"
        Me.llWhyBlank.Size = New System.Drawing.Size(102, 13)
        Me.llWhyBlank.TabIndex = 44
        Me.llWhyBlank.TabStop = True
        Me.llWhyBlank.Text = "<-- why is this blank?"
        Me.llWhyBlank.Visible = False
        Me.llWhyBlank.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'lblCreatedBy
        '
        Me.lblCreatedBy.AutoSize = True
        Me.lblCreatedBy.Location = New System.Drawing.Point(380, 106)
        Me.lblCreatedBy.Name = "lblCreatedBy"
        Me.lblCreatedBy.Size = New System.Drawing.Size(0, 13)
        Me.lblCreatedBy.TabIndex = 43
        '
        'dpAppealDate
        '
        Me.dpAppealDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpAppealDate.Checked = False
        Me.dpAppealDate.CustomFormat = "d"
        Me.dpAppealDate.DisplayWhenDisabled = False
        Me.dpAppealDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpAppealDate.Format = Nothing
        Me.dpAppealDate.Location = New System.Drawing.Point(111, 238)
        Me.dpAppealDate.Name = "dpAppealDate"
        Me.dpAppealDate.OverrideParentEnabledCheck = False
        Me.dpAppealDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.dpAppealDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dpAppealDate.Properties.NullText = " "
        Me.dpAppealDate.ShowCheckBox = True
        Me.dpAppealDate.Size = New System.Drawing.Size(103, 20)
        Me.dpAppealDate.TabIndex = 6
        Me.dpAppealDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 242)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Appeal Date:"
        '
        'cboInspectors
        '
        Me.cboInspectors.AutoCompleteCustomSource = resources.GetObject("cboInspectors.AutoCompleteCustomSource")
        Me.cboInspectors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboInspectors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboInspectors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboInspectors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboInspectors.DropDownWidth = 0
        Me.cboInspectors.DroppedDown = False
        Me.cboInspectors.FormattingEnabled = False
        Me.cboInspectors.Location = New System.Drawing.Point(111, 103)
        Me.cboInspectors.MaxDropDownItems = 10
        Me.cboInspectors.Name = "cboInspectors"
        Me.cboInspectors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboInspectors.Properties.DropDownRows = 10
        Me.cboInspectors.Size = New System.Drawing.Size(264, 20)
        Me.cboInspectors.Sorted = False
        Me.cboInspectors.TabIndex = 2
        '
        'tbActions
        '
        Me.tbActions.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tbActions.Appearance.PageClient.Options.UseBackColor = True
        Me.tbActions.Controls.Add(Me.Panel7)
        Me.tbActions.Name = "tbActions"
        Me.tbActions.Size = New System.Drawing.Size(633, 307)
        Me.tbActions.Text = "Actions/Notifications"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.chkHistoryMode)
        Me.Panel7.Controls.Add(Me.Label25)
        Me.Panel7.Controls.Add(Me.Panel5)
        Me.Panel7.Controls.Add(Me.Panel3)
        Me.Panel7.Controls.Add(Me.btnReset)
        Me.Panel7.Controls.Add(Me.Label26)
        Me.Panel7.Controls.Add(Me.btnActionNow)
        Me.Panel7.Controls.Add(Me.Label28)
        Me.Panel7.Controls.Add(Me.cboNextActions)
        Me.Panel7.Controls.Add(Me.dpNextFollowUpDate)
        Me.Panel7.Controls.Add(Me.Label27)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(633, 307)
        Me.Panel7.TabIndex = 74
        '
        'chkHistoryMode
        '
        Me.chkHistoryMode.Location = New System.Drawing.Point(328, 34)
        Me.chkHistoryMode.Name = "chkHistoryMode"
        Me.chkHistoryMode.Properties.Caption = "History Mode"
        Me.chkHistoryMode.Size = New System.Drawing.Size(89, 19)
        Me.chkHistoryMode.TabIndex = 74
        '
        'Label25
        '
        Me.Label25.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(365, 66)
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
        Me.Panel5.Location = New System.Drawing.Point(368, 82)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(262, 221)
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
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgLetters.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgLetters.AutoSelectFirstRow = True
        Me.dgLetters.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgLetters.BackGroundColor = System.Drawing.Color.Empty
        Me.dgLetters.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgLetters.Cells = Nothing
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgLetters.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgLetters.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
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
        Me.dgLetters.IsNotAdmin = False
        Me.dgLetters.Location = New System.Drawing.Point(0, 0)
        Me.dgLetters.MenuManager = Me.bmMain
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
        Me.dgLetters.Size = New System.Drawing.Size(262, 221)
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
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 42
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "User"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 35
        '
        'cmnuLetters
        '
        Me.cmnuLetters.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmnuLetters.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuLetters.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReprintToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolStripMenuItem1, Me.DeleteToolStripMenuItem})
        Me.cmnuLetters.Name = "cmnuLetters"
        Me.cmnuLetters.Size = New System.Drawing.Size(113, 76)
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
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(109, 6)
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
        Me.Panel3.Location = New System.Drawing.Point(9, 82)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(336, 221)
        Me.Panel3.TabIndex = 72
        '
        'tbHearings
        '
        Me.tbHearings.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tbHearings.Appearance.PageClient.Options.UseBackColor = True
        Me.tbHearings.Controls.Add(Me.dgHearings)
        Me.tbHearings.Controls.Add(Me.tsHearingContainer)
        Me.tbHearings.Name = "tbHearings"
        Me.tbHearings.Size = New System.Drawing.Size(633, 307)
        Me.tbHearings.Text = "Hearings"
        '
        'dgHearings
        '
        Me.dgHearings.AllowGridPopupMenu = True
        Me.dgHearings.AllowUserToAddRows = False
        Me.dgHearings.AllowUserToDeleteRows = False
        Me.dgHearings.AllowUserToEditRows = False
        Me.dgHearings.AllowUserToOrderColumns = False
        Me.dgHearings.AllowUserToResizeColumns = False
        Me.dgHearings.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgHearings.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgHearings.AutoSelectFirstRow = True
        Me.dgHearings.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgHearings.BackGroundColor = System.Drawing.Color.Empty
        Me.dgHearings.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgHearings.Cells = Nothing
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgHearings.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgHearings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgHearings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12})
        Me.dgHearings.CurrentCell = Nothing
        Me.dgHearings.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgHearings.CustomDraw = False
        Me.dgHearings.CustomSort = False
        Me.dgHearings.DisableColumnChanging = False
        Me.dgHearings.DisableReorder = False
        Me.dgHearings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgHearings.ExtraViewSettingsString = ""
        Me.dgHearings.IsNotAdmin = False
        Me.dgHearings.Location = New System.Drawing.Point(0, 0)
        Me.dgHearings.MultiSelect = False
        Me.dgHearings.Name = "dgHearings"
        Me.dgHearings.ReadOnly = False
        Me.dgHearings.RowHeadersVisible = False
        Me.dgHearings.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgHearings.Rows = CType(resources.GetObject("dgHearings.Rows"), System.Collections.ArrayList)
        Me.dgHearings.RowsDefaultCellStyle = Nothing
        Me.dgHearings.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgHearings.SelectionMode = True
        Me.dgHearings.ShowEditingIcon = False
        Me.dgHearings.Size = New System.Drawing.Size(633, 276)
        Me.dgHearings.TabIndex = 87
        Me.dgHearings.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Format = "d"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn9.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn10.HeaderText = "Time"
        Me.DataGridViewTextBoxColumn10.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Location"
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn12.HeaderText = "Notes/Instructions"
        Me.DataGridViewTextBoxColumn12.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'tbFines
        '
        Me.tbFines.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tbFines.Appearance.PageClient.Options.UseBackColor = True
        Me.tbFines.Controls.Add(Me.Panel9)
        Me.tbFines.Name = "tbFines"
        Me.tbFines.Size = New System.Drawing.Size(633, 307)
        Me.tbFines.Text = "Fines"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.chkAutoFines)
        Me.Panel9.Controls.Add(Me.Label22)
        Me.Panel9.Controls.Add(Me.Label23)
        Me.Panel9.Controls.Add(Me.Label35)
        Me.Panel9.Controls.Add(Me.dgFines)
        Me.Panel9.Controls.Add(Me.Label34)
        Me.Panel9.Controls.Add(Me.Label33)
        Me.Panel9.Controls.Add(Me.txtNextFine)
        Me.Panel9.Controls.Add(Me.txtTotalFine)
        Me.Panel9.Controls.Add(Me.Label36)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(633, 307)
        Me.Panel9.TabIndex = 55
        '
        'chkAutoFines
        '
        Me.chkAutoFines.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutoFines.Location = New System.Drawing.Point(519, 10)
        Me.chkAutoFines.Name = "chkAutoFines"
        Me.chkAutoFines.Properties.Caption = "Allow Auto Fines"
        Me.chkAutoFines.Size = New System.Drawing.Size(105, 19)
        Me.chkAutoFines.TabIndex = 55
        '
        'tbLocation
        '
        Me.tbLocation.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tbLocation.Appearance.PageClient.Options.UseBackColor = True
        Me.tbLocation.Controls.Add(Me.Panel8)
        Me.tbLocation.Name = "tbLocation"
        Me.tbLocation.Padding = New System.Windows.Forms.Padding(2)
        Me.tbLocation.Size = New System.Drawing.Size(633, 307)
        Me.tbLocation.Text = "Location"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.pnlPlat)
        Me.Panel8.Controls.Add(Me.txtLongitude)
        Me.Panel8.Controls.Add(Me.txtDescription)
        Me.Panel8.Controls.Add(Me.Label42)
        Me.Panel8.Controls.Add(Me.Label43)
        Me.Panel8.Controls.Add(Me.txtLatitude)
        Me.Panel8.Controls.Add(Me.Label38)
        Me.Panel8.Controls.Add(Me.Label41)
        Me.Panel8.Controls.Add(Me.txtLocX)
        Me.Panel8.Controls.Add(Me.btnClear)
        Me.Panel8.Controls.Add(Me.Label37)
        Me.Panel8.Controls.Add(Me.txtLocY)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(2, 2)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(629, 303)
        Me.Panel8.TabIndex = 22
        '
        'pnlPlat
        '
        Me.pnlPlat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPlat.Location = New System.Drawing.Point(3, 3)
        Me.pnlPlat.Name = "pnlPlat"
        Me.pnlPlat.Size = New System.Drawing.Size(316, 296)
        Me.pnlPlat.TabIndex = 21
        '
        'tbPictures
        '
        Me.tbPictures.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tbPictures.Appearance.PageClient.Options.UseBackColor = True
        Me.tbPictures.Controls.Add(Me.Panel11)
        Me.tbPictures.Name = "tbPictures"
        Me.tbPictures.Size = New System.Drawing.Size(633, 307)
        Me.tbPictures.Text = "Pictures"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Panel6)
        Me.Panel11.Controls.Add(Me.txtPicAuthor)
        Me.Panel11.Controls.Add(Me.Label44)
        Me.Panel11.Controls.Add(Me.pbMain)
        Me.Panel11.Controls.Add(Me.txtPicCaption)
        Me.Panel11.Controls.Add(Me.Label45)
        Me.Panel11.Controls.Add(Me.txtPicFilename)
        Me.Panel11.Controls.Add(Me.Label46)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(633, 307)
        Me.Panel11.TabIndex = 64
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel6.Controls.Add(Me.lstPictures)
        Me.Panel6.Controls.Add(Me.tsPicturesContainer)
        Me.Panel6.Location = New System.Drawing.Point(8, 8)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(241, 145)
        Me.Panel6.TabIndex = 63
        '
        'tbVoiceRecordings
        '
        Me.tbVoiceRecordings.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tbVoiceRecordings.Appearance.PageClient.Options.UseBackColor = True
        Me.tbVoiceRecordings.Controls.Add(Me.Panel12)
        Me.tbVoiceRecordings.Name = "tbVoiceRecordings"
        Me.tbVoiceRecordings.Padding = New System.Windows.Forms.Padding(2)
        Me.tbVoiceRecordings.Size = New System.Drawing.Size(633, 307)
        Me.tbVoiceRecordings.Text = "Voice Recs"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Panel2)
        Me.Panel12.Controls.Add(Me.btnOpenRecording)
        Me.Panel12.Controls.Add(Me.txtRecAuthor)
        Me.Panel12.Controls.Add(Me.Label49)
        Me.Panel12.Controls.Add(Me.txtRecCaption)
        Me.Panel12.Controls.Add(Me.Label50)
        Me.Panel12.Controls.Add(Me.txtRecFilename)
        Me.Panel12.Controls.Add(Me.Label51)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(2, 2)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(629, 303)
        Me.Panel12.TabIndex = 79
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.lstRecs)
        Me.Panel2.Controls.Add(Me.tsVoiceRecordingsContainer)
        Me.Panel2.Location = New System.Drawing.Point(5, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(274, 286)
        Me.Panel2.TabIndex = 78
        '
        'tpRequiredAction
        '
        Me.tpRequiredAction.Controls.Add(Me.Panel13)
        Me.tpRequiredAction.Name = "tpRequiredAction"
        Me.tpRequiredAction.Size = New System.Drawing.Size(633, 307)
        Me.tpRequiredAction.Text = "Req'd Action"
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.Transparent
        Me.Panel13.Controls.Add(Me.txtRequiredAction)
        Me.Panel13.Controls.Add(Me.btnLoadOverride)
        Me.Panel13.Controls.Add(Me.btnLoadMaster)
        Me.Panel13.Controls.Add(Me.Label21)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(633, 307)
        Me.Panel13.TabIndex = 0
        '
        'txtRequiredAction
        '
        Me.txtRequiredAction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRequiredAction.Location = New System.Drawing.Point(10, 25)
        Me.txtRequiredAction.MenuManager = Me.bmMain
        Me.txtRequiredAction.Name = "txtRequiredAction"
        Me.spMain.SetShowSpellCheckMenu(Me.txtRequiredAction, True)
        Me.txtRequiredAction.Size = New System.Drawing.Size(613, 243)
        Me.spMain.SetSpellCheckerOptions(Me.txtRequiredAction, OptionsSpelling8)
        Me.txtRequiredAction.TabIndex = 4
        '
        'btnLoadOverride
        '
        Me.btnLoadOverride.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLoadOverride.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadOverride.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadOverride.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadOverride.ImageKey = ""
        Me.btnLoadOverride.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnLoadOverride.Location = New System.Drawing.Point(117, 277)
        Me.btnLoadOverride.Name = "btnLoadOverride"
        Me.btnLoadOverride.Size = New System.Drawing.Size(101, 23)
        Me.btnLoadOverride.TabIndex = 3
        Me.btnLoadOverride.Text = "Load Override"
        Me.btnLoadOverride.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadOverride.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadOverride.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnLoadOverride.UseVisualStyleBackColor = False
        '
        'btnLoadMaster
        '
        Me.btnLoadMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLoadMaster.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadMaster.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadMaster.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadMaster.ImageKey = ""
        Me.btnLoadMaster.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnLoadMaster.Location = New System.Drawing.Point(10, 277)
        Me.btnLoadMaster.Name = "btnLoadMaster"
        Me.btnLoadMaster.Size = New System.Drawing.Size(101, 23)
        Me.btnLoadMaster.TabIndex = 2
        Me.btnLoadMaster.Text = "Load Master"
        Me.btnLoadMaster.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadMaster.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadMaster.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnLoadMaster.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(7, 9)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(167, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Required Action for this Violation:"
        '
        'tbNotes
        '
        Me.tbNotes.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tbNotes.Appearance.PageClient.Options.UseBackColor = True
        Me.tbNotes.Controls.Add(Me.dgNotes)
        Me.tbNotes.Controls.Add(Me.tsNotesContainer)
        Me.tbNotes.Name = "tbNotes"
        Me.tbNotes.Padding = New System.Windows.Forms.Padding(2)
        Me.tbNotes.Size = New System.Drawing.Size(633, 307)
        Me.tbNotes.Text = "Notes"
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
        Me.dgNotes.AutoSizeColumnsMode = Nothing
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = Nothing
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
        Me.dgNotes.Location = New System.Drawing.Point(2, 2)
        Me.dgNotes.MultiSelect = False
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.ReadOnly = False
        Me.dgNotes.RowHeadersVisible = False
        Me.dgNotes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgNotes.Rows = CType(resources.GetObject("dgNotes.Rows"), System.Collections.ArrayList)
        Me.dgNotes.RowsDefaultCellStyle = Nothing
        Me.dgNotes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNotes.SelectionMode = False
        Me.dgNotes.ShowEditingIcon = False
        Me.dgNotes.Size = New System.Drawing.Size(629, 272)
        Me.dgNotes.TabIndex = 85
        Me.dgNotes.ViewSettingsFolderName = "Caliber"
        '
        'colDate
        '
        DataGridViewCellStyle9.Format = "d"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle9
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
        Me.colNote.MinimumWidth = 6
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'colAuthor
        '
        Me.colAuthor.HeaderText = "Author"
        Me.colAuthor.MinimumWidth = 6
        Me.colAuthor.Name = "colAuthor"
        Me.colAuthor.ReadOnly = True
        Me.colAuthor.Width = 68
        '
        'colCategory
        '
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.MinimumWidth = 6
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        Me.colCategory.Width = 78
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.btnSaveAndClose)
        Me.Panel4.Controls.Add(Me.pbHelpDuplicate)
        Me.Panel4.Controls.Add(Me.btnDuplicate)
        Me.Panel4.Controls.Add(Me.btnSave)
        Me.Panel4.Controls.Add(Me.tabMain)
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 113)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(659, 378)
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
        Me.btnSaveAndClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveAndClose.Location = New System.Drawing.Point(445, 348)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(118, 27)
        Me.btnSaveAndClose.TabIndex = 10
        Me.btnSaveAndClose.Text = " Save && Close"
        Me.btnSaveAndClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAndClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAndClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveAndClose.UseVisualStyleBackColor = False
        '
        'pbHelpDuplicate
        '
        Me.pbHelpDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbHelpDuplicate.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpDuplicate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpDuplicate.Image = CType(resources.GetObject("pbHelpDuplicate.Image"), System.Drawing.Image)
        Me.pbHelpDuplicate.Location = New System.Drawing.Point(109, 350)
        Me.pbHelpDuplicate.Name = "pbHelpDuplicate"
        Me.pbHelpDuplicate.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpDuplicate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpDuplicate.TabIndex = 36
        Me.pbHelpDuplicate.TabStop = False
        Me.pbHelpDuplicate.Tag = "12"
        Me.ToolTip1.SetToolTip(Me.pbHelpDuplicate, "Click for help on duplicating violations")
        Me.pbHelpDuplicate.Visible = False
        '
        'btnDuplicate
        '
        Me.btnDuplicate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDuplicate.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDuplicate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDuplicate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDuplicate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDuplicate.ImageKey = "page_copy.png"
        Me.btnDuplicate.ImageOptions.ImageList = Me.ImageList1
        Me.btnDuplicate.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnDuplicate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnDuplicate.Location = New System.Drawing.Point(9, 348)
        Me.btnDuplicate.Name = "btnDuplicate"
        Me.btnDuplicate.Size = New System.Drawing.Size(94, 27)
        Me.btnDuplicate.TabIndex = 35
        Me.btnDuplicate.Text = " Duplicate"
        Me.btnDuplicate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDuplicate.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDuplicate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.btnDuplicate, "Create this same violation for other units")
        Me.btnDuplicate.UseVisualStyleBackColor = False
        Me.btnDuplicate.Visible = False
        '
        'pd
        '
        Me.pd.UseEXDialog = True
        '
        'spMain
        '
        Me.spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = True
        Me.spMain.Culture = New System.Globalization.CultureInfo("en-US")
        Me.spMain.ParentContainer = Me.txtRequiredAction
        Me.spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
        Me.spMain.SpellingFormType = DevExpress.XtraSpellChecker.SpellingFormType.Outlook
        '
        'frmViolation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(659, 491)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmViolation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Violation"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOccupant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMonitoredReason.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMonitoredReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpViolationDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpViolationDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpViolationDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtViolationNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnActionNow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNextActions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNextActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpNextFollowUpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgActions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuActions.ResumeLayout(False)
        CType(Me.bmMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNextFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.tbInfo.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.dpViolationTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpAppealDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpAppealDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpAppealDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInspectors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInspectors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbActions.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.chkHistoryMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLetters.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.tbHearings.ResumeLayout(False)
        Me.tbHearings.PerformLayout()
        CType(Me.dgHearings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbFines.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.chkAutoFines.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbLocation.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.tbPictures.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.tbVoiceRecordings.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.tpRequiredAction.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.txtRequiredAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLoadOverride, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLoadMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbNotes.ResumeLayout(False)
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.btnSaveAndClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
