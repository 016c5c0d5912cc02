Partial Class frmTaskAgentCsiJob
    Inherits frmTaskAgentJob

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpboxSftpConfiguration As GroupBox
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUsername As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblUsername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkHoldForFunding As CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskAgentCsiJob))
        chkHoldForFunding = New CheckBox()
        grpboxSftpConfiguration = New GroupBox()
        lblPassword = New DevExpress.XtraEditors.LabelControl()
        txtPassword = New DevExpress.XtraEditors.TextEdit()
        txtUsername = New DevExpress.XtraEditors.TextEdit()
        lblUsername = New DevExpress.XtraEditors.LabelControl()
        grpboxSftpConfiguration.SuspendLayout()
        CType(txtPassword.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtUsername.Properties, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' chkHoldForFunding
        ' 
        chkHoldForFunding.AutoSize = True
        chkHoldForFunding.Location = New Point(9, 76)
        chkHoldForFunding.Name = "chkHoldForFunding"
        chkHoldForFunding.Size = New Size(103, 17)
        chkHoldForFunding.TabIndex = 50
        chkHoldForFunding.Text = "Enable Auto-Pay"
        chkHoldForFunding.UseVisualStyleBackColor = True
        ' 
        ' grpboxSftpConfiguration
        ' 
        grpboxSftpConfiguration.Controls.Add(lblPassword)
        grpboxSftpConfiguration.Controls.Add(chkHoldForFunding)
        grpboxSftpConfiguration.Controls.Add(txtPassword)
        grpboxSftpConfiguration.Controls.Add(txtUsername)
        grpboxSftpConfiguration.Controls.Add(lblUsername)
        grpboxSftpConfiguration.Location = New Point(13, 301)
        grpboxSftpConfiguration.Name = "grpboxSftpConfiguration"
        grpboxSftpConfiguration.Size = New Size(527, 114)
        grpboxSftpConfiguration.TabIndex = 58
        grpboxSftpConfiguration.TabStop = False
        grpboxSftpConfiguration.Text = "API Configuration"
        ' 
        ' lblPassword
        ' 
        lblPassword.Location = New Point(257, 20)
        lblPassword.Name = "lblPassword"
        lblPassword.Size = New Size(46, 13)
        lblPassword.TabIndex = 54
        lblPassword.Text = "Password"
        ' 
        ' txtPassword
        ' 
        txtPassword.Location = New Point(255, 39)
        txtPassword.Name = "txtPassword"
        txtPassword.Properties.UseSystemPasswordChar = True
        txtPassword.Size = New Size(229, 20)
        txtPassword.TabIndex = 48
        txtPassword.Tag = "Password"
        ' 
        ' txtUsername
        ' 
        txtUsername.Location = New Point(9, 39)
        txtUsername.Name = "txtUsername"
        txtUsername.Size = New Size(241, 20)
        txtUsername.TabIndex = 47
        txtUsername.Tag = "Username"
        ' 
        ' lblUsername
        ' 
        lblUsername.Location = New Point(11, 20)
        lblUsername.Name = "lblUsername"
        lblUsername.Size = New Size(48, 13)
        lblUsername.TabIndex = 53
        lblUsername.Text = "Username"
        ' 
        ' frmTaskAgentCsiJob
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        ClientSize = New Size(891, 642)
        Controls.Add(grpboxSftpConfiguration)
        Cursor = Cursors.Default
        IconOptions.Icon = CType(resources.GetObject("frmTaskAgentCsiJob.IconOptions.Icon"), Icon)
        Name = "frmTaskAgentCsiJob"
        Text = "Veltalix Settings"
        Controls.SetChildIndex(grpboxSftpConfiguration, 0)
        grpboxSftpConfiguration.ResumeLayout(False)
        grpboxSftpConfiguration.PerformLayout()
        CType(txtPassword.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtUsername.Properties, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()

    End Sub
End Class
