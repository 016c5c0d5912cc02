Partial Class frmCouponLayout
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCouponLayout))
        Me.imgL = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.pbCoupon = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboCoupDimensions = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnTest = New ControlsLib.DJButton()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSaveAdjustments = New ControlsLib.DJButton()
        Me.nudRightLeft = New DevExpress.XtraEditors.SpinEdit()
        Me.cboPrinters = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudUpDown = New DevExpress.XtraEditors.SpinEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkSequenceNumber = New ControlsLib.TGCheckBox()
        Me.chkAccountNumber = New ControlsLib.TGCheckBox()
        Me.chkDefault = New ControlsLib.TGCheckBox()
        Me.cboCouponSettings = New ControlsLib.BMComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkDueDate = New ControlsLib.TGCheckBox()
        Me.chkAmountDue = New ControlsLib.TGCheckBox()
        Me.chkLateDate = New ControlsLib.TGCheckBox()
        Me.chkLateAmount = New ControlsLib.TGCheckBox()
        Me.chkMakeCheckPayableTo = New ControlsLib.TGCheckBox()
        Me.chkARCCheck21 = New ControlsLib.TGCheckBox()
        Me.chkRemitAddress = New ControlsLib.TGCheckBox()
        Me.chkOCRLine = New ControlsLib.TGCheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblPosTop = New System.Windows.Forms.Label()
        Me.lblPosLeft = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkLockboxAccountNumber = New ControlsLib.TGCheckBox()
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkMailingAddress = New ControlsLib.TGCheckBox()
        Me.chkUnitAddress = New ControlsLib.TGCheckBox()
        Me.chkMailingIncludeOwnerName = New ControlsLib.TGCheckBox()
        Me.chkUnitIncludeOwnerName = New ControlsLib.TGCheckBox()
        Me.pnlStub = New System.Windows.Forms.Panel()
        Me.chkStubAmountPaidLn = New ControlsLib.TGCheckBox()
        Me.chkStubCheckNumLin = New ControlsLib.TGCheckBox()
        Me.chkStubClientName = New ControlsLib.TGCheckBox()
        Me.chkStubAmount = New ControlsLib.TGCheckBox()
        Me.chkStubDueDate = New ControlsLib.TGCheckBox()
        Me.chkStubAccountNum = New ControlsLib.TGCheckBox()
        Me.chkStubSequenceNumber = New ControlsLib.TGCheckBox()
        Me.chkNote = New ControlsLib.TGCheckBox()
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
        Me.chkQRCode = New ControlsLib.TGCheckBox()
        Me.chkIncludeCTAImage = New ControlsLib.TGCheckBox()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCoupon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.cboCoupDimensions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCoupDimensions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRightLeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUpDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSequenceNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSequenceNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAccountNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCouponSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCouponSettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDueDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAmountDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAmountDue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLateDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLateDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLateAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLateAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMakeCheckPayableTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMakeCheckPayableTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkARCCheck21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkARCCheck21.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemitAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemitAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOCRLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOCRLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.chkLockboxAccountNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLockboxAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMailingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMailingAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnitAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnitAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMailingIncludeOwnerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMailingIncludeOwnerName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnitIncludeOwnerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnitIncludeOwnerName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStub.SuspendLayout()
        CType(Me.chkStubAmountPaidLn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubAmountPaidLn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubCheckNumLin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubCheckNumLin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubClientName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubClientName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubDueDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubAccountNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubAccountNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubSequenceNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStubSequenceNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQRCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQRCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCTAImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCTAImage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnSave.Location = New System.Drawing.Point(761, 540)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 65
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
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(841, 540)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 64
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pbCoupon
        '
        Me.pbCoupon.BackColor = System.Drawing.Color.White
        Me.pbCoupon.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pbCoupon.Location = New System.Drawing.Point(6, 33)
        Me.pbCoupon.Name = "pbCoupon"
        Me.pbCoupon.Size = New System.Drawing.Size(709, 306)
        Me.pbCoupon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCoupon.TabIndex = 67
        Me.pbCoupon.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PropertiesToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(128, 26)
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'cboCoupDimensions
        '
        Me.cboCoupDimensions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboCoupDimensions.AutoCompleteCustomSource = CType(resources.GetObject("cboCoupDimensions.AutoCompleteCustomSource"), Object)
        Me.cboCoupDimensions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCoupDimensions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCoupDimensions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCoupDimensions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoupDimensions.DropDownWidth = 0
        Me.cboCoupDimensions.DroppedDown = False
        Me.cboCoupDimensions.FormattingEnabled = False
        Me.cboCoupDimensions.Items.Add("6.0625 x 2.75")
        Me.cboCoupDimensions.Items.Add("8.5 x 3.67")
        Me.cboCoupDimensions.Location = New System.Drawing.Point(111, 544)
        Me.cboCoupDimensions.MaxDropDownItems = 7
        Me.cboCoupDimensions.Name = "cboCoupDimensions"
        Me.cboCoupDimensions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCoupDimensions.Properties.Items.AddRange(New Object() {"6.0625 x 2.75", "8.5 x 3.67"})
        Me.cboCoupDimensions.Size = New System.Drawing.Size(125, 20)
        Me.cboCoupDimensions.Sorted = False
        Me.cboCoupDimensions.TabIndex = 69
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 547)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Coupon Dimensions:"
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTest.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.ImageKey = ""
        Me.btnTest.ImageOptions.ImageIndex = 9
        Me.btnTest.ImageOptions.ImageList = Me.ImageList1
        Me.btnTest.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnTest.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTest.Location = New System.Drawing.Point(552, 540)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(164, 27)
        Me.btnTest.TabIndex = 70
        Me.btnTest.Text = " Print Alignment Test"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnSaveAdjustments)
        Me.GroupBox1.Controls.Add(Me.nudRightLeft)
        Me.GroupBox1.Controls.Add(Me.cboPrinters)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.nudUpDown)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(392, 434)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 100)
        Me.GroupBox1.TabIndex = 71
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
        Me.cboPrinters.AutoCompleteCustomSource = CType(resources.GetObject("cboPrinters.AutoCompleteCustomSource"), Object)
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
        Me.cboPrinters.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(167, 49)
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
        'chkSequenceNumber
        '
        Me.chkSequenceNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSequenceNumber.AutoCheck = False
        Me.chkSequenceNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSequenceNumber.EditValue = True
        Me.chkSequenceNumber.Location = New System.Drawing.Point(738, 91)
        Me.chkSequenceNumber.Name = "chkSequenceNumber"
        Me.chkSequenceNumber.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSequenceNumber.Properties.Appearance.Options.UseBackColor = True
        Me.chkSequenceNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSequenceNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSequenceNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSequenceNumber.Properties.AutoHeight = False
        Me.chkSequenceNumber.Properties.Caption = "Sequence Number"
        Me.chkSequenceNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSequenceNumber.Size = New System.Drawing.Size(120, 19)
        Me.chkSequenceNumber.TabIndex = 72
        Me.chkSequenceNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSequenceNumber.UseVisualStyleBackColor = False
        '
        'chkAccountNumber
        '
        Me.chkAccountNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAccountNumber.AutoCheck = False
        Me.chkAccountNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAccountNumber.EditValue = True
        Me.chkAccountNumber.Location = New System.Drawing.Point(737, 108)
        Me.chkAccountNumber.Name = "chkAccountNumber"
        Me.chkAccountNumber.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAccountNumber.Properties.Appearance.Options.UseBackColor = True
        Me.chkAccountNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAccountNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAccountNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAccountNumber.Properties.AutoHeight = False
        Me.chkAccountNumber.Properties.Caption = "Account Number"
        Me.chkAccountNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAccountNumber.Size = New System.Drawing.Size(112, 19)
        Me.chkAccountNumber.TabIndex = 73
        Me.chkAccountNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAccountNumber.UseVisualStyleBackColor = False
        '
        'chkDefault
        '
        Me.chkDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDefault.AutoCheck = False
        Me.chkDefault.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.Location = New System.Drawing.Point(738, 74)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDefault.Properties.Appearance.Options.UseBackColor = True
        Me.chkDefault.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefault.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefault.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDefault.Properties.AutoHeight = False
        Me.chkDefault.Properties.Caption = "DEFAULT LAYOUT"
        Me.chkDefault.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefault.Size = New System.Drawing.Size(113, 19)
        Me.chkDefault.TabIndex = 76
        Me.chkDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.UseVisualStyleBackColor = False
        '
        'cboCouponSettings
        '
        Me.cboCouponSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCouponSettings.AutoCompleteCustomSource = CType(resources.GetObject("cboCouponSettings.AutoCompleteCustomSource"), Object)
        Me.cboCouponSettings.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCouponSettings.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCouponSettings.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCouponSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCouponSettings.DropDownWidth = 0
        Me.cboCouponSettings.DroppedDown = False
        Me.cboCouponSettings.FormattingEnabled = False
        Me.cboCouponSettings.Location = New System.Drawing.Point(734, 49)
        Me.cboCouponSettings.MaxDropDownItems = 7
        Me.cboCouponSettings.Name = "cboCouponSettings"
        Me.cboCouponSettings.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCouponSettings.Size = New System.Drawing.Size(176, 20)
        Me.cboCouponSettings.Sorted = False
        Me.cboCouponSettings.TabIndex = 75
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(731, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 74
        Me.Label6.Text = "Coupon Layouts:"
        '
        'chkDueDate
        '
        Me.chkDueDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDueDate.AutoCheck = False
        Me.chkDueDate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDueDate.EditValue = True
        Me.chkDueDate.Location = New System.Drawing.Point(737, 142)
        Me.chkDueDate.Name = "chkDueDate"
        Me.chkDueDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDueDate.Properties.Appearance.Options.UseBackColor = True
        Me.chkDueDate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDueDate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDueDate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDueDate.Properties.AutoHeight = False
        Me.chkDueDate.Properties.Caption = "Due Date"
        Me.chkDueDate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDueDate.Size = New System.Drawing.Size(74, 19)
        Me.chkDueDate.TabIndex = 77
        Me.chkDueDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDueDate.UseVisualStyleBackColor = False
        '
        'chkAmountDue
        '
        Me.chkAmountDue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAmountDue.AutoCheck = False
        Me.chkAmountDue.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAmountDue.EditValue = True
        Me.chkAmountDue.Location = New System.Drawing.Point(737, 159)
        Me.chkAmountDue.Name = "chkAmountDue"
        Me.chkAmountDue.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAmountDue.Properties.Appearance.Options.UseBackColor = True
        Me.chkAmountDue.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAmountDue.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAmountDue.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAmountDue.Properties.AutoHeight = False
        Me.chkAmountDue.Properties.Caption = "Amount Due"
        Me.chkAmountDue.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAmountDue.Size = New System.Drawing.Size(91, 19)
        Me.chkAmountDue.TabIndex = 78
        Me.chkAmountDue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAmountDue.UseVisualStyleBackColor = False
        '
        'chkLateDate
        '
        Me.chkLateDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLateDate.AutoCheck = False
        Me.chkLateDate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLateDate.EditValue = True
        Me.chkLateDate.Location = New System.Drawing.Point(737, 176)
        Me.chkLateDate.Name = "chkLateDate"
        Me.chkLateDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLateDate.Properties.Appearance.Options.UseBackColor = True
        Me.chkLateDate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLateDate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLateDate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLateDate.Properties.AutoHeight = False
        Me.chkLateDate.Properties.Caption = "Late Date"
        Me.chkLateDate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLateDate.Size = New System.Drawing.Size(74, 19)
        Me.chkLateDate.TabIndex = 79
        Me.chkLateDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLateDate.UseVisualStyleBackColor = False
        '
        'chkLateAmount
        '
        Me.chkLateAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLateAmount.AutoCheck = False
        Me.chkLateAmount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLateAmount.EditValue = True
        Me.chkLateAmount.Location = New System.Drawing.Point(737, 193)
        Me.chkLateAmount.Name = "chkLateAmount"
        Me.chkLateAmount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLateAmount.Properties.Appearance.Options.UseBackColor = True
        Me.chkLateAmount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLateAmount.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLateAmount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLateAmount.Properties.AutoHeight = False
        Me.chkLateAmount.Properties.Caption = "Late Amount"
        Me.chkLateAmount.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLateAmount.Size = New System.Drawing.Size(91, 19)
        Me.chkLateAmount.TabIndex = 80
        Me.chkLateAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLateAmount.UseVisualStyleBackColor = False
        '
        'chkMakeCheckPayableTo
        '
        Me.chkMakeCheckPayableTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMakeCheckPayableTo.AutoCheck = False
        Me.chkMakeCheckPayableTo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMakeCheckPayableTo.EditValue = True
        Me.chkMakeCheckPayableTo.Location = New System.Drawing.Point(737, 210)
        Me.chkMakeCheckPayableTo.Name = "chkMakeCheckPayableTo"
        Me.chkMakeCheckPayableTo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMakeCheckPayableTo.Properties.Appearance.Options.UseBackColor = True
        Me.chkMakeCheckPayableTo.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMakeCheckPayableTo.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMakeCheckPayableTo.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkMakeCheckPayableTo.Properties.AutoHeight = False
        Me.chkMakeCheckPayableTo.Properties.Caption = "Make check payable to..."
        Me.chkMakeCheckPayableTo.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMakeCheckPayableTo.Size = New System.Drawing.Size(152, 19)
        Me.chkMakeCheckPayableTo.TabIndex = 81
        Me.chkMakeCheckPayableTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMakeCheckPayableTo.UseVisualStyleBackColor = False
        '
        'chkARCCheck21
        '
        Me.chkARCCheck21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkARCCheck21.AutoCheck = False
        Me.chkARCCheck21.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkARCCheck21.EditValue = True
        Me.chkARCCheck21.Location = New System.Drawing.Point(737, 227)
        Me.chkARCCheck21.Name = "chkARCCheck21"
        Me.chkARCCheck21.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkARCCheck21.Properties.Appearance.Options.UseBackColor = True
        Me.chkARCCheck21.Properties.Appearance.Options.UseTextOptions = True
        Me.chkARCCheck21.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkARCCheck21.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkARCCheck21.Properties.AutoHeight = False
        Me.chkARCCheck21.Properties.Caption = "ARC/Check 21 Statement"
        Me.chkARCCheck21.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkARCCheck21.Size = New System.Drawing.Size(152, 19)
        Me.chkARCCheck21.TabIndex = 82
        Me.chkARCCheck21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkARCCheck21.UseVisualStyleBackColor = False
        '
        'chkRemitAddress
        '
        Me.chkRemitAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRemitAddress.AutoCheck = False
        Me.chkRemitAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRemitAddress.EditValue = True
        Me.chkRemitAddress.Location = New System.Drawing.Point(737, 244)
        Me.chkRemitAddress.Name = "chkRemitAddress"
        Me.chkRemitAddress.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRemitAddress.Properties.Appearance.Options.UseBackColor = True
        Me.chkRemitAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRemitAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRemitAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRemitAddress.Properties.AutoHeight = False
        Me.chkRemitAddress.Properties.Caption = "Remit Address"
        Me.chkRemitAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRemitAddress.Size = New System.Drawing.Size(99, 19)
        Me.chkRemitAddress.TabIndex = 84
        Me.chkRemitAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRemitAddress.UseVisualStyleBackColor = False
        '
        'chkOCRLine
        '
        Me.chkOCRLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOCRLine.AutoCheck = False
        Me.chkOCRLine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOCRLine.EditValue = True
        Me.chkOCRLine.Location = New System.Drawing.Point(737, 330)
        Me.chkOCRLine.Name = "chkOCRLine"
        Me.chkOCRLine.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOCRLine.Properties.Appearance.Options.UseBackColor = True
        Me.chkOCRLine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOCRLine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOCRLine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOCRLine.Properties.AutoHeight = False
        Me.chkOCRLine.Properties.Caption = "OCR Line"
        Me.chkOCRLine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOCRLine.Size = New System.Drawing.Size(73, 19)
        Me.chkOCRLine.TabIndex = 85
        Me.chkOCRLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOCRLine.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lblPosTop)
        Me.GroupBox2.Controls.Add(Me.lblPosLeft)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 434)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 67)
        Me.GroupBox2.TabIndex = 89
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Position"
        '
        'lblPosTop
        '
        Me.lblPosTop.AutoSize = True
        Me.lblPosTop.Location = New System.Drawing.Point(49, 39)
        Me.lblPosTop.Name = "lblPosTop"
        Me.lblPosTop.Size = New System.Drawing.Size(0, 13)
        Me.lblPosTop.TabIndex = 93
        '
        'lblPosLeft
        '
        Me.lblPosLeft.AutoSize = True
        Me.lblPosLeft.Location = New System.Drawing.Point(49, 20)
        Me.lblPosLeft.Name = "lblPosLeft"
        Me.lblPosLeft.Size = New System.Drawing.Size(0, 13)
        Me.lblPosLeft.TabIndex = 92
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 91
        Me.Label7.Text = "Top:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "Left:"
        '
        'chkLockboxAccountNumber
        '
        Me.chkLockboxAccountNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLockboxAccountNumber.AutoCheck = False
        Me.chkLockboxAccountNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLockboxAccountNumber.Location = New System.Drawing.Point(737, 125)
        Me.chkLockboxAccountNumber.Name = "chkLockboxAccountNumber"
        Me.chkLockboxAccountNumber.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLockboxAccountNumber.Properties.Appearance.Options.UseBackColor = True
        Me.chkLockboxAccountNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLockboxAccountNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLockboxAccountNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLockboxAccountNumber.Properties.AutoHeight = False
        Me.chkLockboxAccountNumber.Properties.Caption = "Lockbox Account Number"
        Me.chkLockboxAccountNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLockboxAccountNumber.Size = New System.Drawing.Size(157, 19)
        Me.chkLockboxAccountNumber.TabIndex = 90
        Me.chkLockboxAccountNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLockboxAccountNumber.UseVisualStyleBackColor = False
        '
        'chkMailingAddress
        '
        Me.chkMailingAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMailingAddress.AutoCheck = False
        Me.chkMailingAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMailingAddress.EditValue = True
        Me.chkMailingAddress.Location = New System.Drawing.Point(737, 261)
        Me.chkMailingAddress.Name = "chkMailingAddress"
        Me.chkMailingAddress.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMailingAddress.Properties.Appearance.Options.UseBackColor = True
        Me.chkMailingAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMailingAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMailingAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkMailingAddress.Properties.AutoHeight = False
        Me.chkMailingAddress.Properties.Caption = "Mailing Address"
        Me.chkMailingAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMailingAddress.Size = New System.Drawing.Size(109, 19)
        Me.chkMailingAddress.TabIndex = 91
        Me.chkMailingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMailingAddress.UseVisualStyleBackColor = False
        '
        'chkUnitAddress
        '
        Me.chkUnitAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUnitAddress.AutoCheck = False
        Me.chkUnitAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnitAddress.EditValue = True
        Me.chkUnitAddress.Location = New System.Drawing.Point(737, 296)
        Me.chkUnitAddress.Name = "chkUnitAddress"
        Me.chkUnitAddress.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUnitAddress.Properties.Appearance.Options.UseBackColor = True
        Me.chkUnitAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUnitAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnitAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUnitAddress.Properties.AutoHeight = False
        Me.chkUnitAddress.Properties.Caption = "Unit Address"
        Me.chkUnitAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnitAddress.Size = New System.Drawing.Size(92, 19)
        Me.chkUnitAddress.TabIndex = 92
        Me.chkUnitAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnitAddress.UseVisualStyleBackColor = False
        '
        'chkMailingIncludeOwnerName
        '
        Me.chkMailingIncludeOwnerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMailingIncludeOwnerName.AutoCheck = False
        Me.chkMailingIncludeOwnerName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMailingIncludeOwnerName.EditValue = True
        Me.chkMailingIncludeOwnerName.Enabled = False
        Me.chkMailingIncludeOwnerName.Location = New System.Drawing.Point(737, 279)
        Me.chkMailingIncludeOwnerName.Name = "chkMailingIncludeOwnerName"
        Me.chkMailingIncludeOwnerName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMailingIncludeOwnerName.Properties.Appearance.Options.UseBackColor = True
        Me.chkMailingIncludeOwnerName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMailingIncludeOwnerName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMailingIncludeOwnerName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkMailingIncludeOwnerName.Properties.AutoHeight = False
        Me.chkMailingIncludeOwnerName.Properties.Caption = "Include Owner Name"
        Me.chkMailingIncludeOwnerName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMailingIncludeOwnerName.Size = New System.Drawing.Size(134, 19)
        Me.chkMailingIncludeOwnerName.TabIndex = 93
        Me.chkMailingIncludeOwnerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMailingIncludeOwnerName.UseVisualStyleBackColor = False
        '
        'chkUnitIncludeOwnerName
        '
        Me.chkUnitIncludeOwnerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUnitIncludeOwnerName.AutoCheck = False
        Me.chkUnitIncludeOwnerName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnitIncludeOwnerName.EditValue = True
        Me.chkUnitIncludeOwnerName.Enabled = False
        Me.chkUnitIncludeOwnerName.Location = New System.Drawing.Point(737, 313)
        Me.chkUnitIncludeOwnerName.Name = "chkUnitIncludeOwnerName"
        Me.chkUnitIncludeOwnerName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUnitIncludeOwnerName.Properties.Appearance.Options.UseBackColor = True
        Me.chkUnitIncludeOwnerName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUnitIncludeOwnerName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnitIncludeOwnerName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUnitIncludeOwnerName.Properties.AutoHeight = False
        Me.chkUnitIncludeOwnerName.Properties.Caption = "Include Owner Name"
        Me.chkUnitIncludeOwnerName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnitIncludeOwnerName.Size = New System.Drawing.Size(134, 19)
        Me.chkUnitIncludeOwnerName.TabIndex = 94
        Me.chkUnitIncludeOwnerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnitIncludeOwnerName.UseVisualStyleBackColor = False
        '
        'pnlStub
        '
        Me.pnlStub.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStub.BackColor = System.Drawing.Color.Transparent
        Me.pnlStub.Controls.Add(Me.chkStubAmountPaidLn)
        Me.pnlStub.Controls.Add(Me.chkStubCheckNumLin)
        Me.pnlStub.Controls.Add(Me.chkStubClientName)
        Me.pnlStub.Controls.Add(Me.chkStubAmount)
        Me.pnlStub.Controls.Add(Me.chkStubDueDate)
        Me.pnlStub.Controls.Add(Me.chkStubAccountNum)
        Me.pnlStub.Controls.Add(Me.chkStubSequenceNumber)
        Me.pnlStub.Location = New System.Drawing.Point(730, 398)
        Me.pnlStub.Name = "pnlStub"
        Me.pnlStub.Size = New System.Drawing.Size(182, 123)
        Me.pnlStub.TabIndex = 95
        Me.pnlStub.Visible = False
        '
        'chkStubAmountPaidLn
        '
        Me.chkStubAmountPaidLn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubAmountPaidLn.AutoCheck = False
        Me.chkStubAmountPaidLn.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubAmountPaidLn.EditValue = True
        Me.chkStubAmountPaidLn.Location = New System.Drawing.Point(7, 102)
        Me.chkStubAmountPaidLn.Name = "chkStubAmountPaidLn"
        Me.chkStubAmountPaidLn.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStubAmountPaidLn.Properties.Appearance.Options.UseBackColor = True
        Me.chkStubAmountPaidLn.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStubAmountPaidLn.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubAmountPaidLn.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStubAmountPaidLn.Properties.AutoHeight = False
        Me.chkStubAmountPaidLn.Properties.Caption = "Stub Amount Paid Line"
        Me.chkStubAmountPaidLn.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubAmountPaidLn.Size = New System.Drawing.Size(143, 19)
        Me.chkStubAmountPaidLn.TabIndex = 85
        Me.chkStubAmountPaidLn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubAmountPaidLn.UseVisualStyleBackColor = False
        '
        'chkStubCheckNumLin
        '
        Me.chkStubCheckNumLin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubCheckNumLin.AutoCheck = False
        Me.chkStubCheckNumLin.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubCheckNumLin.EditValue = True
        Me.chkStubCheckNumLin.Location = New System.Drawing.Point(7, 85)
        Me.chkStubCheckNumLin.Name = "chkStubCheckNumLin"
        Me.chkStubCheckNumLin.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStubCheckNumLin.Properties.Appearance.Options.UseBackColor = True
        Me.chkStubCheckNumLin.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStubCheckNumLin.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubCheckNumLin.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStubCheckNumLin.Properties.AutoHeight = False
        Me.chkStubCheckNumLin.Properties.Caption = "Stub Check Number Line"
        Me.chkStubCheckNumLin.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubCheckNumLin.Size = New System.Drawing.Size(152, 19)
        Me.chkStubCheckNumLin.TabIndex = 84
        Me.chkStubCheckNumLin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubCheckNumLin.UseVisualStyleBackColor = False
        '
        'chkStubClientName
        '
        Me.chkStubClientName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubClientName.AutoCheck = False
        Me.chkStubClientName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubClientName.EditValue = True
        Me.chkStubClientName.Location = New System.Drawing.Point(7, 0)
        Me.chkStubClientName.Name = "chkStubClientName"
        Me.chkStubClientName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStubClientName.Properties.Appearance.Options.UseBackColor = True
        Me.chkStubClientName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStubClientName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubClientName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStubClientName.Properties.AutoHeight = False
        Me.chkStubClientName.Properties.Caption = "Stub Client Name"
        Me.chkStubClientName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubClientName.Size = New System.Drawing.Size(115, 19)
        Me.chkStubClientName.TabIndex = 83
        Me.chkStubClientName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubClientName.UseVisualStyleBackColor = False
        '
        'chkStubAmount
        '
        Me.chkStubAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubAmount.AutoCheck = False
        Me.chkStubAmount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubAmount.EditValue = True
        Me.chkStubAmount.Location = New System.Drawing.Point(7, 51)
        Me.chkStubAmount.Name = "chkStubAmount"
        Me.chkStubAmount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStubAmount.Properties.Appearance.Options.UseBackColor = True
        Me.chkStubAmount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStubAmount.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubAmount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStubAmount.Properties.AutoHeight = False
        Me.chkStubAmount.Properties.Caption = "Stub Amount Due"
        Me.chkStubAmount.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubAmount.Size = New System.Drawing.Size(118, 19)
        Me.chkStubAmount.TabIndex = 82
        Me.chkStubAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubAmount.UseVisualStyleBackColor = False
        '
        'chkStubDueDate
        '
        Me.chkStubDueDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubDueDate.AutoCheck = False
        Me.chkStubDueDate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubDueDate.EditValue = True
        Me.chkStubDueDate.Location = New System.Drawing.Point(7, 68)
        Me.chkStubDueDate.Name = "chkStubDueDate"
        Me.chkStubDueDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStubDueDate.Properties.Appearance.Options.UseBackColor = True
        Me.chkStubDueDate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStubDueDate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubDueDate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStubDueDate.Properties.AutoHeight = False
        Me.chkStubDueDate.Properties.Caption = "Stub Due Date"
        Me.chkStubDueDate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubDueDate.Size = New System.Drawing.Size(101, 19)
        Me.chkStubDueDate.TabIndex = 81
        Me.chkStubDueDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubDueDate.UseVisualStyleBackColor = False
        '
        'chkStubAccountNum
        '
        Me.chkStubAccountNum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubAccountNum.AutoCheck = False
        Me.chkStubAccountNum.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubAccountNum.EditValue = True
        Me.chkStubAccountNum.Location = New System.Drawing.Point(7, 17)
        Me.chkStubAccountNum.Name = "chkStubAccountNum"
        Me.chkStubAccountNum.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStubAccountNum.Properties.Appearance.Options.UseBackColor = True
        Me.chkStubAccountNum.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStubAccountNum.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubAccountNum.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStubAccountNum.Properties.AutoHeight = False
        Me.chkStubAccountNum.Properties.Caption = "Stub Account Number"
        Me.chkStubAccountNum.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubAccountNum.Size = New System.Drawing.Size(139, 19)
        Me.chkStubAccountNum.TabIndex = 80
        Me.chkStubAccountNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubAccountNum.UseVisualStyleBackColor = False
        '
        'chkStubSequenceNumber
        '
        Me.chkStubSequenceNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubSequenceNumber.AutoCheck = False
        Me.chkStubSequenceNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubSequenceNumber.EditValue = True
        Me.chkStubSequenceNumber.Location = New System.Drawing.Point(7, 34)
        Me.chkStubSequenceNumber.Name = "chkStubSequenceNumber"
        Me.chkStubSequenceNumber.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStubSequenceNumber.Properties.Appearance.Options.UseBackColor = True
        Me.chkStubSequenceNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStubSequenceNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubSequenceNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStubSequenceNumber.Properties.AutoHeight = False
        Me.chkStubSequenceNumber.Properties.Caption = "Stub Sequence Number"
        Me.chkStubSequenceNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStubSequenceNumber.Size = New System.Drawing.Size(147, 19)
        Me.chkStubSequenceNumber.TabIndex = 79
        Me.chkStubSequenceNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStubSequenceNumber.UseVisualStyleBackColor = False
        '
        'chkNote
        '
        Me.chkNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkNote.AutoCheck = False
        Me.chkNote.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNote.EditValue = True
        Me.chkNote.Location = New System.Drawing.Point(737, 347)
        Me.chkNote.Name = "chkNote"
        Me.chkNote.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkNote.Properties.Appearance.Options.UseBackColor = True
        Me.chkNote.Properties.Appearance.Options.UseTextOptions = True
        Me.chkNote.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNote.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkNote.Properties.AutoHeight = False
        Me.chkNote.Properties.Caption = "Coupon Note"
        Me.chkNote.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNote.Size = New System.Drawing.Size(96, 19)
        Me.chkNote.TabIndex = 96
        Me.chkNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNote.UseVisualStyleBackColor = False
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
        Me.tsbSave.Caption = "Save Coupon Layout"
        Me.tsbSave.Id = 0
        Me.tsbSave.Name = "tsbSave"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Coupon Layout Name"
        Me.tsbEdit.Id = 1
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Coupon Layout"
        Me.tsbDelete.Id = 2
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print Test Coupon"
        Me.tsbPrint.Id = 3
        Me.tsbPrint.Name = "tsbPrint"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(919, 20)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 571)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(919, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 20)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 551)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(919, 20)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 551)
        '
        'chkQRCode
        '
        Me.chkQRCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkQRCode.AutoCheck = False
        Me.chkQRCode.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkQRCode.EditValue = True
        Me.chkQRCode.Location = New System.Drawing.Point(737, 364)
        Me.chkQRCode.Name = "chkQRCode"
        Me.chkQRCode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkQRCode.Properties.Appearance.Options.UseBackColor = True
        Me.chkQRCode.Properties.Appearance.Options.UseTextOptions = True
        Me.chkQRCode.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkQRCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkQRCode.Properties.AutoHeight = False
        Me.chkQRCode.Properties.Caption = "QR Code"
        Me.chkQRCode.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkQRCode.Size = New System.Drawing.Size(96, 19)
        Me.chkQRCode.TabIndex = 101
        Me.chkQRCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkQRCode.UseVisualStyleBackColor = False
        '
        'chkIncludeCTAImage
        '
        Me.chkIncludeCTAImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeCTAImage.AutoCheck = False
        Me.chkIncludeCTAImage.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCTAImage.EditValue = True
        Me.chkIncludeCTAImage.Location = New System.Drawing.Point(737, 381)
        Me.chkIncludeCTAImage.Name = "chkIncludeCTAImage"
        Me.chkIncludeCTAImage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCTAImage.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeCTAImage.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeCTAImage.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeCTAImage.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeCTAImage.Properties.AutoHeight = False
        Me.chkIncludeCTAImage.Properties.Caption = "Include CTA Image"
        Me.chkIncludeCTAImage.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeCTAImage.Size = New System.Drawing.Size(139, 19)
        Me.chkIncludeCTAImage.TabIndex = 106
        Me.chkIncludeCTAImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCTAImage.UseVisualStyleBackColor = False
        '
        'frmCouponLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(919, 571)
        Me.Controls.Add(Me.chkIncludeCTAImage)
        Me.Controls.Add(Me.chkQRCode)
        Me.Controls.Add(Me.chkNote)
        Me.Controls.Add(Me.pnlStub)
        Me.Controls.Add(Me.chkUnitIncludeOwnerName)
        Me.Controls.Add(Me.chkMailingIncludeOwnerName)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chkUnitAddress)
        Me.Controls.Add(Me.chkMailingAddress)
        Me.Controls.Add(Me.chkLockboxAccountNumber)
        Me.Controls.Add(Me.chkOCRLine)
        Me.Controls.Add(Me.chkARCCheck21)
        Me.Controls.Add(Me.chkRemitAddress)
        Me.Controls.Add(Me.chkMakeCheckPayableTo)
        Me.Controls.Add(Me.chkLateAmount)
        Me.Controls.Add(Me.chkLateDate)
        Me.Controls.Add(Me.chkAmountDue)
        Me.Controls.Add(Me.chkDueDate)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.cboCouponSettings)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.chkAccountNumber)
        Me.Controls.Add(Me.chkSequenceNumber)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.cboCoupDimensions)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbCoupon)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCouponLayout"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Coupon Layout"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCoupon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.cboCoupDimensions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCoupDimensions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRightLeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUpDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSequenceNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSequenceNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAccountNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCouponSettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCouponSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDueDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAmountDue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAmountDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLateDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLateDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLateAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLateAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMakeCheckPayableTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMakeCheckPayableTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkARCCheck21.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkARCCheck21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemitAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemitAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOCRLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOCRLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.chkLockboxAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLockboxAccountNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMailingAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMailingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnitAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnitAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMailingIncludeOwnerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMailingIncludeOwnerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnitIncludeOwnerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnitIncludeOwnerName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStub.ResumeLayout(False)
        CType(Me.chkStubAmountPaidLn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubAmountPaidLn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubCheckNumLin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubCheckNumLin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubClientName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubClientName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubDueDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubAccountNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubAccountNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubSequenceNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStubSequenceNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQRCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQRCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCTAImage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCTAImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
