<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAltHistory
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
        Dim GridLevelNode6 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAltHistory))
        Me.AlertView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dgMain = New DevExpress.XtraGrid.GridControl()
        Me.LinkView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cboDateRange = New ControlsLib.BMComboBox()
        Me.btnRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.lblTimeFrame = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnRunReport = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTestAlertEmail = New System.Windows.Forms.Button()
        CType(Me.AlertView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LinkView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDateRange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AlertView
        '
        Me.AlertView.GridControl = Me.dgMain
        Me.AlertView.Name = "AlertView"
        '
        'dgMain
        '
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridLevelNode6.LevelTemplate = Me.AlertView
        GridLevelNode6.RelationName = "Alert"
        Me.dgMain.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode6})
        Me.dgMain.Location = New System.Drawing.Point(12, 37)
        Me.dgMain.MainView = Me.LinkView
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(460, 533)
        Me.dgMain.TabIndex = 11
        Me.dgMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.LinkView, Me.AlertView})
        '
        'LinkView
        '
        Me.LinkView.GridControl = Me.dgMain
        Me.LinkView.Name = "LinkView"
        Me.LinkView.OptionsCustomization.AllowGroup = False
        Me.LinkView.OptionsView.ShowGroupPanel = False
        Me.LinkView.OptionsView.ShowIndicator = False
        '
        'cboDateRange
        '
        Me.cboDateRange.AutoCompleteCustomSource = resources.GetObject("cboDateRange.AutoCompleteCustomSource")
        Me.cboDateRange.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDateRange.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDateRange.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDateRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateRange.DropDownWidth = 0
        Me.cboDateRange.DroppedDown = False
        Me.cboDateRange.FormattingEnabled = False
        Me.cboDateRange.Location = New System.Drawing.Point(51, 10)
        Me.cboDateRange.MaxDropDownItems = 7
        Me.cboDateRange.Name = "cboDateRange"
        Me.cboDateRange.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDateRange.Size = New System.Drawing.Size(160, 20)
        Me.cboDateRange.Sorted = False
        Me.cboDateRange.TabIndex = 7
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(316, 576)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 27)
        Me.btnRefresh.TabIndex = 9
        Me.btnRefresh.Text = "Refresh"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(397, 576)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "Close"
        '
        'lblTimeFrame
        '
        Me.lblTimeFrame.AutoSize = True
        Me.lblTimeFrame.Location = New System.Drawing.Point(12, 13)
        Me.lblTimeFrame.Name = "lblTimeFrame"
        Me.lblTimeFrame.Size = New System.Drawing.Size(35, 13)
        Me.lblTimeFrame.TabIndex = 12
        Me.lblTimeFrame.Text = "Filter:"
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(12, 583)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(48, 13)
        Me.lblCount.TabIndex = 13
        Me.lblCount.Text = "Alerts: 0"
        '
        'btnRunReport
        '
        Me.btnRunReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunReport.Location = New System.Drawing.Point(223, 576)
        Me.btnRunReport.Name = "btnRunReport"
        Me.btnRunReport.Size = New System.Drawing.Size(87, 27)
        Me.btnRunReport.TabIndex = 14
        Me.btnRunReport.Text = "Run Report"
        '
        'btnTestAlertEmail
        '
        Me.btnTestAlertEmail.Location = New System.Drawing.Point(142, 577)
        Me.btnTestAlertEmail.Name = "btnTestAlertEmail"
        Me.btnTestAlertEmail.Size = New System.Drawing.Size(75, 24)
        Me.btnTestAlertEmail.TabIndex = 15
        Me.btnTestAlertEmail.Text = "Test Email"
        Me.btnTestAlertEmail.UseVisualStyleBackColor = True
        Me.btnTestAlertEmail.Visible = False
        '
        'frmAltHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 611)
        Me.Controls.Add(Me.btnTestAlertEmail)
        Me.Controls.Add(Me.btnRunReport)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.lblTimeFrame)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.cboDateRange)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(250, 325)
        Me.Name = "frmAltHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alert History"
        CType(Me.AlertView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LinkView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDateRange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
	Friend WithEvents cboDateRange As ControlsLib.BMComboBox
	Friend WithEvents btnRefresh As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dgMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents AlertView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LinkView As DevExpress.XtraGrid.Views.Grid.GridView
	Friend WithEvents lblTimeFrame As System.Windows.Forms.Label
	Friend WithEvents lblCount As System.Windows.Forms.Label
	Friend WithEvents btnRunReport As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents btnTestAlertEmail As System.Windows.Forms.Button
End Class
