Imports ControlsLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmViolationsReportOptionsRG
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViolationsReportOptionsRG))
        Me.grpBxDataSelection = New System.Windows.Forms.GroupBox()
        Me.rdBtnLastActionDate = New System.Windows.Forms.RadioButton()
        Me.rdBtnDateViolationCreated = New System.Windows.Forms.RadioButton()
        Me.rdBtnLatestDateStatus = New System.Windows.Forms.RadioButton()
        Me.chkIgnoreDateRange = New ControlsLib.TGCheckBox()
        Me.cmBoxSortOrder = New ControlsLib.BMComboBox()
        Me.LabelSortOrder = New System.Windows.Forms.Label()
        Me.grpBxStatusFilter = New System.Windows.Forms.GroupBox()
        Me.pnlSelectedStatus = New System.Windows.Forms.Panel()
        Me.chkBxClosedStatus = New ControlsLib.TGCheckBox()
        Me.chkBxMonitoredStatus = New ControlsLib.TGCheckBox()
        Me.chkBxPastDueStatus = New ControlsLib.TGCheckBox()
        Me.chkBxOpenStatus = New ControlsLib.TGCheckBox()
        Me.rdBtnSelectedStatuses = New System.Windows.Forms.RadioButton()
        Me.rdBtnAllStatus = New System.Windows.Forms.RadioButton()
        Me.grpBxOtherOptions = New System.Windows.Forms.GroupBox()
        Me.chkBxBypassedByInspector = New ControlsLib.TGCheckBox()
        Me.chkBxAwaitPrintOption = New ControlsLib.TGCheckBox()
        Me.grpBxMisc = New System.Windows.Forms.GroupBox()
        Me.cmBoxItem = New ControlsLib.BMComboBox()
        Me.cmBoxCategories = New ControlsLib.BMComboBox()
        Me.cmBoxInspectors = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.grpBxAdditionalOptions = New System.Windows.Forms.GroupBox()
        Me.chkBxShowActionPerson = New ControlsLib.TGCheckBox()
        Me.chkBxShowLastStatus = New ControlsLib.TGCheckBox()
        Me.chkBxShowRequiredAction = New ControlsLib.TGCheckBox()
        Me.chkBxShowLatestAction = New ControlsLib.TGCheckBox()
        Me.chkBxIncludePictures = New ControlsLib.TGCheckBox()
        Me.chkBxShowNonBoardMember = New ControlsLib.TGCheckBox()
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.grpBxDataSelection.SuspendLayout()
        CType(Me.chkIgnoreDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreDateRange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBxStatusFilter.SuspendLayout()
        Me.pnlSelectedStatus.SuspendLayout()
        CType(Me.chkBxClosedStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxClosedStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxMonitoredStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxMonitoredStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxPastDueStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxPastDueStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxOpenStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxOpenStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBxOtherOptions.SuspendLayout()
        CType(Me.chkBxBypassedByInspector, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxBypassedByInspector.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxAwaitPrintOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxAwaitPrintOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBxMisc.SuspendLayout()
        CType(Me.cmBoxItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmBoxItem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmBoxCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmBoxCategories.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmBoxInspectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmBoxInspectors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBxAdditionalOptions.SuspendLayout()
        CType(Me.chkBxShowActionPerson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowActionPerson.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowLastStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowLastStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowRequiredAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowRequiredAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowLatestAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowLatestAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxIncludePictures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxIncludePictures.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowNonBoardMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBxShowNonBoardMember.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpBxDataSelection
        '
        Me.grpBxDataSelection.Controls.Add(Me.rdBtnLastActionDate)
        Me.grpBxDataSelection.Controls.Add(Me.rdBtnDateViolationCreated)
        Me.grpBxDataSelection.Controls.Add(Me.rdBtnLatestDateStatus)
        Me.grpBxDataSelection.Controls.Add(Me.chkIgnoreDateRange)
        Me.grpBxDataSelection.Controls.Add(Me.cmBoxSortOrder)
        Me.grpBxDataSelection.Controls.Add(Me.LabelSortOrder)
        Me.grpBxDataSelection.Location = New System.Drawing.Point(256, 10)
        Me.grpBxDataSelection.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxDataSelection.Name = "grpBxDataSelection"
        Me.grpBxDataSelection.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxDataSelection.Size = New System.Drawing.Size(223, 166)
        Me.grpBxDataSelection.TabIndex = 95
        Me.grpBxDataSelection.TabStop = False
        Me.grpBxDataSelection.Text = "Date Selection Parameters"
        Me.grpBxDataSelection.UseCompatibleTextRendering = True
        '
        'rdBtnLastActionDate
        '
        Me.rdBtnLastActionDate.AutoSize = True
        Me.rdBtnLastActionDate.Location = New System.Drawing.Point(22, 67)
        Me.rdBtnLastActionDate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rdBtnLastActionDate.Name = "rdBtnLastActionDate"
        Me.rdBtnLastActionDate.Size = New System.Drawing.Size(104, 17)
        Me.rdBtnLastActionDate.TabIndex = 98
        Me.rdBtnLastActionDate.TabStop = True
        Me.rdBtnLastActionDate.Text = "Last Action Date"
        Me.rdBtnLastActionDate.UseVisualStyleBackColor = True
        '
        'rdBtnDateViolationCreated
        '
        Me.rdBtnDateViolationCreated.AutoSize = True
        Me.rdBtnDateViolationCreated.Location = New System.Drawing.Point(22, 46)
        Me.rdBtnDateViolationCreated.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rdBtnDateViolationCreated.Name = "rdBtnDateViolationCreated"
        Me.rdBtnDateViolationCreated.Size = New System.Drawing.Size(153, 17)
        Me.rdBtnDateViolationCreated.TabIndex = 97
        Me.rdBtnDateViolationCreated.TabStop = True
        Me.rdBtnDateViolationCreated.Text = "Date violation was created"
        Me.rdBtnDateViolationCreated.UseVisualStyleBackColor = True
        '
        'rdBtnLatestDateStatus
        '
        Me.rdBtnLatestDateStatus.AutoSize = True
        Me.rdBtnLatestDateStatus.Checked = True
        Me.rdBtnLatestDateStatus.Location = New System.Drawing.Point(22, 24)
        Me.rdBtnLatestDateStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rdBtnLatestDateStatus.Name = "rdBtnLatestDateStatus"
        Me.rdBtnLatestDateStatus.Size = New System.Drawing.Size(124, 17)
        Me.rdBtnLatestDateStatus.TabIndex = 96
        Me.rdBtnLatestDateStatus.TabStop = True
        Me.rdBtnLatestDateStatus.Text = "Date of latest status"
        Me.rdBtnLatestDateStatus.UseVisualStyleBackColor = True
        '
        'chkIgnoreDateRange
        '
        Me.chkIgnoreDateRange.AutoCheck = False
        Me.chkIgnoreDateRange.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIgnoreDateRange.Location = New System.Drawing.Point(19, 122)
        Me.chkIgnoreDateRange.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkIgnoreDateRange.Name = "chkIgnoreDateRange"
        Me.chkIgnoreDateRange.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoreDateRange.Properties.Appearance.Options.UseBackColor = True
        Me.chkIgnoreDateRange.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIgnoreDateRange.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIgnoreDateRange.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIgnoreDateRange.Properties.Caption = "Select All - Ignore Report Group" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Date Range"
        Me.chkIgnoreDateRange.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIgnoreDateRange.Size = New System.Drawing.Size(201, 30)
        Me.chkIgnoreDateRange.TabIndex = 99
        Me.chkIgnoreDateRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIgnoreDateRange.UseVisualStyleBackColor = False
        '
        'cmBoxSortOrder
        '
        Me.cmBoxSortOrder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmBoxSortOrder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmBoxSortOrder.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmBoxSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmBoxSortOrder.FormattingEnabled = True
        Me.cmBoxSortOrder.DropDownWidth = 0
        Me.cmBoxSortOrder.DroppedDown = False
        Me.cmBoxSortOrder.Location = New System.Drawing.Point(87, 93)
        Me.cmBoxSortOrder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmBoxSortOrder.MaxDropDownItems = 10
        Me.cmBoxSortOrder.Name = "cmBoxSortOrder"
        Me.cmBoxSortOrder.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmBoxSortOrder.Properties.Buttons.Clear()
        Me.cmBoxSortOrder.Properties.Buttons.Add(New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo))
        Me.cmBoxSortOrder.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmBoxSortOrder.Size = New System.Drawing.Size(121, 20)
        Me.cmBoxSortOrder.Sorted = False
        Me.cmBoxSortOrder.TabIndex = 201
        '
        'LabelSortOrder
        '
        Me.LabelSortOrder.AutoSize = True
        Me.LabelSortOrder.Location = New System.Drawing.Point(19, 96)
        Me.LabelSortOrder.Name = "LabelSortOrder"
        Me.LabelSortOrder.Size = New System.Drawing.Size(62, 13)
        Me.LabelSortOrder.TabIndex = 200
        Me.LabelSortOrder.Text = "Sort Order:"
        '
        'grpBxStatusFilter
        '
        Me.grpBxStatusFilter.Controls.Add(Me.pnlSelectedStatus)
        Me.grpBxStatusFilter.Controls.Add(Me.rdBtnSelectedStatuses)
        Me.grpBxStatusFilter.Controls.Add(Me.rdBtnAllStatus)
        Me.grpBxStatusFilter.Location = New System.Drawing.Point(22, 10)
        Me.grpBxStatusFilter.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxStatusFilter.Name = "grpBxStatusFilter"
        Me.grpBxStatusFilter.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxStatusFilter.Size = New System.Drawing.Size(219, 195)
        Me.grpBxStatusFilter.TabIndex = 96
        Me.grpBxStatusFilter.TabStop = False
        Me.grpBxStatusFilter.Text = "Status"
        '
        'pnlSelectedStatus
        '
        Me.pnlSelectedStatus.Controls.Add(Me.chkBxClosedStatus)
        Me.pnlSelectedStatus.Controls.Add(Me.chkBxMonitoredStatus)
        Me.pnlSelectedStatus.Controls.Add(Me.chkBxPastDueStatus)
        Me.pnlSelectedStatus.Controls.Add(Me.chkBxOpenStatus)
        Me.pnlSelectedStatus.Location = New System.Drawing.Point(30, 66)
        Me.pnlSelectedStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlSelectedStatus.Name = "pnlSelectedStatus"
        Me.pnlSelectedStatus.Size = New System.Drawing.Size(171, 112)
        Me.pnlSelectedStatus.TabIndex = 2
        '
        'chkBxClosedStatus
        '
        Me.chkBxClosedStatus.AutoCheck = False
        Me.chkBxClosedStatus.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxClosedStatus.Location = New System.Drawing.Point(12, 80)
        Me.chkBxClosedStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxClosedStatus.Name = "chkBxClosedStatus"
        Me.chkBxClosedStatus.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxClosedStatus.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxClosedStatus.Properties.Caption = "Closed Violations"
        Me.chkBxClosedStatus.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxClosedStatus.Size = New System.Drawing.Size(147, 20)
        Me.chkBxClosedStatus.TabIndex = 3
        Me.chkBxClosedStatus.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxClosedStatus.UseVisualStyleBackColor = False
        '
        'chkBxMonitoredStatus
        '
        Me.chkBxMonitoredStatus.AutoCheck = False
        Me.chkBxMonitoredStatus.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxMonitoredStatus.Location = New System.Drawing.Point(12, 55)
        Me.chkBxMonitoredStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxMonitoredStatus.Name = "chkBxMonitoredStatus"
        Me.chkBxMonitoredStatus.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxMonitoredStatus.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxMonitoredStatus.Properties.Caption = "Monitored Items"
        Me.chkBxMonitoredStatus.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxMonitoredStatus.Size = New System.Drawing.Size(147, 20)
        Me.chkBxMonitoredStatus.TabIndex = 2
        Me.chkBxMonitoredStatus.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxMonitoredStatus.UseVisualStyleBackColor = False
        '
        'chkBxPastDueStatus
        '
        Me.chkBxPastDueStatus.AutoCheck = False
        Me.chkBxPastDueStatus.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxPastDueStatus.Location = New System.Drawing.Point(12, 31)
        Me.chkBxPastDueStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxPastDueStatus.Name = "chkBxPastDueStatus"
        Me.chkBxPastDueStatus.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxPastDueStatus.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxPastDueStatus.Properties.Caption = "Past Due Violations"
        Me.chkBxPastDueStatus.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxPastDueStatus.Size = New System.Drawing.Size(147, 20)
        Me.chkBxPastDueStatus.TabIndex = 1
        Me.chkBxPastDueStatus.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxPastDueStatus.UseVisualStyleBackColor = False
        '
        'chkBxOpenStatus
        '
        Me.chkBxOpenStatus.AutoCheck = False
        Me.chkBxOpenStatus.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxOpenStatus.Location = New System.Drawing.Point(12, 6)
        Me.chkBxOpenStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxOpenStatus.Name = "chkBxOpenStatus"
        Me.chkBxOpenStatus.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxOpenStatus.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxOpenStatus.Properties.Caption = "Open Violations"
        Me.chkBxOpenStatus.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxOpenStatus.Size = New System.Drawing.Size(147, 20)
        Me.chkBxOpenStatus.TabIndex = 0
        Me.chkBxOpenStatus.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxOpenStatus.UseVisualStyleBackColor = False
        '
        'rdBtnSelectedStatuses
        '
        Me.rdBtnSelectedStatuses.AutoSize = True
        Me.rdBtnSelectedStatuses.Location = New System.Drawing.Point(22, 45)
        Me.rdBtnSelectedStatuses.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rdBtnSelectedStatuses.Name = "rdBtnSelectedStatuses"
        Me.rdBtnSelectedStatuses.Size = New System.Drawing.Size(111, 17)
        Me.rdBtnSelectedStatuses.TabIndex = 1
        Me.rdBtnSelectedStatuses.TabStop = True
        Me.rdBtnSelectedStatuses.Text = "Selected Statuses"
        Me.rdBtnSelectedStatuses.UseVisualStyleBackColor = True
        '
        'rdBtnAllStatus
        '
        Me.rdBtnAllStatus.AutoSize = True
        Me.rdBtnAllStatus.Checked = True
        Me.rdBtnAllStatus.Location = New System.Drawing.Point(22, 24)
        Me.rdBtnAllStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rdBtnAllStatus.Name = "rdBtnAllStatus"
        Me.rdBtnAllStatus.Size = New System.Drawing.Size(81, 17)
        Me.rdBtnAllStatus.TabIndex = 0
        Me.rdBtnAllStatus.TabStop = True
        Me.rdBtnAllStatus.Text = "All Statuses"
        Me.rdBtnAllStatus.UseVisualStyleBackColor = True
        '
        'grpBxOtherOptions
        '
        Me.grpBxOtherOptions.Controls.Add(Me.chkBxBypassedByInspector)
        Me.grpBxOtherOptions.Controls.Add(Me.chkBxAwaitPrintOption)
        Me.grpBxOtherOptions.Location = New System.Drawing.Point(22, 210)
        Me.grpBxOtherOptions.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxOtherOptions.Name = "grpBxOtherOptions"
        Me.grpBxOtherOptions.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxOtherOptions.Size = New System.Drawing.Size(457, 88)
        Me.grpBxOtherOptions.TabIndex = 97
        Me.grpBxOtherOptions.TabStop = False
        Me.grpBxOtherOptions.Text = "Other Options"
        '
        'chkBxBypassedByInspector
        '
        Me.chkBxBypassedByInspector.AutoCheck = False
        Me.chkBxBypassedByInspector.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxBypassedByInspector.Location = New System.Drawing.Point(18, 51)
        Me.chkBxBypassedByInspector.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxBypassedByInspector.Name = "chkBxBypassedByInspector"
        Me.chkBxBypassedByInspector.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxBypassedByInspector.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxBypassedByInspector.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkBxBypassedByInspector.Properties.Caption = "Show Only violations where default notification process was bypassed by the inspect" &
    "or"
        Me.chkBxBypassedByInspector.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxBypassedByInspector.Size = New System.Drawing.Size(434, 30)
        Me.chkBxBypassedByInspector.TabIndex = 5
        Me.chkBxBypassedByInspector.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxBypassedByInspector.UseVisualStyleBackColor = False
        '
        'chkBxAwaitPrintOption
        '
        Me.chkBxAwaitPrintOption.AutoCheck = False
        Me.chkBxAwaitPrintOption.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxAwaitPrintOption.Location = New System.Drawing.Point(18, 27)
        Me.chkBxAwaitPrintOption.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxAwaitPrintOption.Name = "chkBxAwaitPrintOption"
        Me.chkBxAwaitPrintOption.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxAwaitPrintOption.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxAwaitPrintOption.Properties.Caption = "Awaiting Printing"
        Me.chkBxAwaitPrintOption.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxAwaitPrintOption.Size = New System.Drawing.Size(147, 20)
        Me.chkBxAwaitPrintOption.TabIndex = 4
        Me.chkBxAwaitPrintOption.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxAwaitPrintOption.UseVisualStyleBackColor = False
        '
        'grpBxMisc
        '
        Me.grpBxMisc.Controls.Add(Me.cmBoxItem)
        Me.grpBxMisc.Controls.Add(Me.cmBoxCategories)
        Me.grpBxMisc.Controls.Add(Me.cmBoxInspectors)
        Me.grpBxMisc.Controls.Add(Me.Label2)
        Me.grpBxMisc.Controls.Add(Me.Label1)
        Me.grpBxMisc.Controls.Add(Me.lblInspectors)
        Me.grpBxMisc.Location = New System.Drawing.Point(22, 302)
        Me.grpBxMisc.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxMisc.Name = "grpBxMisc"
        Me.grpBxMisc.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxMisc.Size = New System.Drawing.Size(457, 96)
        Me.grpBxMisc.TabIndex = 98
        Me.grpBxMisc.TabStop = False
        Me.grpBxMisc.Text = "Miscellaneous Filters"
        '
        'cmBoxItem
        '
        Me.cmBoxItem.AutoCompleteCustomSource = resources.GetObject("cmBoxItem.AutoCompleteCustomSource")
        Me.cmBoxItem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmBoxItem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmBoxItem.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmBoxItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmBoxItem.DropDownWidth = 0
        Me.cmBoxItem.DroppedDown = False
        Me.cmBoxItem.FormattingEnabled = False
        Me.cmBoxItem.Location = New System.Drawing.Point(94, 70)
        Me.cmBoxItem.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmBoxItem.MaxDropDownItems = 10
        Me.cmBoxItem.Name = "cmBoxItem"
        Me.cmBoxItem.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmBoxItem.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmBoxItem.Properties.DropDownRows = 10
        Me.cmBoxItem.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmBoxItem.Size = New System.Drawing.Size(341, 20)
        Me.cmBoxItem.Sorted = False
        Me.cmBoxItem.TabIndex = 5
        '
        'cmBoxCategories
        '
        Me.cmBoxCategories.AutoCompleteCustomSource = resources.GetObject("cmBoxCategories.AutoCompleteCustomSource")
        Me.cmBoxCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmBoxCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmBoxCategories.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmBoxCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmBoxCategories.DropDownWidth = 0
        Me.cmBoxCategories.DroppedDown = False
        Me.cmBoxCategories.FormattingEnabled = False
        Me.cmBoxCategories.Location = New System.Drawing.Point(94, 46)
        Me.cmBoxCategories.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmBoxCategories.MaxDropDownItems = 10
        Me.cmBoxCategories.Name = "cmBoxCategories"
        Me.cmBoxCategories.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmBoxCategories.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmBoxCategories.Properties.DropDownRows = 10
        Me.cmBoxCategories.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmBoxCategories.Size = New System.Drawing.Size(341, 20)
        Me.cmBoxCategories.Sorted = False
        Me.cmBoxCategories.TabIndex = 4
        '
        'cmBoxInspectors
        '
        Me.cmBoxInspectors.AutoCompleteCustomSource = resources.GetObject("cmBoxInspectors.AutoCompleteCustomSource")
        Me.cmBoxInspectors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmBoxInspectors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmBoxInspectors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmBoxInspectors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmBoxInspectors.DropDownWidth = 0
        Me.cmBoxInspectors.DroppedDown = False
        Me.cmBoxInspectors.FormattingEnabled = False
        Me.cmBoxInspectors.Location = New System.Drawing.Point(94, 23)
        Me.cmBoxInspectors.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmBoxInspectors.MaxDropDownItems = 10
        Me.cmBoxInspectors.Name = "cmBoxInspectors"
        Me.cmBoxInspectors.Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.[False]
        Me.cmBoxInspectors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmBoxInspectors.Properties.DropDownRows = 10
        Me.cmBoxInspectors.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmBoxInspectors.Size = New System.Drawing.Size(341, 20)
        Me.cmBoxInspectors.Sorted = False
        Me.cmBoxInspectors.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Item"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Categories"
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.Location = New System.Drawing.Point(15, 23)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(58, 13)
        Me.lblInspectors.TabIndex = 0
        Me.lblInspectors.Text = "Inspectors"
        '
        'grpBxAdditionalOptions
        '
        Me.grpBxAdditionalOptions.Controls.Add(Me.chkBxShowActionPerson)
        Me.grpBxAdditionalOptions.Controls.Add(Me.chkBxShowLastStatus)
        Me.grpBxAdditionalOptions.Controls.Add(Me.chkBxShowRequiredAction)
        Me.grpBxAdditionalOptions.Controls.Add(Me.chkBxShowLatestAction)
        Me.grpBxAdditionalOptions.Controls.Add(Me.chkBxIncludePictures)
        Me.grpBxAdditionalOptions.Controls.Add(Me.chkBxShowNonBoardMember)
        Me.grpBxAdditionalOptions.Location = New System.Drawing.Point(22, 403)
        Me.grpBxAdditionalOptions.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxAdditionalOptions.Name = "grpBxAdditionalOptions"
        Me.grpBxAdditionalOptions.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpBxAdditionalOptions.Size = New System.Drawing.Size(457, 169)
        Me.grpBxAdditionalOptions.TabIndex = 99
        Me.grpBxAdditionalOptions.TabStop = False
        Me.grpBxAdditionalOptions.Text = "Additional Options"
        '
        'chkBxShowActionPerson
        '
        Me.chkBxShowActionPerson.AutoCheck = False
        Me.chkBxShowActionPerson.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxShowActionPerson.Enabled = False
        Me.chkBxShowActionPerson.Location = New System.Drawing.Point(65, 116)
        Me.chkBxShowActionPerson.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxShowActionPerson.Name = "chkBxShowActionPerson"
        Me.chkBxShowActionPerson.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxShowActionPerson.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowActionPerson.Properties.Caption = "Show action person"
        Me.chkBxShowActionPerson.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowActionPerson.Size = New System.Drawing.Size(259, 20)
        Me.chkBxShowActionPerson.TabIndex = 10
        Me.chkBxShowActionPerson.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxShowActionPerson.UseVisualStyleBackColor = False
        '
        'chkBxShowLastStatus
        '
        Me.chkBxShowLastStatus.AutoCheck = False
        Me.chkBxShowLastStatus.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxShowLastStatus.Enabled = False
        Me.chkBxShowLastStatus.Location = New System.Drawing.Point(42, 92)
        Me.chkBxShowLastStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxShowLastStatus.Name = "chkBxShowLastStatus"
        Me.chkBxShowLastStatus.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxShowLastStatus.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowLastStatus.Properties.Caption = "Show last status change or letter"
        Me.chkBxShowLastStatus.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowLastStatus.Size = New System.Drawing.Size(259, 20)
        Me.chkBxShowLastStatus.TabIndex = 9
        Me.chkBxShowLastStatus.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxShowLastStatus.UseVisualStyleBackColor = False
        '
        'chkBxShowRequiredAction
        '
        Me.chkBxShowRequiredAction.AutoCheck = False
        Me.chkBxShowRequiredAction.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxShowRequiredAction.Location = New System.Drawing.Point(18, 145)
        Me.chkBxShowRequiredAction.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxShowRequiredAction.Name = "chkBxShowRequiredAction"
        Me.chkBxShowRequiredAction.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxShowRequiredAction.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowRequiredAction.Properties.Caption = "Show required action"
        Me.chkBxShowRequiredAction.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowRequiredAction.Size = New System.Drawing.Size(417, 20)
        Me.chkBxShowRequiredAction.TabIndex = 8
        Me.chkBxShowRequiredAction.Tag = ""
        Me.chkBxShowRequiredAction.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxShowRequiredAction.UseVisualStyleBackColor = False
        '
        'chkBxShowLatestAction
        '
        Me.chkBxShowLatestAction.AutoCheck = False
        Me.chkBxShowLatestAction.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxShowLatestAction.Location = New System.Drawing.Point(18, 67)
        Me.chkBxShowLatestAction.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxShowLatestAction.Name = "chkBxShowLatestAction"
        Me.chkBxShowLatestAction.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxShowLatestAction.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowLatestAction.Properties.Caption = "Show only latest action"
        Me.chkBxShowLatestAction.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowLatestAction.Size = New System.Drawing.Size(417, 20)
        Me.chkBxShowLatestAction.TabIndex = 7
        Me.chkBxShowLatestAction.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxShowLatestAction.UseVisualStyleBackColor = False
        '
        'chkBxIncludePictures
        '
        Me.chkBxIncludePictures.AutoCheck = False
        Me.chkBxIncludePictures.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxIncludePictures.Location = New System.Drawing.Point(18, 42)
        Me.chkBxIncludePictures.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxIncludePictures.Name = "chkBxIncludePictures"
        Me.chkBxIncludePictures.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxIncludePictures.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxIncludePictures.Properties.Caption = "Include Pictures"
        Me.chkBxIncludePictures.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxIncludePictures.Size = New System.Drawing.Size(408, 20)
        Me.chkBxIncludePictures.TabIndex = 6
        Me.chkBxIncludePictures.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxIncludePictures.UseVisualStyleBackColor = False
        '
        'chkBxShowNonBoardMember
        '
        Me.chkBxShowNonBoardMember.AutoCheck = False
        Me.chkBxShowNonBoardMember.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBxShowNonBoardMember.Location = New System.Drawing.Point(18, 18)
        Me.chkBxShowNonBoardMember.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBxShowNonBoardMember.Name = "chkBxShowNonBoardMember"
        Me.chkBxShowNonBoardMember.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBxShowNonBoardMember.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowNonBoardMember.Properties.Caption = "Show Non-Board Member OK Notes"
        Me.chkBxShowNonBoardMember.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBxShowNonBoardMember.Size = New System.Drawing.Size(227, 20)
        Me.chkBxShowNonBoardMember.TabIndex = 5
        Me.chkBxShowNonBoardMember.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBxShowNonBoardMember.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(387, 578)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 93
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(436, 578)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 94
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmViolationsReportOptionsRG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 611)
        Me.Controls.Add(Me.grpBxAdditionalOptions)
        Me.Controls.Add(Me.grpBxMisc)
        Me.Controls.Add(Me.grpBxOtherOptions)
        Me.Controls.Add(Me.grpBxStatusFilter)
        Me.Controls.Add(Me.grpBxDataSelection)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViolationsReportOptionsRG"
        Me.Text = "Report Options"
        Me.grpBxDataSelection.ResumeLayout(False)
        Me.grpBxDataSelection.PerformLayout()
        CType(Me.chkIgnoreDateRange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBxStatusFilter.ResumeLayout(False)
        Me.grpBxStatusFilter.PerformLayout()
        Me.pnlSelectedStatus.ResumeLayout(False)
        CType(Me.chkBxClosedStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxClosedStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxMonitoredStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxMonitoredStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxPastDueStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxPastDueStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxOpenStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxOpenStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBxOtherOptions.ResumeLayout(False)
        CType(Me.chkBxBypassedByInspector.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxBypassedByInspector, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxAwaitPrintOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxAwaitPrintOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBxMisc.ResumeLayout(False)
        Me.grpBxMisc.PerformLayout()
        CType(Me.cmBoxItem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmBoxItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmBoxCategories.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmBoxCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmBoxInspectors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmBoxInspectors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBxAdditionalOptions.ResumeLayout(False)
        CType(Me.chkBxShowActionPerson.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowActionPerson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowLastStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowLastStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowRequiredAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowRequiredAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowLatestAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowLatestAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxIncludePictures.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxIncludePictures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowNonBoardMember.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBxShowNonBoardMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As DJButton
    Friend WithEvents btnCancel As DJButton
    Friend WithEvents grpBxDataSelection As System.Windows.Forms.GroupBox
    Friend WithEvents rdBtnLatestDateStatus As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnLastActionDate As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnDateViolationCreated As System.Windows.Forms.RadioButton
    Friend WithEvents grpBxStatusFilter As System.Windows.Forms.GroupBox
    Friend WithEvents rdBtnSelectedStatuses As System.Windows.Forms.RadioButton
    Friend WithEvents rdBtnAllStatus As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSelectedStatus As System.Windows.Forms.Panel
    Friend WithEvents chkBxClosedStatus As TGCheckBox
    Friend WithEvents chkBxMonitoredStatus As TGCheckBox
    Friend WithEvents chkBxPastDueStatus As TGCheckBox
    Friend WithEvents chkBxOpenStatus As TGCheckBox
    Friend WithEvents grpBxOtherOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkBxBypassedByInspector As TGCheckBox
    Friend WithEvents chkBxAwaitPrintOption As TGCheckBox
    Friend WithEvents grpBxMisc As System.Windows.Forms.GroupBox
    Friend WithEvents lblInspectors As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmBoxItem As ControlsLib.BMComboBox
    Friend WithEvents cmBoxCategories As ControlsLib.BMComboBox
    Friend WithEvents cmBoxInspectors As ControlsLib.BMComboBox
    Friend WithEvents grpBxAdditionalOptions As GroupBox
    Friend WithEvents chkBxShowRequiredAction As TGCheckBox
    Friend WithEvents chkBxIncludePictures As TGCheckBox
    Friend WithEvents chkBxShowNonBoardMember As TGCheckBox
    Friend WithEvents chkBxShowActionPerson As TGCheckBox
    Friend WithEvents chkBxShowLastStatus As TGCheckBox
    Friend WithEvents chkBxShowLatestAction As TGCheckBox
    Friend WithEvents chkIgnoreDateRange As TGCheckBox
    Friend WithEvents cmBoxSortOrder As ControlsLib.BMComboBox
    Friend WithEvents LabelSortOrder As System.Windows.Forms.Label
End Class
