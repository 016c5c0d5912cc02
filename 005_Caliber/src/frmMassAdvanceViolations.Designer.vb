<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMassAdvanceViolations
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMassAdvanceViolations))
        Me.gcMain = New ControlsLib.BMDataGridView()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colVNum = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCurStage = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNextStage = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.btnAdvance = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.bwLoadForm = New System.ComponentModel.BackgroundWorker()
        Me.chkRefresh = New ControlsLib.TGCheckBox()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.chkRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 0)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(763, 396)
        Me.gcMain.TabIndex = 0
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colVNum, Me.colStatus, Me.colCurStage, Me.colNextStage})
        Me.gvMain.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsLayout.Columns.AddNewColumns = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsSelection.MultiSelect = True
        Me.gvMain.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'colVNum
        '
        Me.colVNum.Caption = "Violation Number"
        Me.colVNum.FieldName = "colVNum"
        Me.colVNum.Name = "colVNum"
        Me.colVNum.Visible = True
        Me.colVNum.VisibleIndex = 1
        '
        'colStatus
        '
        Me.colStatus.Caption = "Status"
        Me.colStatus.FieldName = "colStatus"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.Visible = True
        Me.colStatus.VisibleIndex = 2
        '
        'colCurStage
        '
        Me.colCurStage.Caption = "Current Stage"
        Me.colCurStage.FieldName = "colCurStage"
        Me.colCurStage.Name = "colCurStage"
        Me.colCurStage.Visible = True
        Me.colCurStage.VisibleIndex = 3
        '
        'colNextStage
        '
        Me.colNextStage.Caption = "Next Stage"
        Me.colNextStage.FieldName = "colNextStage"
        Me.colNextStage.Name = "colNextStage"
        Me.colNextStage.Visible = True
        Me.colNextStage.VisibleIndex = 4
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Controls.Add(Me.gcMain)
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(763, 396)
        Me.pnlMain.TabIndex = 1
        '
        'btnAdvance
        '
        Me.btnAdvance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdvance.Location = New System.Drawing.Point(595, 402)
        Me.btnAdvance.Name = "btnAdvance"
        Me.btnAdvance.Size = New System.Drawing.Size(75, 27)
        Me.btnAdvance.TabIndex = 2
        Me.btnAdvance.Text = "Advance"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(676, 402)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Cancel"
        '
        'bwLoadForm
        '
        '
        'chkRefresh
        '
        Me.chkRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRefresh.EditValue = True
        Me.chkRefresh.Location = New System.Drawing.Point(12, 406)
        Me.chkRefresh.Name = "chkRefresh"
        Me.chkRefresh.Properties.Caption = "Refresh Violation Viewer when complete"
        Me.chkRefresh.Size = New System.Drawing.Size(359, 19)
        Me.chkRefresh.TabIndex = 4
        '
        'frmMassAdvanceViolations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 437)
        Me.Controls.Add(Me.chkRefresh)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnAdvance)
        Me.Controls.Add(Me.pnlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMassAdvanceViolations"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mass Advance Violations"
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.chkRefresh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gcMain As ControlsLib.BMDataGridView
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colVNum As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCurStage As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents btnAdvance As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bwLoadForm As System.ComponentModel.BackgroundWorker
    Friend WithEvents colNextStage As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents chkRefresh As ControlsLib.TGCheckBox
End Class
