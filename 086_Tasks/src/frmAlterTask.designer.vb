Partial Class frmAlterTask
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlterTask))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New DevExpress.XtraEditors.TextEdit()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.chkAllDay = New DevExpress.XtraEditors.CheckEdit()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.grpTimes = New DevExpress.XtraEditors.GroupControl()
        Me.pnlTimes = New System.Windows.Forms.Panel()
        Me.pnlEndTimes = New System.Windows.Forms.Panel()
        Me.pnlStartTimes = New System.Windows.Forms.Panel()
        Me.chkUntilComplete = New DevExpress.XtraEditors.CheckEdit()
        Me.grpInfo = New DevExpress.XtraEditors.GroupControl()
        Me.grpRecurring = New DevExpress.XtraEditors.GroupControl()
        Me.lblLine = New System.Windows.Forms.Label()
        Me.pnlBasic = New System.Windows.Forms.Panel()
        Me.chkSaturday = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFriday = New DevExpress.XtraEditors.CheckEdit()
        Me.chkThursday = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWednesday = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTuesday = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMonday = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSunday = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoCustom = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoEveryDay = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoWeekdays = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlAdvanced = New System.Windows.Forms.Panel()
        Me.rdoLastWeekday = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoLastDay = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoFirstWeekday = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoFirstDay = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoToday = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlRepeating = New System.Windows.Forms.Panel()
        Me.rdoSemiAnnually = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoYearly = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoMonthly = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoQuarterly = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoBasic = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRecurring = New DevExpress.XtraEditors.CheckEdit()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cboStatuses = New ControlsLib.BMComboBox()
        Me.txtBody = New ControlsLib.BMMultiLineTextBox()
        Me.cboTypes = New ControlsLib.BMComboBox()
        Me.dtpEnd = New ControlsLib.BMDatePicker()
        Me.cboEndHour = New ControlsLib.BMComboBox()
        Me.cboEndAMPM = New ControlsLib.BMComboBox()
        Me.cboEndMinutes = New ControlsLib.BMComboBox()
        Me.dtpStart = New ControlsLib.BMDatePicker()
        Me.cboStartHour = New ControlsLib.BMComboBox()
        Me.cboStartMinutes = New ControlsLib.BMComboBox()
        Me.cboStartAMPM = New ControlsLib.BMComboBox()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBody.SuspendLayout()
        CType(Me.chkAllDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTimes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTimes.SuspendLayout()
        Me.pnlTimes.SuspendLayout()
        Me.pnlEndTimes.SuspendLayout()
        Me.pnlStartTimes.SuspendLayout()
        CType(Me.chkUntilComplete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfo.SuspendLayout()
        CType(Me.grpRecurring, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRecurring.SuspendLayout()
        Me.pnlBasic.SuspendLayout()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoCustom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoEveryDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoWeekdays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdvanced.SuspendLayout()
        CType(Me.rdoLastWeekday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoLastDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoFirstWeekday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoFirstDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoToday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRepeating.SuspendLayout()
        CType(Me.rdoSemiAnnually.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoYearly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoMonthly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoQuarterly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoBasic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatuses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBody.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEndHour.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEndAMPM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEndMinutes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartHour.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartMinutes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStartAMPM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(6, 22)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(31, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.Location = New System.Drawing.Point(6, 38)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(204, 20)
        Me.txtTitle.TabIndex = 0
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(6, 62)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(35, 13)
        Me.lblType.TabIndex = 3
        Me.lblType.Text = "Type:"
        '
        'lblBody
        '
        Me.lblBody.AutoSize = True
        Me.lblBody.Location = New System.Drawing.Point(6, 102)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(35, 13)
        Me.lblBody.TabIndex = 4
        Me.lblBody.Text = "Body:"
        '
        'pnlBody
        '
        Me.pnlBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBody.Controls.Add(Me.txtBody)
        Me.pnlBody.Location = New System.Drawing.Point(6, 118)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(204, 204)
        Me.pnlBody.TabIndex = 2
        '
        'chkAllDay
        '
        Me.chkAllDay.Location = New System.Drawing.Point(9, 20)
        Me.chkAllDay.Name = "chkAllDay"
        Me.chkAllDay.Properties.Caption = "All Day"
        Me.chkAllDay.Size = New System.Drawing.Size(59, 19)
        Me.chkAllDay.TabIndex = 0
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.Location = New System.Drawing.Point(3, 0)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(60, 13)
        Me.lblStartTime.TabIndex = 8
        Me.lblStartTime.Text = "Start Time:"
        '
        'lblEndTime
        '
        Me.lblEndTime.AutoSize = True
        Me.lblEndTime.Location = New System.Drawing.Point(3, 0)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(54, 13)
        Me.lblEndTime.TabIndex = 9
        Me.lblEndTime.Text = "End Time:"
        '
        'grpTimes
        '
        Me.grpTimes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTimes.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpTimes.Appearance.Options.UseBackColor = True
        Me.grpTimes.Controls.Add(Me.pnlTimes)
        Me.grpTimes.Controls.Add(Me.chkUntilComplete)
        Me.grpTimes.Controls.Add(Me.chkAllDay)
        Me.grpTimes.Location = New System.Drawing.Point(234, 12)
        Me.grpTimes.Name = "grpTimes"
        Me.grpTimes.Size = New System.Drawing.Size(347, 110)
        Me.grpTimes.TabIndex = 1
        Me.grpTimes.Text = "Times"
        '
        'pnlTimes
        '
        Me.pnlTimes.Controls.Add(Me.pnlEndTimes)
        Me.pnlTimes.Controls.Add(Me.pnlStartTimes)
        Me.pnlTimes.Location = New System.Drawing.Point(6, 40)
        Me.pnlTimes.Name = "pnlTimes"
        Me.pnlTimes.Size = New System.Drawing.Size(335, 75)
        Me.pnlTimes.TabIndex = 2
        '
        'pnlEndTimes
        '
        Me.pnlEndTimes.Controls.Add(Me.lblEndTime)
        Me.pnlEndTimes.Controls.Add(Me.dtpEnd)
        Me.pnlEndTimes.Controls.Add(Me.cboEndHour)
        Me.pnlEndTimes.Controls.Add(Me.cboEndAMPM)
        Me.pnlEndTimes.Controls.Add(Me.cboEndMinutes)
        Me.pnlEndTimes.Location = New System.Drawing.Point(169, 4)
        Me.pnlEndTimes.Name = "pnlEndTimes"
        Me.pnlEndTimes.Size = New System.Drawing.Size(160, 67)
        Me.pnlEndTimes.TabIndex = 1
        '
        'pnlStartTimes
        '
        Me.pnlStartTimes.Controls.Add(Me.dtpStart)
        Me.pnlStartTimes.Controls.Add(Me.lblStartTime)
        Me.pnlStartTimes.Controls.Add(Me.cboStartHour)
        Me.pnlStartTimes.Controls.Add(Me.cboStartMinutes)
        Me.pnlStartTimes.Controls.Add(Me.cboStartAMPM)
        Me.pnlStartTimes.Location = New System.Drawing.Point(3, 3)
        Me.pnlStartTimes.Name = "pnlStartTimes"
        Me.pnlStartTimes.Size = New System.Drawing.Size(160, 67)
        Me.pnlStartTimes.TabIndex = 0
        '
        'chkUntilComplete
        '
        Me.chkUntilComplete.Location = New System.Drawing.Point(76, 20)
        Me.chkUntilComplete.Name = "chkUntilComplete"
        Me.chkUntilComplete.Properties.Caption = "Until Complete"
        Me.chkUntilComplete.Size = New System.Drawing.Size(95, 19)
        Me.chkUntilComplete.TabIndex = 1
        '
        'grpInfo
        '
        Me.grpInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInfo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpInfo.Appearance.Options.UseBackColor = True
        Me.grpInfo.Controls.Add(Me.lblTitle)
        Me.grpInfo.Controls.Add(Me.txtTitle)
        Me.grpInfo.Controls.Add(Me.pnlBody)
        Me.grpInfo.Controls.Add(Me.cboTypes)
        Me.grpInfo.Controls.Add(Me.lblBody)
        Me.grpInfo.Controls.Add(Me.lblType)
        Me.grpInfo.Location = New System.Drawing.Point(12, 12)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(216, 327)
        Me.grpInfo.TabIndex = 0
        Me.grpInfo.Text = "Task Info"
        '
        'grpRecurring
        '
        Me.grpRecurring.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRecurring.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpRecurring.Appearance.Options.UseBackColor = True
        Me.grpRecurring.Controls.Add(Me.lblLine)
        Me.grpRecurring.Controls.Add(Me.pnlBasic)
        Me.grpRecurring.Controls.Add(Me.pnlAdvanced)
        Me.grpRecurring.Controls.Add(Me.pnlRepeating)
        Me.grpRecurring.Controls.Add(Me.chkRecurring)
        Me.grpRecurring.Location = New System.Drawing.Point(234, 128)
        Me.grpRecurring.Name = "grpRecurring"
        Me.grpRecurring.Size = New System.Drawing.Size(348, 211)
        Me.grpRecurring.TabIndex = 2
        Me.grpRecurring.Text = "Repeat Settings"
        '
        'lblLine
        '
        Me.lblLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLine.Location = New System.Drawing.Point(115, 24)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(2, 183)
        Me.lblLine.TabIndex = 19
        '
        'pnlBasic
        '
        Me.pnlBasic.Controls.Add(Me.chkSaturday)
        Me.pnlBasic.Controls.Add(Me.chkFriday)
        Me.pnlBasic.Controls.Add(Me.chkThursday)
        Me.pnlBasic.Controls.Add(Me.chkWednesday)
        Me.pnlBasic.Controls.Add(Me.chkTuesday)
        Me.pnlBasic.Controls.Add(Me.chkMonday)
        Me.pnlBasic.Controls.Add(Me.chkSunday)
        Me.pnlBasic.Controls.Add(Me.rdoCustom)
        Me.pnlBasic.Controls.Add(Me.rdoEveryDay)
        Me.pnlBasic.Controls.Add(Me.rdoWeekdays)
        Me.pnlBasic.Enabled = False
        Me.pnlBasic.Location = New System.Drawing.Point(119, 38)
        Me.pnlBasic.Name = "pnlBasic"
        Me.pnlBasic.Size = New System.Drawing.Size(222, 163)
        Me.pnlBasic.TabIndex = 2
        Me.pnlBasic.Visible = False
        '
        'chkSaturday
        '
        Me.chkSaturday.Enabled = False
        Me.chkSaturday.Location = New System.Drawing.Point(112, 136)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Properties.Caption = "Saturday"
        Me.chkSaturday.Size = New System.Drawing.Size(70, 19)
        Me.chkSaturday.TabIndex = 9
        '
        'chkFriday
        '
        Me.chkFriday.Enabled = False
        Me.chkFriday.Location = New System.Drawing.Point(112, 116)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Properties.Caption = "Friday"
        Me.chkFriday.Size = New System.Drawing.Size(56, 19)
        Me.chkFriday.TabIndex = 8
        '
        'chkThursday
        '
        Me.chkThursday.Enabled = False
        Me.chkThursday.Location = New System.Drawing.Point(112, 93)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Properties.Caption = "Thursday"
        Me.chkThursday.Size = New System.Drawing.Size(71, 19)
        Me.chkThursday.TabIndex = 7
        '
        'chkWednesday
        '
        Me.chkWednesday.Enabled = False
        Me.chkWednesday.Location = New System.Drawing.Point(112, 70)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Properties.Caption = "Wednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(83, 19)
        Me.chkWednesday.TabIndex = 6
        '
        'chkTuesday
        '
        Me.chkTuesday.Enabled = False
        Me.chkTuesday.Location = New System.Drawing.Point(112, 47)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Properties.Caption = "Tuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(67, 19)
        Me.chkTuesday.TabIndex = 5
        '
        'chkMonday
        '
        Me.chkMonday.Enabled = False
        Me.chkMonday.Location = New System.Drawing.Point(112, 24)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Properties.Caption = "Monday"
        Me.chkMonday.Size = New System.Drawing.Size(64, 19)
        Me.chkMonday.TabIndex = 4
        '
        'chkSunday
        '
        Me.chkSunday.Enabled = False
        Me.chkSunday.Location = New System.Drawing.Point(112, 4)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Properties.Caption = "Sunday"
        Me.chkSunday.Size = New System.Drawing.Size(62, 19)
        Me.chkSunday.TabIndex = 3
        '
        'rdoCustom
        '
        Me.rdoCustom.Location = New System.Drawing.Point(29, 93)
        Me.rdoCustom.Name = "rdoCustom"
        Me.rdoCustom.Properties.Caption = "Custom"
        Me.rdoCustom.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoCustom.Properties.RadioGroupIndex = 1
        Me.rdoCustom.Size = New System.Drawing.Size(61, 19)
        Me.rdoCustom.TabIndex = 2
        Me.rdoCustom.TabStop = False
        '
        'rdoEveryDay
        '
        Me.rdoEveryDay.Location = New System.Drawing.Point(29, 70)
        Me.rdoEveryDay.Name = "rdoEveryDay"
        Me.rdoEveryDay.Properties.Caption = "Every Day"
        Me.rdoEveryDay.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoEveryDay.Properties.RadioGroupIndex = 1
        Me.rdoEveryDay.Size = New System.Drawing.Size(75, 19)
        Me.rdoEveryDay.TabIndex = 1
        Me.rdoEveryDay.TabStop = False
        '
        'rdoWeekdays
        '
        Me.rdoWeekdays.EditValue = True
        Me.rdoWeekdays.Location = New System.Drawing.Point(29, 47)
        Me.rdoWeekdays.Name = "rdoWeekdays"
        Me.rdoWeekdays.Properties.Caption = "Weekdays"
        Me.rdoWeekdays.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoWeekdays.Properties.RadioGroupIndex = 1
        Me.rdoWeekdays.Size = New System.Drawing.Size(75, 19)
        Me.rdoWeekdays.TabIndex = 0
        '
        'pnlAdvanced
        '
        Me.pnlAdvanced.Controls.Add(Me.rdoLastWeekday)
        Me.pnlAdvanced.Controls.Add(Me.rdoLastDay)
        Me.pnlAdvanced.Controls.Add(Me.rdoFirstWeekday)
        Me.pnlAdvanced.Controls.Add(Me.rdoFirstDay)
        Me.pnlAdvanced.Controls.Add(Me.rdoToday)
        Me.pnlAdvanced.Enabled = False
        Me.pnlAdvanced.Location = New System.Drawing.Point(119, 38)
        Me.pnlAdvanced.Name = "pnlAdvanced"
        Me.pnlAdvanced.Size = New System.Drawing.Size(223, 157)
        Me.pnlAdvanced.TabIndex = 17
        Me.pnlAdvanced.Visible = False
        '
        'rdoLastWeekday
        '
        Me.rdoLastWeekday.Location = New System.Drawing.Point(61, 116)
        Me.rdoLastWeekday.Name = "rdoLastWeekday"
        Me.rdoLastWeekday.Properties.Caption = "Last Weekday"
        Me.rdoLastWeekday.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoLastWeekday.Properties.RadioGroupIndex = 2
        Me.rdoLastWeekday.Size = New System.Drawing.Size(93, 19)
        Me.rdoLastWeekday.TabIndex = 4
        Me.rdoLastWeekday.TabStop = False
        '
        'rdoLastDay
        '
        Me.rdoLastDay.Location = New System.Drawing.Point(61, 93)
        Me.rdoLastDay.Name = "rdoLastDay"
        Me.rdoLastDay.Properties.Caption = "Last Day"
        Me.rdoLastDay.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoLastDay.Properties.RadioGroupIndex = 2
        Me.rdoLastDay.Size = New System.Drawing.Size(67, 19)
        Me.rdoLastDay.TabIndex = 3
        Me.rdoLastDay.TabStop = False
        '
        'rdoFirstWeekday
        '
        Me.rdoFirstWeekday.Location = New System.Drawing.Point(61, 70)
        Me.rdoFirstWeekday.Name = "rdoFirstWeekday"
        Me.rdoFirstWeekday.Properties.Caption = "First Weekday"
        Me.rdoFirstWeekday.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoFirstWeekday.Properties.RadioGroupIndex = 2
        Me.rdoFirstWeekday.Size = New System.Drawing.Size(94, 19)
        Me.rdoFirstWeekday.TabIndex = 2
        Me.rdoFirstWeekday.TabStop = False
        '
        'rdoFirstDay
        '
        Me.rdoFirstDay.Location = New System.Drawing.Point(61, 47)
        Me.rdoFirstDay.Name = "rdoFirstDay"
        Me.rdoFirstDay.Properties.Caption = "First Day"
        Me.rdoFirstDay.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoFirstDay.Properties.RadioGroupIndex = 2
        Me.rdoFirstDay.Size = New System.Drawing.Size(68, 19)
        Me.rdoFirstDay.TabIndex = 1
        Me.rdoFirstDay.TabStop = False
        '
        'rdoToday
        '
        Me.rdoToday.EditValue = True
        Me.rdoToday.Location = New System.Drawing.Point(61, 24)
        Me.rdoToday.Name = "rdoToday"
        Me.rdoToday.Properties.Caption = "Start Date"
        Me.rdoToday.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoToday.Properties.RadioGroupIndex = 2
        Me.rdoToday.Size = New System.Drawing.Size(75, 19)
        Me.rdoToday.TabIndex = 0
        '
        'pnlRepeating
        '
        Me.pnlRepeating.Controls.Add(Me.rdoSemiAnnually)
        Me.pnlRepeating.Controls.Add(Me.rdoYearly)
        Me.pnlRepeating.Controls.Add(Me.rdoMonthly)
        Me.pnlRepeating.Controls.Add(Me.rdoQuarterly)
        Me.pnlRepeating.Controls.Add(Me.rdoBasic)
        Me.pnlRepeating.Enabled = False
        Me.pnlRepeating.Location = New System.Drawing.Point(6, 38)
        Me.pnlRepeating.Name = "pnlRepeating"
        Me.pnlRepeating.Size = New System.Drawing.Size(106, 163)
        Me.pnlRepeating.TabIndex = 1
        '
        'rdoSemiAnnually
        '
        Me.rdoSemiAnnually.Location = New System.Drawing.Point(3, 94)
        Me.rdoSemiAnnually.Name = "rdoSemiAnnually"
        Me.rdoSemiAnnually.Properties.Caption = "Semi-Annually"
        Me.rdoSemiAnnually.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoSemiAnnually.Properties.RadioGroupIndex = 0
        Me.rdoSemiAnnually.Size = New System.Drawing.Size(92, 19)
        Me.rdoSemiAnnually.TabIndex = 3
        Me.rdoSemiAnnually.TabStop = False
        '
        'rdoYearly
        '
        Me.rdoYearly.Location = New System.Drawing.Point(3, 115)
        Me.rdoYearly.Name = "rdoYearly"
        Me.rdoYearly.Properties.Caption = "Annually"
        Me.rdoYearly.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoYearly.Properties.RadioGroupIndex = 0
        Me.rdoYearly.Size = New System.Drawing.Size(66, 19)
        Me.rdoYearly.TabIndex = 4
        Me.rdoYearly.TabStop = False
        '
        'rdoMonthly
        '
        Me.rdoMonthly.Location = New System.Drawing.Point(3, 48)
        Me.rdoMonthly.Name = "rdoMonthly"
        Me.rdoMonthly.Properties.Caption = "Monthly"
        Me.rdoMonthly.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoMonthly.Properties.RadioGroupIndex = 0
        Me.rdoMonthly.Size = New System.Drawing.Size(63, 19)
        Me.rdoMonthly.TabIndex = 1
        Me.rdoMonthly.TabStop = False
        '
        'rdoQuarterly
        '
        Me.rdoQuarterly.Location = New System.Drawing.Point(3, 71)
        Me.rdoQuarterly.Name = "rdoQuarterly"
        Me.rdoQuarterly.Properties.Caption = "Quarterly"
        Me.rdoQuarterly.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoQuarterly.Properties.RadioGroupIndex = 0
        Me.rdoQuarterly.Size = New System.Drawing.Size(71, 19)
        Me.rdoQuarterly.TabIndex = 2
        Me.rdoQuarterly.TabStop = False
        '
        'rdoBasic
        '
        Me.rdoBasic.EditValue = True
        Me.rdoBasic.Location = New System.Drawing.Point(3, 25)
        Me.rdoBasic.Name = "rdoBasic"
        Me.rdoBasic.Properties.Caption = "Basic"
        Me.rdoBasic.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.rdoBasic.Properties.RadioGroupIndex = 0
        Me.rdoBasic.Size = New System.Drawing.Size(49, 19)
        Me.rdoBasic.TabIndex = 0
        '
        'chkRecurring
        '
        Me.chkRecurring.Location = New System.Drawing.Point(9, 21)
        Me.chkRecurring.Name = "chkRecurring"
        Me.chkRecurring.Properties.Caption = "Repeating"
        Me.chkRecurring.Size = New System.Drawing.Size(75, 19)
        Me.chkRecurring.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(424, 345)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(505, 345)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        '
        'cboStatuses
        '
        Me.cboStatuses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboStatuses.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStatuses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboStatuses.FormattingEnabled = False
        Me.cboStatuses.Location = New System.Drawing.Point(12, 348)
        Me.cboStatuses.Name = "cboStatuses"
        Me.cboStatuses.Size = New System.Drawing.Size(150, 20)
        Me.cboStatuses.TabIndex = 3
        Me.cboStatuses.Visible = False
        '
        'txtBody
        '
        Me.txtBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBody.EditValue = ""
        Me.txtBody.Location = New System.Drawing.Point(0, 0)
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Size = New System.Drawing.Size(202, 202)
        Me.txtBody.TabIndex = 0
        '
        'cboTypes
        '
        Me.cboTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboTypes.FormattingEnabled = False
        Me.cboTypes.Location = New System.Drawing.Point(6, 78)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(204, 20)
        Me.cboTypes.TabIndex = 1
        '
        'dtpEnd
        '
        Me.dtpEnd.Checked = False
        Me.dtpEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtpEnd.Enabled = False
        Me.dtpEnd.Format = Nothing
        Me.dtpEnd.Location = New System.Drawing.Point(3, 16)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, True, DevExpress.XtraEditors.ImageLocation.MiddleLeft, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.dtpEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpEnd.Properties.DisplayFormat.FormatString = "MM/dd/yyyy"
        Me.dtpEnd.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpEnd.Properties.ReadOnly = True
        Me.dtpEnd.ShowCheckBox = True
        Me.dtpEnd.Size = New System.Drawing.Size(154, 20)
        Me.dtpEnd.TabIndex = 0
        '
        'cboEndHour
        '
        Me.cboEndHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboEndHour.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEndHour.FormattingEnabled = False
        Me.cboEndHour.Location = New System.Drawing.Point(3, 42)
        Me.cboEndHour.Name = "cboEndHour"
        Me.cboEndHour.Size = New System.Drawing.Size(43, 20)
        Me.cboEndHour.TabIndex = 1
        '
        'cboEndAMPM
        '
        Me.cboEndAMPM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboEndAMPM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEndAMPM.FormattingEnabled = False
        Me.cboEndAMPM.Location = New System.Drawing.Point(114, 42)
        Me.cboEndAMPM.Name = "cboEndAMPM"
        Me.cboEndAMPM.Size = New System.Drawing.Size(43, 20)
        Me.cboEndAMPM.TabIndex = 3
        '
        'cboEndMinutes
        '
        Me.cboEndMinutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboEndMinutes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEndMinutes.FormattingEnabled = False
        Me.cboEndMinutes.Location = New System.Drawing.Point(52, 42)
        Me.cboEndMinutes.Name = "cboEndMinutes"
        Me.cboEndMinutes.Size = New System.Drawing.Size(56, 20)
        Me.cboEndMinutes.TabIndex = 2
        '
        'dtpStart
        '
        Me.dtpStart.Checked = False
        Me.dtpStart.CustomFormat = "d"
        Me.dtpStart.Format = Nothing
        Me.dtpStart.Location = New System.Drawing.Point(3, 16)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStart.ShowCheckBox = False
        Me.dtpStart.Size = New System.Drawing.Size(154, 20)
        Me.dtpStart.TabIndex = 0
        '
        'cboStartHour
        '
        Me.cboStartHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboStartHour.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStartHour.FormattingEnabled = False
        Me.cboStartHour.Location = New System.Drawing.Point(3, 42)
        Me.cboStartHour.Name = "cboStartHour"
        Me.cboStartHour.Size = New System.Drawing.Size(43, 20)
        Me.cboStartHour.TabIndex = 1
        '
        'cboStartMinutes
        '
        Me.cboStartMinutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboStartMinutes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStartMinutes.FormattingEnabled = False
        Me.cboStartMinutes.Location = New System.Drawing.Point(52, 42)
        Me.cboStartMinutes.Name = "cboStartMinutes"
        Me.cboStartMinutes.Size = New System.Drawing.Size(56, 20)
        Me.cboStartMinutes.TabIndex = 2
        '
        'cboStartAMPM
        '
        Me.cboStartAMPM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboStartAMPM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStartAMPM.FormattingEnabled = False
        Me.cboStartAMPM.Location = New System.Drawing.Point(114, 42)
        Me.cboStartAMPM.Name = "cboStartAMPM"
        Me.cboStartAMPM.Size = New System.Drawing.Size(43, 20)
        Me.cboStartAMPM.TabIndex = 3
        '
        'frmAlterTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 380)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cboStatuses)
        Me.Controls.Add(Me.grpRecurring)
        Me.Controls.Add(Me.grpInfo)
        Me.Controls.Add(Me.grpTimes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "frmAlterTask"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Edit Task"
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBody.ResumeLayout(False)
        CType(Me.chkAllDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTimes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTimes.ResumeLayout(False)
        Me.pnlTimes.ResumeLayout(False)
        Me.pnlEndTimes.ResumeLayout(False)
        Me.pnlEndTimes.PerformLayout()
        Me.pnlStartTimes.ResumeLayout(False)
        Me.pnlStartTimes.PerformLayout()
        CType(Me.chkUntilComplete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        CType(Me.grpRecurring, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRecurring.ResumeLayout(False)
        Me.pnlBasic.ResumeLayout(False)
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoCustom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoEveryDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoWeekdays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdvanced.ResumeLayout(False)
        CType(Me.rdoLastWeekday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoLastDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoFirstWeekday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoFirstDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoToday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRepeating.ResumeLayout(False)
        CType(Me.rdoSemiAnnually.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoYearly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoMonthly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoQuarterly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoBasic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatuses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBody.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEndHour.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEndAMPM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEndMinutes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartHour.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartMinutes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStartAMPM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
