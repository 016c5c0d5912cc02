<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommonAreaDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCommonAreaDetails))
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkHideFromOwners = New ControlsLib.TGCheckBox()
        Me.chkHideFromClientContacts = New ControlsLib.TGCheckBox()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideFromOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideFromOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideFromClientContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideFromClientContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList2
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(266, 146)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList2.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList2.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList2
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(186, 146)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Common Area Name:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(9, 23)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(331, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(9, 73)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(331, 63)
        Me.txtDescription.TabIndex = 1
        Me.txtDescription.WordWrap = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Description:"
        '
        'chkHideFromOwners
        '
        Me.chkHideFromOwners.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkHideFromOwners.AutoCheck = False
        Me.chkHideFromOwners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideFromOwners.Location = New System.Drawing.Point(9, 142)
        Me.chkHideFromOwners.Name = "chkHideFromOwners"
        Me.chkHideFromOwners.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHideFromOwners.Properties.Appearance.Options.UseBackColor = True
        Me.chkHideFromOwners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHideFromOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHideFromOwners.Properties.AutoHeight = False
        Me.chkHideFromOwners.Properties.Caption = "Hide from owners"
        Me.chkHideFromOwners.Size = New System.Drawing.Size(118, 17)
        Me.chkHideFromOwners.TabIndex = 15
        Me.chkHideFromOwners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideFromOwners.UseVisualStyleBackColor = False
        '
        'chkHideFromClientContacts
        '
        Me.chkHideFromClientContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkHideFromClientContacts.AutoCheck = False
        Me.chkHideFromClientContacts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideFromClientContacts.Location = New System.Drawing.Point(9, 160)
        Me.chkHideFromClientContacts.Name = "chkHideFromClientContacts"
        Me.chkHideFromClientContacts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHideFromClientContacts.Properties.Appearance.Options.UseBackColor = True
        Me.chkHideFromClientContacts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHideFromClientContacts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHideFromClientContacts.Properties.AutoHeight = False
        Me.chkHideFromClientContacts.Properties.Caption = "Hide from client contacts"
        Me.chkHideFromClientContacts.Size = New System.Drawing.Size(154, 17)
        Me.chkHideFromClientContacts.TabIndex = 16
        Me.chkHideFromClientContacts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideFromClientContacts.UseVisualStyleBackColor = False
        '
        'frmCommonAreaDetails
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(348, 181)
        Me.Controls.Add(Me.chkHideFromClientContacts)
        Me.Controls.Add(Me.chkHideFromOwners)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCommonAreaDetails"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Common Area Details"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideFromOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideFromOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideFromClientContacts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideFromClientContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkHideFromOwners As ControlsLib.TGCheckBox
    Friend WithEvents chkHideFromClientContacts As ControlsLib.TGCheckBox
End Class
