<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPaymentACHOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPaymentACHOptions))
        Me.dtpACHEndDate = New ControlsLib.BMDatePicker()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpEffectiveDate = New ControlsLib.BMDatePicker()
        Me.chkOnlyPaymentsAfter = New ControlsLib.TGCheckBox()
        Me.SuspendLayout() 
        '
        'dtpACHEndDate
        '
        Me.dtpACHEndDate.Enabled = False
        Me.dtpACHEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpACHEndDate.Location = New System.Drawing.Point(36, 35)
        Me.dtpACHEndDate.Name = "dtpACHEndDate"
        Me.dtpACHEndDate.Size = New System.Drawing.Size(116, 20)
        Me.dtpACHEndDate.TabIndex = 2 
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Enabled = False
        Me.btnSave.ImageIndex = 1
        Me.btnSave.ImageList = Me.ImageList2
        Me.btnSave.Location = New System.Drawing.Point(155, 114)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 27)
        Me.btnSave.TabIndex = 18
        Me.btnSave.Text = " Select"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(1, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageList = Me.ImageList2
        Me.btnCancel.Location = New System.Drawing.Point(246, 114)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(174, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Select effective date for ACH file:"
        '
        'dtpEffectiveDate
        '
        Me.dtpEffectiveDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEffectiveDate.Location = New System.Drawing.Point(186, 70)
        Me.dtpEffectiveDate.Name = "dtpEffectiveDate"
        Me.dtpEffectiveDate.Size = New System.Drawing.Size(116, 20)
        Me.dtpEffectiveDate.TabIndex = 21
        '
        'chkOnlyPaymentsAfter
        '
        Me.chkOnlyPaymentsAfter.AutoSize = True
        Me.chkOnlyPaymentsAfter.BackColor = System.Drawing.Color.Transparent
        Me.chkOnlyPaymentsAfter.Location = New System.Drawing.Point(12, 12)
        Me.chkOnlyPaymentsAfter.Name = "chkOnlyPaymentsAfter"
        Me.chkOnlyPaymentsAfter.Size = New System.Drawing.Size(297, 17)
        Me.chkOnlyPaymentsAfter.TabIndex = 22
        Me.chkOnlyPaymentsAfter.Text = "Only Include Payments Posted Prior to Selected Date."
        Me.chkOnlyPaymentsAfter.UseVisualStyleBackColor = False
        '
        'frmPaymentACHOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 153)
        Me.Controls.Add(Me.chkOnlyPaymentsAfter)
        Me.Controls.Add(Me.dtpEffectiveDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dtpACHEndDate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPaymentACHOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACH Options"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents dtpACHEndDate As ControlsLib.BMDatePicker
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpEffectiveDate As ControlsLib.BMDatePicker
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents chkOnlyPaymentsAfter As ControlsLib.TGCheckBox
End Class
