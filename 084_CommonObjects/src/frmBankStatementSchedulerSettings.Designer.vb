<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBankStatementSchedulerSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBankStatementSchedulerSettings))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbBanks = New ControlsLib.BMComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbOutputType = New ControlsLib.BMComboBox()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.txtPort = New ControlsLib.DJTextBox()
        Me.pnlTimePicker = New System.Windows.Forms.Panel()
        Me.cmbAMPM = New ControlsLib.BMComboBox()
        Me.cmbMinute = New ControlsLib.BMComboBox()
        Me.cmbHour = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblFTPPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New ControlsLib.DJTextBox()
        Me.lblFTPUName = New System.Windows.Forms.Label()
        Me.txtUsername = New ControlsLib.DJTextBox()
        Me.lblOutputLocation = New System.Windows.Forms.Label()
        Me.txtHostName = New ControlsLib.DJTextBox()
        Me.lblDayOfMonth = New System.Windows.Forms.Label()
        Me.cmbDayOfMonth = New ControlsLib.BMComboBox()
        Me.lblTimeOfDay = New System.Windows.Forms.Label()
        Me.lblDayOfWeek = New System.Windows.Forms.Label()
        Me.cmbDayofWeek = New ControlsLib.BMComboBox()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbIntervalType = New ControlsLib.BMComboBox()
        Me.lblLoc1 = New System.Windows.Forms.Label()
        Me.lblSecondLoc = New System.Windows.Forms.Label()
        Me.lblServerFileMessage = New System.Windows.Forms.Label()
        Me.txtFileDirectory = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ucEmail = New ucEmail()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmbFTPEncryptionType = New ControlsLib.BMComboBox()
        Me.lblEncryption = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtItemName = New ControlsLib.DJTextBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.nudInterval = New DevExpress.XtraEditors.SpinEdit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOutputType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOutputType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTimePicker.SuspendLayout()
        CType(Me.cmbAMPM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHostName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayofWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayofWeek.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileDirectory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cmbFTPEncryptionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFTPEncryptionType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Selected Bank"
        '
        'cmbBanks
        '
        Me.cmbBanks.AutoCompleteCustomSource = CType(resources.GetObject("cmbBanks.AutoCompleteCustomSource"), Object)
        Me.cmbBanks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBanks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBanks.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBanks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBanks.DropDownWidth = 0
        Me.cmbBanks.DroppedDown = False
        Me.cmbBanks.FormattingEnabled = False
        Me.cmbBanks.Location = New System.Drawing.Point(12, 73)
        Me.cmbBanks.MaxDropDownItems = 7
        Me.cmbBanks.Name = "cmbBanks"
        Me.cmbBanks.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBanks.Size = New System.Drawing.Size(335, 20)
        Me.cmbBanks.Sorted = False
        Me.cmbBanks.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(375, 146)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(91, 13)
        Me.Label10.TabIndex = 102
        Me.Label10.Text = "File Output Type:"
        '
        'cmbOutputType
        '
        Me.cmbOutputType.AutoCompleteCustomSource = CType(resources.GetObject("cmbOutputType.AutoCompleteCustomSource"), Object)
        Me.cmbOutputType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbOutputType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbOutputType.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbOutputType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutputType.DropDownWidth = 0
        Me.cmbOutputType.DroppedDown = False
        Me.cmbOutputType.FormattingEnabled = False
        Me.cmbOutputType.Location = New System.Drawing.Point(477, 143)
        Me.cmbOutputType.MaxDropDownItems = 7
        Me.cmbOutputType.Name = "cmbOutputType"
        Me.cmbOutputType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOutputType.Size = New System.Drawing.Size(247, 20)
        Me.cmbOutputType.Sorted = False
        Me.cmbOutputType.TabIndex = 7
        '
        'chkActive
        '
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(616, 33)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 3
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.BackColor = System.Drawing.Color.Transparent
        Me.lblPort.Location = New System.Drawing.Point(666, 172)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(27, 13)
        Me.lblPort.TabIndex = 101
        Me.lblPort.Text = "Port"
        '
        'txtPort
        '
        Me.txtPort.AcceptsReturn = False
        Me.txtPort.AutoCompleteCustomSource = Nothing
        Me.txtPort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPort.Location = New System.Drawing.Point(669, 186)
        Me.txtPort.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPort.Name = "txtPort"
        Me.txtPort.PasswordChar = ""
        Me.txtPort.ShortCutsEnabled = False
        Me.txtPort.Size = New System.Drawing.Size(54, 20)
        Me.txtPort.TabIndex = 9
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pnlTimePicker
        '
        Me.pnlTimePicker.BackColor = System.Drawing.Color.Transparent
        Me.pnlTimePicker.Controls.Add(Me.cmbAMPM)
        Me.pnlTimePicker.Controls.Add(Me.cmbMinute)
        Me.pnlTimePicker.Controls.Add(Me.cmbHour)
        Me.pnlTimePicker.Controls.Add(Me.Label3)
        Me.pnlTimePicker.Location = New System.Drawing.Point(378, 114)
        Me.pnlTimePicker.Name = "pnlTimePicker"
        Me.pnlTimePicker.Size = New System.Drawing.Size(146, 22)
        Me.pnlTimePicker.TabIndex = 93
        '
        'cmbAMPM
        '
        Me.cmbAMPM.AutoCompleteCustomSource = CType(resources.GetObject("cmbAMPM.AutoCompleteCustomSource"), Object)
        Me.cmbAMPM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbAMPM.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbAMPM.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbAMPM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAMPM.DropDownWidth = 0
        Me.cmbAMPM.DroppedDown = False
        Me.cmbAMPM.FormattingEnabled = False
        Me.cmbAMPM.Location = New System.Drawing.Point(99, 1)
        Me.cmbAMPM.MaxDropDownItems = 7
        Me.cmbAMPM.Name = "cmbAMPM"
        Me.cmbAMPM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAMPM.Properties.Items.AddRange(New Object() {"AM", "PM"})
        Me.cmbAMPM.Size = New System.Drawing.Size(40, 20)
        Me.cmbAMPM.Sorted = False
        Me.cmbAMPM.TabIndex = 2
        '
        'cmbMinute
        '
        Me.cmbMinute.AutoCompleteCustomSource = CType(resources.GetObject("cmbMinute.AutoCompleteCustomSource"), Object)
        Me.cmbMinute.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbMinute.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbMinute.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbMinute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMinute.DropDownWidth = 0
        Me.cmbMinute.DroppedDown = False
        Me.cmbMinute.FormattingEnabled = False
        Me.cmbMinute.Location = New System.Drawing.Point(53, 1)
        Me.cmbMinute.MaxDropDownItems = 7
        Me.cmbMinute.Name = "cmbMinute"
        Me.cmbMinute.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMinute.Properties.Items.AddRange(New Object() {"00", "15", "30", "45"})
        Me.cmbMinute.Size = New System.Drawing.Size(40, 20)
        Me.cmbMinute.Sorted = False
        Me.cmbMinute.TabIndex = 1
        '
        'cmbHour
        '
        Me.cmbHour.AutoCompleteCustomSource = CType(resources.GetObject("cmbHour.AutoCompleteCustomSource"), Object)
        Me.cmbHour.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbHour.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbHour.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHour.DropDownWidth = 0
        Me.cmbHour.DroppedDown = False
        Me.cmbHour.FormattingEnabled = False
        Me.cmbHour.Location = New System.Drawing.Point(2, 1)
        Me.cmbHour.MaxDropDownItems = 7
        Me.cmbHour.Name = "cmbHour"
        Me.cmbHour.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbHour.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmbHour.Size = New System.Drawing.Size(40, 20)
        Me.cmbHour.Sorted = False
        Me.cmbHour.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(42, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(11, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = ":"
        '
        'lblFTPPassword
        '
        Me.lblFTPPassword.AutoSize = True
        Me.lblFTPPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPPassword.Location = New System.Drawing.Point(551, 211)
        Me.lblFTPPassword.Name = "lblFTPPassword"
        Me.lblFTPPassword.Size = New System.Drawing.Size(80, 13)
        Me.lblFTPPassword.TabIndex = 95
        Me.lblFTPPassword.Text = "SFTP Password"
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = False
        Me.txtPassword.AutoCompleteCustomSource = Nothing
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPassword.Location = New System.Drawing.Point(553, 226)
        Me.txtPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.ShortCutsEnabled = False
        Me.txtPassword.Size = New System.Drawing.Size(170, 20)
        Me.txtPassword.TabIndex = 11
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblFTPUName
        '
        Me.lblFTPUName.AutoSize = True
        Me.lblFTPUName.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPUName.Location = New System.Drawing.Point(375, 210)
        Me.lblFTPUName.Name = "lblFTPUName"
        Me.lblFTPUName.Size = New System.Drawing.Size(82, 13)
        Me.lblFTPUName.TabIndex = 92
        Me.lblFTPUName.Text = "SFTP Username"
        '
        'txtUsername
        '
        Me.txtUsername.AcceptsReturn = False
        Me.txtUsername.AutoCompleteCustomSource = Nothing
        Me.txtUsername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUsername.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUsername.Location = New System.Drawing.Point(378, 226)
        Me.txtUsername.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.PasswordChar = ""
        Me.txtUsername.ShortCutsEnabled = False
        Me.txtUsername.Size = New System.Drawing.Size(172, 20)
        Me.txtUsername.TabIndex = 10
        Me.txtUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblOutputLocation
        '
        Me.lblOutputLocation.AutoSize = True
        Me.lblOutputLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblOutputLocation.Location = New System.Drawing.Point(375, 170)
        Me.lblOutputLocation.Name = "lblOutputLocation"
        Me.lblOutputLocation.Size = New System.Drawing.Size(86, 13)
        Me.lblOutputLocation.TabIndex = 90
        Me.lblOutputLocation.Text = "SFTP Host Name"
        '
        'txtHostName
        '
        Me.txtHostName.AcceptsReturn = False
        Me.txtHostName.AutoCompleteCustomSource = Nothing
        Me.txtHostName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHostName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHostName.Location = New System.Drawing.Point(378, 186)
        Me.txtHostName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.PasswordChar = ""
        Me.txtHostName.ShortCutsEnabled = False
        Me.txtHostName.Size = New System.Drawing.Size(285, 20)
        Me.txtHostName.TabIndex = 8
        Me.txtHostName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblDayOfMonth
        '
        Me.lblDayOfMonth.AutoSize = True
        Me.lblDayOfMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfMonth.Location = New System.Drawing.Point(375, 55)
        Me.lblDayOfMonth.Name = "lblDayOfMonth"
        Me.lblDayOfMonth.Size = New System.Drawing.Size(72, 13)
        Me.lblDayOfMonth.TabIndex = 83
        Me.lblDayOfMonth.Text = "Day of Month"
        '
        'cmbDayOfMonth
        '
        Me.cmbDayOfMonth.AutoCompleteCustomSource = CType(resources.GetObject("cmbDayOfMonth.AutoCompleteCustomSource"), Object)
        Me.cmbDayOfMonth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbDayOfMonth.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbDayOfMonth.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDayOfMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDayOfMonth.DropDownWidth = 0
        Me.cmbDayOfMonth.DroppedDown = False
        Me.cmbDayOfMonth.FormattingEnabled = False
        Me.cmbDayOfMonth.Location = New System.Drawing.Point(378, 73)
        Me.cmbDayOfMonth.MaxDropDownItems = 7
        Me.cmbDayOfMonth.Name = "cmbDayOfMonth"
        Me.cmbDayOfMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayOfMonth.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbDayOfMonth.Size = New System.Drawing.Size(204, 20)
        Me.cmbDayOfMonth.Sorted = False
        Me.cmbDayOfMonth.TabIndex = 4
        '
        'lblTimeOfDay
        '
        Me.lblTimeOfDay.AutoSize = True
        Me.lblTimeOfDay.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeOfDay.Location = New System.Drawing.Point(375, 97)
        Me.lblTimeOfDay.Name = "lblTimeOfDay"
        Me.lblTimeOfDay.Size = New System.Drawing.Size(64, 13)
        Me.lblTimeOfDay.TabIndex = 82
        Me.lblTimeOfDay.Text = "Time of Day"
        '
        'lblDayOfWeek
        '
        Me.lblDayOfWeek.AutoSize = True
        Me.lblDayOfWeek.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfWeek.Location = New System.Drawing.Point(376, 123)
        Me.lblDayOfWeek.Name = "lblDayOfWeek"
        Me.lblDayOfWeek.Size = New System.Drawing.Size(69, 13)
        Me.lblDayOfWeek.TabIndex = 81
        Me.lblDayOfWeek.Text = "Day of Week"
        '
        'cmbDayofWeek
        '
        Me.cmbDayofWeek.AutoCompleteCustomSource = CType(resources.GetObject("cmbDayofWeek.AutoCompleteCustomSource"), Object)
        Me.cmbDayofWeek.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbDayofWeek.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbDayofWeek.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDayofWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDayofWeek.DropDownWidth = 0
        Me.cmbDayofWeek.DroppedDown = False
        Me.cmbDayofWeek.FormattingEnabled = False
        Me.cmbDayofWeek.Location = New System.Drawing.Point(531, 53)
        Me.cmbDayofWeek.MaxDropDownItems = 7
        Me.cmbDayofWeek.Name = "cmbDayofWeek"
        Me.cmbDayofWeek.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayofWeek.Properties.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cmbDayofWeek.Size = New System.Drawing.Size(192, 20)
        Me.cmbDayofWeek.Sorted = False
        Me.cmbDayofWeek.TabIndex = 5
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblInterval.Location = New System.Drawing.Point(479, 98)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(45, 13)
        Me.lblInterval.TabIndex = 80
        Me.lblInterval.Text = "Interval"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(375, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 79
        Me.Label4.Text = "Interval Type"
        '
        'cmbIntervalType
        '
        Me.cmbIntervalType.AutoCompleteCustomSource = CType(resources.GetObject("cmbIntervalType.AutoCompleteCustomSource"), Object)
        Me.cmbIntervalType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbIntervalType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbIntervalType.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbIntervalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntervalType.DropDownWidth = 0
        Me.cmbIntervalType.DroppedDown = False
        Me.cmbIntervalType.FormattingEnabled = False
        Me.cmbIntervalType.Location = New System.Drawing.Point(378, 31)
        Me.cmbIntervalType.MaxDropDownItems = 7
        Me.cmbIntervalType.Name = "cmbIntervalType"
        Me.cmbIntervalType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIntervalType.Size = New System.Drawing.Size(229, 20)
        Me.cmbIntervalType.Sorted = False
        Me.cmbIntervalType.TabIndex = 2
        '
        'lblLoc1
        '
        Me.lblLoc1.AutoSize = True
        Me.lblLoc1.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc1.Location = New System.Drawing.Point(375, 56)
        Me.lblLoc1.Name = "lblLoc1"
        Me.lblLoc1.Size = New System.Drawing.Size(38, 13)
        Me.lblLoc1.TabIndex = 84
        Me.lblLoc1.Text = "Label3"
        '
        'lblSecondLoc
        '
        Me.lblSecondLoc.AutoSize = True
        Me.lblSecondLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblSecondLoc.Location = New System.Drawing.Point(375, 98)
        Me.lblSecondLoc.Name = "lblSecondLoc"
        Me.lblSecondLoc.Size = New System.Drawing.Size(38, 13)
        Me.lblSecondLoc.TabIndex = 85
        Me.lblSecondLoc.Text = "Label5"
        Me.lblSecondLoc.Visible = False
        '
        'lblServerFileMessage
        '
        Me.lblServerFileMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblServerFileMessage.Location = New System.Drawing.Point(378, 209)
        Me.lblServerFileMessage.Name = "lblServerFileMessage"
        Me.lblServerFileMessage.Size = New System.Drawing.Size(345, 56)
        Me.lblServerFileMessage.TabIndex = 100
        Me.lblServerFileMessage.Text = resources.GetString("lblServerFileMessage.Text")
        Me.lblServerFileMessage.Visible = False
        '
        'txtFileDirectory
        '
        Me.txtFileDirectory.AcceptsReturn = False
        Me.txtFileDirectory.AutoCompleteCustomSource = Nothing
        Me.txtFileDirectory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileDirectory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFileDirectory.Location = New System.Drawing.Point(378, 325)
        Me.txtFileDirectory.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileDirectory.Name = "txtFileDirectory"
        Me.txtFileDirectory.PasswordChar = ""
        Me.txtFileDirectory.ShortCutsEnabled = False
        Me.txtFileDirectory.Size = New System.Drawing.Size(266, 20)
        Me.txtFileDirectory.TabIndex = 13
        Me.txtFileDirectory.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(375, 309)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(181, 13)
        Me.Label8.TabIndex = 108
        Me.Label8.Text = "Statement Directory on SFTP Server"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(377, 358)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 13)
        Me.Label7.TabIndex = 104
        Me.Label7.Text = "Email Notification (Upon Processing)"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ucEmail)
        Me.Panel1.Location = New System.Drawing.Point(378, 374)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(345, 111)
        Me.Panel1.TabIndex = 103
        '
        'ucEmail
        '
        Me.ucEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucEmail.Location = New System.Drawing.Point(0, 0)
        Me.ucEmail.Name = "ucEmail"
        Me.ucEmail.Size = New System.Drawing.Size(345, 111)
        Me.ucEmail.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(2, "HelpHS.bmp")
        '
        'cmbFTPEncryptionType
        '
        Me.cmbFTPEncryptionType.AutoCompleteCustomSource = CType(resources.GetObject("cmbFTPEncryptionType.AutoCompleteCustomSource"), Object)
        Me.cmbFTPEncryptionType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbFTPEncryptionType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbFTPEncryptionType.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbFTPEncryptionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFTPEncryptionType.DropDownWidth = 0
        Me.cmbFTPEncryptionType.DroppedDown = False
        Me.cmbFTPEncryptionType.FormattingEnabled = False
        Me.cmbFTPEncryptionType.Location = New System.Drawing.Point(446, 268)
        Me.cmbFTPEncryptionType.MaxDropDownItems = 7
        Me.cmbFTPEncryptionType.Name = "cmbFTPEncryptionType"
        Me.cmbFTPEncryptionType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFTPEncryptionType.Properties.Items.AddRange(New Object() {"None", "Require explicit FTP over TLS", "Require implicit FTP over TLS"})
        Me.cmbFTPEncryptionType.Size = New System.Drawing.Size(277, 20)
        Me.cmbFTPEncryptionType.Sorted = False
        Me.cmbFTPEncryptionType.TabIndex = 12
        '
        'lblEncryption
        '
        Me.lblEncryption.AutoSize = True
        Me.lblEncryption.BackColor = System.Drawing.Color.Transparent
        Me.lblEncryption.Location = New System.Drawing.Point(375, 271)
        Me.lblEncryption.Name = "lblEncryption"
        Me.lblEncryption.Size = New System.Drawing.Size(65, 12)
        Me.lblEncryption.TabIndex = 110
        Me.lblEncryption.Text = "Encryption: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 111
        Me.Label2.Text = "Task Name:"
        '
        'txtItemName
        '
        Me.txtItemName.AcceptsReturn = False
        Me.txtItemName.AutoCompleteCustomSource = Nothing
        Me.txtItemName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtItemName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtItemName.Location = New System.Drawing.Point(12, 30)
        Me.txtItemName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.PasswordChar = ""
        Me.txtItemName.ShortCutsEnabled = False
        Me.txtItemName.Size = New System.Drawing.Size(335, 20)
        Me.txtItemName.TabIndex = 0
        Me.txtItemName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 1
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(569, 498)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 14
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
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(649, 498)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'nudInterval
        '
        Me.nudInterval.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudInterval.Location = New System.Drawing.Point(482, 114)
        Me.nudInterval.Name = "nudInterval"
        Me.nudInterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(Global.DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudInterval.Size = New System.Drawing.Size(92, 20)
        Me.nudInterval.TabIndex = 112
        '
        'frmBankStatementSchedulerSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(735, 537)
        Me.Controls.Add(Me.txtItemName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbFTPEncryptionType)
        Me.Controls.Add(Me.lblEncryption)
        Me.Controls.Add(Me.txtFileDirectory)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbOutputType)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.pnlTimePicker)
        Me.Controls.Add(Me.lblFTPPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblFTPUName)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.lblOutputLocation)
        Me.Controls.Add(Me.txtHostName)
        Me.Controls.Add(Me.lblDayOfMonth)
        Me.Controls.Add(Me.cmbDayOfMonth)
        Me.Controls.Add(Me.lblTimeOfDay)
        Me.Controls.Add(Me.lblDayOfWeek)
        Me.Controls.Add(Me.cmbDayofWeek)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbIntervalType)
        Me.Controls.Add(Me.lblLoc1)
        Me.Controls.Add(Me.lblSecondLoc)
        Me.Controls.Add(Me.lblServerFileMessage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbBanks)
        Me.Controls.Add(Me.nudInterval)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(751, 576)
        Me.MinimumSize = New System.Drawing.Size(751, 576)
        Me.Name = "frmBankStatementSchedulerSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bank Statement Scheduler Settings"
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOutputType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOutputType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTimePicker.ResumeLayout(False)
        Me.pnlTimePicker.PerformLayout()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAMPM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHostName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayofWeek.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayofWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileDirectory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.cmbFTPEncryptionType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFTPEncryptionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbBanks As ControlsLib.BMComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cmbOutputType As ControlsLib.BMComboBox
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents lblPort As Label
    Friend WithEvents txtPort As ControlsLib.DJTextBox
    Friend WithEvents pnlTimePicker As Panel
    Friend WithEvents cmbAMPM As ControlsLib.BMComboBox
    Friend WithEvents cmbMinute As ControlsLib.BMComboBox
    Friend WithEvents cmbHour As ControlsLib.BMComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lblFTPPassword As Label
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
    Friend WithEvents lblFTPUName As Label
    Friend WithEvents txtUsername As ControlsLib.DJTextBox
    Friend WithEvents lblOutputLocation As Label
    Friend WithEvents txtHostName As ControlsLib.DJTextBox
    Friend WithEvents lblDayOfMonth As Label
    Friend WithEvents cmbDayOfMonth As ControlsLib.BMComboBox
    Friend WithEvents lblTimeOfDay As Label
    Friend WithEvents lblDayOfWeek As Label
    Friend WithEvents cmbDayofWeek As ControlsLib.BMComboBox
    Friend WithEvents lblInterval As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbIntervalType As ControlsLib.BMComboBox
    Friend WithEvents lblLoc1 As Label
    Friend WithEvents lblSecondLoc As Label
    Friend WithEvents lblServerFileMessage As Label
    Friend WithEvents txtFileDirectory As ControlsLib.DJTextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents cmbFTPEncryptionType As ControlsLib.BMComboBox
    Friend WithEvents lblEncryption As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Label2 As Label
    Friend WithEvents txtItemName As ControlsLib.DJTextBox
    Friend WithEvents ucEmail As ucEmail
    Friend WithEvents nudInterval As DevExpress.XtraEditors.SpinEdit
End Class
