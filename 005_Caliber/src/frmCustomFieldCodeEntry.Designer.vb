<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomFieldCodeEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomFieldCodeEntry))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCode = New ControlsLib.DJTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboTypes = New ControlsLib.BMComboBox
        Me.pnlLink = New System.Windows.Forms.Panel
        Me.cboLinks = New ControlsLib.BMComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboLinkTypes = New ControlsLib.BMComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox
        Me.txtDefaultValue = New ControlsLib.DJTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.components = New System.ComponentModel.Container
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton
        Me.btnCancel = New ControlsLib.DJButton
        Me.txtLabel = New ControlsLib.DJTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.chkEditable = New ControlsLib.TGCheckBox
        Me.clstTemplates = New ControlsLib.TGCheckedListBox
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLink.SuspendLayout()
        CType(Me.cboLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLinks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLinkTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLinkTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEditable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEditable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Display:"
        '
        'txtCode
        '
        Me.txtCode.AcceptsReturn = False
        Me.txtCode.AutoCompleteCustomSource = Nothing
        Me.txtCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCode.Location = New System.Drawing.Point(72, 39)
        Me.txtCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCode.Name = "txtCode"
        Me.txtCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCode.ShortCutsEnabled = False
        Me.txtCode.Size = New System.Drawing.Size(450, 20)
        Me.txtCode.TabIndex = 1
        Me.txtCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Type:"
        '
        'cboTypes
        '
        Me.cboTypes.AutoCompleteCustomSource = resources.GetObject("cboTypes.AutoCompleteCustomSource")
        Me.cboTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypes.DropDownWidth = 0
        Me.cboTypes.DroppedDown = False
        Me.cboTypes.FormattingEnabled = False
        Me.cboTypes.Items.Add("Text")
        Me.cboTypes.Items.Add("Image")
        Me.cboTypes.Items.Add("Link")
        Me.cboTypes.Location = New System.Drawing.Point(53, 82)
        Me.cboTypes.MaxDropDownItems = 7
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(121, 20)
        Me.cboTypes.Sorted = False
        Me.cboTypes.TabIndex = 2
        '
        'pnlLink
        '
        Me.pnlLink.BackColor = System.Drawing.Color.Transparent
        Me.pnlLink.Controls.Add(Me.cboLinks)
        Me.pnlLink.Controls.Add(Me.Label5)
        Me.pnlLink.Controls.Add(Me.cboLinkTypes)
        Me.pnlLink.Controls.Add(Me.Label4)
        Me.pnlLink.Location = New System.Drawing.Point(180, 76)
        Me.pnlLink.Name = "pnlLink"
        Me.pnlLink.Size = New System.Drawing.Size(350, 58)
        Me.pnlLink.TabIndex = 5
        Me.pnlLink.Visible = False
        '
        'cboLinks
        '
        Me.cboLinks.AutoCompleteCustomSource = resources.GetObject("cboLinks.AutoCompleteCustomSource")
        Me.cboLinks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLinks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboLinks.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboLinks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLinks.DropDownWidth = 0
        Me.cboLinks.DroppedDown = False
        Me.cboLinks.FormattingEnabled = False
        Me.cboLinks.Location = New System.Drawing.Point(66, 32)
        Me.cboLinks.MaxDropDownItems = 7
        Me.cboLinks.Name = "cboLinks"
        Me.cboLinks.Size = New System.Drawing.Size(276, 20)
        Me.cboLinks.Sorted = False
        Me.cboLinks.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Link Item:"
        '
        'cboLinkTypes
        '
        Me.cboLinkTypes.AutoCompleteCustomSource = resources.GetObject("cboLinkTypes.AutoCompleteCustomSource")
        Me.cboLinkTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLinkTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboLinkTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboLinkTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLinkTypes.DropDownWidth = 0
        Me.cboLinkTypes.DroppedDown = False
        Me.cboLinkTypes.FormattingEnabled = False
        Me.cboLinkTypes.Items.Add("Fact Sheet Item")
        Me.cboLinkTypes.Items.Add("Custom Field")
        Me.cboLinkTypes.Location = New System.Drawing.Point(66, 6)
        Me.cboLinkTypes.MaxDropDownItems = 7
        Me.cboLinkTypes.Name = "cboLinkTypes"
        Me.cboLinkTypes.Size = New System.Drawing.Size(136, 20)
        Me.cboLinkTypes.Sorted = False
        Me.cboLinkTypes.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Link Type:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 278)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(15, 294)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.Size = New System.Drawing.Size(507, 69)
        Me.txtDescription.TabIndex = 4
        Me.txtDescription.WordWrap = False
        '
        'txtDefaultValue
        '
        Me.txtDefaultValue.AcceptsReturn = False
        Me.txtDefaultValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultValue.AutoCompleteCustomSource = Nothing
        Me.txtDefaultValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultValue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDefaultValue.Location = New System.Drawing.Point(15, 391)
        Me.txtDefaultValue.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDefaultValue.Name = "txtDefaultValue"
        Me.txtDefaultValue.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDefaultValue.ShortCutsEnabled = False
        Me.txtDefaultValue.Size = New System.Drawing.Size(507, 20)
        Me.txtDefaultValue.TabIndex = 5
        Me.txtDefaultValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 375)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Default Value:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(12, 134)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Template:"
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
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(368, 443)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(448, 443)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtLabel
        '
        Me.txtLabel.AcceptsReturn = False
        Me.txtLabel.AutoCompleteCustomSource = Nothing
        Me.txtLabel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLabel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLabel.Location = New System.Drawing.Point(72, 9)
        Me.txtLabel.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLabel.Name = "txtLabel"
        Me.txtLabel.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtLabel.ShortCutsEnabled = False
        Me.txtLabel.Size = New System.Drawing.Size(450, 20)
        Me.txtLabel.TabIndex = 0
        Me.txtLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(12, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Field Code:"
        '
        'chkEditable
        '
        Me.chkEditable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkEditable.AutoCheck = False
        Me.chkEditable.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEditable.EditValue = True
        Me.chkEditable.Location = New System.Drawing.Point(15, 431)
        Me.chkEditable.Name = "chkEditable"
        Me.chkEditable.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEditable.Properties.Appearance.Options.UseBackColor = True
        Me.chkEditable.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEditable.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEditable.Properties.AutoHeight = False
        Me.chkEditable.Properties.Caption = "Editable at runtime"
        Me.chkEditable.Size = New System.Drawing.Size(113, 17)
        Me.chkEditable.TabIndex = 27
        Me.chkEditable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEditable.UseVisualStyleBackColor = False
        '
        'clstTemplates
        '
        Me.clstTemplates.CheckOnClick = True
        Me.clstTemplates.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstTemplates.FormattingEnabled = False
        Me.clstTemplates.IntegralHeight = False
        Me.clstTemplates.Location = New System.Drawing.Point(15, 150)
        Me.clstTemplates.Name = "clstTemplates"
        Me.clstTemplates.Size = New System.Drawing.Size(507, 108)
        Me.clstTemplates.Sorted = False
        Me.clstTemplates.TabIndex = 28
        Me.clstTemplates.ThreeDCheckBoxes = False
        '
        'frmCustomFieldCodeEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 482)
        Me.Controls.Add(Me.clstTemplates)
        Me.Controls.Add(Me.chkEditable)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtDefaultValue)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pnlLink)
        Me.Controls.Add(Me.cboTypes)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLabel)
        Me.Controls.Add(Me.Label9)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCustomFieldCodeEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Field Code Entry"
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLink.ResumeLayout(False)
        Me.pnlLink.PerformLayout()
        CType(Me.cboLinks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLinkTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLinkTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEditable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEditable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCode As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboTypes As ControlsLib.BMComboBox
    Friend WithEvents pnlLink As System.Windows.Forms.Panel
    Friend WithEvents cboLinks As ControlsLib.BMComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboLinkTypes As ControlsLib.BMComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents txtDefaultValue As ControlsLib.DJTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents txtLabel As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkEditable As ControlsLib.TGCheckBox
    Friend WithEvents clstTemplates As ControlsLib.TGCheckedListBox
End Class
