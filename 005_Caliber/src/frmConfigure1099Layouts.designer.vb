<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConfigure1099Layouts
	Inherits DevExpress.XtraEditors.XtraForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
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
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigure1099Layouts))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSaveAdjustments = New ControlsLib.DJButton()
        Me.nudRightLeft = New DevExpress.XtraEditors.SpinEdit()
        Me.cboPrinters = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudUpDown = New DevExpress.XtraEditors.SpinEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.fd1 = New System.Windows.Forms.FontDialog()
        Me.btnTest = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.pbCheck = New System.Windows.Forms.PictureBox()
        Me.rdoDocType = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkUse4DigitYearOnNec = New ControlsLib.TGCheckBox()
        Me.chkUse4DigitYearOnMisc = New ControlsLib.TGCheckBox()
        Me.tTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRightLeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUpDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDocType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.chkUse4DigitYearOnNec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUse4DigitYearOnNec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUse4DigitYearOnMisc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUse4DigitYearOnMisc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnSaveAdjustments)
        Me.GroupBox1.Controls.Add(Me.nudRightLeft)
        Me.GroupBox1.Controls.Add(Me.cboPrinters)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.nudUpDown)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(272, 630)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 100)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Adjustments"
        '
        'btnSaveAdjustments
        '
        Me.btnSaveAdjustments.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdjustments.Appearance.Options.UseFont = True
        Me.btnSaveAdjustments.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveAdjustments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.ImageKey = ""
        Me.btnSaveAdjustments.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveAdjustments.Location = New System.Drawing.Point(204, 74)
        Me.btnSaveAdjustments.Name = "btnSaveAdjustments"
        Me.btnSaveAdjustments.Size = New System.Drawing.Size(108, 19)
        Me.btnSaveAdjustments.TabIndex = 22
        Me.btnSaveAdjustments.Text = "SAVE   ADJUSTMENTS"
        Me.btnSaveAdjustments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSaveAdjustments.UseVisualStyleBackColor = False
        '
        'nudRightLeft
        '
        Me.nudRightLeft.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRightLeft.Location = New System.Drawing.Point(265, 47)
        Me.nudRightLeft.Name = "nudRightLeft"
        Me.nudRightLeft.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudRightLeft.Properties.IsFloatValue = False
        Me.nudRightLeft.Properties.Mask.EditMask = "N00"
        Me.nudRightLeft.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudRightLeft.Properties.MinValue = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudRightLeft.Size = New System.Drawing.Size(46, 20)
        Me.nudRightLeft.TabIndex = 3
        '
        'cboPrinters
        '
        Me.cboPrinters.AutoCompleteCustomSource = resources.GetObject("cboPrinters.AutoCompleteCustomSource")
        Me.cboPrinters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPrinters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPrinters.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinters.DropDownWidth = 0
        Me.cboPrinters.DroppedDown = False
        Me.cboPrinters.FormattingEnabled = False
        Me.cboPrinters.Items.Add("8.5 X 3.5")
        Me.cboPrinters.Items.Add("8.5 X 3.67")
        Me.cboPrinters.Location = New System.Drawing.Point(64, 19)
        Me.cboPrinters.MaxDropDownItems = 7
        Me.cboPrinters.Name = "cboPrinters"
        Me.cboPrinters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPrinters.Size = New System.Drawing.Size(247, 20)
        Me.cboPrinters.Sorted = False
        Me.cboPrinters.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(171, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Right (+) / Left (-):"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Printer:"
        '
        'nudUpDown
        '
        Me.nudUpDown.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudUpDown.Location = New System.Drawing.Point(115, 46)
        Me.nudUpDown.Name = "nudUpDown"
        Me.nudUpDown.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudUpDown.Properties.IsFloatValue = False
        Me.nudUpDown.Properties.Mask.EditMask = "N00"
        Me.nudUpDown.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudUpDown.Properties.MinValue = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudUpDown.Size = New System.Drawing.Size(46, 20)
        Me.nudUpDown.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Up (+) / Down (-):"
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.ImageKey = "PrintHS.bmp"
        Me.btnTest.ImageOptions.ImageList = Me.ImageList1
        Me.btnTest.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnTest.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTest.Location = New System.Drawing.Point(602, 638)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(120, 27)
        Me.btnTest.TabIndex = 24
        Me.btnTest.Text = "Print Test Form"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "PrintHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = "delete.bmp"
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(849, 720)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pbCheck
        '
        Me.pbCheck.BackColor = System.Drawing.Color.White
        Me.pbCheck.BackgroundImage = CType(resources.GetObject("pbCheck.BackgroundImage"), System.Drawing.Image)
        Me.pbCheck.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbCheck.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbCheck.InitialImage = CType(resources.GetObject("pbCheck.InitialImage"), System.Drawing.Image)
        Me.pbCheck.Location = New System.Drawing.Point(6, 12)
        Me.pbCheck.Name = "pbCheck"
        Me.pbCheck.Size = New System.Drawing.Size(917, 604)
        Me.pbCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCheck.TabIndex = 9
        Me.pbCheck.TabStop = False
        '
        'rdoDocType
        '
        Me.rdoDocType.Location = New System.Drawing.Point(6, 12)
        Me.rdoDocType.Name = "rdoDocType"
        Me.rdoDocType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoDocType.Properties.Appearance.Options.UseBackColor = True
        Me.rdoDocType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoDocType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "1099-MISC"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "1099-NEC")})
        Me.rdoDocType.Size = New System.Drawing.Size(86, 82)
        Me.rdoDocType.TabIndex = 25
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.chkUse4DigitYearOnNec)
        Me.GroupBox2.Controls.Add(Me.chkUse4DigitYearOnMisc)
        Me.GroupBox2.Controls.Add(Me.rdoDocType)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 630)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(253, 100)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Form"
        '
        'chkUse4DigitYearOnNec
        '
        Me.chkUse4DigitYearOnNec.AutoCheck = False
        Me.chkUse4DigitYearOnNec.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUse4DigitYearOnNec.Location = New System.Drawing.Point(98, 64)
        Me.chkUse4DigitYearOnNec.Name = "chkUse4DigitYearOnNec"
        Me.chkUse4DigitYearOnNec.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUse4DigitYearOnNec.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUse4DigitYearOnNec.Properties.Caption = "Use 4-Digit Year for NEC"
        Me.chkUse4DigitYearOnNec.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUse4DigitYearOnNec.Size = New System.Drawing.Size(154, 20)
        Me.chkUse4DigitYearOnNec.TabIndex = 29
        Me.chkUse4DigitYearOnNec.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tTip.SetToolTip(Me.chkUse4DigitYearOnNec, "Enable this option if you are using the January 2024 Revision of the 1099-NEC for" &
        "ms.  The previous version of the form only requires a 2-digit year.")
        Me.chkUse4DigitYearOnNec.UseVisualStyleBackColor = False
        '
        'chkUse4DigitYearOnMisc
        '
        Me.chkUse4DigitYearOnMisc.AutoCheck = False
        Me.chkUse4DigitYearOnMisc.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUse4DigitYearOnMisc.Location = New System.Drawing.Point(98, 27)
        Me.chkUse4DigitYearOnMisc.Name = "chkUse4DigitYearOnMisc"
        Me.chkUse4DigitYearOnMisc.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUse4DigitYearOnMisc.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUse4DigitYearOnMisc.Properties.Caption = "Use 4-Digit Year for MISC"
        Me.chkUse4DigitYearOnMisc.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUse4DigitYearOnMisc.Size = New System.Drawing.Size(154, 20)
        Me.chkUse4DigitYearOnMisc.TabIndex = 28
        Me.chkUse4DigitYearOnMisc.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.tTip.SetToolTip(Me.chkUse4DigitYearOnMisc, "Enable this option if you are using the January 2024 Revision of the 1099-MISC fo" &
        "rms.  The previous version of the form only requires a 2-digit year.")
        Me.chkUse4DigitYearOnMisc.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(80, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(167, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "4-Digit settings apply to all users."
        '
        'frmConfigure1099Layouts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(929, 753)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pbCheck)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmConfigure1099Layouts.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigure1099Layouts"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "1099 Layout"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRightLeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUpDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDocType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.chkUse4DigitYearOnNec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUse4DigitYearOnNec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUse4DigitYearOnMisc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUse4DigitYearOnMisc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents pbCheck As System.Windows.Forms.PictureBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents nudUpDown As DevExpress.XtraEditors.SpinEdit
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudRightLeft As DevExpress.XtraEditors.SpinEdit
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
	Friend WithEvents cboPrinters As ControlsLib.BMComboBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnTest As ControlsLib.DJButton
    Friend WithEvents btnSaveAdjustments As ControlsLib.DJButton
    Friend WithEvents fd1 As System.Windows.Forms.FontDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents rdoDocType As DevExpress.XtraEditors.RadioGroup
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents tTip As ToolTip
	Friend WithEvents chkUse4DigitYearOnNec As ControlsLib.TGCheckBox
	Friend WithEvents chkUse4DigitYearOnMisc As ControlsLib.TGCheckBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
