<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectEmailRecipientType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectEmailRecipientType))
        Me.chkOwners = New ControlsLib.TGCheckBox
        Me.chkOccupants = New ControlsLib.TGCheckBox
        Me.rPrimaryOwners = New System.Windows.Forms.RadioButton
        Me.rAllOwners = New System.Windows.Forms.RadioButton
        Me.chkClientContacts = New ControlsLib.TGCheckBox
        Me.rAllClientContacts = New System.Windows.Forms.RadioButton
        Me.rSelectedClientContacts = New System.Windows.Forms.RadioButton
        Me.cboClientContactTypes = New ControlsLib.BMComboBox
        Me.chkVendors = New ControlsLib.TGCheckBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSelect = New ControlsLib.DJButton
        Me.btnCancel = New ControlsLib.DJButton
        Me.pnlOwners = New System.Windows.Forms.Panel
        Me.pnlClientContacts = New System.Windows.Forms.Panel
        Me.pnlOwners.SuspendLayout()
        Me.pnlClientContacts.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkOwners
        '
        Me.chkOwners.AutoSize = True
        Me.chkOwners.BackColor = System.Drawing.Color.Transparent
        Me.chkOwners.Checked = True
        Me.chkOwners.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOwners.Location = New System.Drawing.Point(12, 12)
        Me.chkOwners.Name = "chkOwners"
        Me.chkOwners.Size = New System.Drawing.Size(66, 17)
        Me.chkOwners.TabIndex = 1
        Me.chkOwners.Text = "Owners"
        Me.chkOwners.UseVisualStyleBackColor = False
        '
        'chkOccupants
        '
        Me.chkOccupants.AutoSize = True
        Me.chkOccupants.BackColor = System.Drawing.Color.Transparent
        Me.chkOccupants.Location = New System.Drawing.Point(12, 76)
        Me.chkOccupants.Name = "chkOccupants"
        Me.chkOccupants.Size = New System.Drawing.Size(153, 17)
        Me.chkOccupants.TabIndex = 4
        Me.chkOccupants.Text = "Occupants (non-owners)"
        Me.chkOccupants.UseVisualStyleBackColor = False
        '
        'rPrimaryOwners
        '
        Me.rPrimaryOwners.AutoSize = True
        Me.rPrimaryOwners.BackColor = System.Drawing.Color.Transparent
        Me.rPrimaryOwners.Location = New System.Drawing.Point(3, 20)
        Me.rPrimaryOwners.Name = "rPrimaryOwners"
        Me.rPrimaryOwners.Size = New System.Drawing.Size(127, 17)
        Me.rPrimaryOwners.TabIndex = 3
        Me.rPrimaryOwners.Text = "Primary Owner Only"
        Me.rPrimaryOwners.UseVisualStyleBackColor = False
        '
        'rAllOwners
        '
        Me.rAllOwners.AutoSize = True
        Me.rAllOwners.BackColor = System.Drawing.Color.Transparent
        Me.rAllOwners.Checked = True
        Me.rAllOwners.Location = New System.Drawing.Point(3, 2)
        Me.rAllOwners.Name = "rAllOwners"
        Me.rAllOwners.Size = New System.Drawing.Size(38, 17)
        Me.rAllOwners.TabIndex = 2
        Me.rAllOwners.TabStop = True
        Me.rAllOwners.Text = "All"
        Me.rAllOwners.UseVisualStyleBackColor = False
        '
        'chkClientContacts
        '
        Me.chkClientContacts.AutoSize = True
        Me.chkClientContacts.BackColor = System.Drawing.Color.Transparent
        Me.chkClientContacts.Location = New System.Drawing.Point(12, 101)
        Me.chkClientContacts.Name = "chkClientContacts"
        Me.chkClientContacts.Size = New System.Drawing.Size(104, 17)
        Me.chkClientContacts.TabIndex = 5
        Me.chkClientContacts.Text = "Client Contacts"
        Me.chkClientContacts.UseVisualStyleBackColor = False
        '
        'rAllClientContacts
        '
        Me.rAllClientContacts.AutoSize = True
        Me.rAllClientContacts.BackColor = System.Drawing.Color.Transparent
        Me.rAllClientContacts.Checked = True
        Me.rAllClientContacts.Location = New System.Drawing.Point(4, 1)
        Me.rAllClientContacts.Name = "rAllClientContacts"
        Me.rAllClientContacts.Size = New System.Drawing.Size(38, 17)
        Me.rAllClientContacts.TabIndex = 6
        Me.rAllClientContacts.TabStop = True
        Me.rAllClientContacts.Text = "All"
        Me.rAllClientContacts.UseVisualStyleBackColor = False
        '
        'rSelectedClientContacts
        '
        Me.rSelectedClientContacts.AutoSize = True
        Me.rSelectedClientContacts.BackColor = System.Drawing.Color.Transparent
        Me.rSelectedClientContacts.Location = New System.Drawing.Point(4, 20)
        Me.rSelectedClientContacts.Name = "rSelectedClientContacts"
        Me.rSelectedClientContacts.Size = New System.Drawing.Size(97, 17)
        Me.rSelectedClientContacts.TabIndex = 7
        Me.rSelectedClientContacts.Text = "Selected Type:"
        Me.rSelectedClientContacts.UseVisualStyleBackColor = False
        '
        'cboClientContactTypes
        '
        Me.cboClientContactTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClientContactTypes.Enabled = False
        Me.cboClientContactTypes.FormattingEnabled = True
        Me.cboClientContactTypes.Location = New System.Drawing.Point(107, 19)
        Me.cboClientContactTypes.Name = "cboClientContactTypes"
        Me.cboClientContactTypes.Size = New System.Drawing.Size(194, 21)
        Me.cboClientContactTypes.TabIndex = 8
        '
        'chkVendors
        '
        Me.chkVendors.AutoSize = True
        Me.chkVendors.BackColor = System.Drawing.Color.Transparent
        Me.chkVendors.Location = New System.Drawing.Point(12, 170)
        Me.chkVendors.Name = "chkVendors"
        Me.chkVendors.Size = New System.Drawing.Size(69, 17)
        Me.chkVendors.TabIndex = 9
        Me.chkVendors.Text = "Vendors"
        Me.chkVendors.UseVisualStyleBackColor = False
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
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelect.ImageIndex = 3
        Me.btnSelect.ImageList = Me.ImageList1
        Me.btnSelect.Location = New System.Drawing.Point(176, 196)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(74, 27)
        Me.btnSelect.TabIndex = 10
        Me.btnSelect.Text = " Select"
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(256, 196)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlOwners
        '
        Me.pnlOwners.BackColor = System.Drawing.Color.Transparent
        Me.pnlOwners.Controls.Add(Me.rAllOwners)
        Me.pnlOwners.Controls.Add(Me.rPrimaryOwners)
        Me.pnlOwners.Location = New System.Drawing.Point(28, 30)
        Me.pnlOwners.Name = "pnlOwners"
        Me.pnlOwners.Size = New System.Drawing.Size(134, 40)
        Me.pnlOwners.TabIndex = 116
        '
        'pnlClientContacts
        '
        Me.pnlClientContacts.BackColor = System.Drawing.Color.Transparent
        Me.pnlClientContacts.Controls.Add(Me.cboClientContactTypes)
        Me.pnlClientContacts.Controls.Add(Me.rSelectedClientContacts)
        Me.pnlClientContacts.Controls.Add(Me.rAllClientContacts)
        Me.pnlClientContacts.Enabled = False
        Me.pnlClientContacts.Location = New System.Drawing.Point(29, 120)
        Me.pnlClientContacts.Name = "pnlClientContacts"
        Me.pnlClientContacts.Size = New System.Drawing.Size(305, 43)
        Me.pnlClientContacts.TabIndex = 117
        '
        'frmSelectEmailRecipientType
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(337, 230)
        Me.Controls.Add(Me.pnlClientContacts)
        Me.Controls.Add(Me.pnlOwners)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkVendors)
        Me.Controls.Add(Me.chkClientContacts)
        Me.Controls.Add(Me.chkOccupants)
        Me.Controls.Add(Me.chkOwners)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectEmailRecipientType"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Email Recipient Types"
        Me.pnlOwners.ResumeLayout(False)
        Me.pnlOwners.PerformLayout()
        Me.pnlClientContacts.ResumeLayout(False)
        Me.pnlClientContacts.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkOwners As ControlsLib.TGCheckBox
    Friend WithEvents chkOccupants As ControlsLib.TGCheckBox
    Friend WithEvents rPrimaryOwners As System.Windows.Forms.RadioButton
    Friend WithEvents rAllOwners As System.Windows.Forms.RadioButton
    Friend WithEvents chkClientContacts As ControlsLib.TGCheckBox
    Friend WithEvents rAllClientContacts As System.Windows.Forms.RadioButton
    Friend WithEvents rSelectedClientContacts As System.Windows.Forms.RadioButton
    Friend WithEvents cboClientContactTypes As ControlsLib.BMComboBox
    Friend WithEvents chkVendors As ControlsLib.TGCheckBox
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pnlOwners As System.Windows.Forms.Panel
    Friend WithEvents pnlClientContacts As System.Windows.Forms.Panel
End Class
