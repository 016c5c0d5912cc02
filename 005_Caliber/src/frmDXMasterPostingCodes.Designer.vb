<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDXMasterPostingCodes
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXMasterPostingCodes))
        Me.uPostingCodes = New Caliber.ucPostingCodes()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uPostingCodes
        '
        Me.uPostingCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uPostingCodes.Location = New System.Drawing.Point(0, 0)
        Me.uPostingCodes.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.uPostingCodes.Name = "uPostingCodes"
        Me.uPostingCodes.ShowCloseToolbarButton = False
        Me.uPostingCodes.Size = New System.Drawing.Size(743, 466)
        Me.uPostingCodes.TabIndex = 0
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(716, 10)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 160
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'frmDXMasterPostingCodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(743, 466)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.uPostingCodes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmDXMasterPostingCodes"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Master Posting Codes"
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uPostingCodes As Caliber.ucPostingCodes
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
End Class
