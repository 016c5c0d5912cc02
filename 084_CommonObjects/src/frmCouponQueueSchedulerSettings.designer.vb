<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmCouponQueueSchedulerSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCouponQueueSchedulerSettings))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbIntervalType = New ControlsLib.BMComboBox()
        Me.cmbDayofWeek = New ControlsLib.BMComboBox()
        Me.lstSelectedClients = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDayOfWeek = New System.Windows.Forms.Label()
        Me.lblTimeOfDay = New System.Windows.Forms.Label()
        Me.lblDayOfMonth = New System.Windows.Forms.Label()
        Me.cmbDayOfMonth = New ControlsLib.BMComboBox()
        Me.lblLoc1 = New System.Windows.Forms.Label()
        Me.lblSecondLoc = New System.Windows.Forms.Label()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.txtHostName = New ControlsLib.DJTextBox()
        Me.lblOutputLocation = New System.Windows.Forms.Label()
        Me.lblFTPUName = New System.Windows.Forms.Label()
        Me.txtUsername = New ControlsLib.DJTextBox()
        Me.lblFTPPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New ControlsLib.DJTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblServerFileMessage = New System.Windows.Forms.Label()
        Me.pnlTimePicker = New System.Windows.Forms.Panel()
        Me.cmbAMPM = New ControlsLib.BMComboBox()
        Me.cmbMinute = New ControlsLib.BMComboBox()
        Me.cmbHour = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.txtPort = New ControlsLib.DJTextBox()
        Me.txtNamingConvention = New ControlsLib.DJTextBox()
        Me.btnNamingHelp = New ControlsLib.DJButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.cmbOutputType = New ControlsLib.BMComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblEncryption = New System.Windows.Forms.Label()
        Me.cmbFTPEncryptionType = New ControlsLib.BMComboBox()
        Me.chkAllClients = New ControlsLib.TGCheckBox()
        Me.txtOutputFileDirectory = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudInterval = New DevExpress.XtraEditors.SpinEdit()
        Me.ucEmail = New Common_Objects.ucEmail()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayofWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayofWeek.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstSelectedClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHostName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlTimePicker.SuspendLayout()
        CType(Me.cmbAMPM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNamingConvention.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNamingHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOutputType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOutputType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFTPEncryptionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFTPEncryptionType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOutputFileDirectory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 1
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList2
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(606, 576)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 68
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(1, "RightArrow.bmp")
        Me.ImageList2.Images.SetKeyName(2, "HelpHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList2
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(686, 576)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 69
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblInterval.Location = New System.Drawing.Point(515, 94)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(45, 13)
        Me.lblInterval.TabIndex = 26
        Me.lblInterval.Text = "Interval"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(411, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 25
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
        Me.cmbIntervalType.Location = New System.Drawing.Point(414, 27)
        Me.cmbIntervalType.MaxDropDownItems = 7
        Me.cmbIntervalType.Name = "cmbIntervalType"
        Me.cmbIntervalType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIntervalType.Size = New System.Drawing.Size(229, 20)
        Me.cmbIntervalType.Sorted = False
        Me.cmbIntervalType.TabIndex = 50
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
        Me.cmbDayofWeek.Location = New System.Drawing.Point(567, 49)
        Me.cmbDayofWeek.MaxDropDownItems = 7
        Me.cmbDayofWeek.Name = "cmbDayofWeek"
        Me.cmbDayofWeek.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayofWeek.Properties.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cmbDayofWeek.Size = New System.Drawing.Size(204, 20)
        Me.cmbDayofWeek.Sorted = False
        Me.cmbDayofWeek.TabIndex = 53
        '
        'lstSelectedClients
        '
        Me.lstSelectedClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSelectedClients.FormattingEnabled = False
        Me.lstSelectedClients.Location = New System.Drawing.Point(18, 61)
        Me.lstSelectedClients.Name = "lstSelectedClients"
        Me.lstSelectedClients.Size = New System.Drawing.Size(342, 484)
        Me.lstSelectedClients.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(2, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Selected Clients"
        '
        'lblDayOfWeek
        '
        Me.lblDayOfWeek.AutoSize = True
        Me.lblDayOfWeek.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfWeek.Location = New System.Drawing.Point(412, 119)
        Me.lblDayOfWeek.Name = "lblDayOfWeek"
        Me.lblDayOfWeek.Size = New System.Drawing.Size(69, 13)
        Me.lblDayOfWeek.TabIndex = 35
        Me.lblDayOfWeek.Text = "Day of Week"
        '
        'lblTimeOfDay
        '
        Me.lblTimeOfDay.AutoSize = True
        Me.lblTimeOfDay.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeOfDay.Location = New System.Drawing.Point(411, 94)
        Me.lblTimeOfDay.Name = "lblTimeOfDay"
        Me.lblTimeOfDay.Size = New System.Drawing.Size(64, 13)
        Me.lblTimeOfDay.TabIndex = 36
        Me.lblTimeOfDay.Text = "Time of Day"
        '
        'lblDayOfMonth
        '
        Me.lblDayOfMonth.AutoSize = True
        Me.lblDayOfMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfMonth.Location = New System.Drawing.Point(411, 52)
        Me.lblDayOfMonth.Name = "lblDayOfMonth"
        Me.lblDayOfMonth.Size = New System.Drawing.Size(72, 13)
        Me.lblDayOfMonth.TabIndex = 38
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
        Me.cmbDayOfMonth.Location = New System.Drawing.Point(414, 69)
        Me.cmbDayOfMonth.MaxDropDownItems = 7
        Me.cmbDayOfMonth.Name = "cmbDayOfMonth"
        Me.cmbDayOfMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayOfMonth.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbDayOfMonth.Size = New System.Drawing.Size(204, 20)
        Me.cmbDayOfMonth.Sorted = False
        Me.cmbDayOfMonth.TabIndex = 52
        '
        'lblLoc1
        '
        Me.lblLoc1.AutoSize = True
        Me.lblLoc1.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc1.Location = New System.Drawing.Point(411, 52)
        Me.lblLoc1.Name = "lblLoc1"
        Me.lblLoc1.Size = New System.Drawing.Size(38, 13)
        Me.lblLoc1.TabIndex = 39
        Me.lblLoc1.Text = "Label3"
        '
        'lblSecondLoc
        '
        Me.lblSecondLoc.AutoSize = True
        Me.lblSecondLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblSecondLoc.Location = New System.Drawing.Point(411, 94)
        Me.lblSecondLoc.Name = "lblSecondLoc"
        Me.lblSecondLoc.Size = New System.Drawing.Size(38, 13)
        Me.lblSecondLoc.TabIndex = 40
        Me.lblSecondLoc.Text = "Label5"
        Me.lblSecondLoc.Visible = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(22, 584)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(86, 19)
        Me.chkUncheckAll.TabIndex = 49
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(22, 566)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(73, 19)
        Me.chkCheckAll.TabIndex = 48
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'txtHostName
        '
        Me.txtHostName.AcceptsReturn = False
        Me.txtHostName.AutoCompleteCustomSource = Nothing
        Me.txtHostName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHostName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHostName.Location = New System.Drawing.Point(414, 182)
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.PasswordChar = ""
        Me.txtHostName.ShortCutsEnabled = False
        Me.txtHostName.Size = New System.Drawing.Size(285, 20)
        Me.txtHostName.TabIndex = 57
        Me.txtHostName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblOutputLocation
        '
        Me.lblOutputLocation.AutoSize = True
        Me.lblOutputLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblOutputLocation.Location = New System.Drawing.Point(412, 166)
        Me.lblOutputLocation.Name = "lblOutputLocation"
        Me.lblOutputLocation.Size = New System.Drawing.Size(86, 13)
        Me.lblOutputLocation.TabIndex = 53
        Me.lblOutputLocation.Text = "SFTP Host Name"
        '
        'lblFTPUName
        '
        Me.lblFTPUName.AutoSize = True
        Me.lblFTPUName.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPUName.Location = New System.Drawing.Point(412, 207)
        Me.lblFTPUName.Name = "lblFTPUName"
        Me.lblFTPUName.Size = New System.Drawing.Size(82, 13)
        Me.lblFTPUName.TabIndex = 55
        Me.lblFTPUName.Text = "SFTP Username"
        '
        'txtUsername
        '
        Me.txtUsername.AcceptsReturn = False
        Me.txtUsername.AutoCompleteCustomSource = Nothing
        Me.txtUsername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUsername.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUsername.Location = New System.Drawing.Point(414, 222)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.PasswordChar = ""
        Me.txtUsername.ShortCutsEnabled = False
        Me.txtUsername.Size = New System.Drawing.Size(172, 20)
        Me.txtUsername.TabIndex = 59
        Me.txtUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblFTPPassword
        '
        Me.lblFTPPassword.AutoSize = True
        Me.lblFTPPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPPassword.Location = New System.Drawing.Point(587, 207)
        Me.lblFTPPassword.Name = "lblFTPPassword"
        Me.lblFTPPassword.Size = New System.Drawing.Size(80, 13)
        Me.lblFTPPassword.TabIndex = 57
        Me.lblFTPPassword.Text = "SFTP Password"
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = False
        Me.txtPassword.AutoCompleteCustomSource = Nothing
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPassword.Location = New System.Drawing.Point(589, 222)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.ShortCutsEnabled = False
        Me.txtPassword.Size = New System.Drawing.Size(171, 20)
        Me.txtPassword.TabIndex = 60
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.ucEmail)
        Me.Panel1.Location = New System.Drawing.Point(413, 451)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(346, 111)
        Me.Panel1.TabIndex = 58
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(411, 437)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 13)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "Email Notification (Upon Processing)"
        '
        'lblServerFileMessage
        '
        Me.lblServerFileMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblServerFileMessage.Location = New System.Drawing.Point(414, 205)
        Me.lblServerFileMessage.Name = "lblServerFileMessage"
        Me.lblServerFileMessage.Size = New System.Drawing.Size(345, 56)
        Me.lblServerFileMessage.TabIndex = 62
        Me.lblServerFileMessage.Visible = False
        '
        'pnlTimePicker
        '
        Me.pnlTimePicker.BackColor = System.Drawing.Color.Transparent
        Me.pnlTimePicker.Controls.Add(Me.cmbAMPM)
        Me.pnlTimePicker.Controls.Add(Me.cmbMinute)
        Me.pnlTimePicker.Controls.Add(Me.cmbHour)
        Me.pnlTimePicker.Controls.Add(Me.Label3)
        Me.pnlTimePicker.Location = New System.Drawing.Point(414, 110)
        Me.pnlTimePicker.Name = "pnlTimePicker"
        Me.pnlTimePicker.Size = New System.Drawing.Size(146, 22)
        Me.pnlTimePicker.TabIndex = 55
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
        Me.cmbAMPM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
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
        Me.cmbMinute.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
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
        Me.cmbHour.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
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
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.BackColor = System.Drawing.Color.Transparent
        Me.lblPort.Location = New System.Drawing.Point(702, 168)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(27, 13)
        Me.lblPort.TabIndex = 65
        Me.lblPort.Text = "Port"
        '
        'txtPort
        '
        Me.txtPort.AcceptsReturn = False
        Me.txtPort.AutoCompleteCustomSource = Nothing
        Me.txtPort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPort.Location = New System.Drawing.Point(705, 182)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.PasswordChar = ""
        Me.txtPort.ShortCutsEnabled = False
        Me.txtPort.Size = New System.Drawing.Size(54, 20)
        Me.txtPort.TabIndex = 58
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNamingConvention
        '
        Me.txtNamingConvention.AcceptsReturn = False
        Me.txtNamingConvention.AutoCompleteCustomSource = Nothing
        Me.txtNamingConvention.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNamingConvention.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNamingConvention.Location = New System.Drawing.Point(414, 296)
        Me.txtNamingConvention.Name = "txtNamingConvention"
        Me.txtNamingConvention.PasswordChar = ""
        Me.txtNamingConvention.ShortCutsEnabled = False
        Me.txtNamingConvention.Size = New System.Drawing.Size(312, 20)
        Me.txtNamingConvention.TabIndex = 62
        Me.txtNamingConvention.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnNamingHelp
        '
        Me.btnNamingHelp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNamingHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNamingHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNamingHelp.ImageIndex = 2
        Me.btnNamingHelp.ImageKey = ""
        Me.btnNamingHelp.ImageList = Me.ImageList2
        Me.btnNamingHelp.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnNamingHelp.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNamingHelp.Location = New System.Drawing.Point(730, 295)
        Me.btnNamingHelp.Name = "btnNamingHelp"
        Me.btnNamingHelp.Size = New System.Drawing.Size(27, 22)
        Me.btnNamingHelp.TabIndex = 63
        Me.btnNamingHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNamingHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNamingHelp.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(409, 281)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "File Naming Convention"
        '
        'chkActive
        '
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(652, 29)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 51
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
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
        Me.cmbOutputType.Location = New System.Drawing.Point(506, 139)
        Me.cmbOutputType.MaxDropDownItems = 7
        Me.cmbOutputType.Name = "cmbOutputType"
        Me.cmbOutputType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOutputType.Size = New System.Drawing.Size(254, 20)
        Me.cmbOutputType.Sorted = False
        Me.cmbOutputType.TabIndex = 56
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(412, 143)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(91, 13)
        Me.Label10.TabIndex = 78
        Me.Label10.Text = "File Output Type:"
        '
        'lblEncryption
        '
        Me.lblEncryption.AutoSize = True
        Me.lblEncryption.BackColor = System.Drawing.Color.Transparent
        Me.lblEncryption.Location = New System.Drawing.Point(409, 254)
        Me.lblEncryption.Name = "lblEncryption"
        Me.lblEncryption.Size = New System.Drawing.Size(65, 13)
        Me.lblEncryption.TabIndex = 80
        Me.lblEncryption.Text = "Encryption: "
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
        Me.cmbFTPEncryptionType.Location = New System.Drawing.Point(472, 250)
        Me.cmbFTPEncryptionType.MaxDropDownItems = 7
        Me.cmbFTPEncryptionType.Name = "cmbFTPEncryptionType"
        Me.cmbFTPEncryptionType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFTPEncryptionType.Properties.Items.AddRange(New Object() {"None", "Require explicit FTP over TLS", "Require implicit FTP over TLS"})
        Me.cmbFTPEncryptionType.Size = New System.Drawing.Size(288, 20)
        Me.cmbFTPEncryptionType.Sorted = False
        Me.cmbFTPEncryptionType.TabIndex = 61
        '
        'chkAllClients
        '
        Me.chkAllClients.AutoCheck = False
        Me.chkAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClients.Location = New System.Drawing.Point(18, 38)
        Me.chkAllClients.Name = "chkAllClients"
        Me.chkAllClients.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllClients.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllClients.Properties.Caption = "Include All Clients"
        Me.chkAllClients.Size = New System.Drawing.Size(118, 19)
        Me.chkAllClients.TabIndex = 81
        Me.chkAllClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClients.UseVisualStyleBackColor = False
        '
        'txtOutputFileDirectory
        '
        Me.txtOutputFileDirectory.AcceptsReturn = False
        Me.txtOutputFileDirectory.AutoCompleteCustomSource = Nothing
        Me.txtOutputFileDirectory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOutputFileDirectory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOutputFileDirectory.Location = New System.Drawing.Point(414, 341)
        Me.txtOutputFileDirectory.Name = "txtOutputFileDirectory"
        Me.txtOutputFileDirectory.PasswordChar = ""
        Me.txtOutputFileDirectory.ShortCutsEnabled = False
        Me.txtOutputFileDirectory.Size = New System.Drawing.Size(266, 20)
        Me.txtOutputFileDirectory.TabIndex = 82
        Me.txtOutputFileDirectory.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(409, 326)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(146, 13)
        Me.Label8.TabIndex = 83
        Me.Label8.Text = "Validation File SFTP Directory"
        '
        'nudInterval
        '
        Me.nudInterval.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudInterval.Location = New System.Drawing.Point(518, 110)
        Me.nudInterval.Name = "nudInterval"
        Me.nudInterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudInterval.Size = New System.Drawing.Size(92, 20)
        Me.nudInterval.TabIndex = 84
        '
        'ucEmail
        '
        Me.ucEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucEmail.Location = New System.Drawing.Point(0, 0)
        Me.ucEmail.Name = "ucEmail"
        Me.ucEmail.Size = New System.Drawing.Size(346, 111)
        Me.ucEmail.TabIndex = 0
        '
        'FrmCouponQueueSchedulerSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 615)
        Me.Controls.Add(Me.txtOutputFileDirectory)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkAllClients)
        Me.Controls.Add(Me.cmbFTPEncryptionType)
        Me.Controls.Add(Me.lblEncryption)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbOutputType)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.btnNamingHelp)
        Me.Controls.Add(Me.txtNamingConvention)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.pnlTimePicker)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Panel1)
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
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstSelectedClients)
        Me.Controls.Add(Me.cmbDayofWeek)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbIntervalType)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblLoc1)
        Me.Controls.Add(Me.lblSecondLoc)
        Me.Controls.Add(Me.lblServerFileMessage)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.nudInterval)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmCouponQueueSchedulerSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Coupon Queue"
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayofWeek.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayofWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstSelectedClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHostName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.pnlTimePicker.ResumeLayout(False)
        Me.pnlTimePicker.PerformLayout()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAMPM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNamingConvention.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNamingHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOutputType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOutputType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFTPEncryptionType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFTPEncryptionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOutputFileDirectory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents lblInterval As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbIntervalType As ControlsLib.BMComboBox
    Friend WithEvents cmbDayofWeek As ControlsLib.BMComboBox
    Friend WithEvents lstSelectedClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblDayOfWeek As Label
    Friend WithEvents lblTimeOfDay As Label
    Friend WithEvents lblDayOfMonth As Label
    Friend WithEvents cmbDayOfMonth As ControlsLib.BMComboBox
    Friend WithEvents lblLoc1 As Label
    Friend WithEvents lblSecondLoc As Label
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents txtHostName As ControlsLib.DJTextBox
    Friend WithEvents lblOutputLocation As Label
    Friend WithEvents lblFTPUName As Label
    Friend WithEvents txtUsername As ControlsLib.DJTextBox
    Friend WithEvents lblFTPPassword As Label
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents lblServerFileMessage As Label
    Friend WithEvents pnlTimePicker As Panel
    Friend WithEvents cmbAMPM As ControlsLib.BMComboBox
    Friend WithEvents cmbMinute As ControlsLib.BMComboBox
    Friend WithEvents cmbHour As ControlsLib.BMComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lblPort As Label
    Friend WithEvents txtPort As ControlsLib.DJTextBox
    Friend WithEvents txtNamingConvention As ControlsLib.DJTextBox
    Friend WithEvents btnNamingHelp As ControlsLib.DJButton
    Friend WithEvents Label5 As Label
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents cmbOutputType As ControlsLib.BMComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents lblEncryption As Label
    Friend WithEvents cmbFTPEncryptionType As ControlsLib.BMComboBox
    Friend WithEvents chkAllClients As ControlsLib.TGCheckBox
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents txtOutputFileDirectory As ControlsLib.DJTextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents ucEmail As Common_Objects.ucEmail
    Friend WithEvents nudInterval As DevExpress.XtraEditors.SpinEdit
End Class
