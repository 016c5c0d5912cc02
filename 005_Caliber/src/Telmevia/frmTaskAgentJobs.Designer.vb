Imports Caliber
Namespace Global.Telmevia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTaskAgentJobs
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
        Me.components = New System.ComponentModel.Container()
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule2 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue2 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule3 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue3 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule4 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue4 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule5 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleExpression1 As DevExpress.XtraEditors.FormatConditionRuleExpression = New DevExpress.XtraEditors.FormatConditionRuleExpression()
        Dim GridFormatRule6 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue5 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule7 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue6 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule8 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue7 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskAgentJobs))
        Me.StatusColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TaskNameColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TaskTypeColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colViewHistory = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.JobsGridControl = New DevExpress.XtraGrid.GridControl()
        Me.JobsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LastSuccessfulRunColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LastRunStatusColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.NextScheduledRunColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.hypertextLabelViewHistory = New DevExpress.XtraEditors.Repository.RepositoryItemHypertextLabel()
        Me.SelectedRowPopupMenu = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbResetTask = New System.Windows.Forms.ToolStripButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.taskTypePopupMenu = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        Me.lueFrequencyFilter = New DevExpress.XtraEditors.LookUpEdit()
        Me.lueStatusFilter = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblFrequencyFilter = New DevExpress.XtraEditors.LabelControl()
        Me.lblStatusFilter = New DevExpress.XtraEditors.LabelControl()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JobsGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JobsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hypertextLabelViewHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectedRowPopupMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.taskTypePopupMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueFrequencyFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueStatusFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusColumn
        '
        Me.StatusColumn.Caption = "Status"
        Me.StatusColumn.FieldName = "Status"
        Me.StatusColumn.Name = "StatusColumn"
        Me.StatusColumn.OptionsColumn.ReadOnly = True
        Me.StatusColumn.OptionsFilter.AllowFilter = False
        Me.StatusColumn.Visible = True
        Me.StatusColumn.VisibleIndex = 2
        '
        'TaskNameColumn
        '
        Me.TaskNameColumn.Caption = "Task Name"
        Me.TaskNameColumn.FieldName = "Name"
        Me.TaskNameColumn.Name = "TaskNameColumn"
        Me.TaskNameColumn.OptionsColumn.ReadOnly = True
        Me.TaskNameColumn.Visible = True
        Me.TaskNameColumn.VisibleIndex = 0
        '
        'TaskTypeColumn
        '
        Me.TaskTypeColumn.Caption = "Task Type"
        Me.TaskTypeColumn.FieldName = "JobTypeDisplayText"
        Me.TaskTypeColumn.Name = "TaskTypeColumn"
        Me.TaskTypeColumn.OptionsColumn.ReadOnly = True
        Me.TaskTypeColumn.Visible = True
        Me.TaskTypeColumn.VisibleIndex = 1
        '
        'colViewHistory
        '
        Me.colViewHistory.AppearanceCell.Options.UseTextOptions = True
        Me.colViewHistory.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colViewHistory.AppearanceHeader.Options.UseTextOptions = True
        Me.colViewHistory.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colViewHistory.Caption = "Success Rate"
        Me.colViewHistory.ColumnEdit = Me.RepositoryItemButtonEdit1
        Me.colViewHistory.DisplayFormat.FormatString = "f2"
        Me.colViewHistory.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colViewHistory.FieldName = "History"
        Me.colViewHistory.Name = "colViewHistory"
        Me.colViewHistory.OptionsColumn.FixedWidth = True
        Me.colViewHistory.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        Me.colViewHistory.UnboundType = DevExpress.Data.UnboundColumnType.[Decimal]
        Me.colViewHistory.Visible = True
        Me.colViewHistory.VisibleIndex = 6
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'JobsGridControl
        '
        Me.JobsGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JobsGridControl.Location = New System.Drawing.Point(12, 77)
        Me.JobsGridControl.MainView = Me.JobsGridView
        Me.JobsGridControl.Name = "JobsGridControl"
        Me.JobsGridControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1, Me.hypertextLabelViewHistory})
        Me.JobsGridControl.Size = New System.Drawing.Size(843, 292)
        Me.JobsGridControl.TabIndex = 1
        Me.JobsGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.JobsGridView})
        '
        'JobsGridView
        '
        Me.JobsGridView.ActiveFilterEnabled = False
        Me.JobsGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.TaskNameColumn, Me.TaskTypeColumn, Me.StatusColumn, Me.LastSuccessfulRunColumn, Me.LastRunStatusColumn, Me.colViewHistory, Me.NextScheduledRunColumn})
        Me.JobsGridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        GridFormatRule1.Column = Me.StatusColumn
        GridFormatRule1.ColumnApplyTo = Me.TaskNameColumn
        GridFormatRule1.Name = "formatInactiveTaskName"
        FormatConditionRuleValue1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout)
        FormatConditionRuleValue1.Appearance.Options.UseFont = True
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.Value1 = "Inactive"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        GridFormatRule2.Column = Me.StatusColumn
        GridFormatRule2.ColumnApplyTo = Me.TaskTypeColumn
        GridFormatRule2.Name = "formatInactiveTaskType"
        FormatConditionRuleValue2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout)
        FormatConditionRuleValue2.Appearance.Options.UseFont = True
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.Value1 = "Inactive"
        GridFormatRule2.Rule = FormatConditionRuleValue2
        GridFormatRule3.Column = Me.StatusColumn
        GridFormatRule3.Name = "formatInactiveStatus"
        FormatConditionRuleValue3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout)
        FormatConditionRuleValue3.Appearance.Options.UseFont = True
        FormatConditionRuleValue3.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue3.Value1 = "Inactive"
        GridFormatRule3.Rule = FormatConditionRuleValue3
        GridFormatRule4.Column = Me.StatusColumn
        GridFormatRule4.Name = "formatInactiveFrequency"
        FormatConditionRuleValue4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout)
        FormatConditionRuleValue4.Appearance.Options.UseFont = True
        FormatConditionRuleValue4.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue4.Value1 = "Inactive"
        GridFormatRule4.Rule = FormatConditionRuleValue4
        GridFormatRule5.Column = Me.colViewHistory
        GridFormatRule5.Name = "formatNoRun"
        FormatConditionRuleExpression1.Expression = "IsNullOrEmpty([History])"
        GridFormatRule5.Rule = FormatConditionRuleExpression1
        GridFormatRule5.StopIfTrue = True
        GridFormatRule6.Column = Me.colViewHistory
        GridFormatRule6.Name = "formatHighSuccess"
        FormatConditionRuleValue5.Condition = DevExpress.XtraEditors.FormatCondition.GreaterOrEqual
        FormatConditionRuleValue5.PredefinedName = "Green Fill, Green Text"
        FormatConditionRuleValue5.Value1 = New Decimal(New Integer() {9000, 0, 0, 131072})
        GridFormatRule6.Rule = FormatConditionRuleValue5
        GridFormatRule6.StopIfTrue = True
        GridFormatRule7.Column = Me.colViewHistory
        GridFormatRule7.Name = "formatWarningSuccess"
        FormatConditionRuleValue6.Condition = DevExpress.XtraEditors.FormatCondition.Between
        FormatConditionRuleValue6.PredefinedName = "Yellow Fill, Yellow Text"
        FormatConditionRuleValue6.Value1 = New Decimal(New Integer() {8000, 0, 0, 131072})
        FormatConditionRuleValue6.Value2 = New Decimal(New Integer() {8999, 0, 0, 131072})
        GridFormatRule7.Rule = FormatConditionRuleValue6
        GridFormatRule7.StopIfTrue = True
        GridFormatRule8.Column = Me.colViewHistory
        GridFormatRule8.Name = "formatLowSuccess"
        FormatConditionRuleValue7.Condition = DevExpress.XtraEditors.FormatCondition.Less
        FormatConditionRuleValue7.PredefinedName = "Red Fill, Red Text"
        FormatConditionRuleValue7.Value1 = New Decimal(New Integer() {8000, 0, 0, 131072})
        GridFormatRule8.Rule = FormatConditionRuleValue7
        GridFormatRule8.StopIfTrue = True
        Me.JobsGridView.FormatRules.Add(GridFormatRule1)
        Me.JobsGridView.FormatRules.Add(GridFormatRule2)
        Me.JobsGridView.FormatRules.Add(GridFormatRule3)
        Me.JobsGridView.FormatRules.Add(GridFormatRule4)
        Me.JobsGridView.FormatRules.Add(GridFormatRule5)
        Me.JobsGridView.FormatRules.Add(GridFormatRule6)
        Me.JobsGridView.FormatRules.Add(GridFormatRule7)
        Me.JobsGridView.FormatRules.Add(GridFormatRule8)
        Me.JobsGridView.GridControl = Me.JobsGridControl
        Me.JobsGridView.Name = "JobsGridView"
        Me.JobsGridView.OptionsBehavior.Editable = False
        Me.JobsGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.JobsGridView.OptionsSelection.UseIndicatorForSelection = False
        Me.JobsGridView.OptionsView.EnableAppearanceOddRow = True
        Me.JobsGridView.OptionsView.RowAutoHeight = True
        Me.JobsGridView.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.JobsGridView.OptionsView.ShowGroupPanel = False
        Me.JobsGridView.OptionsView.ShowIndicator = False
        '
        'LastSuccessfulRunColumn
        '
        Me.LastSuccessfulRunColumn.AppearanceCell.Options.UseTextOptions = True
        Me.LastSuccessfulRunColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LastSuccessfulRunColumn.Caption = "Last Run Date"
        Me.LastSuccessfulRunColumn.FieldName = "LastSuccessfulRunText"
        Me.LastSuccessfulRunColumn.Name = "LastSuccessfulRunColumn"
        Me.LastSuccessfulRunColumn.Visible = True
        Me.LastSuccessfulRunColumn.VisibleIndex = 4
        '
        'LastRunStatusColumn
        '
        Me.LastRunStatusColumn.Caption = "Last Run Outcome"
        Me.LastRunStatusColumn.FieldName = "LastRunStatus"
        Me.LastRunStatusColumn.Name = "LastRunStatusColumn"
        Me.LastRunStatusColumn.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        Me.LastRunStatusColumn.Visible = True
        Me.LastRunStatusColumn.VisibleIndex = 5
        '
        'NextScheduledRunColumn
        '
        Me.NextScheduledRunColumn.AppearanceCell.Options.UseTextOptions = True
        Me.NextScheduledRunColumn.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.NextScheduledRunColumn.Caption = "Next Scheduled Run"
        Me.NextScheduledRunColumn.FieldName = "NextScheduledRunText"
        Me.NextScheduledRunColumn.Name = "NextScheduledRunColumn"
        Me.NextScheduledRunColumn.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        Me.NextScheduledRunColumn.Visible = True
        Me.NextScheduledRunColumn.VisibleIndex = 3
        '
        'hypertextLabelViewHistory
        '
        Me.hypertextLabelViewHistory.Name = "hypertextLabelViewHistory"
        '
        'SelectedRowPopupMenu
        '
        Me.SelectedRowPopupMenu.Name = "SelectedRowPopupMenu"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNew, Me.tsbEdit, Me.tsbDelete, Me.ToolStripSeparator1, Me.tsbResetTask})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(867, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = Global.Caliber.My.Resources.Resources.AddItem_16x16
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbNew.Text = "New Task"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Image = Global.Caliber.My.Resources.Resources.Edit_16x16
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Task"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = Global.Caliber.My.Resources.Resources.Delete_16x16
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Task"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbResetTask
        '
        Me.tsbResetTask.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbResetTask.Image = Global.Caliber.My.Resources.Resources.DoubleNext_16x16
        Me.tsbResetTask.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbResetTask.Name = "tsbResetTask"
        Me.tsbResetTask.Size = New System.Drawing.Size(23, 22)
        Me.tsbResetTask.Text = "Run Now"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ImageOptions.Image = CType(resources.GetObject("btnClose.ImageOptions.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(779, 375)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        '
        'taskTypePopupMenu
        '
        Me.taskTypePopupMenu.Name = "taskTypePopupMenu"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'lueFrequencyFilter
        '
        Me.lueFrequencyFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lueFrequencyFilter.Location = New System.Drawing.Point(754, 51)
        Me.lueFrequencyFilter.Name = "lueFrequencyFilter"
        Me.lueFrequencyFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueFrequencyFilter.Properties.ShowFooter = False
        Me.lueFrequencyFilter.Properties.ShowHeader = False
        Me.lueFrequencyFilter.Size = New System.Drawing.Size(100, 20)
        Me.lueFrequencyFilter.TabIndex = 4
        '
        'lueStatusFilter
        '
        Me.lueStatusFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lueStatusFilter.Location = New System.Drawing.Point(553, 51)
        Me.lueStatusFilter.Name = "lueStatusFilter"
        Me.lueStatusFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueStatusFilter.Properties.ShowFooter = False
        Me.lueStatusFilter.Properties.ShowHeader = False
        Me.lueStatusFilter.Size = New System.Drawing.Size(100, 20)
        Me.lueStatusFilter.TabIndex = 5
        '
        'lblFrequencyFilter
        '
        Me.lblFrequencyFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFrequencyFilter.Location = New System.Drawing.Point(685, 54)
        Me.lblFrequencyFilter.Name = "lblFrequencyFilter"
        Me.lblFrequencyFilter.Size = New System.Drawing.Size(63, 13)
        Me.lblFrequencyFilter.TabIndex = 6
        Me.lblFrequencyFilter.Text = "Trigger Mode"
        '
        'lblStatusFilter
        '
        Me.lblStatusFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatusFilter.Location = New System.Drawing.Point(484, 54)
        Me.lblStatusFilter.Name = "lblStatusFilter"
        Me.lblStatusFilter.Size = New System.Drawing.Size(31, 13)
        Me.lblStatusFilter.TabIndex = 7
        Me.lblStatusFilter.Text = "Status"
        '
        'frmTaskAgentJobs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 410)
        Me.Controls.Add(Me.lblStatusFilter)
        Me.Controls.Add(Me.lblFrequencyFilter)
        Me.Controls.Add(Me.lueStatusFilter)
        Me.Controls.Add(Me.lueFrequencyFilter)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.JobsGridControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 200)
        Me.Name = "frmTaskAgentJobs"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Advanced Automation Tasks"
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JobsGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JobsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hypertextLabelViewHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectedRowPopupMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.taskTypePopupMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueFrequencyFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueStatusFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents JobsGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents JobsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents TaskNameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TaskTypeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StatusColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LastSuccessfulRunColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SelectedRowPopupMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbEdit As ToolStripButton
    Friend WithEvents tsbDelete As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsbResetTask As ToolStripButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents taskTypePopupMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents tsbNew As ToolStripButton
    Friend WithEvents colViewHistory As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
    Friend WithEvents hypertextLabelViewHistory As DevExpress.XtraEditors.Repository.RepositoryItemHypertextLabel
    Friend WithEvents lueFrequencyFilter As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lueStatusFilter As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblFrequencyFilter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblStatusFilter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LastRunStatusColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NextScheduledRunColumn As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
