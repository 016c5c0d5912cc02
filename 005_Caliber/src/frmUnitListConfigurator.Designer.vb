<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnitListConfigurator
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUnitListConfigurator))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.chkSubGroups = New ControlsLib.TGCheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlBackColor = New System.Windows.Forms.Panel()
        Me.pnlBackColorBox = New System.Windows.Forms.Panel()
        Me.cd1 = New System.Windows.Forms.ColorDialog()
        Me.chkDisplayInactive = New ControlsLib.TGCheckBox()
        Me.chkSortAddressesByStreetNumber = New ControlsLib.TGCheckBox()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBackColorBox.SuspendLayout()
        CType(Me.chkDisplayInactive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayInactive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSortAddressesByStreetNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSortAddressesByStreetNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(48, 149)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.ImageList1.Images.SetKeyName(4, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(5, "FillUpHS.BMP")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 1
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(128, 149)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'chkSubGroups
        '
        Me.chkSubGroups.AutoCheck = False
        Me.chkSubGroups.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSubGroups.Location = New System.Drawing.Point(12, 12)
        Me.chkSubGroups.Name = "chkSubGroups"
        Me.chkSubGroups.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSubGroups.Properties.Appearance.Options.UseBackColor = True
        Me.chkSubGroups.Properties.Caption = "Display units in sub-groups"
        Me.chkSubGroups.Size = New System.Drawing.Size(151, 19)
        Me.chkSubGroups.TabIndex = 57
        Me.chkSubGroups.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSubGroups.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Background color:"
        '
        'pnlBackColor
        '
        Me.pnlBackColor.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.pnlBackColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBackColor.Location = New System.Drawing.Point(104, 4)
        Me.pnlBackColor.Name = "pnlBackColor"
        Me.pnlBackColor.Size = New System.Drawing.Size(16, 20)
        Me.pnlBackColor.TabIndex = 59
        '
        'pnlBackColorBox
        '
        Me.pnlBackColorBox.BackColor = System.Drawing.Color.Transparent
        Me.pnlBackColorBox.Controls.Add(Me.pnlBackColor)
        Me.pnlBackColorBox.Controls.Add(Me.Label2)
        Me.pnlBackColorBox.Enabled = False
        Me.pnlBackColorBox.Location = New System.Drawing.Point(34, 29)
        Me.pnlBackColorBox.Name = "pnlBackColorBox"
        Me.pnlBackColorBox.Size = New System.Drawing.Size(128, 27)
        Me.pnlBackColorBox.TabIndex = 60
        '
        'chkDisplayInactive
        '
        Me.chkDisplayInactive.AutoCheck = False
        Me.chkDisplayInactive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayInactive.Location = New System.Drawing.Point(12, 62)
        Me.chkDisplayInactive.Name = "chkDisplayInactive"
        Me.chkDisplayInactive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayInactive.Properties.Appearance.Options.UseBackColor = True
        Me.chkDisplayInactive.Properties.Caption = "Display Inactive units."
        Me.chkDisplayInactive.Size = New System.Drawing.Size(129, 19)
        Me.chkDisplayInactive.TabIndex = 61
        Me.chkDisplayInactive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDisplayInactive.UseVisualStyleBackColor = False
        '
        'chkSortAddressesByStreetNumber
        '
        Me.chkSortAddressesByStreetNumber.AutoCheck = False
        Me.chkSortAddressesByStreetNumber.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkSortAddressesByStreetNumber.Location = New System.Drawing.Point(12, 87)
        Me.chkSortAddressesByStreetNumber.Name = "chkSortAddressesByStreetNumber"
        Me.chkSortAddressesByStreetNumber.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSortAddressesByStreetNumber.Properties.Appearance.Options.UseBackColor = True
        Me.chkSortAddressesByStreetNumber.Properties.Caption = "Sort addresses by Street Number" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(inst" &
    "ead of by Street Name)"
        Me.chkSortAddressesByStreetNumber.Size = New System.Drawing.Size(199, 30)
        Me.chkSortAddressesByStreetNumber.TabIndex = 62
        Me.chkSortAddressesByStreetNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSortAddressesByStreetNumber.UseVisualStyleBackColor = False
        '
        'frmUnitListConfigurator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(209, 184)
        Me.Controls.Add(Me.chkSortAddressesByStreetNumber)
        Me.Controls.Add(Me.chkDisplayInactive)
        Me.Controls.Add(Me.pnlBackColorBox)
        Me.Controls.Add(Me.chkSubGroups)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUnitListConfigurator"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBackColorBox.ResumeLayout(False)
        Me.pnlBackColorBox.PerformLayout()
        CType(Me.chkDisplayInactive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayInactive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSortAddressesByStreetNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSortAddressesByStreetNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents chkSubGroups As ControlsLib.TGCheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlBackColor As System.Windows.Forms.Panel
    Friend WithEvents pnlBackColorBox As System.Windows.Forms.Panel
    Friend WithEvents cd1 As System.Windows.Forms.ColorDialog
    Friend WithEvents chkDisplayInactive As ControlsLib.TGCheckBox
    Friend WithEvents chkSortAddressesByStreetNumber As ControlsLib.TGCheckBox
End Class
