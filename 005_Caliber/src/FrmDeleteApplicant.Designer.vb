<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDeleteApplicant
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
        Me.rDelete = New ControlsLib.BMRadioButton()
        Me.rRemove = New ControlsLib.BMRadioButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnDelete = New ControlsLib.DJButton()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rDelete
        '
        Me.rDelete.AutoSize = True
        Me.rDelete.BackColor = System.Drawing.Color.Transparent
        Me.rDelete.Checked = True
        Me.rDelete.Location = New System.Drawing.Point(12, 12)
        Me.rDelete.Name = "rDelete"
        Me.rDelete.Size = New System.Drawing.Size(254, 17)
        Me.rDelete.TabIndex = 0
        Me.rDelete.TabStop = True
        Me.rDelete.Text = "Delete the applicant from the system entirely"
        Me.rDelete.UseVisualStyleBackColor = False
        '
        'rRemove
        '
        Me.rRemove.AutoSize = True
        Me.rRemove.BackColor = System.Drawing.Color.Transparent
        Me.rRemove.Location = New System.Drawing.Point(12, 35)
        Me.rRemove.Name = "rRemove"
        Me.rRemove.Size = New System.Drawing.Size(241, 17)
        Me.rRemove.TabIndex = 1
        Me.rRemove.Text = "Remove the applicant from this [type] only"
        Me.rRemove.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.Image = My.Resources.Resources.delete
        Me.btnCancel.ImageAlignment = CType(32, DevExpress.Utils.HorzAlignment)
        Me.btnCancel.Location = New System.Drawing.Point(228, 79)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 24)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnDelete.Image = My.Resources.Resources.accept
        Me.btnDelete.ImageAlignment = CType(32, DevExpress.Utils.HorzAlignment)
        Me.btnDelete.Location = New System.Drawing.Point(154, 79)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(68, 24)
        Me.btnDelete.TabIndex = 22
        Me.btnDelete.Text = "DELETE"
        Me.btnDelete.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'FrmDeleteApplicant
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(308, 115)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.rRemove)
        Me.Controls.Add(Me.rDelete)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmDeleteApplicant"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delete Applicant"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rDelete As ControlsLib.BMRadioButton
    Friend WithEvents rRemove As ControlsLib.BMRadioButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnDelete As ControlsLib.DJButton
End Class
