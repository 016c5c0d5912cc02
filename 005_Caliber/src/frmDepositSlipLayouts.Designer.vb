<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepositSlipLayouts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDepositSlipLayouts))
        Me.pbDepositSlip = New System.Windows.Forms.PictureBox()
        Me.imgL = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.nudMICRSkewDX = New DevExpress.XtraEditors.SpinEdit()
        Me.nudRightLeftDX = New DevExpress.XtraEditors.SpinEdit()
        Me.nudUpDownDX = New DevExpress.XtraEditors.SpinEdit()
        Me.btnSaveAdjustments = New ControlsLib.DJButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboPrinters = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnTest = New ControlsLib.DJButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboDepositSlipSettings = New ControlsLib.BMComboBox()
        Me.chkDefault = New ControlsLib.TGCheckBox()
        Me.fd1 = New System.Windows.Forms.FontDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbSave = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.pbDepositSlip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudMICRSkewDX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRightLeftDX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUpDownDX.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDepositSlipSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDepositSlipSettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbDepositSlip
        '
        Me.pbDepositSlip.BackColor = System.Drawing.Color.White
        Me.pbDepositSlip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbDepositSlip.Location = New System.Drawing.Point(6, 28)
        Me.pbDepositSlip.Name = "pbDepositSlip"
        Me.pbDepositSlip.Size = New System.Drawing.Size(232, 538)
        Me.pbDepositSlip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbDepositSlip.TabIndex = 9
        Me.pbDepositSlip.TabStop = False
        '
        'imgL
        '
        Me.imgL.ImageStream = CType(resources.GetObject("imgL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgL.TransparentColor = System.Drawing.Color.Transparent
        Me.imgL.Images.SetKeyName(0, "0.gif")
        Me.imgL.Images.SetKeyName(1, "1.gif")
        Me.imgL.Images.SetKeyName(2, "2.gif")
        Me.imgL.Images.SetKeyName(3, "3.gif")
        Me.imgL.Images.SetKeyName(4, "4.gif")
        Me.imgL.Images.SetKeyName(5, "5.gif")
        Me.imgL.Images.SetKeyName(6, "6.gif")
        Me.imgL.Images.SetKeyName(7, "7.gif")
        Me.imgL.Images.SetKeyName(8, "8.gif")
        Me.imgL.Images.SetKeyName(9, "9.gif")
        Me.imgL.Images.SetKeyName(10, "A.gif")
        Me.imgL.Images.SetKeyName(11, "B.gif")
        Me.imgL.Images.SetKeyName(12, "C.gif")
        Me.imgL.Images.SetKeyName(13, "D.gif")
        Me.imgL.Images.SetKeyName(14, "spc.gif")
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.nudMICRSkewDX)
        Me.GroupBox1.Controls.Add(Me.nudRightLeftDX)
        Me.GroupBox1.Controls.Add(Me.nudUpDownDX)
        Me.GroupBox1.Controls.Add(Me.btnSaveAdjustments)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboPrinters)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(261, 98)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 100)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Adjustments"
        '
        'nudMICRSkewDX
        '
        Me.nudMICRSkewDX.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMICRSkewDX.Location = New System.Drawing.Point(115, 72)
        Me.nudMICRSkewDX.Name = "nudMICRSkewDX"
        Me.nudMICRSkewDX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudMICRSkewDX.Properties.IsFloatValue = False
        Me.nudMICRSkewDX.Properties.Mask.EditMask = "N00"
        Me.nudMICRSkewDX.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudMICRSkewDX.Properties.MinValue = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudMICRSkewDX.Size = New System.Drawing.Size(46, 20)
        Me.nudMICRSkewDX.TabIndex = 3
        '
        'nudRightLeftDX
        '
        Me.nudRightLeftDX.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRightLeftDX.Location = New System.Drawing.Point(266, 47)
        Me.nudRightLeftDX.Name = "nudRightLeftDX"
        Me.nudRightLeftDX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudRightLeftDX.Properties.IsFloatValue = False
        Me.nudRightLeftDX.Properties.Mask.EditMask = "N00"
        Me.nudRightLeftDX.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRightLeftDX.Properties.MinValue = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudRightLeftDX.Size = New System.Drawing.Size(46, 20)
        Me.nudRightLeftDX.TabIndex = 2
        '
        'nudUpDownDX
        '
        Me.nudUpDownDX.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUpDownDX.Location = New System.Drawing.Point(115, 47)
        Me.nudUpDownDX.Name = "nudUpDownDX"
        Me.nudUpDownDX.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudUpDownDX.Properties.IsFloatValue = False
        Me.nudUpDownDX.Properties.Mask.EditMask = "N00"
        Me.nudUpDownDX.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudUpDownDX.Properties.MinValue = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudUpDownDX.Size = New System.Drawing.Size(46, 20)
        Me.nudUpDownDX.TabIndex = 1
        '
        'btnSaveAdjustments
        '
        Me.btnSaveAdjustments.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdjustments.Appearance.Options.UseFont = True
        Me.btnSaveAdjustments.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveAdjustments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.ImageKey = ""
        Me.btnSaveAdjustments.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveAdjustments.Location = New System.Drawing.Point(204, 74)
        Me.btnSaveAdjustments.Name = "btnSaveAdjustments"
        Me.btnSaveAdjustments.Size = New System.Drawing.Size(108, 19)
        Me.btnSaveAdjustments.TabIndex = 4
        Me.btnSaveAdjustments.Text = "SAVE   ADJUSTMENTS"
        Me.btnSaveAdjustments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSaveAdjustments.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(21, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "MICR skew:"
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
        Me.cboPrinters.Properties.Items.AddRange(New Object() {"8.5 X 3.5", "8.5 X 3.67"})
        Me.cboPrinters.Size = New System.Drawing.Size(247, 20)
        Me.cboPrinters.Sorted = False
        Me.cboPrinters.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(171, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Right (+) / Left (-):"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(21, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Printer:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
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
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(564, 533)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(644, 533)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.ImageIndex = 9
        Me.btnTest.ImageKey = ""
        Me.btnTest.ImageList = Me.ImageList1
        Me.btnTest.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTest.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnTest.Location = New System.Drawing.Point(261, 223)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(159, 27)
        Me.btnTest.TabIndex = 3
        Me.btnTest.Text = " Print Test Deposit Slip"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(258, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Deposit Slip Settings:"
        '
        'cboDepositSlipSettings
        '
        Me.cboDepositSlipSettings.AutoCompleteCustomSource = resources.GetObject("cboDepositSlipSettings.AutoCompleteCustomSource")
        Me.cboDepositSlipSettings.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDepositSlipSettings.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDepositSlipSettings.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDepositSlipSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDepositSlipSettings.DropDownWidth = 0
        Me.cboDepositSlipSettings.DroppedDown = False
        Me.cboDepositSlipSettings.FormattingEnabled = False
        Me.cboDepositSlipSettings.Location = New System.Drawing.Point(261, 48)
        Me.cboDepositSlipSettings.MaxDropDownItems = 7
        Me.cboDepositSlipSettings.Name = "cboDepositSlipSettings"
        Me.cboDepositSlipSettings.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDepositSlipSettings.Size = New System.Drawing.Size(176, 20)
        Me.cboDepositSlipSettings.Sorted = False
        Me.cboDepositSlipSettings.TabIndex = 0
        '
        'chkDefault
        '
        Me.chkDefault.AutoCheck = False
        Me.chkDefault.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.Location = New System.Drawing.Point(261, 75)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDefault.Properties.Appearance.Options.UseBackColor = True
        Me.chkDefault.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefault.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkDefault.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDefault.Properties.AutoHeight = False
        Me.chkDefault.Properties.Caption = "DEFAULT SETTING"
        Me.chkDefault.Size = New System.Drawing.Size(115, 19)
        Me.chkDefault.TabIndex = 1
        Me.chkDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Help.bmp")
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbSave, Me.tsbEdit, Me.tsbDelete, Me.tsbPrint})
        Me.BarManager1.MaxItemId = 4
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSave), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbSave
        '
        Me.tsbSave.Caption = "Save Deposit Slip Setting"
        Me.tsbSave.Glyph = CType(resources.GetObject("tsbSave.Glyph"), System.Drawing.Image)
        Me.tsbSave.Id = 0
        Me.tsbSave.LargeGlyph = CType(resources.GetObject("tsbSave.LargeGlyph"), System.Drawing.Image)
        Me.tsbSave.Name = "tsbSave"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Deposit Slip Setting Name"
        Me.tsbEdit.Glyph = CType(resources.GetObject("tsbEdit.Glyph"), System.Drawing.Image)
        Me.tsbEdit.Id = 1
        Me.tsbEdit.LargeGlyph = CType(resources.GetObject("tsbEdit.LargeGlyph"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Deposit Slip Setting"
        Me.tsbDelete.Glyph = CType(resources.GetObject("tsbDelete.Glyph"), System.Drawing.Image)
        Me.tsbDelete.Id = 2
        Me.tsbDelete.LargeGlyph = CType(resources.GetObject("tsbDelete.LargeGlyph"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print Test Deposit Slip"
        Me.tsbPrint.Glyph = CType(resources.GetObject("tsbPrint.Glyph"), System.Drawing.Image)
        Me.tsbPrint.Id = 3
        Me.tsbPrint.LargeGlyph = CType(resources.GetObject("tsbPrint.LargeGlyph"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(722, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 572)
        Me.barDockControlBottom.Size = New System.Drawing.Size(722, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 541)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(722, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 541)
        '
        'frmDepositSlipLayouts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(722, 572)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.cboDepositSlipSettings)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pbDepositSlip)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDepositSlipLayouts"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Deposit Slip Layout"
        CType(Me.pbDepositSlip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudMICRSkewDX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRightLeftDX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUpDownDX.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDepositSlipSettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDepositSlipSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbDepositSlip As System.Windows.Forms.PictureBox
    Friend WithEvents imgL As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
    Friend WithEvents cboPrinters As ControlsLib.BMComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnTest As ControlsLib.DJButton
    Friend WithEvents btnSaveAdjustments As ControlsLib.DJButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboDepositSlipSettings As ControlsLib.BMComboBox
    Friend WithEvents chkDefault As ControlsLib.TGCheckBox
    Friend WithEvents fd1 As System.Windows.Forms.FontDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents nudUpDownDX As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents nudRightLeftDX As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents nudMICRSkewDX As DevExpress.XtraEditors.SpinEdit
End Class
