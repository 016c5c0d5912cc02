<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduleTasks
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScheduleTasks))
        Me.pnlSaveExit = New DevExpress.XtraEditors.PanelControl()
        Me.pnlIntervals = New DevExpress.XtraEditors.PanelControl()
        Me.cmbDayOfMonth = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbDayOfWeek = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblDayOfWeek = New DevExpress.XtraEditors.LabelControl()
        Me.cmbIntervalType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblDayOf = New DevExpress.XtraEditors.LabelControl()
        Me.lblInterval = New DevExpress.XtraEditors.LabelControl()
        Me.lblTimeOfDay = New DevExpress.XtraEditors.LabelControl()
        Me.cmbHour = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbAMPM = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbMinute = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.pnlTimePicker = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.cmbBanks = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblSelectedBank = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.lblncludedClients = New DevExpress.XtraEditors.LabelControl()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.lstSelectedClients = New ControlsLib.TGCheckedListBox()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.rdoFileLocation = New ControlsLib.BMRadioButton()
        Me.rdoUseFTP = New ControlsLib.BMRadioButton()
        Me.lblFTPPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New ControlsLib.DJTextBox()
        Me.lblFTPUName = New System.Windows.Forms.Label()
        Me.txtUsername = New ControlsLib.DJTextBox()
        Me.lblOutputLocation = New System.Windows.Forms.Label()
        Me.txtOutputLocation = New ControlsLib.DJTextBox()
        Me.lblServerFileMessage = New System.Windows.Forms.Label()
        Me.pnlEmailNotification = New DevExpress.XtraEditors.PanelControl()
        Me.lblEmailNotification = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ucEmail = New Common_Objects.ucEmail()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.pnlSaveExit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSaveExit.SuspendLayout()
        CType(Me.pnlIntervals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIntervals.SuspendLayout()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfWeek.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTimePicker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTimePicker.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstSelectedClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOutputLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlEmailNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEmailNotification.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlSaveExit
        '
        Me.pnlSaveExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSaveExit.Controls.Add(Me.btnSave)
        Me.pnlSaveExit.Controls.Add(Me.btnCancel)
        Me.pnlSaveExit.Location = New System.Drawing.Point(885, 725)
        Me.pnlSaveExit.Name = "pnlSaveExit"
        Me.pnlSaveExit.Size = New System.Drawing.Size(192, 47)
        Me.pnlSaveExit.TabIndex = 0
        '
        'pnlIntervals
        '
        Me.pnlIntervals.Controls.Add(Me.cmbDayOfMonth)
        Me.pnlIntervals.Controls.Add(Me.cmbDayOfWeek)
        Me.pnlIntervals.Controls.Add(Me.lblDayOfWeek)
        Me.pnlIntervals.Controls.Add(Me.cmbIntervalType)
        Me.pnlIntervals.Controls.Add(Me.lblDayOf)
        Me.pnlIntervals.Controls.Add(Me.lblInterval)
        Me.pnlIntervals.Location = New System.Drawing.Point(384, 12)
        Me.pnlIntervals.Name = "pnlIntervals"
        Me.pnlIntervals.Size = New System.Drawing.Size(370, 119)
        Me.pnlIntervals.TabIndex = 2
        '
        'cmbDayOfMonth
        '
        Me.cmbDayOfMonth.Location = New System.Drawing.Point(5, 69)
        Me.cmbDayOfMonth.Name = "cmbDayOfMonth"
        Me.cmbDayOfMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayOfMonth.Size = New System.Drawing.Size(120, 20)
        Me.cmbDayOfMonth.TabIndex = 6
        '
        'cmbDayOfWeek
        '
        Me.cmbDayOfWeek.Location = New System.Drawing.Point(141, 69)
        Me.cmbDayOfWeek.Name = "cmbDayOfWeek"
        Me.cmbDayOfWeek.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayOfWeek.Size = New System.Drawing.Size(120, 20)
        Me.cmbDayOfWeek.TabIndex = 5
        '
        'lblDayOfWeek
        '
        Me.lblDayOfWeek.Location = New System.Drawing.Point(141, 50)
        Me.lblDayOfWeek.Name = "lblDayOfWeek"
        Me.lblDayOfWeek.Size = New System.Drawing.Size(68, 13)
        Me.lblDayOfWeek.TabIndex = 4
        Me.lblDayOfWeek.Text = "Day Of Week:"
        '
        'cmbIntervalType
        '
        Me.cmbIntervalType.Location = New System.Drawing.Point(5, 24)
        Me.cmbIntervalType.Name = "cmbIntervalType"
        Me.cmbIntervalType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIntervalType.Size = New System.Drawing.Size(120, 20)
        Me.cmbIntervalType.TabIndex = 3
        '
        'lblDayOf
        '
        Me.lblDayOf.Location = New System.Drawing.Point(5, 50)
        Me.lblDayOf.Name = "lblDayOf"
        Me.lblDayOf.Size = New System.Drawing.Size(71, 13)
        Me.lblDayOf.TabIndex = 1
        Me.lblDayOf.Text = "Day Of Month:"
        '
        'lblInterval
        '
        Me.lblInterval.Location = New System.Drawing.Point(5, 5)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(69, 13)
        Me.lblInterval.TabIndex = 0
        Me.lblInterval.Text = "Interval Type:"
        '
        'lblTimeOfDay
        '
        Me.lblTimeOfDay.Location = New System.Drawing.Point(5, 5)
        Me.lblTimeOfDay.Name = "lblTimeOfDay"
        Me.lblTimeOfDay.Size = New System.Drawing.Size(63, 13)
        Me.lblTimeOfDay.TabIndex = 2
        Me.lblTimeOfDay.Text = "Time Of Day:"
        '
        'cmbHour
        '
        Me.cmbHour.Location = New System.Drawing.Point(5, 24)
        Me.cmbHour.Name = "cmbHour"
        Me.cmbHour.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbHour.Size = New System.Drawing.Size(42, 20)
        Me.cmbHour.TabIndex = 3
        '
        'cmbAMPM
        '
        Me.cmbAMPM.Location = New System.Drawing.Point(111, 24)
        Me.cmbAMPM.Name = "cmbAMPM"
        Me.cmbAMPM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAMPM.Size = New System.Drawing.Size(42, 20)
        Me.cmbAMPM.TabIndex = 5
        '
        'cmbMinute
        '
        Me.cmbMinute.Location = New System.Drawing.Point(63, 24)
        Me.cmbMinute.Name = "cmbMinute"
        Me.cmbMinute.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMinute.Size = New System.Drawing.Size(42, 20)
        Me.cmbMinute.TabIndex = 6
        '
        'pnlTimePicker
        '
        Me.pnlTimePicker.Controls.Add(Me.LabelControl1)
        Me.pnlTimePicker.Controls.Add(Me.cmbMinute)
        Me.pnlTimePicker.Controls.Add(Me.cmbAMPM)
        Me.pnlTimePicker.Controls.Add(Me.cmbHour)
        Me.pnlTimePicker.Controls.Add(Me.lblTimeOfDay)
        Me.pnlTimePicker.Location = New System.Drawing.Point(384, 137)
        Me.pnlTimePicker.Name = "pnlTimePicker"
        Me.pnlTimePicker.Size = New System.Drawing.Size(166, 57)
        Me.pnlTimePicker.TabIndex = 3
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(53, 27)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(4, 13)
        Me.LabelControl1.TabIndex = 7
        Me.LabelControl1.Text = ":"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.cmbBanks)
        Me.PanelControl1.Controls.Add(Me.lblSelectedBank)
        Me.PanelControl1.Location = New System.Drawing.Point(12, 12)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(246, 63)
        Me.PanelControl1.TabIndex = 4
        '
        'cmbBanks
        '
        Me.cmbBanks.Location = New System.Drawing.Point(5, 24)
        Me.cmbBanks.Name = "cmbBanks"
        Me.cmbBanks.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBanks.Size = New System.Drawing.Size(236, 20)
        Me.cmbBanks.TabIndex = 5
        '
        'lblSelectedBank
        '
        Me.lblSelectedBank.Location = New System.Drawing.Point(5, 5)
        Me.lblSelectedBank.Name = "lblSelectedBank"
        Me.lblSelectedBank.Size = New System.Drawing.Size(71, 13)
        Me.lblSelectedBank.TabIndex = 4
        Me.lblSelectedBank.Text = "Selected Bank:"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.lstSelectedClients)
        Me.PanelControl2.Controls.Add(Me.chkUncheckAll)
        Me.PanelControl2.Controls.Add(Me.chkCheckAll)
        Me.PanelControl2.Controls.Add(Me.lblncludedClients)
        Me.PanelControl2.Location = New System.Drawing.Point(12, 81)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(316, 439)
        Me.PanelControl2.TabIndex = 5
        '
        'lblncludedClients
        '
        Me.lblncludedClients.Location = New System.Drawing.Point(5, 5)
        Me.lblncludedClients.Name = "lblncludedClients"
        Me.lblncludedClients.Size = New System.Drawing.Size(80, 13)
        Me.lblncludedClients.TabIndex = 4
        Me.lblncludedClients.Text = "Included Clients:"
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(5, 415)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(86, 19)
        Me.chkUncheckAll.TabIndex = 51
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(5, 396)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(73, 19)
        Me.chkCheckAll.TabIndex = 50
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'lstSelectedClients
        '
        Me.lstSelectedClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSelectedClients.FormattingEnabled = False
        Me.lstSelectedClients.IntegralHeight = False
        Me.lstSelectedClients.Location = New System.Drawing.Point(5, 24)
        Me.lstSelectedClients.Name = "lstSelectedClients"
        Me.lstSelectedClients.Size = New System.Drawing.Size(306, 366)
        Me.lstSelectedClients.Sorted = False
        Me.lstSelectedClients.TabIndex = 52
        Me.lstSelectedClients.ThreeDCheckBoxes = False
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.rdoFileLocation)
        Me.PanelControl3.Controls.Add(Me.rdoUseFTP)
        Me.PanelControl3.Controls.Add(Me.lblFTPPassword)
        Me.PanelControl3.Controls.Add(Me.txtPassword)
        Me.PanelControl3.Controls.Add(Me.lblFTPUName)
        Me.PanelControl3.Controls.Add(Me.txtUsername)
        Me.PanelControl3.Controls.Add(Me.lblOutputLocation)
        Me.PanelControl3.Controls.Add(Me.txtOutputLocation)
        Me.PanelControl3.Controls.Add(Me.lblServerFileMessage)
        Me.PanelControl3.Location = New System.Drawing.Point(384, 200)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(370, 151)
        Me.PanelControl3.TabIndex = 6
        '
        'rdoFileLocation
        '
        Me.rdoFileLocation.AutoSize = True
        Me.rdoFileLocation.Location = New System.Drawing.Point(147, 5)
        Me.rdoFileLocation.Name = "rdoFileLocation"
        Me.rdoFileLocation.Size = New System.Drawing.Size(169, 17)
        Me.rdoFileLocation.TabIndex = 70
        Me.rdoFileLocation.Text = "Output to Server File Location"
        Me.rdoFileLocation.UseVisualStyleBackColor = False
        '
        'rdoUseFTP
        '
        Me.rdoUseFTP.AutoSize = True
        Me.rdoUseFTP.Checked = True
        Me.rdoUseFTP.Location = New System.Drawing.Point(5, 5)
        Me.rdoUseFTP.Name = "rdoUseFTP"
        Me.rdoUseFTP.Size = New System.Drawing.Size(136, 17)
        Me.rdoUseFTP.TabIndex = 69
        Me.rdoUseFTP.TabStop = True
        Me.rdoUseFTP.Text = "Output to FTP Location"
        Me.rdoUseFTP.UseVisualStyleBackColor = False
        '
        'lblFTPPassword
        '
        Me.lblFTPPassword.AutoSize = True
        Me.lblFTPPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPPassword.Location = New System.Drawing.Point(177, 72)
        Me.lblFTPPassword.Name = "lblFTPPassword"
        Me.lblFTPPassword.Size = New System.Drawing.Size(74, 13)
        Me.lblFTPPassword.TabIndex = 68
        Me.lblFTPPassword.Text = "FTP Password"
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = False
        Me.txtPassword.AutoCompleteCustomSource = Nothing
        Me.txtPassword.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoCompleteSource = Windows.Forms.AutoCompleteSource.None
        Me.txtPassword.Location = New System.Drawing.Point(179, 88)
        Me.txtPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.ShortCutsEnabled = False
        Me.txtPassword.Size = New System.Drawing.Size(171, 20)
        Me.txtPassword.TabIndex = 67
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblFTPUName
        '
        Me.lblFTPUName.AutoSize = True
        Me.lblFTPUName.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPUName.Location = New System.Drawing.Point(2, 72)
        Me.lblFTPUName.Name = "lblFTPUName"
        Me.lblFTPUName.Size = New System.Drawing.Size(76, 13)
        Me.lblFTPUName.TabIndex = 66
        Me.lblFTPUName.Text = "FTP Username"
        '
        'txtUsername
        '
        Me.txtUsername.AcceptsReturn = False
        Me.txtUsername.AutoCompleteCustomSource = Nothing
        Me.txtUsername.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
        Me.txtUsername.AutoCompleteSource = Windows.Forms.AutoCompleteSource.None
        Me.txtUsername.Location = New System.Drawing.Point(4, 88)
        Me.txtUsername.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.PasswordChar = ""
        Me.txtUsername.ShortCutsEnabled = False
        Me.txtUsername.Size = New System.Drawing.Size(172, 20)
        Me.txtUsername.TabIndex = 65
        Me.txtUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblOutputLocation
        '
        Me.lblOutputLocation.AutoSize = True
        Me.lblOutputLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblOutputLocation.Location = New System.Drawing.Point(2, 26)
        Me.lblOutputLocation.Name = "lblOutputLocation"
        Me.lblOutputLocation.Size = New System.Drawing.Size(68, 13)
        Me.lblOutputLocation.TabIndex = 64
        Me.lblOutputLocation.Text = "FTP Location"
        '
        'txtOutputLocation
        '
        Me.txtOutputLocation.AcceptsReturn = False
        Me.txtOutputLocation.AutoCompleteCustomSource = Nothing
        Me.txtOutputLocation.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
        Me.txtOutputLocation.AutoCompleteSource = Windows.Forms.AutoCompleteSource.None
        Me.txtOutputLocation.Location = New System.Drawing.Point(4, 42)
        Me.txtOutputLocation.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOutputLocation.Name = "txtOutputLocation"
        Me.txtOutputLocation.PasswordChar = ""
        Me.txtOutputLocation.ShortCutsEnabled = False
        Me.txtOutputLocation.Size = New System.Drawing.Size(346, 20)
        Me.txtOutputLocation.TabIndex = 63
        Me.txtOutputLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblServerFileMessage
        '
        Me.lblServerFileMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblServerFileMessage.Location = New System.Drawing.Point(4, 65)
        Me.lblServerFileMessage.Name = "lblServerFileMessage"
        Me.lblServerFileMessage.Size = New System.Drawing.Size(345, 62)
        Me.lblServerFileMessage.TabIndex = 71
        Me.lblServerFileMessage.Visible = False
        '
        'pnlEmailNotification
        '
        Me.pnlEmailNotification.Controls.Add(Me.lblEmailNotification)
        Me.pnlEmailNotification.Controls.Add(Me.Panel1)
        Me.pnlEmailNotification.Location = New System.Drawing.Point(384, 357)
        Me.pnlEmailNotification.Name = "pnlEmailNotification"
        Me.pnlEmailNotification.Size = New System.Drawing.Size(370, 186)
        Me.pnlEmailNotification.TabIndex = 7
        '
        'lblEmailNotification
        '
        Me.lblEmailNotification.AutoSize = True
        Me.lblEmailNotification.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailNotification.Location = New System.Drawing.Point(11, 6)
        Me.lblEmailNotification.Name = "lblEmailNotification"
        Me.lblEmailNotification.Size = New System.Drawing.Size(178, 13)
        Me.lblEmailNotification.TabIndex = 61
        Me.lblEmailNotification.Text = "Email Notification (Upon Processing)"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.ucEmail)
        Me.Panel1.Location = New System.Drawing.Point(13, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(346, 160)
        Me.Panel1.TabIndex = 60
        '
        'ucEmail
        '
        Me.ucEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucEmail.Location = New System.Drawing.Point(0, 0)
        Me.ucEmail.Name = "ucEmail"
        Me.ucEmail.Size = New System.Drawing.Size(346, 160)
        Me.ucEmail.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 1
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(19, 10)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(99, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'PanelControl4
        '
        Me.PanelControl4.Location = New System.Drawing.Point(760, 12)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(305, 227)
        Me.PanelControl4.TabIndex = 8
        '
        'frmScheduleTasks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1077, 773)
        Me.Controls.Add(Me.PanelControl4)
        Me.Controls.Add(Me.pnlEmailNotification)
        Me.Controls.Add(Me.PanelControl3)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.pnlTimePicker)
        Me.Controls.Add(Me.pnlIntervals)
        Me.Controls.Add(Me.pnlSaveExit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmScheduleTasks"
        Me.Text = "Schedule Tasks"
        CType(Me.pnlSaveExit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSaveExit.ResumeLayout(False)
        CType(Me.pnlIntervals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIntervals.ResumeLayout(False)
        Me.pnlIntervals.PerformLayout()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfWeek.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTimePicker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTimePicker.ResumeLayout(False)
        Me.pnlTimePicker.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstSelectedClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOutputLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlEmailNotification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEmailNotification.ResumeLayout(False)
        Me.pnlEmailNotification.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlSaveExit As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlIntervals As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmbIntervalType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblTimeOfDay As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDayOf As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInterval As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDayOfWeek As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbDayOfMonth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbDayOfWeek As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbHour As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbAMPM As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbMinute As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents pnlTimePicker As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmbBanks As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblSelectedBank As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblncludedClients As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents lstSelectedClients As ControlsLib.TGCheckedListBox
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rdoFileLocation As ControlsLib.BMRadioButton
    Friend WithEvents rdoUseFTP As ControlsLib.BMRadioButton
    Friend WithEvents lblFTPPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
    Friend WithEvents lblFTPUName As System.Windows.Forms.Label
    Friend WithEvents txtUsername As ControlsLib.DJTextBox
    Friend WithEvents lblOutputLocation As System.Windows.Forms.Label
    Friend WithEvents txtOutputLocation As ControlsLib.DJTextBox
    Friend WithEvents lblServerFileMessage As System.Windows.Forms.Label
    Friend WithEvents pnlEmailNotification As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblEmailNotification As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ucEmail As Common_Objects.ucEmail
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
End Class
