<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmReportOptionsAnnualBudget
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTE:	The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportOptionsAnnualBudget))
        Me.lblBudgetYear = New System.Windows.Forms.Label()
        Me.lblNumberOfYears = New System.Windows.Forms.Label()
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkCostCenter = New ControlsLib.TGCheckBox()
        Me.cboBudgetYear = New ControlsLib.BMComboBox()
        Me.cboPreviousYears = New ControlsLib.BMComboBox()
        Me.SuspendLayout()
        '
        'lblBudgetYear
        '
        Me.lblBudgetYear.AutoSize = True
        Me.lblBudgetYear.BackColor = System.Drawing.Color.Transparent
        Me.lblBudgetYear.Location = New System.Drawing.Point(11, 9)
        Me.lblBudgetYear.Name = "lblBudgetYear"
        Me.lblBudgetYear.Size = New System.Drawing.Size(41, 13)
        Me.lblBudgetYear.TabIndex = 0
        Me.lblBudgetYear.Text = "Budget"
        '
        'lblNumberOfYears
        '
        Me.lblNumberOfYears.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumberOfYears.AutoSize = True
        Me.lblNumberOfYears.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfYears.Location = New System.Drawing.Point(11, 61)
        Me.lblNumberOfYears.Name = "lblNumberOfYears"
        Me.lblNumberOfYears.Size = New System.Drawing.Size(131, 13)
        Me.lblNumberOfYears.TabIndex = 1
        Me.lblNumberOfYears.Text = "Number of Previous Years"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(145, 188)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(194, 188)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkCostCenter
        '
        Me.chkCostCenter.AutoSize = True
        Me.chkCostCenter.BackColor = System.Drawing.Color.Transparent
        Me.chkCostCenter.Location = New System.Drawing.Point(12, 192)
        Me.chkCostCenter.Name = "chkCostCenter"
        Me.chkCostCenter.Size = New System.Drawing.Size(122, 17)
        Me.chkCostCenter.TabIndex = 6
        Me.chkCostCenter.Text = "Split by Cost Center"
        Me.chkCostCenter.UseVisualStyleBackColor = False
        '
        'cboBudgetYear
        '
        Me.cboBudgetYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetYear.FormattingEnabled = True
        Me.cboBudgetYear.Location = New System.Drawing.Point(12, 25)
        Me.cboBudgetYear.Name = "cboBudgetYear"
        Me.cboBudgetYear.Size = New System.Drawing.Size(232, 21)
        Me.cboBudgetYear.TabIndex = 7
        '
        'cboPreviousYears
        '
        Me.cboPreviousYears.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPreviousYears.FormattingEnabled = True
        Me.cboPreviousYears.Location = New System.Drawing.Point(12, 77)
        Me.cboPreviousYears.Name = "cboPreviousYears"
        Me.cboPreviousYears.Size = New System.Drawing.Size(232, 21)
        Me.cboPreviousYears.TabIndex = 8
        '
        'frmReportOptionsAnnualBudget
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(256, 216)
        Me.Controls.Add(Me.cboPreviousYears)
        Me.Controls.Add(Me.cboBudgetYear)
        Me.Controls.Add(Me.chkCostCenter)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblNumberOfYears)
        Me.Controls.Add(Me.lblBudgetYear)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReportOptionsAnnualBudget"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBudgetYear As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfYears As System.Windows.Forms.Label
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkCostCenter As ControlsLib.TGCheckBox
    Friend WithEvents cboBudgetYear As ControlsLib.BMComboBox
    Friend WithEvents cboPreviousYears As ControlsLib.BMComboBox

End Class
