<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSSHKeyFile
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
        Label8 = New Label()
        txtEncryptionKeyFile = New ControlsLib.DJTextBox()
        btnSave = New ControlsLib.DJButton()
        btnCancel = New ControlsLib.DJButton()
        btnBrowseKeyFile = New ControlsLib.DJButton()
        OpenFileDialog1 = New OpenFileDialog()
        lblPassword = New Label()
        txtPassword = New ControlsLib.DJTextBox()
        DirectCast(txtEncryptionKeyFile.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(btnSave, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(btnCancel, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(btnBrowseKeyFile, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(txtPassword.Properties, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.BackColor = Color.Transparent
        Label8.Location = New Point(9, 9)
        Label8.Name = "Label8"
        Label8.Size = New Size(98, 13)
        Label8.TabIndex = 102
        Label8.Text = "Encryption Key File"
        ' 
        ' txtEncryptionKeyFile
        ' 
        txtEncryptionKeyFile.AcceptsReturn = False
        txtEncryptionKeyFile.AutoCompleteCustomSource = Nothing
        txtEncryptionKeyFile.AutoCompleteMode = AutoCompleteMode.None
        txtEncryptionKeyFile.AutoCompleteSource = AutoCompleteSource.None
        txtEncryptionKeyFile.Location = New Point(12, 25)
        txtEncryptionKeyFile.mTextAlign = HorizontalAlignment.Left
        txtEncryptionKeyFile.Name = "txtEncryptionKeyFile"
        txtEncryptionKeyFile.PasswordChar = ""
        txtEncryptionKeyFile.ShortCutsEnabled = False
        txtEncryptionKeyFile.Size = New Size(287, 20)
        txtEncryptionKeyFile.TabIndex = 100
        txtEncryptionKeyFile.TextAlign = HorizontalAlignment.Left
        ' 
        ' btnSave
        ' 
        btnSave.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSave.ContentAlignment = ContentAlignment.MiddleLeft
        btnSave.FlatStyle = FlatStyle.Flat
        btnSave.ImageAlign = ContentAlignment.MiddleLeft
        btnSave.ImageKey = ""
        btnSave.ImageOptions.ImageIndex = 1
        btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        btnSave.Location = New Point(175, 112)
        btnSave.Name = "btnSave"
        btnSave.Size = New Size(74, 27)
        btnSave.TabIndex = 104
        btnSave.Text = "Save"
        btnSave.TextAlign = ContentAlignment.MiddleLeft
        btnSave.TextAlignment = ContentAlignment.MiddleLeft
        btnSave.TextImageRelation = TextImageRelation.ImageBeforeText
        btnSave.UseVisualStyleBackColor = False
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.ContentAlignment = ContentAlignment.MiddleLeft
        btnCancel.FlatStyle = FlatStyle.Flat
        btnCancel.ImageAlign = ContentAlignment.MiddleLeft
        btnCancel.ImageKey = ""
        btnCancel.ImageOptions.ImageIndex = 0
        btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        btnCancel.Location = New Point(255, 112)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(74, 27)
        btnCancel.TabIndex = 105
        btnCancel.Text = " Cancel"
        btnCancel.TextAlign = ContentAlignment.MiddleLeft
        btnCancel.TextAlignment = ContentAlignment.MiddleLeft
        btnCancel.TextImageRelation = TextImageRelation.ImageBeforeText
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' btnBrowseKeyFile
        ' 
        btnBrowseKeyFile.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnBrowseKeyFile.ContentAlignment = ContentAlignment.MiddleLeft
        btnBrowseKeyFile.FlatStyle = FlatStyle.Flat
        btnBrowseKeyFile.ImageAlign = ContentAlignment.MiddleLeft
        btnBrowseKeyFile.ImageKey = ""
        btnBrowseKeyFile.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        btnBrowseKeyFile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        btnBrowseKeyFile.Location = New Point(305, 25)
        btnBrowseKeyFile.Name = "btnBrowseKeyFile"
        btnBrowseKeyFile.Size = New Size(24, 20)
        btnBrowseKeyFile.TabIndex = 106
        btnBrowseKeyFile.Text = "..."
        btnBrowseKeyFile.TextAlign = ContentAlignment.TopCenter
        btnBrowseKeyFile.TextAlignment = ContentAlignment.TopCenter
        btnBrowseKeyFile.TextImageRelation = TextImageRelation.ImageBeforeText
        btnBrowseKeyFile.UseVisualStyleBackColor = False
        ' 
        ' OpenFileDialog1
        ' 
        OpenFileDialog1.FileName = "OpenFileDialog1"
        OpenFileDialog1.Filter = "Key Files (*.key)|*.key|All Files (*.*)|*.*"
        ' 
        ' lblPassword
        ' 
        lblPassword.AutoSize = True
        lblPassword.BackColor = Color.Transparent
        lblPassword.Location = New Point(9, 54)
        lblPassword.Name = "lblPassword"
        lblPassword.Size = New Size(177, 13)
        lblPassword.TabIndex = 108
        lblPassword.Text = "Encryption Key Password (optional)"
        lblPassword.Visible = False
        ' 
        ' txtPassword
        ' 
        txtPassword.AcceptsReturn = False
        txtPassword.AutoCompleteCustomSource = Nothing
        txtPassword.AutoCompleteMode = AutoCompleteMode.None
        txtPassword.AutoCompleteSource = AutoCompleteSource.None
        txtPassword.Location = New Point(12, 70)
        txtPassword.mTextAlign = HorizontalAlignment.Left
        txtPassword.Name = "txtPassword"
        txtPassword.PasswordChar = "*"
        txtPassword.Properties.UseSystemPasswordChar = True
        txtPassword.ShortCutsEnabled = False
        txtPassword.Size = New Size(317, 20)
        txtPassword.TabIndex = 107
        txtPassword.TextAlign = HorizontalAlignment.Left
        txtPassword.Visible = False
        ' 
        ' frmSSHKeyFile
        ' 
        AutoScaleDimensions = New SizeF(6.0F, 13.0F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(341, 151)
        Controls.Add(lblPassword)
        Controls.Add(txtPassword)
        Controls.Add(btnBrowseKeyFile)
        Controls.Add(btnSave)
        Controls.Add(btnCancel)
        Controls.Add(Label8)
        Controls.Add(txtEncryptionKeyFile)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmSSHKeyFile"
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterParent
        Text = "SSH Key Files"
        DirectCast(txtEncryptionKeyFile.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(btnSave, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(btnCancel, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(btnBrowseKeyFile, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(txtPassword.Properties, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Label8 As Label
    Friend WithEvents txtEncryptionKeyFile As ControlsLib.DJTextBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnBrowseKeyFile As ControlsLib.DJButton
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents lblPassword As Label
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
End Class
