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
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.pbUncheckAll = New System.Windows.Forms.PictureBox()
        Me.pbCheckAll = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkOwners = New DevExpress.XtraEditors.CheckEdit()
        Me.chkClientContacts = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlCC = New DevExpress.XtraEditors.PanelControl()
        Me.clstGroups = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.rgCC = New DevExpress.XtraEditors.RadioGroup()
        CType(Me.pbUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlCC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCC.SuspendLayout()
        CType(Me.clstGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(275, 244)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = " Cancel"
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
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(194, 244)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = " Save"
        '
        'pbUncheckAll
        '
        Me.pbUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbUncheckAll.Enabled = False
        Me.pbUncheckAll.Image = CType(resources.GetObject("pbUncheckAll.Image"), System.Drawing.Image)
        Me.pbUncheckAll.Location = New System.Drawing.Point(303, 34)
        Me.pbUncheckAll.Name = "pbUncheckAll"
        Me.pbUncheckAll.Size = New System.Drawing.Size(16, 16)
        Me.pbUncheckAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbUncheckAll.TabIndex = 6
        Me.pbUncheckAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbUncheckAll, "Uncheck All")
        '
        'pbCheckAll
        '
        Me.pbCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbCheckAll.Enabled = False
        Me.pbCheckAll.Image = CType(resources.GetObject("pbCheckAll.Image"), System.Drawing.Image)
        Me.pbCheckAll.Location = New System.Drawing.Point(285, 34)
        Me.pbCheckAll.Name = "pbCheckAll"
        Me.pbCheckAll.Size = New System.Drawing.Size(16, 16)
        Me.pbCheckAll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbCheckAll.TabIndex = 5
        Me.pbCheckAll.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbCheckAll, "Check All")
        '
        'chkOwners
        '
        Me.chkOwners.Location = New System.Drawing.Point(12, 12)
        Me.chkOwners.Name = "chkOwners"
        Me.chkOwners.Properties.AutoWidth = True
        Me.chkOwners.Properties.Caption = "Owners (login area)"
        Me.chkOwners.Size = New System.Drawing.Size(117, 19)
        Me.chkOwners.TabIndex = 8
        '
        'chkClientContacts
        '
        Me.chkClientContacts.Location = New System.Drawing.Point(12, 37)
        Me.chkClientContacts.Name = "chkClientContacts"
        Me.chkClientContacts.Properties.AutoWidth = True
        Me.chkClientContacts.Properties.Caption = "Client Contacts (login area)"
        Me.chkClientContacts.Size = New System.Drawing.Size(153, 19)
        Me.chkClientContacts.TabIndex = 9
        '
        'pnlCC
        '
        Me.pnlCC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCC.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlCC.Controls.Add(Me.pbUncheckAll)
        Me.pnlCC.Controls.Add(Me.pbCheckAll)
        Me.pnlCC.Controls.Add(Me.clstGroups)
        Me.pnlCC.Controls.Add(Me.rgCC)
        Me.pnlCC.Enabled = False
        Me.pnlCC.Location = New System.Drawing.Point(25, 55)
        Me.pnlCC.Name = "pnlCC"
        Me.pnlCC.Size = New System.Drawing.Size(324, 183)
        Me.pnlCC.TabIndex = 10
        '
        'clstGroups
        '
        Me.clstGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstGroups.CheckOnClick = True
        Me.clstGroups.Enabled = False
        Me.clstGroups.Location = New System.Drawing.Point(27, 52)
        Me.clstGroups.Name = "clstGroups"
        Me.clstGroups.Size = New System.Drawing.Size(292, 128)
        Me.clstGroups.TabIndex = 1
        '
        'rgCC
        '
        Me.rgCC.Location = New System.Drawing.Point(1, 1)
        Me.rgCC.Name = "rgCC"
        Me.rgCC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgCC.Properties.Appearance.Options.UseBackColor = True
        Me.rgCC.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgCC.Properties.Columns = 1
        Me.rgCC.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Selected Groups")})
        Me.rgCC.Size = New System.Drawing.Size(112, 53)
        Me.rgCC.TabIndex = 0
        '
        'frmWebDocSecurity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(357, 276)
        Me.Controls.Add(Me.pnlCC)
        Me.Controls.Add(Me.chkClientContacts)
        Me.Controls.Add(Me.chkOwners)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWebDocSecurity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Web Documents Security"
        CType(Me.pbUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientContacts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCC.ResumeLayout(False)
        Me.pnlCC.PerformLayout()
        CType(Me.clstGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pbUncheckAll As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pbCheckAll As System.Windows.Forms.PictureBox
    Friend WithEvents chkOwners As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkClientContacts As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlCC As DevExpress.XtraEditors.PanelControl
    Friend WithEvents clstGroups As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents rgCC As DevExpress.XtraEditors.RadioGroup
End Class
