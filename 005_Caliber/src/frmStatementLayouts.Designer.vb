<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatementLayouts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Caliber.frmCouponLayout))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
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
        Me.nudRightLeft = New ControlsLib.DJNumericUpDown()
        Me.cboPrinters = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudUpDown = New ControlsLib.DJNumericUpDown()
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
        Me.ToolStrip1.SuspendLayout()
        CType(Me.pbCoupon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudRightLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.pnlStub.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbEdit, Me.tsbDelete, Me.ToolStripSeparator1, Me.tsbPrint})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(919, 25)
        Me.ToolStrip1.TabIndex = 66
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbSave.Text = "Save Coupon Layout"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Coupon Layout Name"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Coupon Layout"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrint.Text = "Print Test Coupon"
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
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(761, 493)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 65
        Me.btnSave.Text = " Save"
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
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(841, 493)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 64
        Me.btnClose.Text = " Close"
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
        Me.cboCoupDimensions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoupDimensions.FormattingEnabled = True
        Me.cboCoupDimensions.Items.AddRange(New Object() {"6.0625 x 2.75", "8.5 x 3.67"})
        Me.cboCoupDimensions.Location = New System.Drawing.Point(111, 497)
        Me.cboCoupDimensions.Name = "cboCoupDimensions"
        Me.cboCoupDimensions.Size = New System.Drawing.Size(125, 21)
        Me.cboCoupDimensions.TabIndex = 69
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 500)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Coupon Dimensions:"
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTest.BackColor = System.Drawing.SystemColors.Control
        Me.btnTest.ImageIndex = 9
        Me.btnTest.ImageList = Me.ImageList1
        Me.btnTest.Location = New System.Drawing.Point(596, 493)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(120, 27)
        Me.btnTest.TabIndex = 70
        Me.btnTest.Text = " Print Test Coupon"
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
        Me.GroupBox1.Location = New System.Drawing.Point(392, 387)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 100)
        Me.GroupBox1.TabIndex = 71
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Adjustments"
        '
        'btnSaveAdjustments
        '
        Me.btnSaveAdjustments.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.btnSaveAdjustments.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdjustments.Location = New System.Drawing.Point(204, 74)
        Me.btnSaveAdjustments.Name = "btnSaveAdjustments"
        Me.btnSaveAdjustments.Size = New System.Drawing.Size(108, 19)
        Me.btnSaveAdjustments.TabIndex = 22
        Me.btnSaveAdjustments.Text = "SAVE   ADJUSTMENTS"
        Me.btnSaveAdjustments.UseVisualStyleBackColor = False
        '
        'nudRightLeft
        '
        Me.nudRightLeft.Location = New System.Drawing.Point(265, 47)
        Me.nudRightLeft.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudRightLeft.Name = "nudRightLeft"
        Me.nudRightLeft.Size = New System.Drawing.Size(46, 20)
        Me.nudRightLeft.TabIndex = 3
        '
        'cboPrinters
        '
        Me.cboPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinters.FormattingEnabled = True
        Me.cboPrinters.Items.AddRange(New Object() {"8.5 X 3.5", "8.5 X 3.67"})
        Me.cboPrinters.Location = New System.Drawing.Point(64, 19)
        Me.cboPrinters.Name = "cboPrinters"
        Me.cboPrinters.Size = New System.Drawing.Size(247, 21)
        Me.cboPrinters.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(171, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Right (+) / Left (-):"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Printer:"
        '
        'nudUpDown
        '
        Me.nudUpDown.Location = New System.Drawing.Point(115, 46)
        Me.nudUpDown.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudUpDown.Name = "nudUpDown"
        Me.nudUpDown.Size = New System.Drawing.Size(46, 20)
        Me.nudUpDown.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Up (+) / Down (-):"
        '
        'chkSequenceNumber
        '
        Me.chkSequenceNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSequenceNumber.AutoSize = True
        Me.chkSequenceNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkSequenceNumber.Checked = True
        Me.chkSequenceNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSequenceNumber.Location = New System.Drawing.Point(738, 91)
        Me.chkSequenceNumber.Name = "chkSequenceNumber"
        Me.chkSequenceNumber.Size = New System.Drawing.Size(120, 17)
        Me.chkSequenceNumber.TabIndex = 72
        Me.chkSequenceNumber.Text = "Sequence Number"
        Me.chkSequenceNumber.UseVisualStyleBackColor = False
        '
        'chkAccountNumber
        '
        Me.chkAccountNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAccountNumber.AutoSize = True
        Me.chkAccountNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkAccountNumber.Checked = True
        Me.chkAccountNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAccountNumber.Location = New System.Drawing.Point(737, 108)
        Me.chkAccountNumber.Name = "chkAccountNumber"
        Me.chkAccountNumber.Size = New System.Drawing.Size(112, 17)
        Me.chkAccountNumber.TabIndex = 73
        Me.chkAccountNumber.Text = "Account Number"
        Me.chkAccountNumber.UseVisualStyleBackColor = False
        '
        'chkDefault
        '
        Me.chkDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDefault.AutoSize = True
        Me.chkDefault.BackColor = System.Drawing.Color.Transparent
        Me.chkDefault.Location = New System.Drawing.Point(738, 74)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(113, 17)
        Me.chkDefault.TabIndex = 76
        Me.chkDefault.Text = "DEFAULT LAYOUT"
        Me.chkDefault.UseVisualStyleBackColor = False
        '
        'cboCouponSettings
        '
        Me.cboCouponSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCouponSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCouponSettings.FormattingEnabled = True
        Me.cboCouponSettings.Location = New System.Drawing.Point(734, 49)
        Me.cboCouponSettings.Name = "cboCouponSettings"
        Me.cboCouponSettings.Size = New System.Drawing.Size(176, 21)
        Me.cboCouponSettings.TabIndex = 75
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(731, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 74
        Me.Label6.Text = "Coupon Layouts:"
        '
        'chkDueDate
        '
        Me.chkDueDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDueDate.AutoSize = True
        Me.chkDueDate.BackColor = System.Drawing.Color.Transparent
        Me.chkDueDate.Checked = True
        Me.chkDueDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDueDate.Location = New System.Drawing.Point(737, 142)
        Me.chkDueDate.Name = "chkDueDate"
        Me.chkDueDate.Size = New System.Drawing.Size(74, 17)
        Me.chkDueDate.TabIndex = 77
        Me.chkDueDate.Text = "Due Date"
        Me.chkDueDate.UseVisualStyleBackColor = False
        '
        'chkAmountDue
        '
        Me.chkAmountDue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAmountDue.AutoSize = True
        Me.chkAmountDue.BackColor = System.Drawing.Color.Transparent
        Me.chkAmountDue.Checked = True
        Me.chkAmountDue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAmountDue.Location = New System.Drawing.Point(737, 159)
        Me.chkAmountDue.Name = "chkAmountDue"
        Me.chkAmountDue.Size = New System.Drawing.Size(91, 17)
        Me.chkAmountDue.TabIndex = 78
        Me.chkAmountDue.Text = "Amount Due"
        Me.chkAmountDue.UseVisualStyleBackColor = False
        '
        'chkLateDate
        '
        Me.chkLateDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLateDate.AutoSize = True
        Me.chkLateDate.BackColor = System.Drawing.Color.Transparent
        Me.chkLateDate.Checked = True
        Me.chkLateDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLateDate.Location = New System.Drawing.Point(737, 176)
        Me.chkLateDate.Name = "chkLateDate"
        Me.chkLateDate.Size = New System.Drawing.Size(74, 17)
        Me.chkLateDate.TabIndex = 79
        Me.chkLateDate.Text = "Late Date"
        Me.chkLateDate.UseVisualStyleBackColor = False
        '
        'chkLateAmount
        '
        Me.chkLateAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLateAmount.AutoSize = True
        Me.chkLateAmount.BackColor = System.Drawing.Color.Transparent
        Me.chkLateAmount.Checked = True
        Me.chkLateAmount.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLateAmount.Location = New System.Drawing.Point(737, 193)
        Me.chkLateAmount.Name = "chkLateAmount"
        Me.chkLateAmount.Size = New System.Drawing.Size(91, 17)
        Me.chkLateAmount.TabIndex = 80
        Me.chkLateAmount.Text = "Late Amount"
        Me.chkLateAmount.UseVisualStyleBackColor = False
        '
        'chkMakeCheckPayableTo
        '
        Me.chkMakeCheckPayableTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMakeCheckPayableTo.AutoSize = True
        Me.chkMakeCheckPayableTo.BackColor = System.Drawing.Color.Transparent
        Me.chkMakeCheckPayableTo.Checked = True
        Me.chkMakeCheckPayableTo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMakeCheckPayableTo.Location = New System.Drawing.Point(737, 210)
        Me.chkMakeCheckPayableTo.Name = "chkMakeCheckPayableTo"
        Me.chkMakeCheckPayableTo.Size = New System.Drawing.Size(152, 17)
        Me.chkMakeCheckPayableTo.TabIndex = 81
        Me.chkMakeCheckPayableTo.Text = "Make check payable to..."
        Me.chkMakeCheckPayableTo.UseVisualStyleBackColor = False
        '
        'chkARCCheck21
        '
        Me.chkARCCheck21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkARCCheck21.AutoSize = True
        Me.chkARCCheck21.BackColor = System.Drawing.Color.Transparent
        Me.chkARCCheck21.Checked = True
        Me.chkARCCheck21.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkARCCheck21.Location = New System.Drawing.Point(737, 227)
        Me.chkARCCheck21.Name = "chkARCCheck21"
        Me.chkARCCheck21.Size = New System.Drawing.Size(152, 17)
        Me.chkARCCheck21.TabIndex = 82
        Me.chkARCCheck21.Text = "ARC/Check 21 Statement"
        Me.chkARCCheck21.UseVisualStyleBackColor = False
        '
        'chkRemitAddress
        '
        Me.chkRemitAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRemitAddress.AutoSize = True
        Me.chkRemitAddress.BackColor = System.Drawing.Color.Transparent
        Me.chkRemitAddress.Checked = True
        Me.chkRemitAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemitAddress.Location = New System.Drawing.Point(737, 244)
        Me.chkRemitAddress.Name = "chkRemitAddress"
        Me.chkRemitAddress.Size = New System.Drawing.Size(99, 17)
        Me.chkRemitAddress.TabIndex = 84
        Me.chkRemitAddress.Text = "Remit Address"
        Me.chkRemitAddress.UseVisualStyleBackColor = False
        '
        'chkOCRLine
        '
        Me.chkOCRLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOCRLine.AutoSize = True
        Me.chkOCRLine.BackColor = System.Drawing.Color.Transparent
        Me.chkOCRLine.Checked = True
        Me.chkOCRLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOCRLine.Location = New System.Drawing.Point(737, 330)
        Me.chkOCRLine.Name = "chkOCRLine"
        Me.chkOCRLine.Size = New System.Drawing.Size(73, 17)
        Me.chkOCRLine.TabIndex = 85
        Me.chkOCRLine.Text = "OCR Line"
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
        Me.GroupBox2.Location = New System.Drawing.Point(6, 387)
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
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "Left:"
        '
        'chkLockboxAccountNumber
        '
        Me.chkLockboxAccountNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLockboxAccountNumber.AutoSize = True
        Me.chkLockboxAccountNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkLockboxAccountNumber.Location = New System.Drawing.Point(737, 125)
        Me.chkLockboxAccountNumber.Name = "chkLockboxAccountNumber"
        Me.chkLockboxAccountNumber.Size = New System.Drawing.Size(157, 17)
        Me.chkLockboxAccountNumber.TabIndex = 90
        Me.chkLockboxAccountNumber.Text = "Lockbox Account Number"
        Me.chkLockboxAccountNumber.UseVisualStyleBackColor = False
        '
        'chkMailingAddress
        '
        Me.chkMailingAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMailingAddress.AutoSize = True
        Me.chkMailingAddress.BackColor = System.Drawing.Color.Transparent
        Me.chkMailingAddress.Checked = True
        Me.chkMailingAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMailingAddress.Location = New System.Drawing.Point(737, 261)
        Me.chkMailingAddress.Name = "chkMailingAddress"
        Me.chkMailingAddress.Size = New System.Drawing.Size(109, 17)
        Me.chkMailingAddress.TabIndex = 91
        Me.chkMailingAddress.Text = "Mailing Address"
        Me.chkMailingAddress.UseVisualStyleBackColor = False
        '
        'chkUnitAddress
        '
        Me.chkUnitAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUnitAddress.AutoSize = True
        Me.chkUnitAddress.BackColor = System.Drawing.Color.Transparent
        Me.chkUnitAddress.Checked = True
        Me.chkUnitAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUnitAddress.Location = New System.Drawing.Point(737, 296)
        Me.chkUnitAddress.Name = "chkUnitAddress"
        Me.chkUnitAddress.Size = New System.Drawing.Size(92, 17)
        Me.chkUnitAddress.TabIndex = 92
        Me.chkUnitAddress.Text = "Unit Address"
        Me.chkUnitAddress.UseVisualStyleBackColor = False
        '
        'chkMailingIncludeOwnerName
        '
        Me.chkMailingIncludeOwnerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMailingIncludeOwnerName.AutoSize = True
        Me.chkMailingIncludeOwnerName.BackColor = System.Drawing.Color.Transparent
        Me.chkMailingIncludeOwnerName.Checked = True
        Me.chkMailingIncludeOwnerName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMailingIncludeOwnerName.Enabled = False
        Me.chkMailingIncludeOwnerName.Location = New System.Drawing.Point(737, 279)
        Me.chkMailingIncludeOwnerName.Name = "chkMailingIncludeOwnerName"
        Me.chkMailingIncludeOwnerName.Size = New System.Drawing.Size(134, 17)
        Me.chkMailingIncludeOwnerName.TabIndex = 93
        Me.chkMailingIncludeOwnerName.Text = "Include Owner Name"
        Me.chkMailingIncludeOwnerName.UseVisualStyleBackColor = False
        '
        'chkUnitIncludeOwnerName
        '
        Me.chkUnitIncludeOwnerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUnitIncludeOwnerName.AutoSize = True
        Me.chkUnitIncludeOwnerName.BackColor = System.Drawing.Color.Transparent
        Me.chkUnitIncludeOwnerName.Checked = True
        Me.chkUnitIncludeOwnerName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUnitIncludeOwnerName.Enabled = False
        Me.chkUnitIncludeOwnerName.Location = New System.Drawing.Point(737, 313)
        Me.chkUnitIncludeOwnerName.Name = "chkUnitIncludeOwnerName"
        Me.chkUnitIncludeOwnerName.Size = New System.Drawing.Size(134, 17)
        Me.chkUnitIncludeOwnerName.TabIndex = 94
        Me.chkUnitIncludeOwnerName.Text = "Include Owner Name"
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
        Me.pnlStub.Location = New System.Drawing.Point(729, 364)
        Me.pnlStub.Name = "pnlStub"
        Me.pnlStub.Size = New System.Drawing.Size(182, 123)
        Me.pnlStub.TabIndex = 95
        Me.pnlStub.Visible = False
        '
        'chkStubAmountPaidLn
        '
        Me.chkStubAmountPaidLn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubAmountPaidLn.AutoSize = True
        Me.chkStubAmountPaidLn.BackColor = System.Drawing.Color.Transparent
        Me.chkStubAmountPaidLn.Checked = True
        Me.chkStubAmountPaidLn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStubAmountPaidLn.Location = New System.Drawing.Point(7, 102)
        Me.chkStubAmountPaidLn.Name = "chkStubAmountPaidLn"
        Me.chkStubAmountPaidLn.Size = New System.Drawing.Size(143, 17)
        Me.chkStubAmountPaidLn.TabIndex = 85
        Me.chkStubAmountPaidLn.Text = "Stub Amount Paid Line"
        Me.chkStubAmountPaidLn.UseVisualStyleBackColor = False
        '
        'chkStubCheckNumLin
        '
        Me.chkStubCheckNumLin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubCheckNumLin.AutoSize = True
        Me.chkStubCheckNumLin.BackColor = System.Drawing.Color.Transparent
        Me.chkStubCheckNumLin.Checked = True
        Me.chkStubCheckNumLin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStubCheckNumLin.Location = New System.Drawing.Point(7, 85)
        Me.chkStubCheckNumLin.Name = "chkStubCheckNumLin"
        Me.chkStubCheckNumLin.Size = New System.Drawing.Size(152, 17)
        Me.chkStubCheckNumLin.TabIndex = 84
        Me.chkStubCheckNumLin.Text = "Stub Check Number Line"
        Me.chkStubCheckNumLin.UseVisualStyleBackColor = False
        '
        'chkStubClientName
        '
        Me.chkStubClientName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubClientName.AutoSize = True
        Me.chkStubClientName.BackColor = System.Drawing.Color.Transparent
        Me.chkStubClientName.Checked = True
        Me.chkStubClientName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStubClientName.Location = New System.Drawing.Point(7, 0)
        Me.chkStubClientName.Name = "chkStubClientName"
        Me.chkStubClientName.Size = New System.Drawing.Size(115, 17)
        Me.chkStubClientName.TabIndex = 83
        Me.chkStubClientName.Text = "Stub Client Name"
        Me.chkStubClientName.UseVisualStyleBackColor = False
        '
        'chkStubAmount
        '
        Me.chkStubAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubAmount.AutoSize = True
        Me.chkStubAmount.BackColor = System.Drawing.Color.Transparent
        Me.chkStubAmount.Checked = True
        Me.chkStubAmount.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStubAmount.Location = New System.Drawing.Point(7, 51)
        Me.chkStubAmount.Name = "chkStubAmount"
        Me.chkStubAmount.Size = New System.Drawing.Size(118, 17)
        Me.chkStubAmount.TabIndex = 82
        Me.chkStubAmount.Text = "Stub Amount Due"
        Me.chkStubAmount.UseVisualStyleBackColor = False
        '
        'chkStubDueDate
        '
        Me.chkStubDueDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubDueDate.AutoSize = True
        Me.chkStubDueDate.BackColor = System.Drawing.Color.Transparent
        Me.chkStubDueDate.Checked = True
        Me.chkStubDueDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStubDueDate.Location = New System.Drawing.Point(7, 68)
        Me.chkStubDueDate.Name = "chkStubDueDate"
        Me.chkStubDueDate.Size = New System.Drawing.Size(101, 17)
        Me.chkStubDueDate.TabIndex = 81
        Me.chkStubDueDate.Text = "Stub Due Date"
        Me.chkStubDueDate.UseVisualStyleBackColor = False
        '
        'chkStubAccountNum
        '
        Me.chkStubAccountNum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubAccountNum.AutoSize = True
        Me.chkStubAccountNum.BackColor = System.Drawing.Color.Transparent
        Me.chkStubAccountNum.Checked = True
        Me.chkStubAccountNum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStubAccountNum.Location = New System.Drawing.Point(7, 17)
        Me.chkStubAccountNum.Name = "chkStubAccountNum"
        Me.chkStubAccountNum.Size = New System.Drawing.Size(139, 17)
        Me.chkStubAccountNum.TabIndex = 80
        Me.chkStubAccountNum.Text = "Stub Account Number"
        Me.chkStubAccountNum.UseVisualStyleBackColor = False
        '
        'chkStubSequenceNumber
        '
        Me.chkStubSequenceNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkStubSequenceNumber.AutoSize = True
        Me.chkStubSequenceNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkStubSequenceNumber.Checked = True
        Me.chkStubSequenceNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStubSequenceNumber.Location = New System.Drawing.Point(7, 34)
        Me.chkStubSequenceNumber.Name = "chkStubSequenceNumber"
        Me.chkStubSequenceNumber.Size = New System.Drawing.Size(147, 17)
        Me.chkStubSequenceNumber.TabIndex = 79
        Me.chkStubSequenceNumber.Text = "Stub Sequence Number"
        Me.chkStubSequenceNumber.UseVisualStyleBackColor = False
        '
        'chkNote
        '
        Me.chkNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkNote.AutoSize = True
        Me.chkNote.BackColor = System.Drawing.Color.Transparent
        Me.chkNote.Checked = True
        Me.chkNote.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNote.Location = New System.Drawing.Point(737, 347)
        Me.chkNote.Name = "chkNote"
        Me.chkNote.Size = New System.Drawing.Size(96, 17)
        Me.chkNote.TabIndex = 96
        Me.chkNote.Text = "Coupon Note"
        Me.chkNote.UseVisualStyleBackColor = False
        '
        'frmCouponLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(919, 524)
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
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCouponLayout"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Coupon Layout"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.pbCoupon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudRightLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlStub.ResumeLayout(False)
        Me.pnlStub.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents imgL As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents pbCoupon As System.Windows.Forms.PictureBox
    Friend WithEvents cboCoupDimensions As ControlsLib.BMComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnTest As ControlsLib.DJButton
    Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSaveAdjustments As ControlsLib.DJButton
    Friend WithEvents nudRightLeft As ControlsLib.DJNumericUpDown
    Friend WithEvents cboPrinters As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudUpDown As ControlsLib.DJNumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkSequenceNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkAccountNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkDefault As ControlsLib.TGCheckBox
    Friend WithEvents cboCouponSettings As ControlsLib.BMComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkDueDate As ControlsLib.TGCheckBox
    Friend WithEvents chkAmountDue As ControlsLib.TGCheckBox
    Friend WithEvents chkLateDate As ControlsLib.TGCheckBox
    Friend WithEvents chkLateAmount As ControlsLib.TGCheckBox
    Friend WithEvents chkMakeCheckPayableTo As ControlsLib.TGCheckBox
    Friend WithEvents chkARCCheck21 As ControlsLib.TGCheckBox
    Friend WithEvents chkRemitAddress As ControlsLib.TGCheckBox
    Friend WithEvents chkOCRLine As ControlsLib.TGCheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPosTop As System.Windows.Forms.Label
    Friend WithEvents lblPosLeft As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkLockboxAccountNumber As ControlsLib.TGCheckBox
    Friend WithEvents tt As System.Windows.Forms.ToolTip
    Friend WithEvents chkMailingAddress As ControlsLib.TGCheckBox
    Friend WithEvents chkUnitAddress As ControlsLib.TGCheckBox
    Friend WithEvents chkMailingIncludeOwnerName As ControlsLib.TGCheckBox
    Friend WithEvents chkUnitIncludeOwnerName As ControlsLib.TGCheckBox
    Friend WithEvents pnlStub As System.Windows.Forms.Panel
    Friend WithEvents chkStubAmountPaidLn As ControlsLib.TGCheckBox
    Friend WithEvents chkStubCheckNumLin As ControlsLib.TGCheckBox
    Friend WithEvents chkStubClientName As ControlsLib.TGCheckBox
    Friend WithEvents chkStubAmount As ControlsLib.TGCheckBox
    Friend WithEvents chkStubDueDate As ControlsLib.TGCheckBox
    Friend WithEvents chkStubAccountNum As ControlsLib.TGCheckBox
    Friend WithEvents chkStubSequenceNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkNote As ControlsLib.TGCheckBox
End Class
