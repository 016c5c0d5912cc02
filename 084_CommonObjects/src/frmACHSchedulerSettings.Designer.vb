<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACHSchedulerSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACHSchedulerSettings))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbIntervalType = New ControlsLib.BMComboBox()
        Me.cmbDayofWeek = New ControlsLib.BMComboBox()
        Me.cmbBanks = New ControlsLib.BMComboBox()
        Me.lstSelectedClients = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDayOfWeek = New System.Windows.Forms.Label()
        Me.lblTimeOfDay = New System.Windows.Forms.Label()
        Me.lblDayOfMonth = New System.Windows.Forms.Label()
        Me.cmbDayOfMonth = New ControlsLib.BMComboBox()
        Me.lblLoc1 = New System.Windows.Forms.Label()
        Me.lblSecondLoc = New System.Windows.Forms.Label()
        Me.chkIncludeManual = New ControlsLib.TGCheckBox()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.txtOutputLocation = New ControlsLib.DJTextBox()
        Me.lblOutputLocation = New System.Windows.Forms.Label()
        Me.lblFTPUName = New System.Windows.Forms.Label()
        Me.txtUsername = New ControlsLib.DJTextBox()
        Me.lblFTPPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New ControlsLib.DJTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rdoUseFTP = New ControlsLib.BMRadioButton()
        Me.rdoFileLocation = New ControlsLib.BMRadioButton()
        Me.lblServerFileMessage = New System.Windows.Forms.Label()
        Me.pnlTimePicker = New System.Windows.Forms.Panel()
        Me.cmbAMPM = New ControlsLib.BMComboBox()
        Me.cmbMinute = New ControlsLib.BMComboBox()
        Me.cmbHour = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rdoOneTime = New ControlsLib.BMRadioButton()
        Me.rdoRecurring = New ControlsLib.BMRadioButton()
        Me.rdoAllOpenCharges = New ControlsLib.BMRadioButton()
        Me.rdoOnlyPriorCharges = New ControlsLib.BMRadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkIncludeOnHold = New ControlsLib.TGCheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.nudDaysBackForCharges = New DevExpress.XtraEditors.SpinEdit()
        Me.txtAlternateDesc = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudInterval = New DevExpress.XtraEditors.SpinEdit()
        Me.nudEffectiveDateDays = New DevExpress.XtraEditors.SpinEdit()
        Me.ucEmail = New ucEmail()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayofWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayofWeek.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeManual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeManual.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOutputLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkIncludeOnHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeOnHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.nudDaysBackForCharges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAlternateDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEffectiveDateDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(606, 483)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 20
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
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
        Me.btnCancel.Location = New System.Drawing.Point(686, 483)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblInterval.Location = New System.Drawing.Point(515, 105)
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
        Me.cmbIntervalType.AutoCompleteCustomSource = resources.GetObject("cmbIntervalType.AutoCompleteCustomSource")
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
        Me.cmbIntervalType.TabIndex = 23
        '
        'cmbDayofWeek
        '
        Me.cmbDayofWeek.AutoCompleteCustomSource = resources.GetObject("cmbDayofWeek.AutoCompleteCustomSource")
        Me.cmbDayofWeek.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbDayofWeek.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbDayofWeek.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDayofWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDayofWeek.DropDownWidth = 0
        Me.cmbDayofWeek.DroppedDown = False
        Me.cmbDayofWeek.FormattingEnabled = False
        Me.cmbDayofWeek.Location = New System.Drawing.Point(415, 147)
        Me.cmbDayofWeek.MaxDropDownItems = 7
        Me.cmbDayofWeek.Name = "cmbDayofWeek"
        Me.cmbDayofWeek.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayofWeek.Properties.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cmbDayofWeek.Size = New System.Drawing.Size(204, 20)
        Me.cmbDayofWeek.Sorted = False
        Me.cmbDayofWeek.TabIndex = 27
        '
        'cmbBanks
        '
        Me.cmbBanks.AutoCompleteCustomSource = resources.GetObject("cmbBanks.AutoCompleteCustomSource")
        Me.cmbBanks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBanks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBanks.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBanks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBanks.DropDownWidth = 0
        Me.cmbBanks.DroppedDown = False
        Me.cmbBanks.FormattingEnabled = False
        Me.cmbBanks.Location = New System.Drawing.Point(18, 27)
        Me.cmbBanks.MaxDropDownItems = 7
        Me.cmbBanks.Name = "cmbBanks"
        Me.cmbBanks.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBanks.Size = New System.Drawing.Size(355, 20)
        Me.cmbBanks.Sorted = False
        Me.cmbBanks.TabIndex = 30
        '
        'lstSelectedClients
        '
        Me.lstSelectedClients.FormattingEnabled = True
        Me.lstSelectedClients.Location = New System.Drawing.Point(18, 219)
        Me.lstSelectedClients.Name = "lstSelectedClients"
        Me.lstSelectedClients.Size = New System.Drawing.Size(355, 244)
        Me.lstSelectedClients.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(15, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Selected Bank"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(15, 202)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Included Clients"
        '
        'lblDayOfWeek
        '
        Me.lblDayOfWeek.AutoSize = True
        Me.lblDayOfWeek.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfWeek.Location = New System.Drawing.Point(412, 130)
        Me.lblDayOfWeek.Name = "lblDayOfWeek"
        Me.lblDayOfWeek.Size = New System.Drawing.Size(69, 13)
        Me.lblDayOfWeek.TabIndex = 35
        Me.lblDayOfWeek.Text = "Day of Week"
        '
        'lblTimeOfDay
        '
        Me.lblTimeOfDay.AutoSize = True
        Me.lblTimeOfDay.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeOfDay.Location = New System.Drawing.Point(411, 105)
        Me.lblTimeOfDay.Name = "lblTimeOfDay"
        Me.lblTimeOfDay.Size = New System.Drawing.Size(64, 13)
        Me.lblTimeOfDay.TabIndex = 36
        Me.lblTimeOfDay.Text = "Time of Day"
        '
        'lblDayOfMonth
        '
        Me.lblDayOfMonth.AutoSize = True
        Me.lblDayOfMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfMonth.Location = New System.Drawing.Point(411, 59)
        Me.lblDayOfMonth.Name = "lblDayOfMonth"
        Me.lblDayOfMonth.Size = New System.Drawing.Size(72, 13)
        Me.lblDayOfMonth.TabIndex = 38
        Me.lblDayOfMonth.Text = "Day of Month"
        '
        'cmbDayOfMonth
        '
        Me.cmbDayOfMonth.AutoCompleteCustomSource = resources.GetObject("cmbDayOfMonth.AutoCompleteCustomSource")
        Me.cmbDayOfMonth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbDayOfMonth.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbDayOfMonth.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDayOfMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDayOfMonth.DropDownWidth = 0
        Me.cmbDayOfMonth.DroppedDown = False
        Me.cmbDayOfMonth.FormattingEnabled = False
        Me.cmbDayOfMonth.Location = New System.Drawing.Point(414, 76)
        Me.cmbDayOfMonth.MaxDropDownItems = 7
        Me.cmbDayOfMonth.Name = "cmbDayOfMonth"
        Me.cmbDayOfMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayOfMonth.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbDayOfMonth.Size = New System.Drawing.Size(204, 20)
        Me.cmbDayOfMonth.Sorted = False
        Me.cmbDayOfMonth.TabIndex = 37
        '
        'lblLoc1
        '
        Me.lblLoc1.AutoSize = True
        Me.lblLoc1.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc1.Location = New System.Drawing.Point(411, 59)
        Me.lblLoc1.Name = "lblLoc1"
        Me.lblLoc1.Size = New System.Drawing.Size(38, 13)
        Me.lblLoc1.TabIndex = 39
        Me.lblLoc1.Text = "Label3"
        '
        'lblSecondLoc
        '
        Me.lblSecondLoc.AutoSize = True
        Me.lblSecondLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblSecondLoc.Location = New System.Drawing.Point(411, 105)
        Me.lblSecondLoc.Name = "lblSecondLoc"
        Me.lblSecondLoc.Size = New System.Drawing.Size(38, 13)
        Me.lblSecondLoc.TabIndex = 40
        Me.lblSecondLoc.Text = "Label5"
        Me.lblSecondLoc.Visible = False
        '
        'chkIncludeManual
        '
        Me.chkIncludeManual.AutoCheck = False
        Me.chkIncludeManual.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeManual.Location = New System.Drawing.Point(31, 157)
        Me.chkIncludeManual.Name = "chkIncludeManual"
        Me.chkIncludeManual.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeManual.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeManual.Properties.Caption = "Include Manual Amounts"
        Me.chkIncludeManual.Size = New System.Drawing.Size(149, 19)
        Me.chkIncludeManual.TabIndex = 46
        Me.chkIncludeManual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeManual.UseVisualStyleBackColor = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(18, 501)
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
        Me.chkCheckAll.Location = New System.Drawing.Point(18, 482)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(73, 19)
        Me.chkCheckAll.TabIndex = 48
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'txtOutputLocation
        '
        Me.txtOutputLocation.AcceptsReturn = False
        Me.txtOutputLocation.AutoCompleteCustomSource = Nothing
        Me.txtOutputLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOutputLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOutputLocation.Location = New System.Drawing.Point(414, 219)
        Me.txtOutputLocation.Name = "txtOutputLocation"
        Me.txtOutputLocation.PasswordChar = ""
        Me.txtOutputLocation.ShortCutsEnabled = False
        Me.txtOutputLocation.Size = New System.Drawing.Size(346, 20)
        Me.txtOutputLocation.TabIndex = 50
        Me.txtOutputLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblOutputLocation
        '
        Me.lblOutputLocation.AutoSize = True
        Me.lblOutputLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblOutputLocation.Location = New System.Drawing.Point(412, 203)
        Me.lblOutputLocation.Name = "lblOutputLocation"
        Me.lblOutputLocation.Size = New System.Drawing.Size(68, 13)
        Me.lblOutputLocation.TabIndex = 53
        Me.lblOutputLocation.Text = "FTP Location"
        '
        'lblFTPUName
        '
        Me.lblFTPUName.AutoSize = True
        Me.lblFTPUName.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPUName.Location = New System.Drawing.Point(412, 249)
        Me.lblFTPUName.Name = "lblFTPUName"
        Me.lblFTPUName.Size = New System.Drawing.Size(76, 13)
        Me.lblFTPUName.TabIndex = 55
        Me.lblFTPUName.Text = "FTP Username"
        '
        'txtUsername
        '
        Me.txtUsername.AcceptsReturn = False
        Me.txtUsername.AutoCompleteCustomSource = Nothing
        Me.txtUsername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUsername.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUsername.Location = New System.Drawing.Point(414, 265)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.PasswordChar = ""
        Me.txtUsername.ShortCutsEnabled = False
        Me.txtUsername.Size = New System.Drawing.Size(172, 20)
        Me.txtUsername.TabIndex = 54
        Me.txtUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblFTPPassword
        '
        Me.lblFTPPassword.AutoSize = True
        Me.lblFTPPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPPassword.Location = New System.Drawing.Point(587, 249)
        Me.lblFTPPassword.Name = "lblFTPPassword"
        Me.lblFTPPassword.Size = New System.Drawing.Size(74, 13)
        Me.lblFTPPassword.TabIndex = 57
        Me.lblFTPPassword.Text = "FTP Password"
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = False
        Me.txtPassword.AutoCompleteCustomSource = Nothing
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPassword.Location = New System.Drawing.Point(589, 265)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.ShortCutsEnabled = False
        Me.txtPassword.Size = New System.Drawing.Size(171, 20)
        Me.txtPassword.TabIndex = 56
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.ucEmail)
        Me.Panel1.Location = New System.Drawing.Point(414, 318)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(346, 160)
        Me.Panel1.TabIndex = 58
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(412, 304)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 13)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "Email Notification (Upon Processing)"
        '
        'rdoUseFTP
        '
        Me.rdoUseFTP.AutoSize = True
        Me.rdoUseFTP.Checked = True
        Me.rdoUseFTP.Location = New System.Drawing.Point(415, 182)
        Me.rdoUseFTP.Name = "rdoUseFTP"
        Me.rdoUseFTP.Size = New System.Drawing.Size(136, 17)
        Me.rdoUseFTP.TabIndex = 60
        Me.rdoUseFTP.TabStop = True
        Me.rdoUseFTP.Text = "Output to FTP Location"
        Me.rdoUseFTP.UseVisualStyleBackColor = False
        '
        'rdoFileLocation
        '
        Me.rdoFileLocation.AutoSize = True
        Me.rdoFileLocation.Location = New System.Drawing.Point(557, 182)
        Me.rdoFileLocation.Name = "rdoFileLocation"
        Me.rdoFileLocation.Size = New System.Drawing.Size(169, 17)
        Me.rdoFileLocation.TabIndex = 61
        Me.rdoFileLocation.Text = "Output to Server File Location"
        Me.rdoFileLocation.UseVisualStyleBackColor = False
        '
        'lblServerFileMessage
        '
        Me.lblServerFileMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblServerFileMessage.Location = New System.Drawing.Point(414, 242)
        Me.lblServerFileMessage.Name = "lblServerFileMessage"
        Me.lblServerFileMessage.Size = New System.Drawing.Size(345, 62)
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
        Me.pnlTimePicker.Location = New System.Drawing.Point(414, 121)
        Me.pnlTimePicker.Name = "pnlTimePicker"
        Me.pnlTimePicker.Size = New System.Drawing.Size(146, 22)
        Me.pnlTimePicker.TabIndex = 63
        '
        'cmbAMPM
        '
        Me.cmbAMPM.AutoCompleteCustomSource = resources.GetObject("cmbAMPM.AutoCompleteCustomSource")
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
        Me.cmbMinute.AutoCompleteCustomSource = resources.GetObject("cmbMinute.AutoCompleteCustomSource")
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
        Me.cmbHour.AutoCompleteCustomSource = resources.GetObject("cmbHour.AutoCompleteCustomSource")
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
        'rdoOneTime
        '
        Me.rdoOneTime.AutoSize = True
        Me.rdoOneTime.Location = New System.Drawing.Point(173, 54)
        Me.rdoOneTime.Name = "rdoOneTime"
        Me.rdoOneTime.Size = New System.Drawing.Size(124, 17)
        Me.rdoOneTime.TabIndex = 66
        Me.rdoOneTime.Text = "One Time ACH Items"
        Me.rdoOneTime.UseVisualStyleBackColor = False
        '
        'rdoRecurring
        '
        Me.rdoRecurring.AutoSize = True
        Me.rdoRecurring.Checked = True
        Me.rdoRecurring.Location = New System.Drawing.Point(31, 54)
        Me.rdoRecurring.Name = "rdoRecurring"
        Me.rdoRecurring.Size = New System.Drawing.Size(125, 17)
        Me.rdoRecurring.TabIndex = 65
        Me.rdoRecurring.TabStop = True
        Me.rdoRecurring.Text = "Recurring ACH Items"
        Me.rdoRecurring.UseVisualStyleBackColor = False
        '
        'rdoAllOpenCharges
        '
        Me.rdoAllOpenCharges.AutoSize = True
        Me.rdoAllOpenCharges.Checked = True
        Me.rdoAllOpenCharges.Location = New System.Drawing.Point(3, 3)
        Me.rdoAllOpenCharges.Name = "rdoAllOpenCharges"
        Me.rdoAllOpenCharges.Size = New System.Drawing.Size(170, 17)
        Me.rdoAllOpenCharges.TabIndex = 67
        Me.rdoAllOpenCharges.TabStop = True
        Me.rdoAllOpenCharges.Text = "Include All Open ACH Charges"
        Me.rdoAllOpenCharges.UseVisualStyleBackColor = False
        '
        'rdoOnlyPriorCharges
        '
        Me.rdoOnlyPriorCharges.AutoSize = True
        Me.rdoOnlyPriorCharges.Location = New System.Drawing.Point(3, 23)
        Me.rdoOnlyPriorCharges.Name = "rdoOnlyPriorCharges"
        Me.rdoOnlyPriorCharges.Size = New System.Drawing.Size(325, 17)
        Me.rdoOnlyPriorCharges.TabIndex = 68
        Me.rdoOnlyPriorCharges.Text = "Include Only ACH Charges Prior to a Specified Number of Days"
        Me.rdoOnlyPriorCharges.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(30, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(224, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Days Back from File Date to Include Charges:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(28, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(220, 13)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Days From File Date to Make Effective Date:"
        '
        'chkIncludeOnHold
        '
        Me.chkIncludeOnHold.AutoCheck = False
        Me.chkIncludeOnHold.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeOnHold.Location = New System.Drawing.Point(186, 156)
        Me.chkIncludeOnHold.Name = "chkIncludeOnHold"
        Me.chkIncludeOnHold.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeOnHold.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeOnHold.Properties.Caption = "Include On-Hold Accounts"
        Me.chkIncludeOnHold.Size = New System.Drawing.Size(158, 19)
        Me.chkIncludeOnHold.TabIndex = 73
        Me.chkIncludeOnHold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeOnHold.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.nudDaysBackForCharges)
        Me.Panel3.Controls.Add(Me.rdoAllOpenCharges)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.rdoOnlyPriorCharges)
        Me.Panel3.Location = New System.Drawing.Point(28, 71)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(355, 60)
        Me.Panel3.TabIndex = 74
        '
        'nudDaysBackForCharges
        '
        Me.nudDaysBackForCharges.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDaysBackForCharges.Location = New System.Drawing.Point(268, 39)
        Me.nudDaysBackForCharges.Name = "nudDaysBackForCharges"
        Me.nudDaysBackForCharges.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudDaysBackForCharges.Size = New System.Drawing.Size(68, 20)
        Me.nudDaysBackForCharges.TabIndex = 71
        '
        'txtAlternateDesc
        '
        Me.txtAlternateDesc.AcceptsReturn = False
        Me.txtAlternateDesc.AutoCompleteCustomSource = Nothing
        Me.txtAlternateDesc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAlternateDesc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAlternateDesc.Location = New System.Drawing.Point(179, 179)
        Me.txtAlternateDesc.Name = "txtAlternateDesc"
        Me.txtAlternateDesc.PasswordChar = ""
        Me.txtAlternateDesc.ShortCutsEnabled = False
        Me.txtAlternateDesc.Size = New System.Drawing.Size(194, 20)
        Me.txtAlternateDesc.TabIndex = 75
        Me.txtAlternateDesc.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(28, 182)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 13)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "Alternate Payment Description: "
        '
        'nudInterval
        '
        Me.nudInterval.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudInterval.Location = New System.Drawing.Point(518, 121)
        Me.nudInterval.Name = "nudInterval"
        Me.nudInterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudInterval.Size = New System.Drawing.Size(92, 20)
        Me.nudInterval.TabIndex = 77
        '
        'nudEffectiveDateDays
        '
        Me.nudEffectiveDateDays.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEffectiveDateDays.Location = New System.Drawing.Point(254, 134)
        Me.nudEffectiveDateDays.Name = "nudEffectiveDateDays"
        Me.nudEffectiveDateDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudEffectiveDateDays.Size = New System.Drawing.Size(68, 20)
        Me.nudEffectiveDateDays.TabIndex = 78
        '
        'ucEmail
        '
        Me.ucEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucEmail.Location = New System.Drawing.Point(0, 0)
        Me.ucEmail.Name = "ucEmail"
        Me.ucEmail.Size = New System.Drawing.Size(346, 160)
        Me.ucEmail.TabIndex = 0
        '
        'frmACHSchedulerSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 522)
        Me.Controls.Add(Me.nudEffectiveDateDays)
        Me.Controls.Add(Me.txtAlternateDesc)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.chkIncludeOnHold)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.rdoOneTime)
        Me.Controls.Add(Me.rdoRecurring)
        Me.Controls.Add(Me.pnlTimePicker)
        Me.Controls.Add(Me.rdoFileLocation)
        Me.Controls.Add(Me.rdoUseFTP)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblFTPPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblFTPUName)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.lblOutputLocation)
        Me.Controls.Add(Me.txtOutputLocation)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.chkIncludeManual)
        Me.Controls.Add(Me.lblDayOfMonth)
        Me.Controls.Add(Me.cmbDayOfMonth)
        Me.Controls.Add(Me.lblTimeOfDay)
        Me.Controls.Add(Me.lblDayOfWeek)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstSelectedClients)
        Me.Controls.Add(Me.cmbBanks)
        Me.Controls.Add(Me.cmbDayofWeek)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbIntervalType)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblLoc1)
        Me.Controls.Add(Me.lblSecondLoc)
        Me.Controls.Add(Me.lblServerFileMessage)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.nudInterval)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmACHSchedulerSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACH Scheduler Settings"
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayofWeek.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayofWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeManual.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeManual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOutputLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkIncludeOnHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeOnHold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.nudDaysBackForCharges.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAlternateDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEffectiveDateDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbIntervalType As ControlsLib.BMComboBox
    Friend WithEvents cmbDayofWeek As ControlsLib.BMComboBox
    Friend WithEvents cmbBanks As ControlsLib.BMComboBox
    Friend WithEvents lstSelectedClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDayOfWeek As System.Windows.Forms.Label
    Friend WithEvents lblTimeOfDay As System.Windows.Forms.Label
    Friend WithEvents lblDayOfMonth As System.Windows.Forms.Label
    Friend WithEvents cmbDayOfMonth As ControlsLib.BMComboBox
    Friend WithEvents lblLoc1 As System.Windows.Forms.Label
    Friend WithEvents lblSecondLoc As System.Windows.Forms.Label
    Friend WithEvents chkIncludeManual As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents txtOutputLocation As ControlsLib.DJTextBox
    Friend WithEvents lblOutputLocation As System.Windows.Forms.Label
    Friend WithEvents lblFTPUName As System.Windows.Forms.Label
    Friend WithEvents txtUsername As ControlsLib.DJTextBox
    Friend WithEvents lblFTPPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents rdoUseFTP As ControlsLib.BMRadioButton
    Friend WithEvents rdoFileLocation As ControlsLib.BMRadioButton
    Friend WithEvents lblServerFileMessage As Label
    Friend WithEvents pnlTimePicker As Panel
    Friend WithEvents cmbAMPM As ControlsLib.BMComboBox
    Friend WithEvents cmbMinute As ControlsLib.BMComboBox
    Friend WithEvents cmbHour As ControlsLib.BMComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents rdoOneTime As ControlsLib.BMRadioButton
    Friend WithEvents rdoRecurring As ControlsLib.BMRadioButton
    Friend WithEvents rdoAllOpenCharges As ControlsLib.BMRadioButton
    Friend WithEvents rdoOnlyPriorCharges As ControlsLib.BMRadioButton
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents chkIncludeOnHold As ControlsLib.TGCheckBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents txtAlternateDesc As ControlsLib.DJTextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents nudInterval As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents nudDaysBackForCharges As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents nudEffectiveDateDays As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ucEmail As ucEmail
End Class
