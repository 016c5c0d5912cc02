<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatePicker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatePicker))
        Me.txtDate = New ControlsLib.DJTextBox()
        Me.pbCalendar = New System.Windows.Forms.PictureBox()
        CType(Me.pbCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDate
        '
        Me.txtDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.BackColor = System.Drawing.Color.White
        Me.txtDate.Location = New System.Drawing.Point(2, 3)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(62, 13)
        Me.txtDate.TabIndex = 0
        '
        'pbCalendar
        '
        Me.pbCalendar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbCalendar.BackColor = System.Drawing.Color.Transparent
        Me.pbCalendar.Image = CType(resources.GetObject("pbCalendar.Image"), System.Drawing.Image)
        Me.pbCalendar.Location = New System.Drawing.Point(66, -1)
        Me.pbCalendar.Name = "pbCalendar"
        Me.pbCalendar.Size = New System.Drawing.Size(32, 20)
        Me.pbCalendar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbCalendar.TabIndex = 1
        Me.pbCalendar.TabStop = False
        '
        'DatePicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.pbCalendar)
        Me.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.MinimumSize = New System.Drawing.Size(75, 20)
        Me.Name = "DatePicker"
        Me.Size = New System.Drawing.Size(96, 18)
        CType(Me.pbCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDate As ControlsLib.DJTextBox
    Friend WithEvents pbCalendar As System.Windows.Forms.PictureBox

End Class
