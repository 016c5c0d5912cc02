<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAPPSchedulerSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPPSchedulerSettings))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ucEmail = New Common_Objects.ucEmail()
        Me.colEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlTimePicker = New System.Windows.Forms.Panel()
        Me.cmbAMPM = New ControlsLib.BMComboBox()
        Me.cmbMinute = New ControlsLib.BMComboBox()
        Me.cmbHour = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.chkAllClients = New ControlsLib.TGCheckBox()
        Me.nudInterval = New DevExpress.XtraEditors.SpinEdit()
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
        Me.Panel1.SuspendLayout()
        Me.pnlTimePicker.SuspendLayout()
        CType(Me.cmbAMPM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnSave.Location = New System.Drawing.Point(552, 486)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 20
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 0
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnCancel.Location = New System.Drawing.Point(632, 486)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblInterval
        '
        Me.lblInterval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInterval.AutoSize = True
        Me.lblInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblInterval.Location = New System.Drawing.Point(515, 119)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(45, 13)
        Me.lblInterval.TabIndex = 26
        Me.lblInterval.Text = "Interval"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(411, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Interval Type"
        '
        'cmbIntervalType
        '
        Me.cmbIntervalType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbIntervalType.AutoCompleteCustomSource = resources.GetObject("cmbIntervalType.AutoCompleteCustomSource")
        Me.cmbIntervalType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbIntervalType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbIntervalType.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbIntervalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntervalType.DropDownWidth = 0
        Me.cmbIntervalType.DroppedDown = False
        Me.cmbIntervalType.FormattingEnabled = False
        Me.cmbIntervalType.Location = New System.Drawing.Point(414, 41)
        Me.cmbIntervalType.MaxDropDownItems = 10
        Me.cmbIntervalType.Name = "cmbIntervalType"
        Me.cmbIntervalType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIntervalType.Properties.DropDownRows = 10
        Me.cmbIntervalType.Size = New System.Drawing.Size(229, 20)
        Me.cmbIntervalType.Sorted = False
        Me.cmbIntervalType.TabIndex = 23
        '
        'cmbDayofWeek
        '
        Me.cmbDayofWeek.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDayofWeek.AutoCompleteCustomSource = resources.GetObject("cmbDayofWeek.AutoCompleteCustomSource")
        Me.cmbDayofWeek.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbDayofWeek.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbDayofWeek.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDayofWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDayofWeek.DropDownWidth = 0
        Me.cmbDayofWeek.DroppedDown = False
        Me.cmbDayofWeek.FormattingEnabled = False
        Me.cmbDayofWeek.Location = New System.Drawing.Point(415, 161)
        Me.cmbDayofWeek.MaxDropDownItems = 10
        Me.cmbDayofWeek.Name = "cmbDayofWeek"
        Me.cmbDayofWeek.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayofWeek.Properties.DropDownRows = 10
        Me.cmbDayofWeek.Properties.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cmbDayofWeek.Size = New System.Drawing.Size(204, 20)
        Me.cmbDayofWeek.Sorted = False
        Me.cmbDayofWeek.TabIndex = 27
        '
        'lstSelectedClients
        '
        Me.lstSelectedClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSelectedClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSelectedClients.FormattingEnabled = False
        Me.lstSelectedClients.IntegralHeight = False
        Me.lstSelectedClients.Location = New System.Drawing.Point(18, 41)
        Me.lstSelectedClients.Name = "lstSelectedClients"
        Me.lstSelectedClients.Size = New System.Drawing.Size(368, 435)
        Me.lstSelectedClients.Sorted = False
        Me.lstSelectedClients.TabIndex = 31
        Me.lstSelectedClients.ThreeDCheckBoxes = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(18, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Included Clients"
        '
        'lblDayOfWeek
        '
        Me.lblDayOfWeek.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDayOfWeek.AutoSize = True
        Me.lblDayOfWeek.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfWeek.Location = New System.Drawing.Point(412, 144)
        Me.lblDayOfWeek.Name = "lblDayOfWeek"
        Me.lblDayOfWeek.Size = New System.Drawing.Size(69, 13)
        Me.lblDayOfWeek.TabIndex = 35
        Me.lblDayOfWeek.Text = "Day of Week"
        '
        'lblTimeOfDay
        '
        Me.lblTimeOfDay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTimeOfDay.AutoSize = True
        Me.lblTimeOfDay.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeOfDay.Location = New System.Drawing.Point(411, 119)
        Me.lblTimeOfDay.Name = "lblTimeOfDay"
        Me.lblTimeOfDay.Size = New System.Drawing.Size(64, 13)
        Me.lblTimeOfDay.TabIndex = 36
        Me.lblTimeOfDay.Text = "Time of Day"
        '
        'lblDayOfMonth
        '
        Me.lblDayOfMonth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDayOfMonth.AutoSize = True
        Me.lblDayOfMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblDayOfMonth.Location = New System.Drawing.Point(411, 73)
        Me.lblDayOfMonth.Name = "lblDayOfMonth"
        Me.lblDayOfMonth.Size = New System.Drawing.Size(72, 13)
        Me.lblDayOfMonth.TabIndex = 38
        Me.lblDayOfMonth.Text = "Day of Month"
        '
        'cmbDayOfMonth
        '
        Me.cmbDayOfMonth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDayOfMonth.AutoCompleteCustomSource = resources.GetObject("cmbDayOfMonth.AutoCompleteCustomSource")
        Me.cmbDayOfMonth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbDayOfMonth.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbDayOfMonth.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDayOfMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDayOfMonth.DropDownWidth = 0
        Me.cmbDayOfMonth.DroppedDown = False
        Me.cmbDayOfMonth.FormattingEnabled = False
        Me.cmbDayOfMonth.Location = New System.Drawing.Point(414, 90)
        Me.cmbDayOfMonth.MaxDropDownItems = 10
        Me.cmbDayOfMonth.Name = "cmbDayOfMonth"
        Me.cmbDayOfMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDayOfMonth.Properties.DropDownRows = 10
        Me.cmbDayOfMonth.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbDayOfMonth.Size = New System.Drawing.Size(204, 20)
        Me.cmbDayOfMonth.Sorted = False
        Me.cmbDayOfMonth.TabIndex = 37
        '
        'lblLoc1
        '
        Me.lblLoc1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoc1.AutoSize = True
        Me.lblLoc1.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc1.Location = New System.Drawing.Point(411, 73)
        Me.lblLoc1.Name = "lblLoc1"
        Me.lblLoc1.Size = New System.Drawing.Size(38, 13)
        Me.lblLoc1.TabIndex = 39
        Me.lblLoc1.Text = "Label3"
        '
        'lblSecondLoc
        '
        Me.lblSecondLoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSecondLoc.AutoSize = True
        Me.lblSecondLoc.BackColor = System.Drawing.Color.Transparent
        Me.lblSecondLoc.Location = New System.Drawing.Point(411, 119)
        Me.lblSecondLoc.Name = "lblSecondLoc"
        Me.lblSecondLoc.Size = New System.Drawing.Size(38, 13)
        Me.lblSecondLoc.TabIndex = 40
        Me.lblSecondLoc.Text = "Label5"
        Me.lblSecondLoc.Visible = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(83, 482)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(80, 19)
        Me.chkUncheckAll.TabIndex = 49
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(18, 482)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(69, 19)
        Me.chkCheckAll.TabIndex = 48
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.ucEmail)
        Me.Panel1.Location = New System.Drawing.Point(414, 318)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(292, 160)
        Me.Panel1.TabIndex = 58
        '
        'ucEmail
        '
        Me.ucEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucEmail.Location = New System.Drawing.Point(0, 0)
        Me.ucEmail.Name = "ucEmail"
        Me.ucEmail.Size = New System.Drawing.Size(292, 160)
        Me.ucEmail.TabIndex = 0
        '
        'colEmail
        '
        Me.colEmail.HeaderText = "Email"
        Me.colEmail.Name = "colEmail"
        Me.colEmail.ReadOnly = True
        Me.colEmail.Width = 56
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(413, 302)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 13)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "Email Notification (Upon Processing)"
        '
        'pnlTimePicker
        '
        Me.pnlTimePicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTimePicker.BackColor = System.Drawing.Color.Transparent
        Me.pnlTimePicker.Controls.Add(Me.cmbAMPM)
        Me.pnlTimePicker.Controls.Add(Me.cmbMinute)
        Me.pnlTimePicker.Controls.Add(Me.cmbHour)
        Me.pnlTimePicker.Controls.Add(Me.Label3)
        Me.pnlTimePicker.Location = New System.Drawing.Point(414, 135)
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
        Me.cmbAMPM.MaxDropDownItems = 10
        Me.cmbAMPM.Name = "cmbAMPM"
        Me.cmbAMPM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAMPM.Properties.DropDownRows = 10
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
        Me.cmbMinute.MaxDropDownItems = 10
        Me.cmbMinute.Name = "cmbMinute"
        Me.cmbMinute.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbMinute.Properties.DropDownRows = 10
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
        Me.cmbHour.MaxDropDownItems = 10
        Me.cmbHour.Name = "cmbHour"
        Me.cmbHour.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbHour.Properties.DropDownRows = 10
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
        'chkActive
        '
        Me.chkActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(654, 7)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 77
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'chkAllClients
        '
        Me.chkAllClients.AutoCheck = False
        Me.chkAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClients.Location = New System.Drawing.Point(35, 21)
        Me.chkAllClients.Name = "chkAllClients"
        Me.chkAllClients.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllClients.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllClients.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllClients.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllClients.Properties.Caption = "Include All Clients"
        Me.chkAllClients.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllClients.Size = New System.Drawing.Size(110, 19)
        Me.chkAllClients.TabIndex = 82
        Me.chkAllClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClients.UseVisualStyleBackColor = False
        '
        'nudInterval
        '
        Me.nudInterval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudInterval.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudInterval.Location = New System.Drawing.Point(518, 135)
        Me.nudInterval.Name = "nudInterval"
        Me.nudInterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudInterval.Size = New System.Drawing.Size(92, 20)
        Me.nudInterval.TabIndex = 83
        '
        'frmAPPSchedulerSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 522)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.pnlTimePicker)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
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
        Me.Controls.Add(Me.chkAllClients)
        Me.Controls.Add(Me.nudInterval)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(507, 455)
        Me.Name = "frmAPPSchedulerSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Application of Payments Scheduler Settings"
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
        Me.Panel1.ResumeLayout(False)
        Me.pnlTimePicker.ResumeLayout(False)
        Me.pnlTimePicker.PerformLayout()
        CType(Me.cmbAMPM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAMPM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lstSelectedClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDayOfWeek As System.Windows.Forms.Label
    Friend WithEvents lblTimeOfDay As System.Windows.Forms.Label
    Friend WithEvents lblDayOfMonth As System.Windows.Forms.Label
    Friend WithEvents cmbDayOfMonth As ControlsLib.BMComboBox
    Friend WithEvents lblLoc1 As System.Windows.Forms.Label
    Friend WithEvents lblSecondLoc As System.Windows.Forms.Label
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents colEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlTimePicker As System.Windows.Forms.Panel
    Friend WithEvents cmbAMPM As ControlsLib.BMComboBox
    Friend WithEvents cmbMinute As ControlsLib.BMComboBox
    Friend WithEvents cmbHour As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents chkAllClients As ControlsLib.TGCheckBox
    Friend WithEvents ucEmail As Common_Objects.ucEmail
    Friend WithEvents nudInterval As DevExpress.XtraEditors.SpinEdit
End Class
