<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEncryptionFiles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEncryptionFiles))
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEncryptionKeyIVFile = New ControlsLib.DJTextBox()
        Me.txtEncryptionKeyFile = New ControlsLib.DJTextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnBrowseKeyFile = New ControlsLib.DJButton()
        Me.Button1 = New ControlsLib.DJButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(9, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(116, 13)
        Me.Label9.TabIndex = 103
        Me.Label9.Text = "Encryption Key IV File"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(9, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 13)
        Me.Label8.TabIndex = 102
        Me.Label8.Text = "Encryption Key File"
        '
        'txtEncryptionKeyIVFile
        '
        Me.txtEncryptionKeyIVFile.Location = New System.Drawing.Point(12, 63)
        Me.txtEncryptionKeyIVFile.Name = "txtEncryptionKeyIVFile"
        Me.txtEncryptionKeyIVFile.Size = New System.Drawing.Size(287, 20)
        Me.txtEncryptionKeyIVFile.TabIndex = 101
        '
        'txtEncryptionKeyFile
        '
        Me.txtEncryptionKeyFile.Location = New System.Drawing.Point(12, 25)
        Me.txtEncryptionKeyFile.Name = "txtEncryptionKeyFile"
        Me.txtEncryptionKeyFile.Size = New System.Drawing.Size(287, 20)
        Me.txtEncryptionKeyFile.TabIndex = 100
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(2, "HelpHS.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 1
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(175, 118)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 104
        Me.btnSave.Text = "Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(255, 118)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 105
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnBrowseKeyFile
        '
        Me.btnBrowseKeyFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseKeyFile.BackColor = System.Drawing.SystemColors.Control
        Me.btnBrowseKeyFile.ImageList = Me.ImageList1
        Me.btnBrowseKeyFile.Location = New System.Drawing.Point(305, 25)
        Me.btnBrowseKeyFile.Name = "btnBrowseKeyFile"
        Me.btnBrowseKeyFile.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowseKeyFile.TabIndex = 106
        Me.btnBrowseKeyFile.Text = "..."
        Me.btnBrowseKeyFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBrowseKeyFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBrowseKeyFile.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(305, 62)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 20)
        Me.Button1.TabIndex = 107
        Me.Button1.Text = "..."
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Key Files (*.key)|*.key|All Files (*.*)|*.*"
        '
        'FrmEncryptionFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 157)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnBrowseKeyFile)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtEncryptionKeyIVFile)
        Me.Controls.Add(Me.txtEncryptionKeyFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmEncryptionFiles"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Encryption Key Files"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEncryptionKeyIVFile As ControlsLib.DJTextBox
    Friend WithEvents txtEncryptionKeyFile As ControlsLib.DJTextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnBrowseKeyFile As ControlsLib.DJButton
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
