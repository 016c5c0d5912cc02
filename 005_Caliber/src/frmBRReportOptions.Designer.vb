<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBRReportOptions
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBRReportOptions))
        Me.rdoPrintNextRun = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.rdoExceptions = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'rdoPrintNextRun
        '
        Me.rdoPrintNextRun.AutoSize = True
        Me.rdoPrintNextRun.BackColor = System.Drawing.Color.Transparent
        Me.rdoPrintNextRun.Checked = True
        Me.rdoPrintNextRun.Location = New System.Drawing.Point(12, 27)
        Me.rdoPrintNextRun.Name = "rdoPrintNextRun"
        Me.rdoPrintNextRun.Size = New System.Drawing.Size(417, 17)
        Me.rdoPrintNextRun.TabIndex = 0
        Me.rdoPrintNextRun.TabStop = True
        Me.rdoPrintNextRun.Text = "Print report showing the result of the next run for the current billing record."
        Me.rdoPrintNextRun.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Location = New System.Drawing.Point(12, 50)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(411, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Print a report showing all units contained within the current billing record."
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 1
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(274, 134)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 27)
        Me.btnSave.TabIndex = 24
        Me.btnSave.Text = "Continue"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(363, 134)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 25
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'rdoExceptions
        '
        Me.rdoExceptions.BackColor = System.Drawing.Color.Transparent
        Me.rdoExceptions.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rdoExceptions.Location = New System.Drawing.Point(12, 73)
        Me.rdoExceptions.Name = "rdoExceptions"
        Me.rdoExceptions.Size = New System.Drawing.Size(364, 32)
        Me.rdoExceptions.TabIndex = 26
        Me.rdoExceptions.Text = "Print a report showing units that will not be contained within the billing record."
        Me.rdoExceptions.UseVisualStyleBackColor = False
        '
        'frmBRReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(449, 173)
        Me.Controls.Add(Me.rdoExceptions)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.rdoPrintNextRun)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmBRReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Billing Record Report"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents rdoPrintNextRun As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents rdoExceptions As System.Windows.Forms.RadioButton
End Class
