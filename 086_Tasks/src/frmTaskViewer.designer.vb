Partial Class frmTaskViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskViewer))
        Me.dtpViewDate = New ControlsLib.BMDatePicker()
        Me.cmTaskList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmTaskListAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmTaskListEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmTaskListDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmTaskListStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbAddTask = New System.Windows.Forms.ToolStripButton()
        Me.tsbEditTask = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteTask = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tsbEditTaskTypes = New System.Windows.Forms.ToolStripButton()
        Me.tsbPersonalColors = New System.Windows.Forms.ToolStripButton()
        Me.tRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.pnlScheduled = New System.Windows.Forms.Panel()
        Me.pnlTasks = New Tasks.PlannerPanel()
        Me.lblAdminView = New System.Windows.Forms.Label()
        Me.cboAdminView = New ControlsLib.BMComboBox()
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnMonthRight = New ControlsLib.DJButton()
        Me.btnWeekRight = New ControlsLib.DJButton()
        Me.btnMonthLeft = New ControlsLib.DJButton()
        Me.btnWeekLeft = New ControlsLib.DJButton()
        Me.btnDayRight = New ControlsLib.DJButton()
        Me.btnDayLeft = New ControlsLib.DJButton()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl9 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl11 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl12 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl13 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl15 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl16 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl17 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl19 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl20 = New DevExpress.XtraBars.BarDockControl()
        Me.pnlAllDay = New Tasks.PlannerPanel()
        Me.tsmMain = New ControlsLib.DJToolStrip()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl14 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl18 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl22 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl26 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl21 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl23 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl24 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl25 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl27 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl28 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl29 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl30 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl31 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl32 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dtpViewDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpViewDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmTaskList.SuspendLayout()
        Me.pnlScheduled.SuspendLayout()
        CType(Me.cboAdminView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsmMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtpViewDate
        '
        Me.dtpViewDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpViewDate.Checked = False
        Me.dtpViewDate.CustomFormat = "dddd - MM/dd/yyyy"
        Me.dtpViewDate.Format = Nothing
        Me.dtpViewDate.Location = New System.Drawing.Point(91, 35)
        Me.dtpViewDate.Name = "dtpViewDate"
        Me.dtpViewDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpViewDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpViewDate.Properties.DisplayFormat.FormatString = "dddd - MM/dd/yyyy"
        Me.dtpViewDate.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpViewDate.ShowCheckBox = False
        Me.dtpViewDate.Size = New System.Drawing.Size(277, 20)
        Me.dtpViewDate.TabIndex = 2
        '
        'cmTaskList
        '
        Me.cmTaskList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmTaskListAdd, Me.cmTaskListEdit, Me.cmTaskListDelete, Me.ToolStripSeparator2, Me.cmTaskListStatus})
        Me.cmTaskList.Name = "cmTaskList"
        Me.cmTaskList.Size = New System.Drawing.Size(108, 98)
        '
        'cmTaskListAdd
        '
        Me.cmTaskListAdd.Name = "cmTaskListAdd"
        Me.cmTaskListAdd.Size = New System.Drawing.Size(107, 22)
        Me.cmTaskListAdd.Text = "Add"
        '
        'cmTaskListEdit
        '
        Me.cmTaskListEdit.Name = "cmTaskListEdit"
        Me.cmTaskListEdit.Size = New System.Drawing.Size(107, 22)
        Me.cmTaskListEdit.Text = "Edit"
        '
        'cmTaskListDelete
        '
        Me.cmTaskListDelete.Name = "cmTaskListDelete"
        Me.cmTaskListDelete.Size = New System.Drawing.Size(107, 22)
        Me.cmTaskListDelete.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(104, 6)
        '
        'cmTaskListStatus
        '
        Me.cmTaskListStatus.Name = "cmTaskListStatus"
        Me.cmTaskListStatus.Size = New System.Drawing.Size(107, 22)
        Me.cmTaskListStatus.Text = "Status"
        '
        'tsbAddTask
        '
        Me.tsbAddTask.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddTask.Image = CType(resources.GetObject("tsbAddTask.Image"), System.Drawing.Image)
        Me.tsbAddTask.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddTask.Name = "tsbAddTask"
        Me.tsbAddTask.Size = New System.Drawing.Size(23, 22)
        Me.tsbAddTask.Text = "Add Task"
        '
        'tsbEditTask
        '
        Me.tsbEditTask.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEditTask.Image = CType(resources.GetObject("tsbEditTask.Image"), System.Drawing.Image)
        Me.tsbEditTask.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditTask.Name = "tsbEditTask"
        Me.tsbEditTask.Size = New System.Drawing.Size(23, 22)
        Me.tsbEditTask.Text = "Edit Task"
        '
        'tsbDeleteTask
        '
        Me.tsbDeleteTask.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteTask.Image = CType(resources.GetObject("tsbDeleteTask.Image"), System.Drawing.Image)
        Me.tsbDeleteTask.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteTask.Name = "tsbDeleteTask"
        Me.tsbDeleteTask.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeleteTask.Text = "Delete Task"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefresh.Image = CType(resources.GetObject("tsbRefresh.Image"), System.Drawing.Image)
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tsbRefresh.Text = "Refresh List"
        '
        'tsbEditTaskTypes
        '
        Me.tsbEditTaskTypes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbEditTaskTypes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEditTaskTypes.Image = CType(resources.GetObject("tsbEditTaskTypes.Image"), System.Drawing.Image)
        Me.tsbEditTaskTypes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditTaskTypes.Name = "tsbEditTaskTypes"
        Me.tsbEditTaskTypes.Size = New System.Drawing.Size(23, 22)
        Me.tsbEditTaskTypes.Text = "Edit Task Types"
        '
        'tsbPersonalColors
        '
        Me.tsbPersonalColors.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbPersonalColors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPersonalColors.Image = CType(resources.GetObject("tsbPersonalColors.Image"), System.Drawing.Image)
        Me.tsbPersonalColors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPersonalColors.Name = "tsbPersonalColors"
        Me.tsbPersonalColors.Size = New System.Drawing.Size(23, 22)
        Me.tsbPersonalColors.Text = "Override Colors"
        '
        'tRefresh
        '
        Me.tRefresh.Interval = 7200000
        '
        'pnlScheduled
        '
        Me.pnlScheduled.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlScheduled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlScheduled.ContextMenuStrip = Me.cmTaskList
        Me.pnlScheduled.Controls.Add(Me.pnlTasks)
        Me.pnlScheduled.Location = New System.Drawing.Point(12, 166)
        Me.pnlScheduled.Name = "pnlScheduled"
        Me.pnlScheduled.Size = New System.Drawing.Size(434, 251)
        Me.pnlScheduled.TabIndex = 10
        '
        'pnlTasks
        '
        Me.pnlTasks.BackColor = System.Drawing.Color.Transparent
        Me.pnlTasks.Location = New System.Drawing.Point(3, 3)
        Me.pnlTasks.Name = "pnlTasks"
        Me.pnlTasks.Size = New System.Drawing.Size(200, 100)
        Me.pnlTasks.TabIndex = 0
        '
        'lblAdminView
        '
        Me.lblAdminView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAdminView.AutoSize = True
        Me.lblAdminView.Location = New System.Drawing.Point(224, 426)
        Me.lblAdminView.Name = "lblAdminView"
        Me.lblAdminView.Size = New System.Drawing.Size(48, 13)
        Me.lblAdminView.TabIndex = 13
        Me.lblAdminView.Text = "View As:"
        Me.lblAdminView.Visible = False
        '
        'cboAdminView
        '
        Me.cboAdminView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAdminView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cboAdminView.FormattingEnabled = False
        Me.cboAdminView.Location = New System.Drawing.Point(280, 423)
        Me.cboAdminView.Name = "cboAdminView"
        Me.cboAdminView.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAdminView.Size = New System.Drawing.Size(166, 20)
        Me.cboAdminView.TabIndex = 14
        Me.cboAdminView.Visible = False
        '
        'btnMonthRight
        '
        Me.btnMonthRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonthRight.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMonthRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMonthRight.Image = CType(resources.GetObject("btnMonthRight.Image"), System.Drawing.Image)
        Me.btnMonthRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMonthRight.ImageKey = ""
        Me.btnMonthRight.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnMonthRight.Location = New System.Drawing.Point(423, 33)
        Me.btnMonthRight.Name = "btnMonthRight"
        Me.btnMonthRight.Size = New System.Drawing.Size(24, 24)
        Me.btnMonthRight.TabIndex = 18
        Me.btnMonthRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMonthRight.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tt.SetToolTip(Me.btnMonthRight, "Forward One Month")
        Me.btnMonthRight.UseVisualStyleBackColor = False
        '
        'btnWeekRight
        '
        Me.btnWeekRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWeekRight.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWeekRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWeekRight.Image = CType(resources.GetObject("btnWeekRight.Image"), System.Drawing.Image)
        Me.btnWeekRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWeekRight.ImageKey = ""
        Me.btnWeekRight.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnWeekRight.Location = New System.Drawing.Point(397, 33)
        Me.btnWeekRight.Name = "btnWeekRight"
        Me.btnWeekRight.Size = New System.Drawing.Size(24, 24)
        Me.btnWeekRight.TabIndex = 17
        Me.btnWeekRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWeekRight.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tt.SetToolTip(Me.btnWeekRight, "Forward One Week")
        Me.btnWeekRight.UseVisualStyleBackColor = False
        '
        'btnMonthLeft
        '
        Me.btnMonthLeft.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMonthLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMonthLeft.Image = CType(resources.GetObject("btnMonthLeft.Image"), System.Drawing.Image)
        Me.btnMonthLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMonthLeft.ImageKey = ""
        Me.btnMonthLeft.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnMonthLeft.Location = New System.Drawing.Point(12, 33)
        Me.btnMonthLeft.Name = "btnMonthLeft"
        Me.btnMonthLeft.Size = New System.Drawing.Size(24, 24)
        Me.btnMonthLeft.TabIndex = 16
        Me.btnMonthLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMonthLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tt.SetToolTip(Me.btnMonthLeft, "Back One Month")
        Me.btnMonthLeft.UseVisualStyleBackColor = False
        '
        'btnWeekLeft
        '
        Me.btnWeekLeft.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWeekLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWeekLeft.Image = CType(resources.GetObject("btnWeekLeft.Image"), System.Drawing.Image)
        Me.btnWeekLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWeekLeft.ImageKey = ""
        Me.btnWeekLeft.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnWeekLeft.Location = New System.Drawing.Point(38, 33)
        Me.btnWeekLeft.Name = "btnWeekLeft"
        Me.btnWeekLeft.Size = New System.Drawing.Size(24, 24)
        Me.btnWeekLeft.TabIndex = 15
        Me.btnWeekLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWeekLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tt.SetToolTip(Me.btnWeekLeft, "Back One Week")
        Me.btnWeekLeft.UseVisualStyleBackColor = False
        '
        'btnDayRight
        '
        Me.btnDayRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDayRight.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDayRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDayRight.Image = CType(resources.GetObject("btnDayRight.Image"), System.Drawing.Image)
        Me.btnDayRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDayRight.ImageKey = ""
        Me.btnDayRight.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnDayRight.Location = New System.Drawing.Point(371, 33)
        Me.btnDayRight.Name = "btnDayRight"
        Me.btnDayRight.Size = New System.Drawing.Size(24, 24)
        Me.btnDayRight.TabIndex = 12
        Me.btnDayRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDayRight.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tt.SetToolTip(Me.btnDayRight, "Forward One Day")
        Me.btnDayRight.UseVisualStyleBackColor = False
        '
        'btnDayLeft
        '
        Me.btnDayLeft.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDayLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDayLeft.Image = CType(resources.GetObject("btnDayLeft.Image"), System.Drawing.Image)
        Me.btnDayLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDayLeft.ImageKey = ""
        Me.btnDayLeft.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnDayLeft.Location = New System.Drawing.Point(64, 33)
        Me.btnDayLeft.Name = "btnDayLeft"
        Me.btnDayLeft.Size = New System.Drawing.Size(24, 24)
        Me.btnDayLeft.TabIndex = 11
        Me.btnDayLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDayLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tt.SetToolTip(Me.btnDayLeft, "Back One Day")
        Me.btnDayLeft.UseVisualStyleBackColor = False
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(458, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 448)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(458, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(458, 0)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(458, 0)
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl9
        '
        Me.BarDockControl9.CausesValidation = False
        Me.BarDockControl9.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl9.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl9.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl11.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl11.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl12
        '
        Me.BarDockControl12.CausesValidation = False
        Me.BarDockControl12.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl12.Location = New System.Drawing.Point(458, 0)
        Me.BarDockControl12.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl13
        '
        Me.BarDockControl13.CausesValidation = False
        Me.BarDockControl13.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl13.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl13.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl15
        '
        Me.BarDockControl15.CausesValidation = False
        Me.BarDockControl15.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl15.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl15.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl16
        '
        Me.BarDockControl16.CausesValidation = False
        Me.BarDockControl16.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl16.Location = New System.Drawing.Point(458, 0)
        Me.BarDockControl16.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl17
        '
        Me.BarDockControl17.CausesValidation = False
        Me.BarDockControl17.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl17.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl17.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl19
        '
        Me.BarDockControl19.CausesValidation = False
        Me.BarDockControl19.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl19.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl19.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl20
        '
        Me.BarDockControl20.CausesValidation = False
        Me.BarDockControl20.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl20.Location = New System.Drawing.Point(458, 0)
        Me.BarDockControl20.Size = New System.Drawing.Size(0, 448)
        '
        'pnlAllDay
        '
        Me.pnlAllDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAllDay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAllDay.ContextMenuStrip = Me.cmTaskList
        Me.pnlAllDay.Location = New System.Drawing.Point(12, 63)
        Me.pnlAllDay.Name = "pnlAllDay"
        Me.pnlAllDay.Size = New System.Drawing.Size(434, 97)
        Me.pnlAllDay.TabIndex = 9
        '
        'tsmMain
        '
        Me.tsmMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsmMain.Controls.Add(Me.barDockControlBottom)
        Me.tsmMain.Controls.Add(Me.BarDockControl2)
        Me.tsmMain.Controls.Add(Me.BarDockControl6)
        Me.tsmMain.Controls.Add(Me.BarDockControl10)
        Me.tsmMain.Controls.Add(Me.BarDockControl14)
        Me.tsmMain.Controls.Add(Me.BarDockControl18)
        Me.tsmMain.Controls.Add(Me.BarDockControl22)
        Me.tsmMain.Controls.Add(Me.BarDockControl26)
        Me.tsmMain.Controls.Add(Me.BarDockControl30)
        Me.tsmMain.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.tsmMain.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.tsmMain.Items.Add(Me.tsbAddTask)
        Me.tsmMain.Items.Add(Me.tsbEditTask)
        Me.tsmMain.Items.Add(Me.tsbDeleteTask)
        Me.tsmMain.Items.Add(Me.ToolStripSeparator1)
        Me.tsmMain.Items.Add(Me.tsbRefresh)
        Me.tsmMain.Items.Add(Me.tsbEditTaskTypes)
        Me.tsmMain.Items.Add(Me.tsbPersonalColors)
        Me.tsmMain.Location = New System.Drawing.Point(0, 0)
        Me.tsmMain.MinimumSize = New System.Drawing.Size(0, 32)
        Me.tsmMain.Name = "tsmMain"
        Me.tsmMain.Size = New System.Drawing.Size(458, 32)
        Me.tsmMain.TabIndex = 8
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl6.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl10.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl10.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl14
        '
        Me.BarDockControl14.CausesValidation = False
        Me.BarDockControl14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl14.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl14.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl18
        '
        Me.BarDockControl18.CausesValidation = False
        Me.BarDockControl18.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl18.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl18.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl22
        '
        Me.BarDockControl22.CausesValidation = False
        Me.BarDockControl22.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl22.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl22.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl26
        '
        Me.BarDockControl26.CausesValidation = False
        Me.BarDockControl26.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl26.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl26.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl21
        '
        Me.BarDockControl21.CausesValidation = False
        Me.BarDockControl21.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl21.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl21.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl23
        '
        Me.BarDockControl23.CausesValidation = False
        Me.BarDockControl23.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl23.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl23.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl24
        '
        Me.BarDockControl24.CausesValidation = False
        Me.BarDockControl24.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl24.Location = New System.Drawing.Point(458, 0)
        Me.BarDockControl24.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl25
        '
        Me.BarDockControl25.CausesValidation = False
        Me.BarDockControl25.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl25.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl25.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl27
        '
        Me.BarDockControl27.CausesValidation = False
        Me.BarDockControl27.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl27.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl27.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl28
        '
        Me.BarDockControl28.CausesValidation = False
        Me.BarDockControl28.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl28.Location = New System.Drawing.Point(458, 0)
        Me.BarDockControl28.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl29
        '
        Me.BarDockControl29.CausesValidation = False
        Me.BarDockControl29.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl29.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl29.Size = New System.Drawing.Size(458, 0)
        '
        'BarDockControl30
        '
        Me.BarDockControl30.CausesValidation = False
        Me.BarDockControl30.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl30.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl30.Size = New System.Drawing.Size(458, 31)
        '
        'BarDockControl31
        '
        Me.BarDockControl31.CausesValidation = False
        Me.BarDockControl31.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl31.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl31.Size = New System.Drawing.Size(0, 448)
        '
        'BarDockControl32
        '
        Me.BarDockControl32.CausesValidation = False
        Me.BarDockControl32.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl32.Location = New System.Drawing.Point(458, 0)
        Me.BarDockControl32.Size = New System.Drawing.Size(0, 448)
        '
        'frmTaskViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnMonthRight)
        Me.Controls.Add(Me.btnWeekRight)
        Me.Controls.Add(Me.btnMonthLeft)
        Me.Controls.Add(Me.btnWeekLeft)
        Me.Controls.Add(Me.cboAdminView)
        Me.Controls.Add(Me.lblAdminView)
        Me.Controls.Add(Me.btnDayRight)
        Me.Controls.Add(Me.btnDayLeft)
        Me.Controls.Add(Me.pnlScheduled)
        Me.Controls.Add(Me.pnlAllDay)
        Me.Controls.Add(Me.tsmMain)
        Me.Controls.Add(Me.BarDockControl23)
        Me.Controls.Add(Me.BarDockControl24)
        Me.Controls.Add(Me.BarDockControl21)
        Me.Controls.Add(Me.dtpViewDate)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Controls.Add(Me.BarDockControl11)
        Me.Controls.Add(Me.BarDockControl12)
        Me.Controls.Add(Me.BarDockControl9)
        Me.Controls.Add(Me.BarDockControl15)
        Me.Controls.Add(Me.BarDockControl16)
        Me.Controls.Add(Me.BarDockControl13)
        Me.Controls.Add(Me.BarDockControl19)
        Me.Controls.Add(Me.BarDockControl20)
        Me.Controls.Add(Me.BarDockControl17)
        Me.Controls.Add(Me.BarDockControl27)
        Me.Controls.Add(Me.BarDockControl28)
        Me.Controls.Add(Me.BarDockControl25)
        Me.Controls.Add(Me.BarDockControl31)
        Me.Controls.Add(Me.BarDockControl32)
        Me.Controls.Add(Me.BarDockControl29)
        Me.Name = "frmTaskViewer"
        Me.Size = New System.Drawing.Size(458, 448)
        CType(Me.dtpViewDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpViewDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmTaskList.ResumeLayout(False)
        Me.pnlScheduled.ResumeLayout(False)
        CType(Me.cboAdminView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsmMain.ResumeLayout(False)
        Me.tsmMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
