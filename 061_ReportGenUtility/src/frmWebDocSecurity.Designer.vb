<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebDocSecurity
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWebDocSecurity))
        Me.chkOwners = New ControlsLib.TGCheckBox()
        Me.chkClientContacts = New ControlsLib.TGCheckBox()
        Me.rAll = New ControlsLib.BMRadioButton()
        Me.rSelectedGroups = New ControlsLib.BMRadioButton()
        Me.clstGroups = New ControlsLib.TGCheckedListBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.pnlCC = New System.Windows.Forms.Panel()
        Me.pbUncheckAll = New System.Windows.Forms.PictureBox()
        Me.pbCheckAll = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlCC.SuspendLayout()
        CType(Me.pbUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkOwners
        '
        Me.chkOwners.AutoSize = True
        Me.chkOwners.BackColor = System.Drawing.Color.Transparent
        Me.chkOwners.Location = New System.Drawing.Point(12, 12)
        Me.chkOwners.Name = "chkOwners"
        Me.chkOwners.Size = New System.Drawing.Size(117, 17)
        Me.chkOwners.TabIndex = 0
        Me.chkOwners.Text = "Owners (login area)"
        Me.chkOwners.UseVisualStyleBackColor = False
        '
        'chkClientContacts
        '
        Me.chkClientContacts.AutoSize = True
        Me.chkClientContacts.BackColor = System.Drawing.Color.Transparent
        Me.chkClientContacts.Location = New System.Drawing.Point(12, 42)
        Me.chkClientContacts.Name = "chkClientContacts"
        Me.chkClientContacts.Size = New System.Drawing.Size(152, 17)
        Me.chkClientContacts.TabIndex = 1
        Me.chkClientContacts.Text = "Client Contacts (login area)"
        Me.chkClientContacts.UseVisualStyleBackColor = False
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.Checked = True
        Me.rAll.Location = New System.Drawing.Point(6, 5)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(36, 17)
        Me.rAll.TabIndex = 2
        Me.rAll.TabStop = True
        Me.rAll.Text = "All"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'rSelectedGroups
        '
        Me.rSelectedGroups.AutoSize = True
        Me.rSelectedGroups.Location = New System.Drawing.Point(6, 24)
        Me.rSelectedGroups.Name = "rSelectedGroups"
        Me.rSelectedGroups.Size = New System.Drawing.Size(104, 17)
        Me.rSelectedGroups.TabIndex = 3
        Me.rSelectedGroups.Text = "Selected Groups"
        Me.rSelectedGroups.UseVisualStyleBackColor = False
        '
        'clstGroups
        '
        Me.clstGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clstGroups.CheckOnClick = True
        Me.clstGroups.Enabled = False
        Me.clstGroups.FormattingEnabled = True
        Me.clstGroups.Location = New System.Drawing.Point(27, 47)
        Me.clstGroups.Name = "clstGroups"
        Me.clstGroups.Size = New System.Drawing.Size(205, 79)
        Me.clstGroups.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(188, 215)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.png")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(107, 215)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'pnlCC
        '
        Me.pnlCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlCC.BackColor = System.Drawing.Color.Transparent
        Me.pnlCC.Controls.Add(Me.pbUncheckAll)
        Me.pnlCC.Controls.Add(Me.pbCheckAll)
        Me.pnlCC.Controls.Add(Me.clstGroups)
        Me.pnlCC.Controls.Add(Me.rSelectedGroups)
        Me.pnlCC.Controls.Add(Me.rAll)
        Me.pnlCC.Enabled = False
        Me.pnlCC.Location = New System.Drawing.Point(25, 74)
        Me.pnlCC.Name = "pnlCC"
        Me.pnlCC.Size = New System.Drawing.Size(237, 133)
        Me.pnlCC.TabIndex = 7
        '
        'pbUncheckAll
        '
        Me.pbUncheckAll.Enabled = False
        Me.pbUncheckAll.Image = CType(resources.GetObject("pbUncheckAll.Image"), System.Drawing.Image)
        Me.pbUncheckAll.Location = New System.Drawing.Point(215, 31)
        Me.pbUncheckAll.Name = "pbUncheckAll"
        Me.pbUncheckAll.Size = New System.Drawing.Size(16, 16)
        Me.pbUncheckAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbUncheckAll.TabIndex = 6
        Me.pbUncheckAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbUncheckAll, "Uncheck All")
        '
        'pbCheckAll
        '
        Me.pbCheckAll.Enabled = False
        Me.pbCheckAll.Image = CType(resources.GetObject("pbCheckAll.Image"), System.Drawing.Image)
        Me.pbCheckAll.Location = New System.Drawing.Point(197, 31)
        Me.pbCheckAll.Name = "pbCheckAll"
        Me.pbCheckAll.Size = New System.Drawing.Size(16, 16)
        Me.pbCheckAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbCheckAll.TabIndex = 5
        Me.pbCheckAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbCheckAll, "Check All")
        '
        'frmWebDocSecurity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(270, 244)
        Me.Controls.Add(Me.pnlCC)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkClientContacts)
        Me.Controls.Add(Me.chkOwners)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWebDocSecurity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Web Documents Security"
        Me.pnlCC.ResumeLayout(False)
        Me.pnlCC.PerformLayout()
        CType(Me.pbUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkOwners As ControlsLib.TGCheckBox
    Friend WithEvents chkClientContacts As ControlsLib.TGCheckBox
    Friend WithEvents rAll As ControlsLib.BMRadioButton
    Friend WithEvents rSelectedGroups As ControlsLib.BMRadioButton
    Friend WithEvents clstGroups As ControlsLib.TGCheckedListBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents pnlCC As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pbUncheckAll As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pbCheckAll As System.Windows.Forms.PictureBox
End Class
