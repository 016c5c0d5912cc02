<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMergeVendors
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMergeVendors))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtVendor1 = New ControlsLib.DJTextBox()
        Me.rVendor1 = New ControlsLib.BMRadioButton()
        Me.rVendor2 = New ControlsLib.BMRadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboVendor2 = New ControlsLib.BMComboBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnMerge = New ControlsLib.DJButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Vendor #1:"
        '
        'txtVendor1
        '
        Me.txtVendor1.BackColor = System.Drawing.Color.White
        Me.txtVendor1.Location = New System.Drawing.Point(69, 8)
        Me.txtVendor1.Name = "txtVendor1"
        Me.txtVendor1.ReadOnly = True
        Me.txtVendor1.Size = New System.Drawing.Size(318, 20)
        Me.txtVendor1.TabIndex = 1
        '
        'rVendor1
        '
        Me.rVendor1.AutoSize = True
        Me.rVendor1.BackColor = System.Drawing.Color.Transparent
        Me.rVendor1.Checked = True
        Me.rVendor1.Location = New System.Drawing.Point(393, 11)
        Me.rVendor1.Name = "rVendor1"
        Me.rVendor1.Size = New System.Drawing.Size(60, 17)
        Me.rVendor1.TabIndex = 2
        Me.rVendor1.TabStop = True
        Me.rVendor1.Text = "Master"
        Me.rVendor1.UseVisualStyleBackColor = False
        '
        'rVendor2
        '
        Me.rVendor2.AutoSize = True
        Me.rVendor2.BackColor = System.Drawing.Color.Transparent
        Me.rVendor2.Location = New System.Drawing.Point(393, 49)
        Me.rVendor2.Name = "rVendor2"
        Me.rVendor2.Size = New System.Drawing.Size(60, 17)
        Me.rVendor2.TabIndex = 4
        Me.rVendor2.Text = "Master"
        Me.rVendor2.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Vendor #2:"
        '
        'cboVendor2
        '
        Me.cboVendor2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVendor2.FormattingEnabled = True
        Me.cboVendor2.Location = New System.Drawing.Point(69, 46)
        Me.cboVendor2.Name = "cboVendor2"
        Me.cboVendor2.Size = New System.Drawing.Size(318, 21)
        Me.cboVendor2.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(393, 91)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(57, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnMerge
        '
        Me.btnMerge.BackColor = System.Drawing.SystemColors.Control
        Me.btnMerge.Enabled = False
        Me.btnMerge.Location = New System.Drawing.Point(330, 91)
        Me.btnMerge.Name = "btnMerge"
        Me.btnMerge.Size = New System.Drawing.Size(57, 23)
        Me.btnMerge.TabIndex = 7
        Me.btnMerge.Text = "Merge"
        Me.btnMerge.UseVisualStyleBackColor = False
        '
        'frmMergeVendors
        '
        Me.AcceptButton = Me.btnMerge
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(458, 122)
        Me.Controls.Add(Me.btnMerge)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cboVendor2)
        Me.Controls.Add(Me.rVendor2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rVendor1)
        Me.Controls.Add(Me.txtVendor1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMergeVendors"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Merge Vendors"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVendor1 As ControlsLib.DJTextBox
    Friend WithEvents rVendor1 As ControlsLib.BMRadioButton
    Friend WithEvents rVendor2 As ControlsLib.BMRadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboVendor2 As ControlsLib.BMComboBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnMerge As ControlsLib.DJButton
End Class
