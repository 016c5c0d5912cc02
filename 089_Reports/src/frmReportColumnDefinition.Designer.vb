<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportColumnDefinition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportColumnDefinition))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.txtColumnName = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDisplayName = New ControlsLib.DJTextBox()
        Me.lstSections = New ControlsLib.TGListBox()
        Me.nudFontSize = New ControlsLib.DJNumericUpDown()
        Me.cmbFonts = New ControlsLib.BMComboBox()
        Me.chkBold = New ControlsLib.TGCheckBox()
        Me.chkUnderline = New ControlsLib.TGCheckBox()
        Me.chkItalic = New ControlsLib.TGCheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.wbPreview = New System.Windows.Forms.WebBrowser()
        Me.btnFontColor = New ControlsLib.DJButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbAlign = New ControlsLib.BMComboBox()
        Me.chkOverline = New ControlsLib.TGCheckBox()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtColumnName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisplayName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstSections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFonts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFonts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnderline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnderline.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkItalic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkItalic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnFontColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cmbAlign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlign.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverline.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(282, 344)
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
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(362, 344)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtColumnName
        '
        Me.txtColumnName.AcceptsReturn = False
        Me.txtColumnName.AutoCompleteCustomSource = Nothing
        Me.txtColumnName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtColumnName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtColumnName.Location = New System.Drawing.Point(12, 28)
        Me.txtColumnName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtColumnName.Name = "txtColumnName"
        Me.txtColumnName.PasswordChar = ""
        Me.txtColumnName.Properties.ReadOnly = True
        Me.txtColumnName.ShortCutsEnabled = False
        Me.txtColumnName.Size = New System.Drawing.Size(204, 20)
        Me.txtColumnName.TabIndex = 11
        Me.txtColumnName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Column Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Column Display Name"
        '
        'txtDisplayName
        '
        Me.txtDisplayName.AcceptsReturn = False
        Me.txtDisplayName.AutoCompleteCustomSource = Nothing
        Me.txtDisplayName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDisplayName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDisplayName.Location = New System.Drawing.Point(12, 70)
        Me.txtDisplayName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.PasswordChar = ""
        Me.txtDisplayName.ShortCutsEnabled = False
        Me.txtDisplayName.Size = New System.Drawing.Size(204, 20)
        Me.txtDisplayName.TabIndex = 13
        Me.txtDisplayName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lstSections
        '
        Me.lstSections.FormattingEnabled = False
        Me.lstSections.Location = New System.Drawing.Point(12, 112)
        Me.lstSections.Name = "lstSections"
        Me.lstSections.Size = New System.Drawing.Size(204, 82)
        Me.lstSections.Sorted = False
        Me.lstSections.TabIndex = 15
        '
        'nudFontSize
        '
        Me.nudFontSize.DecimalPlaces = 0
        Me.nudFontSize.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFontSize.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFontSize.Location = New System.Drawing.Point(374, 67)
        Me.nudFontSize.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFontSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFontSize.Name = "nudFontSize"
        Me.nudFontSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudFontSize.Properties.DisplayFormat.FormatString = "N0"
        Me.nudFontSize.Properties.EditFormat.FormatString = "N0"
        Me.nudFontSize.Properties.IsFloatValue = False
        Me.nudFontSize.Properties.Mask.EditMask = "N0"
        Me.nudFontSize.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFontSize.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFontSize.Size = New System.Drawing.Size(61, 20)
        Me.nudFontSize.TabIndex = 17
        Me.nudFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudFontSize.ThousandsSeparator = ","
        '
        'cmbFonts
        '
        Me.cmbFonts.AutoCompleteCustomSource = CType(resources.GetObject("cmbFonts.AutoCompleteCustomSource"), Object)
        Me.cmbFonts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbFonts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbFonts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbFonts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbFonts.DropDownWidth = 0
        Me.cmbFonts.DroppedDown = False
        Me.cmbFonts.FormattingEnabled = False
        Me.cmbFonts.Location = New System.Drawing.Point(231, 27)
        Me.cmbFonts.MaxDropDownItems = 7
        Me.cmbFonts.Name = "cmbFonts"
        Me.cmbFonts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFonts.Size = New System.Drawing.Size(204, 20)
        Me.cmbFonts.Sorted = False
        Me.cmbFonts.TabIndex = 18
        '
        'chkBold
        '
        Me.chkBold.AutoCheck = False
        Me.chkBold.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBold.Location = New System.Drawing.Point(240, 58)
        Me.chkBold.Name = "chkBold"
        Me.chkBold.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBold.Properties.Appearance.Options.UseBackColor = True
        Me.chkBold.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBold.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkBold.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkBold.Properties.AutoHeight = False
        Me.chkBold.Properties.Caption = "Bold"
        Me.chkBold.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBold.Size = New System.Drawing.Size(50, 19)
        Me.chkBold.TabIndex = 19
        Me.chkBold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBold.UseVisualStyleBackColor = False
        '
        'chkUnderline
        '
        Me.chkUnderline.AutoCheck = False
        Me.chkUnderline.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnderline.Location = New System.Drawing.Point(240, 106)
        Me.chkUnderline.Name = "chkUnderline"
        Me.chkUnderline.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUnderline.Properties.Appearance.Options.UseBackColor = True
        Me.chkUnderline.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUnderline.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUnderline.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUnderline.Properties.AutoHeight = False
        Me.chkUnderline.Properties.Caption = "Underline"
        Me.chkUnderline.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnderline.Size = New System.Drawing.Size(77, 19)
        Me.chkUnderline.TabIndex = 20
        Me.chkUnderline.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnderline.UseVisualStyleBackColor = False
        '
        'chkItalic
        '
        Me.chkItalic.AutoCheck = False
        Me.chkItalic.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkItalic.Location = New System.Drawing.Point(240, 81)
        Me.chkItalic.Name = "chkItalic"
        Me.chkItalic.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkItalic.Properties.Appearance.Options.UseBackColor = True
        Me.chkItalic.Properties.Appearance.Options.UseTextOptions = True
        Me.chkItalic.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkItalic.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkItalic.Properties.AutoHeight = False
        Me.chkItalic.Properties.Caption = "Italic"
        Me.chkItalic.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkItalic.Size = New System.Drawing.Size(50, 19)
        Me.chkItalic.TabIndex = 21
        Me.chkItalic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkItalic.UseVisualStyleBackColor = False
        '
        'wbPreview
        '
        Me.wbPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbPreview.IsWebBrowserContextMenuEnabled = False
        Me.wbPreview.Location = New System.Drawing.Point(0, 0)
        Me.wbPreview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbPreview.Name = "wbPreview"
        Me.wbPreview.Size = New System.Drawing.Size(421, 98)
        Me.wbPreview.TabIndex = 22
        '
        'btnFontColor
        '
        Me.btnFontColor.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFontColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFontColor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFontColor.ImageKey = ""
        Me.btnFontColor.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnFontColor.Location = New System.Drawing.Point(374, 97)
        Me.btnFontColor.Name = "btnFontColor"
        Me.btnFontColor.Size = New System.Drawing.Size(27, 25)
        Me.btnFontColor.TabIndex = 23
        Me.btnFontColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFontColor.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFontColor.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnFontColor.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Sections"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(313, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Font Color:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(315, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Font Size:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 201)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Preview"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(228, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Font Name"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.wbPreview)
        Me.Panel1.Location = New System.Drawing.Point(12, 217)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(423, 100)
        Me.Panel1.TabIndex = 29
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(228, 156)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Text Alignment"
        '
        'cmbAlign
        '
        Me.cmbAlign.AutoCompleteCustomSource = CType(resources.GetObject("cmbAlign.AutoCompleteCustomSource"), Object)
        Me.cmbAlign.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbAlign.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbAlign.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbAlign.DropDownWidth = 0
        Me.cmbAlign.DroppedDown = False
        Me.cmbAlign.FormattingEnabled = False
        Me.cmbAlign.Location = New System.Drawing.Point(231, 173)
        Me.cmbAlign.MaxDropDownItems = 7
        Me.cmbAlign.Name = "cmbAlign"
        Me.cmbAlign.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAlign.Size = New System.Drawing.Size(204, 20)
        Me.cmbAlign.Sorted = False
        Me.cmbAlign.TabIndex = 30
        '
        'chkOverline
        '
        Me.chkOverline.AutoCheck = False
        Me.chkOverline.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverline.Location = New System.Drawing.Point(240, 129)
        Me.chkOverline.Name = "chkOverline"
        Me.chkOverline.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOverline.Properties.Appearance.Options.UseBackColor = True
        Me.chkOverline.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOverline.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkOverline.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOverline.Properties.AutoHeight = False
        Me.chkOverline.Properties.Caption = "Overline"
        Me.chkOverline.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverline.Size = New System.Drawing.Size(69, 19)
        Me.chkOverline.TabIndex = 32
        Me.chkOverline.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverline.UseVisualStyleBackColor = False
        '
        'frmReportColumnDefinition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(448, 383)
        Me.Controls.Add(Me.chkOverline)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmbAlign)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnFontColor)
        Me.Controls.Add(Me.chkItalic)
        Me.Controls.Add(Me.chkUnderline)
        Me.Controls.Add(Me.chkBold)
        Me.Controls.Add(Me.cmbFonts)
        Me.Controls.Add(Me.nudFontSize)
        Me.Controls.Add(Me.lstSections)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtColumnName)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReportColumnDefinition"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Column Definition"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtColumnName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisplayName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstSections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFonts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFonts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnderline.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnderline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkItalic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkItalic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnFontColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.cmbAlign.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverline.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents txtColumnName As ControlsLib.DJTextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents txtDisplayName As ControlsLib.DJTextBox
    Private WithEvents lstSections As ControlsLib.TGListBox
    Private WithEvents nudFontSize As ControlsLib.DJNumericUpDown
    Private WithEvents cmbFonts As ControlsLib.BMComboBox
    Private WithEvents chkBold As ControlsLib.TGCheckBox
    Private WithEvents chkUnderline As ControlsLib.TGCheckBox
    Private WithEvents chkItalic As ControlsLib.TGCheckBox
    Private WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Private WithEvents wbPreview As System.Windows.Forms.WebBrowser
    Private WithEvents btnFontColor As ControlsLib.DJButton
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents cmbAlign As ControlsLib.BMComboBox
    Private WithEvents chkOverline As ControlsLib.TGCheckBox
End Class
