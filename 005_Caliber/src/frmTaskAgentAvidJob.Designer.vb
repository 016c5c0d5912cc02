Partial Class frmTaskAgentAvidJob
    Inherits Caliber.frmTaskAgentJob

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpboxSftpConfiguration As System.Windows.Forms.GroupBox
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUsername As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblUsername As DevExpress.XtraEditors.LabelControl

    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmTaskAgentAvidJob))
        Me.grpboxSftpConfiguration = New System.Windows.Forms.GroupBox()
        Me.lblPassword = New DevExpress.XtraEditors.LabelControl()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtUsername = New DevExpress.XtraEditors.TextEdit()
        Me.lblUsername = New DevExpress.XtraEditors.LabelControl()
        Me.grpboxSftpConfiguration.SuspendLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpboxSftpConfiguration
        '
        Me.grpboxSftpConfiguration.Controls.Add(Me.lblPassword)
        Me.grpboxSftpConfiguration.Controls.Add(Me.txtPassword)
        Me.grpboxSftpConfiguration.Controls.Add(Me.txtUsername)
        Me.grpboxSftpConfiguration.Controls.Add(Me.lblUsername)
        Me.grpboxSftpConfiguration.Location = New System.Drawing.Point(13, 301)
        Me.grpboxSftpConfiguration.Name = "grpboxSftpConfiguration"
        Me.grpboxSftpConfiguration.Size = New System.Drawing.Size(527, 80)
        Me.grpboxSftpConfiguration.TabIndex = 58
        Me.grpboxSftpConfiguration.TabStop = False
        Me.grpboxSftpConfiguration.Text = "API Configuration"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(257, 20)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(46, 13)
        Me.lblPassword.TabIndex = 54
        Me.lblPassword.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(255, 39)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.Size = New System.Drawing.Size(229, 20)
        Me.txtPassword.TabIndex = 48
        Me.txtPassword.Tag = "Password"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(9, 39)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(241, 20)
        Me.txtUsername.TabIndex = 47
        Me.txtUsername.Tag = "Username"
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(11, 20)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(48, 13)
        Me.lblUsername.TabIndex = 53
        Me.lblUsername.Text = "Username"
        '
        'frmTaskAgentAvidJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(891, 642)
        Me.Controls.Add(Me.grpboxSftpConfiguration)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconOptions.Icon = CType(resources.GetObject("frmTaskAgentAvidJob.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmTaskAgentAvidJob"
        Me.Text = "Avid Settings"
        Me.Controls.SetChildIndex(Me.grpboxSftpConfiguration, 0)
        Me.grpboxSftpConfiguration.ResumeLayout(False)
        Me.grpboxSftpConfiguration.PerformLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
