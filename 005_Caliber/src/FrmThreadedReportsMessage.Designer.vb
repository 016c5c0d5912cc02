<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmThreadedReportsMessage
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
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmThreadedReportsMessage))
Me.CheckBox1 = New ControlsLib.TGCheckBox()
Me.RadButton1 = New ControlsLib.DJButton()
Me.RadLabel1 = New System.Windows.Forms.Label()
CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'CheckBox1
'
Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
Me.CheckBox1.AutoSize = True
Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
Me.CheckBox1.Location = New System.Drawing.Point(12, 116)
Me.CheckBox1.Name = "CheckBox1"
Me.CheckBox1.Size = New System.Drawing.Size(191, 17)
Me.CheckBox1.TabIndex = 0
Me.CheckBox1.Text = "Don't Show This Message Again"
Me.CheckBox1.UseVisualStyleBackColor = False
'
'RadButton1
'
Me.RadButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.RadButton1.Location = New System.Drawing.Point(262, 109)
Me.RadButton1.Name = "RadButton1"
Me.RadButton1.Size = New System.Drawing.Size(88, 24)
Me.RadButton1.TabIndex = 1
Me.RadButton1.Text = "OK"
'
'RadLabel1
'
Me.RadLabel1.AutoSize = False
Me.RadLabel1.BackColor = System.Drawing.Color.Transparent
Me.RadLabel1.Location = New System.Drawing.Point(12, 12)
Me.RadLabel1.Name = "RadLabel1"
Me.RadLabel1.Size = New System.Drawing.Size(338, 98)
Me.RadLabel1.TabIndex = 2
Me.RadLabel1.Text = resources.GetString("RadLabel1.Text")
'
'FrmThreadedReportsMessage
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.ClientSize = New System.Drawing.Size(362, 141)
Me.Controls.Add(Me.RadButton1)
Me.Controls.Add(Me.CheckBox1)
Me.Controls.Add(Me.RadLabel1)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.Name = "FrmThreadedReportsMessage"
Me.ShowIcon = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "Attention"
CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub

    Friend WithEvents CheckBox1 As ControlsLib.TGCheckBox
    Friend WithEvents RadButton1 As ControlsLib.DJButton
    Friend WithEvents RadLabel1 As Label
End Class
