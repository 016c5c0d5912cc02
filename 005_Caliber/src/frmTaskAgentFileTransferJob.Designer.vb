<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskAgentFileTransferJob
    Inherits frmTaskAgentJob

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
        Me.lblOutputType = New DevExpress.XtraEditors.LabelControl()
        Me.txtHostName = New DevExpress.XtraEditors.TextEdit()
        Me.txtPort = New DevExpress.XtraEditors.TextEdit()
        Me.txtUsername = New DevExpress.XtraEditors.TextEdit()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtDirectory = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblUsername = New DevExpress.XtraEditors.LabelControl()
        Me.lblPassword = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.grpboxSftpConfiguration = New System.Windows.Forms.GroupBox()
        Me.btnTruistCreds = New System.Windows.Forms.Button()
        Me.lblSshFileExists = New DevExpress.XtraEditors.LabelControl()
        Me.btnSshKeyFile = New DevExpress.XtraEditors.SimpleButton()
        Me.lueFtpEncryptionType = New DevExpress.XtraEditors.LookUpEdit()
        Me.lueOutputType = New DevExpress.XtraEditors.LookUpEdit()
        Me.grpbxSftpExtraConfig = New System.Windows.Forms.GroupBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        CType(Me.txtHostName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDirectory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpboxSftpConfiguration.SuspendLayout()
        CType(Me.lueFtpEncryptionType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueOutputType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbxSftpExtraConfig.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOutputType
        '
        Me.lblOutputType.Location = New System.Drawing.Point(6, 117)
        Me.lblOutputType.Name = "lblOutputType"
        Me.lblOutputType.Size = New System.Drawing.Size(80, 13)
        Me.lblOutputType.TabIndex = 44
        Me.lblOutputType.Text = "File Output Type"
        '
        'txtHostName
        '
        Me.txtHostName.EditValue = ""
        Me.txtHostName.Location = New System.Drawing.Point(6, 38)
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.Size = New System.Drawing.Size(437, 20)
        Me.txtHostName.TabIndex = 45
        Me.txtHostName.Tag = "Host Name / Url"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(447, 38)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtPort.Size = New System.Drawing.Size(33, 20)
        Me.txtPort.TabIndex = 46
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(9, 39)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(241, 20)
        Me.txtUsername.TabIndex = 47
        Me.txtUsername.Tag = "Username"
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
        'txtDirectory
        '
        Me.txtDirectory.Location = New System.Drawing.Point(6, 86)
        Me.txtDirectory.Name = "txtDirectory"
        Me.txtDirectory.Size = New System.Drawing.Size(476, 20)
        Me.txtDirectory.TabIndex = 50
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(6, 20)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl1.TabIndex = 51
        Me.LabelControl1.Text = "Host Name"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(448, 20)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(20, 13)
        Me.LabelControl2.TabIndex = 52
        Me.LabelControl2.Text = "Port"
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(9, 20)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(48, 13)
        Me.lblUsername.TabIndex = 53
        Me.lblUsername.Text = "Username"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(255, 20)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(46, 13)
        Me.lblPassword.TabIndex = 54
        Me.lblPassword.Text = "Password"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(221, 117)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(51, 13)
        Me.LabelControl5.TabIndex = 55
        Me.LabelControl5.Text = "Encryption"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(6, 64)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(79, 13)
        Me.LabelControl6.TabIndex = 56
        Me.LabelControl6.Text = "Server Directory"
        '
        'grpboxSftpConfiguration
        '
        Me.grpboxSftpConfiguration.Controls.Add(Me.lblPassword)
        Me.grpboxSftpConfiguration.Controls.Add(Me.txtPassword)
        Me.grpboxSftpConfiguration.Controls.Add(Me.txtUsername)
        Me.grpboxSftpConfiguration.Controls.Add(Me.lblUsername)
        Me.grpboxSftpConfiguration.Controls.Add(Me.btnTruistCreds)
        Me.grpboxSftpConfiguration.Location = New System.Drawing.Point(13, 368)
        Me.grpboxSftpConfiguration.Name = "grpboxSftpConfiguration"
        Me.grpboxSftpConfiguration.Size = New System.Drawing.Size(527, 65)
        Me.grpboxSftpConfiguration.TabIndex = 57
        Me.grpboxSftpConfiguration.TabStop = False
        Me.grpboxSftpConfiguration.Text = "Login Configuration"
        '
        'btnTruistCreds
        '
        Me.btnTruistCreds.Location = New System.Drawing.Point(178, 27)
        Me.btnTruistCreds.Name = "btnTruistCreds"
        Me.btnTruistCreds.Size = New System.Drawing.Size(148, 22)
        Me.btnTruistCreds.TabIndex = 60
        Me.btnTruistCreds.Text = "Manage Truist Credentials"
        Me.btnTruistCreds.UseVisualStyleBackColor = True
        Me.btnTruistCreds.Visible = False
        '
        'lblSshFileExists
        '
        Me.lblSshFileExists.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblSshFileExists.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSshFileExists.Appearance.Options.UseFont = True
        Me.lblSshFileExists.Appearance.Options.UseForeColor = True
        Me.lblSshFileExists.Location = New System.Drawing.Point(420, 136)
        Me.lblSshFileExists.Name = "lblSshFileExists"
        Me.lblSshFileExists.Size = New System.Drawing.Size(10, 19)
        Me.lblSshFileExists.TabIndex = 60
        Me.lblSshFileExists.Text = "*"
        Me.lblSshFileExists.Visible = False
        '
        'btnSshKeyFile
        '
        Me.btnSshKeyFile.Location = New System.Drawing.Point(432, 137)
        Me.btnSshKeyFile.Name = "btnSshKeyFile"
        Me.btnSshKeyFile.Size = New System.Drawing.Size(78, 23)
        Me.btnSshKeyFile.TabIndex = 59
        Me.btnSshKeyFile.Text = "SSH Key File"
        '
        'lueFtpEncryptionType
        '
        Me.lueFtpEncryptionType.Location = New System.Drawing.Point(220, 139)
        Me.lueFtpEncryptionType.Name = "lueFtpEncryptionType"
        Me.lueFtpEncryptionType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueFtpEncryptionType.Properties.ShowFooter = False
        Me.lueFtpEncryptionType.Properties.ShowHeader = False
        Me.lueFtpEncryptionType.Size = New System.Drawing.Size(194, 20)
        Me.lueFtpEncryptionType.TabIndex = 58
        '
        'lueOutputType
        '
        Me.lueOutputType.Location = New System.Drawing.Point(6, 139)
        Me.lueOutputType.Name = "lueOutputType"
        Me.lueOutputType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueOutputType.Properties.ShowFooter = False
        Me.lueOutputType.Properties.ShowHeader = False
        Me.lueOutputType.Size = New System.Drawing.Size(206, 20)
        Me.lueOutputType.TabIndex = 57
        '
        'grpbxSftpExtraConfig
        '
        Me.grpbxSftpExtraConfig.Controls.Add(Me.txtPort)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.LabelControl6)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.txtHostName)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.lblOutputType)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.LabelControl2)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.lueOutputType)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.lueFtpEncryptionType)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.LabelControl1)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.lblSshFileExists)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.LabelControl5)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.txtDirectory)
        Me.grpbxSftpExtraConfig.Controls.Add(Me.btnSshKeyFile)
        Me.grpbxSftpExtraConfig.Location = New System.Drawing.Point(12, 433)
        Me.grpbxSftpExtraConfig.Name = "grpbxSftpExtraConfig"
        Me.grpbxSftpExtraConfig.Size = New System.Drawing.Size(527, 168)
        Me.grpbxSftpExtraConfig.TabIndex = 58
        Me.grpbxSftpExtraConfig.TabStop = False
        Me.grpbxSftpExtraConfig.Text = "SFTP Configuration"
        '
        'frmTaskAgentFileTransferJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 639)
        Me.Controls.Add(Me.grpbxSftpExtraConfig)
        Me.Controls.Add(Me.grpboxSftpConfiguration)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "frmTaskAgentFileTransferJob"
        Me.Text = "frmTaskAgentFileTransferJob"
        Me.Controls.SetChildIndex(Me.grpboxSftpConfiguration, 0)
        Me.Controls.SetChildIndex(Me.grpbxSftpExtraConfig, 0)
        CType(Me.txtHostName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDirectory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpboxSftpConfiguration.ResumeLayout(False)
        Me.grpboxSftpConfiguration.PerformLayout()
        CType(Me.lueFtpEncryptionType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueOutputType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbxSftpExtraConfig.ResumeLayout(False)
        Me.grpbxSftpExtraConfig.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOutputType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHostName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPort As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUsername As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDirectory As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUsername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpboxSftpConfiguration As System.Windows.Forms.GroupBox
    Friend WithEvents lueFtpEncryptionType As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lueOutputType As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents btnSshKeyFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblSshFileExists As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpbxSftpExtraConfig As System.Windows.Forms.GroupBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnTruistCreds As Button
End Class
