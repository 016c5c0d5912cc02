<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBoardApprovalOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBoardApprovalOptions))
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbBoard = New ControlsLib.BMComboBox()
        Me.rgType = New DevExpress.XtraEditors.RadioGroup()
        Me.btnDone = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.cmbBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBoard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(359, 163)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 28)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.Location = New System.Drawing.Point(267, 116)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(71, 28)
        Me.btnNext.TabIndex = 11
        Me.btnNext.Text = "Next"
        '
        'cmbBoard
        '
        Me.cmbBoard.AutoCompleteCustomSource = CType(resources.GetObject("cmbBoard.AutoCompleteCustomSource"), Object)
        Me.cmbBoard.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBoard.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBoard.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBoard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbBoard.DropDownWidth = 0
        Me.cmbBoard.DroppedDown = False
        Me.cmbBoard.FormattingEnabled = False
        Me.cmbBoard.Location = New System.Drawing.Point(26, 58)
        Me.cmbBoard.MaxDropDownItems = 7
        Me.cmbBoard.Name = "cmbBoard"
        Me.cmbBoard.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBoard.Size = New System.Drawing.Size(407, 20)
        Me.cmbBoard.Sorted = False
        Me.cmbBoard.TabIndex = 12
        '
        'rgType
        '
        Me.rgType.Location = New System.Drawing.Point(12, 12)
        Me.rgType.Name = "rgType"
        Me.rgType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgType.Properties.Appearance.Options.UseBackColor = True
        Me.rgType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, " Add approval for the selected board member"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Add override approval, no specific board member will be specified")})
        Me.rgType.Size = New System.Drawing.Size(421, 117)
        Me.rgType.TabIndex = 14
        '
        'btnDone
        '
        Me.btnDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDone.Image = CType(resources.GetObject("btnDone.Image"), System.Drawing.Image)
        Me.btnDone.Location = New System.Drawing.Point(344, 116)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(75, 28)
        Me.btnDone.TabIndex = 15
        Me.btnDone.Text = "Finish"
        '
        'frmBoardApprovalOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(446, 203)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.cmbBoard)
        Me.Controls.Add(Me.rgType)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBoardApprovalOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Board Approval Options"
        CType(Me.cmbBoard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBoard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbBoard As ControlsLib.BMComboBox
    Friend WithEvents rgType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnDone As DevExpress.XtraEditors.SimpleButton
End Class
