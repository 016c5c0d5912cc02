<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCombobox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCombobox))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tbox = New ControlsLib.DJTextBox
        Me.btn = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "ButtonNotPressed1.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ButtonPressed1.bmp")
        '
        'tbox
        '
        Me.tbox.AcceptsReturn = True
        Me.tbox.BackColor = System.Drawing.Color.Beige
        Me.tbox.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbox.Location = New System.Drawing.Point(1, 3)
        Me.tbox.Name = "tbox"
        Me.tbox.ReadOnly = True
        Me.tbox.Size = New System.Drawing.Size(128, 13)
        Me.tbox.TabIndex = 2
        '
        'btn
        '
        Me.btn.BackgroundImage = CType(resources.GetObject("btn.BackgroundImage"), System.Drawing.Image)
        Me.btn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn.Location = New System.Drawing.Point(130, 0)
        Me.btn.Name = "btn"
        Me.btn.Size = New System.Drawing.Size(18, 18)
        Me.btn.TabIndex = 3
        Me.btn.Visible = False
        '
        'ucCombobox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.Controls.Add(Me.btn)
        Me.Controls.Add(Me.tbox)
        Me.Name = "ucCombobox"
        Me.Size = New System.Drawing.Size(150, 18)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbox As ControlsLib.DJTextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btn As System.Windows.Forms.Panel

End Class
