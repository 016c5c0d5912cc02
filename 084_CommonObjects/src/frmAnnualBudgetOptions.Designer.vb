<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnnualBudgetOptions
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnnualBudgetOptions))
		Me.btnOK = New ControlsLib.DJButton()
		Me.btnCancel = New ControlsLib.DJButton()
		Me.rdoCurrentYear = New ControlsLib.TGCheckBox()
		Me.chkCostCenter = New ControlsLib.TGCheckBox()
		Me.lblNumberOfYears = New System.Windows.Forms.Label()
		Me.nudPriorYears = New ControlsLib.DJNumericUpDown()
		CType(Me.nudPriorYears, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'btnOK
		'
		Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOK.Location = New System.Drawing.Point(170, 141)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(43, 23)
		Me.btnOK.TabIndex = 3
		CType(Me.btnOK, DevExpress.XtraEditors.SimpleButton).Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.Location = New System.Drawing.Point(219, 141)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(58, 23)
		Me.btnCancel.TabIndex = 4
		CType(Me.btnCancel, DevExpress.XtraEditors.SimpleButton).Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'rdoCurrentYear
		'
		Me.rdoCurrentYear.AutoSize = True
		CType(Me.rdoCurrentYear, DevExpress.XtraEditors.BaseEdit).BackColor = System.Drawing.Color.Transparent
		CType(Me.rdoCurrentYear, DevExpress.XtraEditors.CheckEdit).Checked = True
		CType(Me.rdoCurrentYear, DevExpress.XtraEditors.CheckEdit).CheckState = System.Windows.Forms.CheckState.Checked
		Me.rdoCurrentYear.Location = New System.Drawing.Point(12, 12)
		Me.rdoCurrentYear.Name = "rdoCurrentYear"
		Me.rdoCurrentYear.Size = New System.Drawing.Size(171, 17)
		Me.rdoCurrentYear.TabIndex = 5
		CType(Me.rdoCurrentYear, DevExpress.XtraEditors.BaseCheckEdit).Text = "Include Current Year Budget"
		Me.rdoCurrentYear.UseVisualStyleBackColor = False
		'
		'chkCostCenter
		'
		Me.chkCostCenter.AutoSize = True
		CType(Me.chkCostCenter, DevExpress.XtraEditors.BaseEdit).BackColor = System.Drawing.Color.Transparent
		Me.chkCostCenter.Location = New System.Drawing.Point(12, 94)
		Me.chkCostCenter.Name = "chkCostCenter"
		Me.chkCostCenter.Size = New System.Drawing.Size(127, 17)
		Me.chkCostCenter.TabIndex = 10
		CType(Me.chkCostCenter, DevExpress.XtraEditors.BaseCheckEdit).Text = "Split by Cost Center"
		Me.chkCostCenter.UseVisualStyleBackColor = False
		'
		'lblNumberOfYears
		'
		Me.lblNumberOfYears.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblNumberOfYears.AutoSize = True
		Me.lblNumberOfYears.BackColor = System.Drawing.Color.Transparent
		Me.lblNumberOfYears.Location = New System.Drawing.Point(10, 41)
		Me.lblNumberOfYears.Name = "lblNumberOfYears"
		Me.lblNumberOfYears.Size = New System.Drawing.Size(157, 13)
		Me.lblNumberOfYears.TabIndex = 9
		Me.lblNumberOfYears.Text = "Total Budget Years to Include"
		'
		'nudPriorYears
		'
		Me.nudPriorYears.Location = New System.Drawing.Point(12, 57)
		Me.nudPriorYears.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.nudPriorYears.Name = "nudPriorYears"
		Me.nudPriorYears.Size = New System.Drawing.Size(135, 20)
		Me.nudPriorYears.TabIndex = 11
		CType(Me.nudPriorYears, DevExpress.XtraEditors.SpinEdit).Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'frmAnnualBudgetOptions
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(281, 169)
		Me.Controls.Add(Me.nudPriorYears)
		Me.Controls.Add(Me.chkCostCenter)
		Me.Controls.Add(Me.lblNumberOfYears)
		Me.Controls.Add(Me.rdoCurrentYear)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmAnnualBudgetOptions"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = " Report Options"
		CType(Me.nudPriorYears, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents btnOK As ControlsLib.DJButton
	Friend WithEvents btnCancel As ControlsLib.DJButton
	Friend WithEvents rdoCurrentYear As ControlsLib.TGCheckBox
	Friend WithEvents chkCostCenter As ControlsLib.TGCheckBox
	Friend WithEvents lblNumberOfYears As Label
	Friend WithEvents nudPriorYears As ControlsLib.DJNumericUpDown
End Class
