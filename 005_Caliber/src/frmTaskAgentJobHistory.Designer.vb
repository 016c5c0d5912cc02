<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTaskAgentJobHistory
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        Dim FormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskAgentJobHistory))
        Me.colIsSuccess = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcJobHistory = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colStartTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStatusText = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.lblTimezone = New DevExpress.XtraEditors.LabelControl()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrevious = New DevExpress.XtraEditors.SimpleButton()
        Me.cboPageNumbers = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtTotalPages = New DevExpress.XtraEditors.TextEdit()
        CType(Me.gcJobHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPageNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalPages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'colIsSuccess
        '
        Me.colIsSuccess.Caption = "Successful"
        Me.colIsSuccess.FieldName = "IsSuccess"
        Me.colIsSuccess.Name = "colIsSuccess"
        '
        'gcJobHistory
        '
        Me.gcJobHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcJobHistory.Location = New System.Drawing.Point(13, 13)
        Me.gcJobHistory.MainView = Me.GridView1
        Me.gcJobHistory.Name = "gcJobHistory"
        Me.gcJobHistory.Size = New System.Drawing.Size(630, 356)
        Me.gcJobHistory.TabIndex = 0
        Me.gcJobHistory.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colStartTime, Me.colStatus, Me.colStatusText, Me.colIsSuccess})
        FormatRule1.ApplyToRow = True
        FormatRule1.Column = Me.colIsSuccess
        FormatRule1.Name = "formatFailures"
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.PredefinedName = "Red Fill, Red Text"
        FormatConditionRuleValue1.Value1 = False
        FormatRule1.Rule = FormatConditionRuleValue1
        Me.GridView1.FormatRules.Add(FormatRule1)
        Me.GridView1.GridControl = Me.gcJobHistory
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsView.EnableAppearanceOddRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colStartTime, DevExpress.Data.ColumnSortOrder.Descending)})
        '
        'colStartTime
        '
        Me.colStartTime.Caption = "Completed Date/Time"
        Me.colStartTime.DisplayFormat.FormatString = "g"
        Me.colStartTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colStartTime.FieldName = "StartTimeLocal"
        Me.colStartTime.Name = "colStartTime"
        Me.colStartTime.Visible = True
        Me.colStartTime.VisibleIndex = 1
        Me.colStartTime.Width = 144
        '
        'colStatus
        '
        Me.colStatus.Caption = "Status"
        Me.colStatus.FieldName = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.Visible = True
        Me.colStatus.VisibleIndex = 0
        Me.colStatus.Width = 138
        '
        'colStatusText
        '
        Me.colStatusText.Caption = "Details"
        Me.colStatusText.FieldName = "StatusText"
        Me.colStatusText.Name = "colStatusText"
        Me.colStatusText.Visible = True
        Me.colStatusText.VisibleIndex = 2
        Me.colStatusText.Width = 320
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(300, 422)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        '
        'lblTimezone
        '
        Me.lblTimezone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTimezone.Appearance.Options.UseTextOptions = True
        Me.lblTimezone.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblTimezone.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblTimezone.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblTimezone.Location = New System.Drawing.Point(408, 417)
        Me.lblTimezone.Name = "lblTimezone"
        Me.lblTimezone.Size = New System.Drawing.Size(235, 13)
        Me.lblTimezone.TabIndex = 2
        Me.lblTimezone.Text = "LabelControl1"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(419, 375)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = "Next"
        '
        'btnPrevious
        '
        Me.btnPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrevious.Location = New System.Drawing.Point(185, 375)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(75, 23)
        Me.btnPrevious.TabIndex = 4
        Me.btnPrevious.Text = "Previous"
        '
        'cboPageNumbers
        '
        Me.cboPageNumbers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPageNumbers.Location = New System.Drawing.Point(279, 377)
        Me.cboPageNumbers.Name = "cboPageNumbers"
        Me.cboPageNumbers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPageNumbers.Size = New System.Drawing.Size(48, 20)
        Me.cboPageNumbers.TabIndex = 5
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl1.Location = New System.Drawing.Point(333, 380)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(11, 13)
        Me.LabelControl1.TabIndex = 6
        Me.LabelControl1.Text = "of"
        '
        'txtTotalPages
        '
        Me.txtTotalPages.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalPages.Enabled = False
        Me.txtTotalPages.Location = New System.Drawing.Point(350, 377)
        Me.txtTotalPages.Name = "txtTotalPages"
        Me.txtTotalPages.Size = New System.Drawing.Size(49, 20)
        Me.txtTotalPages.TabIndex = 7
        '
        'frmTaskAgentJobHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 457)
        Me.Controls.Add(Me.txtTotalPages)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.cboPageNumbers)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblTimezone)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.gcJobHistory)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "frmTaskAgentJobHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Job History"
        CType(Me.gcJobHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPageNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalPages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents gcJobHistory As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colStartTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTimezone As DevExpress.XtraEditors.LabelControl
    Friend WithEvents colStatusText As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsSuccess As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrevious As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboPageNumbers As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTotalPages As DevExpress.XtraEditors.TextEdit
End Class
