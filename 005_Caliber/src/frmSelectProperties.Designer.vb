<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectProperties))
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSelect = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.tlMain = New DevExpress.XtraTreeList.TreeList()
        Me.colAssignment = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.tlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(348, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.Location = New System.Drawing.Point(280, 7)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(62, 23)
        Me.btnSelect.TabIndex = 4
        Me.btnSelect.Text = "Select"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnCancel)
        Me.PanelControl1.Controls.Add(Me.btnSelect)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 404)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(415, 35)
        Me.PanelControl1.TabIndex = 0
        '
        'tlMain
        '
        Me.tlMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colAssignment})
        Me.tlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlMain.Location = New System.Drawing.Point(0, 0)
        Me.tlMain.Name = "tlMain"
        Me.tlMain.OptionsBehavior.AllowBoundCheckBoxesInVirtualMode = True
        Me.tlMain.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.tlMain.OptionsView.EnableAppearanceOddRow = True
        Me.tlMain.OptionsMenu.ShowExpandCollapseItems = False
        Me.tlMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tlMain.OptionsView.ShowCheckBoxes = True
        Me.tlMain.OptionsView.ShowColumns = False
        Me.tlMain.OptionsView.ShowIndicator = False
        Me.tlMain.Size = New System.Drawing.Size(415, 404)
        Me.tlMain.TabIndex = 3
        '
        'colAssignment
        '
        Me.colAssignment.Caption = "Assignment"
        Me.colAssignment.FieldName = "Assignment"
        Me.colAssignment.MinWidth = 34
        Me.colAssignment.Name = "colAssignment"
        Me.colAssignment.OptionsColumn.AllowEdit = False
        Me.colAssignment.OptionsColumn.AllowMove = False
        Me.colAssignment.OptionsColumn.AllowSize = False
        Me.colAssignment.OptionsColumn.ReadOnly = True
        Me.colAssignment.Visible = True
        Me.colAssignment.VisibleIndex = 0
        '
        'frmSelectProperties
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(415, 439)
        Me.Controls.Add(Me.tlMain)
        Me.Controls.Add(Me.PanelControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectProperties"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Select a Property"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.tlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelect As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tlMain As DevExpress.XtraTreeList.TreeList
    Friend WithEvents colAssignment As DevExpress.XtraTreeList.Columns.TreeListColumn
End Class
