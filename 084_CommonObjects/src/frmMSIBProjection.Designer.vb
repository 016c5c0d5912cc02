<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMSIBProjection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMSIBProjection))
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.lblCostCenters = New System.Windows.Forms.Label()
        Me.cmbBudgets = New ControlsLib.BMComboBox()
        Me.cmbCurrentBudget = New ControlsLib.BMComboBox()
        Me.lblCurrentBudget = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(171, 143)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 63
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(220, 143)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 64
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(12, 8)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(92, 13)
        Me.lblTop.TabIndex = 62
        Me.lblTop.Text = "Report End Date"
        '
        'dtpFrom
        '
        Me.dtpFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom.Location = New System.Drawing.Point(12, 24)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(267, 20)
        Me.dtpFrom.TabIndex = 61
        '
        'lblCostCenters
        '
        Me.lblCostCenters.AutoSize = True
        Me.lblCostCenters.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCenters.Location = New System.Drawing.Point(12, 92)
        Me.lblCostCenters.Name = "lblCostCenters"
        Me.lblCostCenters.Size = New System.Drawing.Size(100, 13)
        Me.lblCostCenters.TabIndex = 66
        Me.lblCostCenters.Text = "Projection Budget"
        '
        'cmbBudgets
        '
        Me.cmbBudgets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBudgets.FormattingEnabled = True
        Me.cmbBudgets.Location = New System.Drawing.Point(12, 108)
        Me.cmbBudgets.Name = "cmbBudgets"
        Me.cmbBudgets.Size = New System.Drawing.Size(266, 21)
        Me.cmbBudgets.TabIndex = 67
        '
        'cmbCurrentBudget
        '
        Me.cmbCurrentBudget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCurrentBudget.FormattingEnabled = True
        Me.cmbCurrentBudget.Location = New System.Drawing.Point(12, 64)
        Me.cmbCurrentBudget.Name = "cmbCurrentBudget"
        Me.cmbCurrentBudget.Size = New System.Drawing.Size(266, 21)
        Me.cmbCurrentBudget.TabIndex = 69
        '
        'lblCurrentBudget
        '
        Me.lblCurrentBudget.AutoSize = True
        Me.lblCurrentBudget.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentBudget.Location = New System.Drawing.Point(12, 48)
        Me.lblCurrentBudget.Name = "lblCurrentBudget"
        Me.lblCurrentBudget.Size = New System.Drawing.Size(87, 13)
        Me.lblCurrentBudget.TabIndex = 68
        Me.lblCurrentBudget.Text = "Current Budget"
        '
        'frmMSIBProjection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(290, 178)
        Me.Controls.Add(Me.cmbCurrentBudget)
        Me.Controls.Add(Me.lblCurrentBudget)
        Me.Controls.Add(Me.cmbBudgets)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.dtpFrom)
        Me.Controls.Add(Me.lblCostCenters)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMSIBProjection"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnOK As ControlsLib.DJButton
    Public WithEvents btnCancel As ControlsLib.DJButton
    Public WithEvents lblTop As System.Windows.Forms.Label
    Public WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents lblCostCenters As System.Windows.Forms.Label
    Friend WithEvents cmbBudgets As ControlsLib.BMComboBox
    Friend WithEvents cmbCurrentBudget As ControlsLib.BMComboBox
    Friend WithEvents lblCurrentBudget As System.Windows.Forms.Label
End Class
