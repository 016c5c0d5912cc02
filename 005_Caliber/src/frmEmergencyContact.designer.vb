<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmergencyContact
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmergencyContact))
        Me.btnSave = New ControlsLib.DJButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New ControlsLib.DJTextBox
        Me.txtPrimaryPhone = New ControlsLib.DJTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSecondaryPhone = New ControlsLib.DJTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtEmail = New ControlsLib.DJTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtRelationship = New ControlsLib.DJTextBox
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrimaryPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondaryPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRelationship.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(133, 211)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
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
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(213, 211)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 118
        Me.Label1.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(7, 23)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(189, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPrimaryPhone
        '
        Me.txtPrimaryPhone.AcceptsReturn = False
        Me.txtPrimaryPhone.AutoCompleteCustomSource = Nothing
        Me.txtPrimaryPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPrimaryPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPrimaryPhone.Location = New System.Drawing.Point(7, 71)
        Me.txtPrimaryPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPrimaryPhone.Name = "txtPrimaryPhone"
        Me.txtPrimaryPhone.PasswordChar = ""
        Me.txtPrimaryPhone.ShortCutsEnabled = False
        Me.txtPrimaryPhone.Size = New System.Drawing.Size(137, 20)
        Me.txtPrimaryPhone.TabIndex = 2
        Me.txtPrimaryPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(7, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "Primary Phone:"
        '
        'txtSecondaryPhone
        '
        Me.txtSecondaryPhone.AcceptsReturn = False
        Me.txtSecondaryPhone.AutoCompleteCustomSource = Nothing
        Me.txtSecondaryPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSecondaryPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSecondaryPhone.Location = New System.Drawing.Point(150, 71)
        Me.txtSecondaryPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSecondaryPhone.Name = "txtSecondaryPhone"
        Me.txtSecondaryPhone.PasswordChar = ""
        Me.txtSecondaryPhone.ShortCutsEnabled = False
        Me.txtSecondaryPhone.Size = New System.Drawing.Size(137, 20)
        Me.txtSecondaryPhone.TabIndex = 3
        Me.txtSecondaryPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(150, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "Secondary Phone:"
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = False
        Me.txtEmail.AutoCompleteCustomSource = Nothing
        Me.txtEmail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEmail.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEmail.Location = New System.Drawing.Point(7, 120)
        Me.txtEmail.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.PasswordChar = ""
        Me.txtEmail.ShortCutsEnabled = False
        Me.txtEmail.Size = New System.Drawing.Size(280, 20)
        Me.txtEmail.TabIndex = 4
        Me.txtEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(7, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "Email:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(7, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 126
        Me.Label5.Text = "Relationship:"
        '
        'txtRelationship
        '
        Me.txtRelationship.AcceptsReturn = False
        Me.txtRelationship.AutoCompleteCustomSource = Nothing
        Me.txtRelationship.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRelationship.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRelationship.Location = New System.Drawing.Point(7, 169)
        Me.txtRelationship.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRelationship.Name = "txtRelationship"
        Me.txtRelationship.PasswordChar = ""
        Me.txtRelationship.ShortCutsEnabled = False
        Me.txtRelationship.Size = New System.Drawing.Size(137, 20)
        Me.txtRelationship.TabIndex = 5
        Me.txtRelationship.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'frmEmergencyContact
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(295, 246)
        Me.Controls.Add(Me.txtRelationship)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSecondaryPhone)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPrimaryPhone)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmergencyContact"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Emergency Contact"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrimaryPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondaryPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRelationship.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents txtPrimaryPhone As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSecondaryPhone As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRelationship As ControlsLib.DJTextBox
End Class
