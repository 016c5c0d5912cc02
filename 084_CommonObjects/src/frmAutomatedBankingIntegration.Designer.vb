<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutomatedBankingIntegration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutomatedBankingIntegration))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtItemName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ucEmail = New Common_Objects.ucEmail()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.pnlTimePicker = New System.Windows.Forms.Panel()
        Me.cmbAMPM = New ControlsLib.BMComboBox()
        Me.cmbMinute = New ControlsLib.BMComboBox()
        Me.cmbHour = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbBanks = New ControlsLib.BMComboBox()
        Me.chkProcessLockbox = New ControlsLib.TGCheckBox()
        Me.chkUsePriorAccountNumbers = New ControlsLib.TGCheckBox()
        Me.chkUseTodayAsPostingDate = New ControlsLib.TGCheckBox()
        Me.chkUseCustomDescription = New ControlsLib.TGCheckBox()
        Me.txtCustomDescription = New ControlsLib.DJTextBox()
        Me.chkProcessTransactions = New ControlsLib.TGCheckBox()
        Me.chkAlertForNSF = New ControlsLib.TGCheckBox()
        Me.chkAlertForNewStatements = New ControlsLib.TGCheckBox()
        Me.chkAlertIfProcessNotComplete = New ControlsLib.TGCheckBox()
        Me.pnlAuthorizedBank = New System.Windows.Forms.Panel()
        Me.chkProcessChargebacks = New ControlsLib.TGCheckBox()
        Me.chkTALBEROPriorAccountValidation = New ControlsLib.TGCheckBox()
        Me.pnlLockbox = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpConnectLive = New System.Windows.Forms.GroupBox()
        Me.txtConnectLivePassword = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtConnectLiveUsername = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dpAlertIfProcessNotComplete = New ControlsLib.DJTimePicker()
        Me.dpProcessingStartDate = New ControlsLib.BMDatePicker()
        Me.nudInterval = New DevExpress.XtraEditors.SpinEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.txtItemName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTimePicker.SuspendLayout()
        CType(Me.cmbAMPM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayofWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDayofWeek.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessLockbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessLockbox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUsePriorAccountNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUsePriorAccountNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTodayAsPostingDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTodayAsPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCustomDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCustomDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustomDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessTransactions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertForNSF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertForNSF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertForNewStatements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertForNewStatements.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertIfProcessNotComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertIfProcessNotComplete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAuthorizedBank.SuspendLayout()
        CType(Me.chkProcessChargebacks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessChargebacks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTALBEROPriorAccountValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTALBEROPriorAccountValidation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLockbox.SuspendLayout()
        Me.grpConnectLive.SuspendLayout()
        CType(Me.txtConnectLivePassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConnectLiveUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpAlertIfProcessNotComplete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpProcessingStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpProcessingStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpProcessingStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(2, "HelpHS.bmp")
        '
        'txtItemName
        '
        Me.txtItemName.AcceptsReturn = False
        Me.txtItemName.AutoCompleteCustomSource = Nothing
        Me.txtItemName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtItemName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtItemName.Location = New System.Drawing.Point(13, 28)
        Me.txtItemName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.PasswordChar = ""
        Me.txtItemName.ShortCutsEnabled = False
        Me.txtItemName.Size = New System.Drawing.Size(335, 20)
        Me.txtItemName.TabIndex = 112
        Me.txtItemName.TextAlign = System.Windows.Forms.HorizontalAlignment.[Left]
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(10, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 147
        Me.Label2.Text = "Task Name:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(378, 381)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 13)
        Me.Label7.TabIndex = 144
        Me.Label7.Text = "Email Notification (Upon Processing)"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ucEmail)
        Me.Panel1.Location = New System.Drawing.Point(379, 397)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(345, 111)
        Me.Panel1.TabIndex = 143
        '
        'ucEmail
        '
        Me.ucEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucEmail.Location = New System.Drawing.Point(0, 0)
        Me.ucEmail.Name = "ucEmail"
        Me.ucEmail.Size = New System.Drawing.Size(345, 111)
        Me.ucEmail.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 1
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(570, 524)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 126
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
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 0
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(650, 524)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 127
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkActive
        '
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(617, 31)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 115
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'pnlTimePicker
        '
        Me.pnlTimePicker.BackColor = System.Drawing.Color.Transparent
        Me.pnlTimePicker.Controls.Add(Me.cmbAMPM)
        Me.pnlTimePicker.Controls.Add(Me.cmbMinute)
        Me.pnlTimePicker.Controls.Add(Me.cmbHour)
        Me.pnlTimePicker.Controls.Add(Me.Label3)
        Me.pnlTimePicker.Location = New System.Drawing.Point(379, 112)
        Me.pnlTimePicker.Name = "pnlTimePicker"
        Me.pnlTimePicker.Size = New System.Drawing.Size(146, 22)
        Me.pnlTimePicker.TabIndex = 138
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
        'lblDayOfMonth
        '
        Me.lblDayOfMonth.AutoSize = True
        Me.lblDayOfMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfMonth.Location = New System.Drawing.Point(376, 53)
        Me.lblDayOfMonth.Name = "lblDayOfMonth"
        Me.lblDayOfMonth.Size = New System.Drawing.Size(72, 13)
        Me.lblDayOfMonth.TabIndex = 133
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
        Me.cmbDayOfMonth.Location = New System.Drawing.Point(379, 71)
        Me.cmbDayOfMonth.MaxDropDownItems = 7
        Me.cmbDayOfMonth.Name = "cmbDayOfMonth"
        Me.cmbDayOfMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayOfMonth.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbDayOfMonth.Size = New System.Drawing.Size(204, 20)
        Me.cmbDayOfMonth.Sorted = False
        Me.cmbDayOfMonth.TabIndex = 116
        '
        'lblTimeOfDay
        '
        Me.lblTimeOfDay.AutoSize = True
        Me.lblTimeOfDay.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeOfDay.Location = New System.Drawing.Point(376, 95)
        Me.lblTimeOfDay.Name = "lblTimeOfDay"
        Me.lblTimeOfDay.Size = New System.Drawing.Size(64, 13)
        Me.lblTimeOfDay.TabIndex = 132
        Me.lblTimeOfDay.Text = "Time of Day"
        '
        'lblDayOfWeek
        '
        Me.lblDayOfWeek.AutoSize = True
        Me.lblDayOfWeek.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfWeek.Location = New System.Drawing.Point(377, 121)
        Me.lblDayOfWeek.Name = "lblDayOfWeek"
        Me.lblDayOfWeek.Size = New System.Drawing.Size(69, 13)
        Me.lblDayOfWeek.TabIndex = 131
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
        Me.cmbDayofWeek.Location = New System.Drawing.Point(532, 51)
        Me.cmbDayofWeek.MaxDropDownItems = 7
        Me.cmbDayofWeek.Name = "cmbDayofWeek"
        Me.cmbDayofWeek.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayofWeek.Properties.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cmbDayofWeek.Size = New System.Drawing.Size(192, 20)
        Me.cmbDayofWeek.Sorted = False
        Me.cmbDayofWeek.TabIndex = 117
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblInterval.Location = New System.Drawing.Point(480, 96)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(45, 13)
        Me.lblInterval.TabIndex = 130
        Me.lblInterval.Text = "Interval"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(376, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 129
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
        Me.cmbIntervalType.Location = New System.Drawing.Point(379, 29)
        Me.cmbIntervalType.MaxDropDownItems = 7
        Me.cmbIntervalType.Name = "cmbIntervalType"
        Me.cmbIntervalType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIntervalType.Size = New System.Drawing.Size(229, 20)
        Me.cmbIntervalType.Sorted = False
        Me.cmbIntervalType.TabIndex = 114
        '
        'lblLoc1
        '
        Me.lblLoc1.AutoSize = True
        Me.lblLoc1.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc1.Location = New System.Drawing.Point(376, 54)
        Me.lblLoc1.Name = "lblLoc1"
        Me.lblLoc1.Size = New System.Drawing.Size(38, 13)
        Me.lblLoc1.TabIndex = 134
        Me.lblLoc1.Text = "Label3"
        '
        'lblSecondLoc
        '
        Me.lblSecondLoc.AutoSize = True
        Me.lblSecondLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblSecondLoc.Location = New System.Drawing.Point(376, 96)
        Me.lblSecondLoc.Name = "lblSecondLoc"
        Me.lblSecondLoc.Size = New System.Drawing.Size(38, 13)
        Me.lblSecondLoc.TabIndex = 135
        Me.lblSecondLoc.Text = "Label5"
        Me.lblSecondLoc.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 128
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
        Me.cmbBanks.Location = New System.Drawing.Point(13, 71)
        Me.cmbBanks.MaxDropDownItems = 7
        Me.cmbBanks.Name = "cmbBanks"
        Me.cmbBanks.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBanks.Size = New System.Drawing.Size(335, 20)
        Me.cmbBanks.Sorted = False
        Me.cmbBanks.TabIndex = 113
        '
        'chkProcessLockbox
        '
        Me.chkProcessLockbox.AutoCheck = False
        Me.chkProcessLockbox.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkProcessLockbox.EditValue = True
        Me.chkProcessLockbox.Location = New System.Drawing.Point(12, 6)
        Me.chkProcessLockbox.Name = "chkProcessLockbox"
        Me.chkProcessLockbox.Properties.Appearance.Options.UseTextOptions = True
        Me.chkProcessLockbox.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkProcessLockbox.Properties.Caption = "Process Lockbox and ePayments"
        Me.chkProcessLockbox.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkProcessLockbox.Size = New System.Drawing.Size(189, 19)
        Me.chkProcessLockbox.TabIndex = 148
        Me.chkProcessLockbox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkProcessLockbox.UseVisualStyleBackColor = False
        '
        'chkUsePriorAccountNumbers
        '
        Me.chkUsePriorAccountNumbers.AutoCheck = False
        Me.chkUsePriorAccountNumbers.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUsePriorAccountNumbers.EditValue = True
        Me.chkUsePriorAccountNumbers.Location = New System.Drawing.Point(7, 4)
        Me.chkUsePriorAccountNumbers.Name = "chkUsePriorAccountNumbers"
        Me.chkUsePriorAccountNumbers.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUsePriorAccountNumbers.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUsePriorAccountNumbers.Properties.Caption = "Use prior account numbers when matching"
        Me.chkUsePriorAccountNumbers.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUsePriorAccountNumbers.Size = New System.Drawing.Size(248, 19)
        Me.chkUsePriorAccountNumbers.TabIndex = 149
        Me.chkUsePriorAccountNumbers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUsePriorAccountNumbers.UseVisualStyleBackColor = False
        '
        'chkUseTodayAsPostingDate
        '
        Me.chkUseTodayAsPostingDate.AutoCheck = False
        Me.chkUseTodayAsPostingDate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseTodayAsPostingDate.Location = New System.Drawing.Point(7, 27)
        Me.chkUseTodayAsPostingDate.Name = "chkUseTodayAsPostingDate"
        Me.chkUseTodayAsPostingDate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseTodayAsPostingDate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseTodayAsPostingDate.Properties.Caption = "Use Today as posting date"
        Me.chkUseTodayAsPostingDate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseTodayAsPostingDate.Size = New System.Drawing.Size(160, 19)
        Me.chkUseTodayAsPostingDate.TabIndex = 150
        Me.chkUseTodayAsPostingDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseTodayAsPostingDate.UseVisualStyleBackColor = False
        '
        'chkUseCustomDescription
        '
        Me.chkUseCustomDescription.AutoCheck = False
        Me.chkUseCustomDescription.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCustomDescription.Location = New System.Drawing.Point(7, 50)
        Me.chkUseCustomDescription.Name = "chkUseCustomDescription"
        Me.chkUseCustomDescription.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseCustomDescription.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCustomDescription.Properties.Caption = "Use custom description:"
        Me.chkUseCustomDescription.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCustomDescription.Size = New System.Drawing.Size(149, 19)
        Me.chkUseCustomDescription.TabIndex = 151
        Me.chkUseCustomDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCustomDescription.UseVisualStyleBackColor = False
        '
        'txtCustomDescription
        '
        Me.txtCustomDescription.AcceptsReturn = False
        Me.txtCustomDescription.AutoCompleteCustomSource = Nothing
        Me.txtCustomDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCustomDescription.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCustomDescription.Enabled = False
        Me.txtCustomDescription.Location = New System.Drawing.Point(27, 73)
        Me.txtCustomDescription.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCustomDescription.Name = "txtCustomDescription"
        Me.txtCustomDescription.PasswordChar = ""
        Me.txtCustomDescription.ShortCutsEnabled = False
        Me.txtCustomDescription.Size = New System.Drawing.Size(283, 20)
        Me.txtCustomDescription.TabIndex = 152
        Me.txtCustomDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkProcessTransactions
        '
        Me.chkProcessTransactions.AutoCheck = False
        Me.chkProcessTransactions.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkProcessTransactions.Location = New System.Drawing.Point(12, 140)
        Me.chkProcessTransactions.Name = "chkProcessTransactions"
        Me.chkProcessTransactions.Properties.Appearance.Options.UseTextOptions = True
        Me.chkProcessTransactions.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkProcessTransactions.Properties.Caption = "Process all transactions (for auto-rec and other purposes)"
        Me.chkProcessTransactions.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkProcessTransactions.Size = New System.Drawing.Size(320, 19)
        Me.chkProcessTransactions.TabIndex = 153
        Me.chkProcessTransactions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkProcessTransactions.UseVisualStyleBackColor = False
        '
        'chkAlertForNSF
        '
        Me.chkAlertForNSF.AutoCheck = False
        Me.chkAlertForNSF.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlertForNSF.Enabled = False
        Me.chkAlertForNSF.Location = New System.Drawing.Point(33, 163)
        Me.chkAlertForNSF.Name = "chkAlertForNSF"
        Me.chkAlertForNSF.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAlertForNSF.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlertForNSF.Properties.Caption = "Generate alert if returned item (e.g. NSF) is received"
        Me.chkAlertForNSF.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlertForNSF.Size = New System.Drawing.Size(289, 19)
        Me.chkAlertForNSF.TabIndex = 154
        Me.chkAlertForNSF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlertForNSF.UseVisualStyleBackColor = False
        Me.chkAlertForNSF.Visible = False
        '
        'chkAlertForNewStatements
        '
        Me.chkAlertForNewStatements.AutoCheck = False
        Me.chkAlertForNewStatements.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlertForNewStatements.EditValue = True
        Me.chkAlertForNewStatements.Location = New System.Drawing.Point(12, 216)
        Me.chkAlertForNewStatements.Name = "chkAlertForNewStatements"
        Me.chkAlertForNewStatements.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAlertForNewStatements.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlertForNewStatements.Properties.Caption = "Generate alert if new bank statements are available"
        Me.chkAlertForNewStatements.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlertForNewStatements.Size = New System.Drawing.Size(289, 19)
        Me.chkAlertForNewStatements.TabIndex = 155
        Me.chkAlertForNewStatements.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlertForNewStatements.UseVisualStyleBackColor = False
        '
        'chkAlertIfProcessNotComplete
        '
        Me.chkAlertIfProcessNotComplete.AutoCheck = False
        Me.chkAlertIfProcessNotComplete.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlertIfProcessNotComplete.EditValue = True
        Me.chkAlertIfProcessNotComplete.Location = New System.Drawing.Point(381, 185)
        Me.chkAlertIfProcessNotComplete.Name = "chkAlertIfProcessNotComplete"
        Me.chkAlertIfProcessNotComplete.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAlertIfProcessNotComplete.Properties.Appearance.Options.UseBackColor = True
        Me.chkAlertIfProcessNotComplete.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAlertIfProcessNotComplete.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlertIfProcessNotComplete.Properties.Caption = "Send alert if process hasn't completed by:"
        Me.chkAlertIfProcessNotComplete.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlertIfProcessNotComplete.Size = New System.Drawing.Size(240, 19)
        Me.chkAlertIfProcessNotComplete.TabIndex = 156
        Me.chkAlertIfProcessNotComplete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlertIfProcessNotComplete.UseVisualStyleBackColor = False
        '
        'pnlAuthorizedBank
        '
        Me.pnlAuthorizedBank.BackColor = System.Drawing.Color.Transparent
        Me.pnlAuthorizedBank.Controls.Add(Me.chkProcessChargebacks)
        Me.pnlAuthorizedBank.Controls.Add(Me.chkTALBEROPriorAccountValidation)
        Me.pnlAuthorizedBank.Controls.Add(Me.pnlLockbox)
        Me.pnlAuthorizedBank.Controls.Add(Me.chkAlertForNewStatements)
        Me.pnlAuthorizedBank.Controls.Add(Me.chkAlertForNSF)
        Me.pnlAuthorizedBank.Controls.Add(Me.chkProcessTransactions)
        Me.pnlAuthorizedBank.Controls.Add(Me.chkProcessLockbox)
        Me.pnlAuthorizedBank.Location = New System.Drawing.Point(12, 134)
        Me.pnlAuthorizedBank.Name = "pnlAuthorizedBank"
        Me.pnlAuthorizedBank.Size = New System.Drawing.Size(347, 274)
        Me.pnlAuthorizedBank.TabIndex = 158
        '
        'chkProcessChargebacks
        '
        Me.chkProcessChargebacks.AutoCheck = False
        Me.chkProcessChargebacks.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkProcessChargebacks.Location = New System.Drawing.Point(12, 241)
        Me.chkProcessChargebacks.Name = "chkProcessChargebacks"
        Me.chkProcessChargebacks.Properties.Appearance.Options.UseTextOptions = True
        Me.chkProcessChargebacks.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkProcessChargebacks.Properties.Caption = "Create Alerts for Chargebacks"
        Me.chkProcessChargebacks.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkProcessChargebacks.Size = New System.Drawing.Size(229, 19)
        Me.chkProcessChargebacks.TabIndex = 166
        Me.chkProcessChargebacks.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkProcessChargebacks.UseVisualStyleBackColor = False
        '
        'chkTALBEROPriorAccountValidation
        '
        Me.chkTALBEROPriorAccountValidation.AutoCheck = False
        Me.chkTALBEROPriorAccountValidation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTALBEROPriorAccountValidation.Location = New System.Drawing.Point(12, 188)
        Me.chkTALBEROPriorAccountValidation.Name = "chkTALBEROPriorAccountValidation"
        Me.chkTALBEROPriorAccountValidation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTALBEROPriorAccountValidation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTALBEROPriorAccountValidation.Properties.Caption = "Output Prior Account Numbers with Automated Validation"
        Me.chkTALBEROPriorAccountValidation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTALBEROPriorAccountValidation.Size = New System.Drawing.Size(310, 19)
        Me.chkTALBEROPriorAccountValidation.TabIndex = 157
        Me.chkTALBEROPriorAccountValidation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTALBEROPriorAccountValidation.UseVisualStyleBackColor = False
        Me.chkTALBEROPriorAccountValidation.Visible = False
        '
        'pnlLockbox
        '
        Me.pnlLockbox.Controls.Add(Me.txtCustomDescription)
        Me.pnlLockbox.Controls.Add(Me.chkUseCustomDescription)
        Me.pnlLockbox.Controls.Add(Me.chkUseTodayAsPostingDate)
        Me.pnlLockbox.Controls.Add(Me.chkUsePriorAccountNumbers)
        Me.pnlLockbox.Location = New System.Drawing.Point(26, 25)
        Me.pnlLockbox.Name = "pnlLockbox"
        Me.pnlLockbox.Size = New System.Drawing.Size(320, 104)
        Me.pnlLockbox.TabIndex = 156
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(376, 158)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 159
        Me.Label5.Text = "Processing Start Date:"
        '
        'grpConnectLive
        '
        Me.grpConnectLive.BackColor = System.Drawing.Color.Transparent
        Me.grpConnectLive.Controls.Add(Me.txtConnectLivePassword)
        Me.grpConnectLive.Controls.Add(Me.Label8)
        Me.grpConnectLive.Controls.Add(Me.txtConnectLiveUsername)
        Me.grpConnectLive.Controls.Add(Me.Label6)
        Me.grpConnectLive.Location = New System.Drawing.Point(13, 414)
        Me.grpConnectLive.Name = "grpConnectLive"
        Me.grpConnectLive.Size = New System.Drawing.Size(300, 94)
        Me.grpConnectLive.TabIndex = 161
        Me.grpConnectLive.TabStop = False
        Me.grpConnectLive.Text = "ConnectLive! Credentials"
        Me.grpConnectLive.Visible = False
        '
        'txtConnectLivePassword
        '
        Me.txtConnectLivePassword.AcceptsReturn = False
        Me.txtConnectLivePassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectLivePassword.AutoCompleteCustomSource = Nothing
        Me.txtConnectLivePassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtConnectLivePassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtConnectLivePassword.Location = New System.Drawing.Point(87, 51)
        Me.txtConnectLivePassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtConnectLivePassword.Name = "txtConnectLivePassword"
        Me.txtConnectLivePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConnectLivePassword.Properties.UseSystemPasswordChar = True
        Me.txtConnectLivePassword.ShortCutsEnabled = False
        Me.txtConnectLivePassword.Size = New System.Drawing.Size(192, 20)
        Me.txtConnectLivePassword.TabIndex = 3
        Me.txtConnectLivePassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Password:"
        '
        'txtConnectLiveUsername
        '
        Me.txtConnectLiveUsername.AcceptsReturn = False
        Me.txtConnectLiveUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectLiveUsername.AutoCompleteCustomSource = Nothing
        Me.txtConnectLiveUsername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtConnectLiveUsername.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtConnectLiveUsername.Location = New System.Drawing.Point(87, 25)
        Me.txtConnectLiveUsername.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtConnectLiveUsername.Name = "txtConnectLiveUsername"
        Me.txtConnectLiveUsername.PasswordChar = ""
        Me.txtConnectLiveUsername.ShortCutsEnabled = False
        Me.txtConnectLiveUsername.Size = New System.Drawing.Size(192, 20)
        Me.txtConnectLiveUsername.TabIndex = 1
        Me.txtConnectLiveUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Username:"
        '
        'dpAlertIfProcessNotComplete
        '
        Me.dpAlertIfProcessNotComplete.CustomFormat = "h:mm tt"
        Me.dpAlertIfProcessNotComplete.EditValue = New Date(2016, 9, 26, 0, 0, 0, 0)
        Me.dpAlertIfProcessNotComplete.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpAlertIfProcessNotComplete.Location = New System.Drawing.Point(624, 184)
        Me.dpAlertIfProcessNotComplete.Name = "dpAlertIfProcessNotComplete"
        Me.dpAlertIfProcessNotComplete.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpAlertIfProcessNotComplete.Properties.DisplayFormat.FormatString = "h:mm tt"
        Me.dpAlertIfProcessNotComplete.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpAlertIfProcessNotComplete.Properties.EditFormat.FormatString = "h:mm tt"
        Me.dpAlertIfProcessNotComplete.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dpAlertIfProcessNotComplete.ShowUpDown = False
        Me.dpAlertIfProcessNotComplete.Size = New System.Drawing.Size(77, 20)
        Me.dpAlertIfProcessNotComplete.TabIndex = 162
        Me.dpAlertIfProcessNotComplete.Value = New Date(2016, 9, 26, 0, 0, 0, 0)
        '
        'dpProcessingStartDate
        '
        Me.dpProcessingStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpProcessingStartDate.Checked = False
        Me.dpProcessingStartDate.CustomFormat = "d"
        Me.dpProcessingStartDate.DisplayWhenDisabled = False
        Me.dpProcessingStartDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpProcessingStartDate.Format = Nothing
        Me.dpProcessingStartDate.Location = New System.Drawing.Point(501, 155)
        Me.dpProcessingStartDate.Name = "dpProcessingStartDate"
        Me.dpProcessingStartDate.OverrideParentEnabledCheck = False
        Me.dpProcessingStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpProcessingStartDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpProcessingStartDate.Properties.NullText = " "
        Me.dpProcessingStartDate.ShowCheckBox = False
        Me.dpProcessingStartDate.Size = New System.Drawing.Size(107, 20)
        Me.dpProcessingStartDate.TabIndex = 163
        Me.dpProcessingStartDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'nudInterval
        '
        Me.nudInterval.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudInterval.Location = New System.Drawing.Point(483, 112)
        Me.nudInterval.Name = "nudInterval"
        Me.nudInterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudInterval.Size = New System.Drawing.Size(92, 20)
        Me.nudInterval.TabIndex = 164
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(336, 34)
        Me.Label9.TabIndex = 165
        Me.Label9.Text = "Optional items may or may not be available depending upon the type of banking int" & _
    "egration."
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Email"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 57
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'frmAutomatedBankingIntegration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(735, 565)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.dpProcessingStartDate)
        Me.Controls.Add(Me.dpAlertIfProcessNotComplete)
        Me.Controls.Add(Me.grpConnectLive)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.pnlAuthorizedBank)
        Me.Controls.Add(Me.chkAlertIfProcessNotComplete)
        Me.Controls.Add(Me.txtItemName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.pnlTimePicker)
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
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbBanks)
        Me.Controls.Add(Me.nudInterval)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAutomatedBankingIntegration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Automated Banking Integration"
        CType(Me.txtItemName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTimePicker.ResumeLayout(False)
        Me.pnlTimePicker.PerformLayout()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAMPM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayOfMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayofWeek.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDayofWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIntervalType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessLockbox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessLockbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUsePriorAccountNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUsePriorAccountNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTodayAsPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTodayAsPostingDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCustomDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCustomDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustomDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessTransactions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessTransactions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertForNSF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertForNSF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertForNewStatements.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertForNewStatements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertIfProcessNotComplete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertIfProcessNotComplete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAuthorizedBank.ResumeLayout(False)
        CType(Me.chkProcessChargebacks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessChargebacks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTALBEROPriorAccountValidation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTALBEROPriorAccountValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLockbox.ResumeLayout(False)
        Me.grpConnectLive.ResumeLayout(False)
        Me.grpConnectLive.PerformLayout()
        CType(Me.txtConnectLivePassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConnectLiveUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpAlertIfProcessNotComplete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpProcessingStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpProcessingStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpProcessingStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtItemName As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents pnlTimePicker As System.Windows.Forms.Panel
    Friend WithEvents cmbAMPM As ControlsLib.BMComboBox
    Friend WithEvents cmbMinute As ControlsLib.BMComboBox
    Friend WithEvents cmbHour As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDayOfMonth As System.Windows.Forms.Label
    Friend WithEvents cmbDayOfMonth As ControlsLib.BMComboBox
    Friend WithEvents lblTimeOfDay As System.Windows.Forms.Label
    Friend WithEvents lblDayOfWeek As System.Windows.Forms.Label
    Friend WithEvents cmbDayofWeek As ControlsLib.BMComboBox
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbIntervalType As ControlsLib.BMComboBox
    Friend WithEvents lblLoc1 As System.Windows.Forms.Label
    Friend WithEvents lblSecondLoc As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbBanks As ControlsLib.BMComboBox
    Friend WithEvents chkProcessLockbox As ControlsLib.TGCheckBox
    Friend WithEvents chkUsePriorAccountNumbers As ControlsLib.TGCheckBox
    Friend WithEvents chkUseTodayAsPostingDate As ControlsLib.TGCheckBox
    Friend WithEvents chkUseCustomDescription As ControlsLib.TGCheckBox
    Friend WithEvents txtCustomDescription As ControlsLib.DJTextBox
    Friend WithEvents chkProcessTransactions As ControlsLib.TGCheckBox
    Friend WithEvents chkAlertForNSF As ControlsLib.TGCheckBox
    Friend WithEvents chkAlertForNewStatements As ControlsLib.TGCheckBox
    Friend WithEvents chkAlertIfProcessNotComplete As ControlsLib.TGCheckBox
    Friend WithEvents pnlAuthorizedBank As System.Windows.Forms.Panel
    Friend WithEvents pnlLockbox As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpConnectLive As System.Windows.Forms.GroupBox
    Friend WithEvents txtConnectLivePassword As ControlsLib.DJTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtConnectLiveUsername As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dpAlertIfProcessNotComplete As ControlsLib.DJTimePicker
    Friend WithEvents dpProcessingStartDate As ControlsLib.BMDatePicker

    Friend WithEvents ucEmail As Common_Objects.ucEmail
    Friend WithEvents nudInterval As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label9 As Label
    Friend WithEvents chkTALBEROPriorAccountValidation As ControlsLib.TGCheckBox
    Friend WithEvents chkProcessChargebacks As ControlsLib.TGCheckBox
End Class
