Partial Class frmCheckLayout
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCheckLayout))
        Me.chkLogo = New ControlsLib.TGCheckBox()
        Me.chkName = New ControlsLib.TGCheckBox()
        Me.chkPhone = New ControlsLib.TGCheckBox()
        Me.chkUpperSig = New ControlsLib.TGCheckBox()
        Me.chkLowerSigLine = New ControlsLib.TGCheckBox()
        Me.chkUpperSigLine = New ControlsLib.TGCheckBox()
        Me.chkJustifyCenter = New ControlsLib.TGCheckBox()
        Me.chkShowAmount = New ControlsLib.TGCheckBox()
        Me.pbCheck = New System.Windows.Forms.PictureBox()
        Me.imgL = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlTopBack = New System.Windows.Forms.Panel()
        Me.pnlTopStub2 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlTopStub1 = New System.Windows.Forms.Panel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.rTop = New System.Windows.Forms.RadioButton()
        Me.rMiddle = New System.Windows.Forms.RadioButton()
        Me.pnlMiddleBack = New System.Windows.Forms.Panel()
        Me.pnlMiddleStub2 = New System.Windows.Forms.Panel()
        Me.pnlMiddleStub1 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlMiddle = New System.Windows.Forms.Panel()
        Me.rBottom = New System.Windows.Forms.RadioButton()
        Me.pnlBottomBack = New System.Windows.Forms.Panel()
        Me.pnlBottomStub2 = New System.Windows.Forms.Panel()
        Me.pnlBottomStub1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDimensions = New ControlsLib.BMComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSaveAdjustments = New ControlsLib.DJButton()
        Me.nudMICRSkew = New DevExpress.XtraEditors.SpinEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudRightLeft = New DevExpress.XtraEditors.SpinEdit()
        Me.cboPrinters = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudUpDown = New DevExpress.XtraEditors.SpinEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnTest = New ControlsLib.DJButton()
        Me.chkMemo = New ControlsLib.TGCheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboCheckSettings = New ControlsLib.BMComboBox()
        Me.chkDefault = New ControlsLib.TGCheckBox()
        Me.fd1 = New System.Windows.Forms.FontDialog()
        Me.chkPayeeUpperCase = New ControlsLib.TGCheckBox()
        Me.chkLowerSig = New ControlsLib.TGCheckBox()
        Me.btnShowStub = New ControlsLib.DJButton()
        Me.pnlCheck = New System.Windows.Forms.Panel()
        Me.btnVoidText = New DevExpress.XtraEditors.SimpleButton()
        Me.chkVoidAfter = New ControlsLib.TGCheckBox()
        Me.nudRATop = New DevExpress.XtraEditors.SpinEdit()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.nudRALeft = New DevExpress.XtraEditors.SpinEdit()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkQBStock = New ControlsLib.TGCheckBox()
        Me.chkAddress = New ControlsLib.TGCheckBox()
        Me.pbStub = New System.Windows.Forms.PictureBox()
        Me.pnlStub = New System.Windows.Forms.Panel()
        Me.btnColumnsDown = New ControlsLib.DJButton()
        Me.btnColumnsUp = New ControlsLib.DJButton()
        Me.clstColumns = New ControlsLib.TGCheckedListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnTopDown = New ControlsLib.DJButton()
        Me.btnTopUp = New ControlsLib.DJButton()
        Me.clstTop = New ControlsLib.TGCheckedListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDY = New ControlsLib.DJTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbDY = New System.Windows.Forms.PictureBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbSave = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowStub = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbShowCalibrationPoints = New DevExpress.XtraBars.BarCheckItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.grpLayout = New System.Windows.Forms.GroupBox()
        Me.nudLayoutLeftRight = New DevExpress.XtraEditors.SpinEdit()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.nudLayoutUpDown = New DevExpress.XtraEditors.SpinEdit()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnResetLayoutAdj = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.chkLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLogo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUpperSig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUpperSig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLowerSigLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLowerSigLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUpperSigLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUpperSigLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJustifyCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJustifyCenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTopBack.SuspendLayout()
        Me.pnlTopStub2.SuspendLayout()
        Me.pnlMiddleBack.SuspendLayout()
        Me.pnlMiddleStub1.SuspendLayout()
        Me.pnlBottomBack.SuspendLayout()
        Me.pnlBottomStub1.SuspendLayout()
        CType(Me.cboDimensions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDimensions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMICRSkew.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRightLeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUpDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMemo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCheckSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCheckSettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayeeUpperCase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayeeUpperCase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLowerSig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLowerSig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnShowStub, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCheck.SuspendLayout()
        CType(Me.chkVoidAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVoidAfter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRATop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRALeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQBStock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQBStock.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStub, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStub.SuspendLayout()
        CType(Me.btnColumnsDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnColumnsUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTopDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTopUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLayout.SuspendLayout()
        CType(Me.nudLayoutLeftRight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLayoutUpDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkLogo
        '
        Me.chkLogo.AutoCheck = False
        Me.chkLogo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLogo.EditValue = True
        Me.chkLogo.Location = New System.Drawing.Point(3, 4)
        Me.chkLogo.Name = "chkLogo"
        Me.chkLogo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLogo.Properties.Appearance.Options.UseBackColor = True
        Me.chkLogo.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLogo.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLogo.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLogo.Properties.AutoHeight = False
        Me.chkLogo.Properties.Caption = "Logo"
        Me.chkLogo.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLogo.Size = New System.Drawing.Size(52, 19)
        Me.chkLogo.TabIndex = 1
        Me.chkLogo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLogo.UseVisualStyleBackColor = False
        '
        'chkName
        '
        Me.chkName.AutoCheck = False
        Me.chkName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkName.EditValue = True
        Me.chkName.Location = New System.Drawing.Point(3, 23)
        Me.chkName.Name = "chkName"
        Me.chkName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkName.Properties.Appearance.Options.UseBackColor = True
        Me.chkName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkName.Properties.AutoHeight = False
        Me.chkName.Properties.Caption = "Name"
        Me.chkName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkName.Size = New System.Drawing.Size(55, 19)
        Me.chkName.TabIndex = 2
        Me.chkName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkName.UseVisualStyleBackColor = False
        '
        'chkPhone
        '
        Me.chkPhone.AutoCheck = False
        Me.chkPhone.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPhone.EditValue = True
        Me.chkPhone.Location = New System.Drawing.Point(3, 42)
        Me.chkPhone.Name = "chkPhone"
        Me.chkPhone.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPhone.Properties.Appearance.Options.UseBackColor = True
        Me.chkPhone.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPhone.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPhone.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPhone.Properties.AutoHeight = False
        Me.chkPhone.Properties.Caption = "Phone Number"
        Me.chkPhone.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPhone.Size = New System.Drawing.Size(103, 19)
        Me.chkPhone.TabIndex = 3
        Me.chkPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPhone.UseVisualStyleBackColor = False
        '
        'chkUpperSig
        '
        Me.chkUpperSig.AutoCheck = False
        Me.chkUpperSig.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUpperSig.EditValue = True
        Me.chkUpperSig.Location = New System.Drawing.Point(3, 118)
        Me.chkUpperSig.Name = "chkUpperSig"
        Me.chkUpperSig.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUpperSig.Properties.Appearance.Options.UseBackColor = True
        Me.chkUpperSig.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUpperSig.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUpperSig.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUpperSig.Properties.AutoHeight = False
        Me.chkUpperSig.Properties.Caption = "Upper Digital Signature"
        Me.chkUpperSig.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUpperSig.Size = New System.Drawing.Size(148, 19)
        Me.chkUpperSig.TabIndex = 4
        Me.chkUpperSig.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUpperSig.UseVisualStyleBackColor = False
        '
        'chkLowerSigLine
        '
        Me.chkLowerSigLine.AutoCheck = False
        Me.chkLowerSigLine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLowerSigLine.EditValue = True
        Me.chkLowerSigLine.Location = New System.Drawing.Point(3, 99)
        Me.chkLowerSigLine.Name = "chkLowerSigLine"
        Me.chkLowerSigLine.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLowerSigLine.Properties.Appearance.Options.UseBackColor = True
        Me.chkLowerSigLine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLowerSigLine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLowerSigLine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLowerSigLine.Properties.AutoHeight = False
        Me.chkLowerSigLine.Properties.Caption = "Lower Signature Line"
        Me.chkLowerSigLine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLowerSigLine.Size = New System.Drawing.Size(134, 19)
        Me.chkLowerSigLine.TabIndex = 5
        Me.chkLowerSigLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLowerSigLine.UseVisualStyleBackColor = False
        '
        'chkUpperSigLine
        '
        Me.chkUpperSigLine.AutoCheck = False
        Me.chkUpperSigLine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUpperSigLine.Location = New System.Drawing.Point(3, 80)
        Me.chkUpperSigLine.Name = "chkUpperSigLine"
        Me.chkUpperSigLine.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUpperSigLine.Properties.Appearance.Options.UseBackColor = True
        Me.chkUpperSigLine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUpperSigLine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUpperSigLine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUpperSigLine.Properties.AutoHeight = False
        Me.chkUpperSigLine.Properties.Caption = "Upper Signature Line"
        Me.chkUpperSigLine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUpperSigLine.Size = New System.Drawing.Size(135, 19)
        Me.chkUpperSigLine.TabIndex = 6
        Me.chkUpperSigLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUpperSigLine.UseVisualStyleBackColor = False
        '
        'chkJustifyCenter
        '
        Me.chkJustifyCenter.AutoCheck = False
        Me.chkJustifyCenter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkJustifyCenter.Location = New System.Drawing.Point(3, 156)
        Me.chkJustifyCenter.Name = "chkJustifyCenter"
        Me.chkJustifyCenter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkJustifyCenter.Properties.Appearance.Options.UseBackColor = True
        Me.chkJustifyCenter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkJustifyCenter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkJustifyCenter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkJustifyCenter.Properties.AutoHeight = False
        Me.chkJustifyCenter.Properties.Caption = "Center Justify Name/Address"
        Me.chkJustifyCenter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkJustifyCenter.Size = New System.Drawing.Size(172, 19)
        Me.chkJustifyCenter.TabIndex = 7
        Me.chkJustifyCenter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkJustifyCenter.UseVisualStyleBackColor = False
        '
        'chkShowAmount
        '
        Me.chkShowAmount.AutoCheck = False
        Me.chkShowAmount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowAmount.EditValue = True
        Me.chkShowAmount.Location = New System.Drawing.Point(3, 175)
        Me.chkShowAmount.Name = "chkShowAmount"
        Me.chkShowAmount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowAmount.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowAmount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowAmount.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowAmount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowAmount.Properties.AutoHeight = False
        Me.chkShowAmount.Properties.Caption = "Show amount on MICR line"
        Me.chkShowAmount.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowAmount.Size = New System.Drawing.Size(167, 19)
        Me.chkShowAmount.TabIndex = 8
        Me.chkShowAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowAmount.UseVisualStyleBackColor = False
        '
        'pbCheck
        '
        Me.pbCheck.BackColor = System.Drawing.Color.White
        Me.pbCheck.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbCheck.Location = New System.Drawing.Point(6, 33)
        Me.pbCheck.Name = "pbCheck"
        Me.pbCheck.Size = New System.Drawing.Size(730, 300)
        Me.pbCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCheck.TabIndex = 9
        Me.pbCheck.TabStop = False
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
        Me.imgL.Images.SetKeyName(7, "7.bmp")
        Me.imgL.Images.SetKeyName(8, "8.gif")
        Me.imgL.Images.SetKeyName(9, "9.gif")
        Me.imgL.Images.SetKeyName(10, "A.gif")
        Me.imgL.Images.SetKeyName(11, "B.gif")
        Me.imgL.Images.SetKeyName(12, "C.gif")
        Me.imgL.Images.SetKeyName(13, "D.gif")
        Me.imgL.Images.SetKeyName(14, "spc.gif")
        '
        'pnlTopBack
        '
        Me.pnlTopBack.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTopBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTopBack.Controls.Add(Me.pnlTopStub2)
        Me.pnlTopBack.Controls.Add(Me.pnlTopStub1)
        Me.pnlTopBack.Controls.Add(Me.pnlTop)
        Me.pnlTopBack.Location = New System.Drawing.Point(26, 353)
        Me.pnlTopBack.Name = "pnlTopBack"
        Me.pnlTopBack.Size = New System.Drawing.Size(90, 116)
        Me.pnlTopBack.TabIndex = 11
        '
        'pnlTopStub2
        '
        Me.pnlTopStub2.Controls.Add(Me.Label9)
        Me.pnlTopStub2.Location = New System.Drawing.Point(2, 77)
        Me.pnlTopStub2.Name = "pnlTopStub2"
        Me.pnlTopStub2.Size = New System.Drawing.Size(84, 35)
        Me.pnlTopStub2.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(61, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "dY"
        '
        'pnlTopStub1
        '
        Me.pnlTopStub1.Location = New System.Drawing.Point(2, 40)
        Me.pnlTopStub1.Name = "pnlTopStub1"
        Me.pnlTopStub1.Size = New System.Drawing.Size(84, 35)
        Me.pnlTopStub1.TabIndex = 1
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackgroundImage = CType(resources.GetObject("pnlTop.BackgroundImage"), System.Drawing.Image)
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Location = New System.Drawing.Point(2, 2)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(84, 36)
        Me.pnlTop.TabIndex = 0
        '
        'rTop
        '
        Me.rTop.AutoSize = True
        Me.rTop.BackColor = System.Drawing.Color.Transparent
        Me.rTop.Checked = True
        Me.rTop.Location = New System.Drawing.Point(6, 356)
        Me.rTop.Name = "rTop"
        Me.rTop.Size = New System.Drawing.Size(14, 13)
        Me.rTop.TabIndex = 12
        Me.rTop.TabStop = True
        Me.rTop.UseVisualStyleBackColor = False
        '
        'rMiddle
        '
        Me.rMiddle.AutoSize = True
        Me.rMiddle.BackColor = System.Drawing.Color.Transparent
        Me.rMiddle.Location = New System.Drawing.Point(136, 356)
        Me.rMiddle.Name = "rMiddle"
        Me.rMiddle.Size = New System.Drawing.Size(14, 13)
        Me.rMiddle.TabIndex = 14
        Me.rMiddle.UseVisualStyleBackColor = False
        '
        'pnlMiddleBack
        '
        Me.pnlMiddleBack.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlMiddleBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMiddleBack.Controls.Add(Me.pnlMiddleStub2)
        Me.pnlMiddleBack.Controls.Add(Me.pnlMiddleStub1)
        Me.pnlMiddleBack.Controls.Add(Me.pnlMiddle)
        Me.pnlMiddleBack.Location = New System.Drawing.Point(153, 353)
        Me.pnlMiddleBack.Name = "pnlMiddleBack"
        Me.pnlMiddleBack.Size = New System.Drawing.Size(90, 116)
        Me.pnlMiddleBack.TabIndex = 13
        '
        'pnlMiddleStub2
        '
        Me.pnlMiddleStub2.Location = New System.Drawing.Point(2, 77)
        Me.pnlMiddleStub2.Name = "pnlMiddleStub2"
        Me.pnlMiddleStub2.Size = New System.Drawing.Size(84, 35)
        Me.pnlMiddleStub2.TabIndex = 3
        '
        'pnlMiddleStub1
        '
        Me.pnlMiddleStub1.Controls.Add(Me.Label10)
        Me.pnlMiddleStub1.Location = New System.Drawing.Point(2, 2)
        Me.pnlMiddleStub1.Name = "pnlMiddleStub1"
        Me.pnlMiddleStub1.Size = New System.Drawing.Size(84, 35)
        Me.pnlMiddleStub1.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(61, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "dY"
        '
        'pnlMiddle
        '
        Me.pnlMiddle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlMiddle.BackgroundImage = CType(resources.GetObject("pnlMiddle.BackgroundImage"), System.Drawing.Image)
        Me.pnlMiddle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMiddle.Location = New System.Drawing.Point(2, 39)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Size = New System.Drawing.Size(84, 36)
        Me.pnlMiddle.TabIndex = 0
        '
        'rBottom
        '
        Me.rBottom.AutoSize = True
        Me.rBottom.BackColor = System.Drawing.Color.Transparent
        Me.rBottom.Location = New System.Drawing.Point(263, 356)
        Me.rBottom.Name = "rBottom"
        Me.rBottom.Size = New System.Drawing.Size(14, 13)
        Me.rBottom.TabIndex = 16
        Me.rBottom.UseVisualStyleBackColor = False
        '
        'pnlBottomBack
        '
        Me.pnlBottomBack.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlBottomBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottomBack.Controls.Add(Me.pnlBottomStub2)
        Me.pnlBottomBack.Controls.Add(Me.pnlBottomStub1)
        Me.pnlBottomBack.Controls.Add(Me.pnlBottom)
        Me.pnlBottomBack.Location = New System.Drawing.Point(280, 353)
        Me.pnlBottomBack.Name = "pnlBottomBack"
        Me.pnlBottomBack.Size = New System.Drawing.Size(90, 116)
        Me.pnlBottomBack.TabIndex = 15
        '
        'pnlBottomStub2
        '
        Me.pnlBottomStub2.Location = New System.Drawing.Point(2, 39)
        Me.pnlBottomStub2.Name = "pnlBottomStub2"
        Me.pnlBottomStub2.Size = New System.Drawing.Size(84, 35)
        Me.pnlBottomStub2.TabIndex = 3
        '
        'pnlBottomStub1
        '
        Me.pnlBottomStub1.Controls.Add(Me.Label11)
        Me.pnlBottomStub1.Location = New System.Drawing.Point(2, 2)
        Me.pnlBottomStub1.Name = "pnlBottomStub1"
        Me.pnlBottomStub1.Size = New System.Drawing.Size(84, 35)
        Me.pnlBottomStub1.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(61, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(22, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "dY"
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.BackgroundImage = CType(resources.GetObject("pnlBottom.BackgroundImage"), System.Drawing.Image)
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Location = New System.Drawing.Point(2, 76)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(84, 36)
        Me.pnlBottom.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 542)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Check Dimensions:"
        '
        'cboDimensions
        '
        Me.cboDimensions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboDimensions.AutoCompleteCustomSource = CType(resources.GetObject("cboDimensions.AutoCompleteCustomSource"), Object)
        Me.cboDimensions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDimensions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDimensions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDimensions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDimensions.DropDownWidth = 0
        Me.cboDimensions.DroppedDown = False
        Me.cboDimensions.FormattingEnabled = False
        Me.cboDimensions.Location = New System.Drawing.Point(109, 537)
        Me.cboDimensions.MaxDropDownItems = 7
        Me.cboDimensions.Name = "cboDimensions"
        Me.cboDimensions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDimensions.Properties.Items.AddRange(New Object() {"8.5 X 3.5", "8.5 X 3.67"})
        Me.cboDimensions.Size = New System.Drawing.Size(94, 20)
        Me.cboDimensions.Sorted = False
        Me.cboDimensions.TabIndex = 18
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnSaveAdjustments)
        Me.GroupBox1.Controls.Add(Me.nudMICRSkew)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.nudRightLeft)
        Me.GroupBox1.Controls.Add(Me.cboPrinters)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.nudUpDown)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(412, 349)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 100)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Printer Adjustments"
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
        'nudMICRSkew
        '
        Me.nudMICRSkew.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMICRSkew.Location = New System.Drawing.Point(115, 72)
        Me.nudMICRSkew.Name = "nudMICRSkew"
        Me.nudMICRSkew.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudMICRSkew.Properties.IsFloatValue = False
        Me.nudMICRSkew.Properties.Mask.EditMask = "N00"
        Me.nudMICRSkew.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudMICRSkew.Properties.MinValue = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudMICRSkew.Size = New System.Drawing.Size(46, 20)
        Me.nudMICRSkew.TabIndex = 5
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
        'nudRightLeft
        '
        Me.nudRightLeft.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRightLeft.Location = New System.Drawing.Point(265, 47)
        Me.nudRightLeft.Name = "nudRightLeft"
        Me.nudRightLeft.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudRightLeft.Properties.IsFloatValue = False
        Me.nudRightLeft.Properties.Mask.EditMask = "N00"
        Me.nudRightLeft.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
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
        Me.cboPrinters.Properties.Items.AddRange(New Object() {"8.5 X 3.5", "8.5 X 3.67", "8.5 X 3.5", "8.5 X 3.67", "8.5 X 3.5", "8.5 X 3.67", "8.5 X 3.5", "8.5 X 3.67"})
        Me.cboPrinters.Size = New System.Drawing.Size(247, 20)
        Me.cboPrinters.Sorted = False
        Me.cboPrinters.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(167, 49)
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
        'nudUpDown
        '
        Me.nudUpDown.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUpDown.Location = New System.Drawing.Point(115, 46)
        Me.nudUpDown.Name = "nudUpDown"
        Me.nudUpDown.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudUpDown.Properties.IsFloatValue = False
        Me.nudUpDown.Properties.Mask.EditMask = "N00"
        Me.nudUpDown.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudUpDown.Properties.MinValue = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudUpDown.Size = New System.Drawing.Size(46, 20)
        Me.nudUpDown.TabIndex = 1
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
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(769, 532)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 23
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
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(849, 532)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 22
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
        Me.btnTest.ImageKey = ""
        Me.btnTest.ImageOptions.ImageIndex = 9
        Me.btnTest.ImageOptions.ImageList = Me.ImageList1
        Me.btnTest.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnTest.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTest.Location = New System.Drawing.Point(412, 532)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(161, 27)
        Me.btnTest.TabIndex = 24
        Me.btnTest.Text = " Print Alignment Test"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'chkMemo
        '
        Me.chkMemo.AutoCheck = False
        Me.chkMemo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMemo.EditValue = True
        Me.chkMemo.Location = New System.Drawing.Point(3, 194)
        Me.chkMemo.Name = "chkMemo"
        Me.chkMemo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMemo.Properties.Appearance.Options.UseBackColor = True
        Me.chkMemo.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMemo.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMemo.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkMemo.Properties.AutoHeight = False
        Me.chkMemo.Properties.Caption = "Memo"
        Me.chkMemo.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMemo.Size = New System.Drawing.Size(58, 19)
        Me.chkMemo.TabIndex = 25
        Me.chkMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMemo.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(744, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Check Settings:"
        '
        'cboCheckSettings
        '
        Me.cboCheckSettings.AutoCompleteCustomSource = CType(resources.GetObject("cboCheckSettings.AutoCompleteCustomSource"), Object)
        Me.cboCheckSettings.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCheckSettings.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCheckSettings.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCheckSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCheckSettings.DropDownWidth = 0
        Me.cboCheckSettings.DroppedDown = False
        Me.cboCheckSettings.FormattingEnabled = False
        Me.cboCheckSettings.Location = New System.Drawing.Point(747, 49)
        Me.cboCheckSettings.MaxDropDownItems = 7
        Me.cboCheckSettings.Name = "cboCheckSettings"
        Me.cboCheckSettings.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCheckSettings.Size = New System.Drawing.Size(176, 20)
        Me.cboCheckSettings.Sorted = False
        Me.cboCheckSettings.TabIndex = 28
        '
        'chkDefault
        '
        Me.chkDefault.AutoCheck = False
        Me.chkDefault.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.Location = New System.Drawing.Point(747, 76)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDefault.Properties.Appearance.Options.UseBackColor = True
        Me.chkDefault.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefault.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefault.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDefault.Properties.AutoHeight = False
        Me.chkDefault.Properties.Caption = "DEFAULT SETTING"
        Me.chkDefault.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefault.Size = New System.Drawing.Size(115, 19)
        Me.chkDefault.TabIndex = 29
        Me.chkDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefault.UseVisualStyleBackColor = False
        '
        'chkPayeeUpperCase
        '
        Me.chkPayeeUpperCase.AutoCheck = False
        Me.chkPayeeUpperCase.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPayeeUpperCase.Location = New System.Drawing.Point(3, 61)
        Me.chkPayeeUpperCase.Name = "chkPayeeUpperCase"
        Me.chkPayeeUpperCase.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPayeeUpperCase.Properties.Appearance.Options.UseBackColor = True
        Me.chkPayeeUpperCase.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPayeeUpperCase.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPayeeUpperCase.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPayeeUpperCase.Properties.AutoHeight = False
        Me.chkPayeeUpperCase.Properties.Caption = "Payee Upper Case"
        Me.chkPayeeUpperCase.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPayeeUpperCase.Size = New System.Drawing.Size(117, 19)
        Me.chkPayeeUpperCase.TabIndex = 30
        Me.chkPayeeUpperCase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPayeeUpperCase.UseVisualStyleBackColor = False
        '
        'chkLowerSig
        '
        Me.chkLowerSig.AutoCheck = False
        Me.chkLowerSig.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLowerSig.EditValue = True
        Me.chkLowerSig.Location = New System.Drawing.Point(3, 137)
        Me.chkLowerSig.Name = "chkLowerSig"
        Me.chkLowerSig.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkLowerSig.Properties.Appearance.Options.UseBackColor = True
        Me.chkLowerSig.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLowerSig.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLowerSig.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLowerSig.Properties.AutoHeight = False
        Me.chkLowerSig.Properties.Caption = "Lower Digital Signature"
        Me.chkLowerSig.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLowerSig.Size = New System.Drawing.Size(147, 19)
        Me.chkLowerSig.TabIndex = 31
        Me.chkLowerSig.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLowerSig.UseVisualStyleBackColor = False
        '
        'btnShowStub
        '
        Me.btnShowStub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnShowStub.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowStub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.ImageKey = ""
        Me.btnShowStub.ImageOptions.ImageIndex = 6
        Me.btnShowStub.ImageOptions.ImageList = Me.ImageList1
        Me.btnShowStub.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnShowStub.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnShowStub.Location = New System.Drawing.Point(581, 532)
        Me.btnShowStub.Name = "btnShowStub"
        Me.btnShowStub.Size = New System.Drawing.Size(101, 27)
        Me.btnShowStub.TabIndex = 32
        Me.btnShowStub.Text = " Show Stub"
        Me.btnShowStub.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnShowStub.UseVisualStyleBackColor = False
        '
        'pnlCheck
        '
        Me.pnlCheck.BackColor = System.Drawing.Color.Transparent
        Me.pnlCheck.Controls.Add(Me.btnVoidText)
        Me.pnlCheck.Controls.Add(Me.chkVoidAfter)
        Me.pnlCheck.Controls.Add(Me.nudRATop)
        Me.pnlCheck.Controls.Add(Me.Label16)
        Me.pnlCheck.Controls.Add(Me.nudRALeft)
        Me.pnlCheck.Controls.Add(Me.Label15)
        Me.pnlCheck.Controls.Add(Me.Label14)
        Me.pnlCheck.Controls.Add(Me.chkQBStock)
        Me.pnlCheck.Controls.Add(Me.chkLowerSig)
        Me.pnlCheck.Controls.Add(Me.chkPayeeUpperCase)
        Me.pnlCheck.Controls.Add(Me.chkAddress)
        Me.pnlCheck.Controls.Add(Me.chkMemo)
        Me.pnlCheck.Controls.Add(Me.chkShowAmount)
        Me.pnlCheck.Controls.Add(Me.chkJustifyCenter)
        Me.pnlCheck.Controls.Add(Me.chkUpperSigLine)
        Me.pnlCheck.Controls.Add(Me.chkLowerSigLine)
        Me.pnlCheck.Controls.Add(Me.chkUpperSig)
        Me.pnlCheck.Controls.Add(Me.chkPhone)
        Me.pnlCheck.Controls.Add(Me.chkName)
        Me.pnlCheck.Controls.Add(Me.chkLogo)
        Me.pnlCheck.Location = New System.Drawing.Point(744, 96)
        Me.pnlCheck.Name = "pnlCheck"
        Me.pnlCheck.Size = New System.Drawing.Size(178, 320)
        Me.pnlCheck.TabIndex = 33
        '
        'btnVoidText
        '
        Me.btnVoidText.ImageOptions.Image = CType(resources.GetObject("btnVoidText.ImageOptions.Image"), System.Drawing.Image)
        Me.btnVoidText.Location = New System.Drawing.Point(148, 227)
        Me.btnVoidText.Name = "btnVoidText"
        Me.btnVoidText.Size = New System.Drawing.Size(24, 23)
        Me.btnVoidText.TabIndex = 39
        Me.btnVoidText.ToolTip = "Void Text"
        '
        'chkVoidAfter
        '
        Me.chkVoidAfter.AutoCheck = False
        Me.chkVoidAfter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVoidAfter.Location = New System.Drawing.Point(3, 232)
        Me.chkVoidAfter.Name = "chkVoidAfter"
        Me.chkVoidAfter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkVoidAfter.Properties.Appearance.Options.UseBackColor = True
        Me.chkVoidAfter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkVoidAfter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkVoidAfter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkVoidAfter.Properties.AutoHeight = False
        Me.chkVoidAfter.Properties.Caption = "Void Note"
        Me.chkVoidAfter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkVoidAfter.Size = New System.Drawing.Size(169, 19)
        Me.chkVoidAfter.TabIndex = 38
        Me.chkVoidAfter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVoidAfter.UseVisualStyleBackColor = False
        '
        'nudRATop
        '
        Me.nudRATop.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRATop.Location = New System.Drawing.Point(127, 290)
        Me.nudRATop.Name = "nudRATop"
        Me.nudRATop.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudRATop.Properties.IsFloatValue = False
        Me.nudRATop.Properties.Mask.EditMask = "N00"
        Me.nudRATop.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRATop.Properties.MinValue = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudRATop.Size = New System.Drawing.Size(46, 20)
        Me.nudRATop.TabIndex = 37
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(97, 292)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 13)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Top:"
        '
        'nudRALeft
        '
        Me.nudRALeft.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRALeft.Location = New System.Drawing.Point(41, 290)
        Me.nudRALeft.Name = "nudRALeft"
        Me.nudRALeft.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudRALeft.Properties.IsFloatValue = False
        Me.nudRALeft.Properties.Mask.EditMask = "N00"
        Me.nudRALeft.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRALeft.Properties.MinValue = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudRALeft.Size = New System.Drawing.Size(46, 20)
        Me.nudRALeft.TabIndex = 35
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(11, 292)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Left:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(3, 273)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 13)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Return Address Position:"
        '
        'chkQBStock
        '
        Me.chkQBStock.AutoCheck = False
        Me.chkQBStock.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkQBStock.Location = New System.Drawing.Point(3, 251)
        Me.chkQBStock.Name = "chkQBStock"
        Me.chkQBStock.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkQBStock.Properties.Appearance.Options.UseBackColor = True
        Me.chkQBStock.Properties.Appearance.Options.UseTextOptions = True
        Me.chkQBStock.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkQBStock.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkQBStock.Properties.AutoHeight = False
        Me.chkQBStock.Properties.Caption = "Use pre-printed check stock"
        Me.chkQBStock.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkQBStock.Size = New System.Drawing.Size(169, 19)
        Me.chkQBStock.TabIndex = 32
        Me.chkQBStock.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkQBStock.UseVisualStyleBackColor = False
        '
        'chkAddress
        '
        Me.chkAddress.AutoCheck = False
        Me.chkAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAddress.EditValue = True
        Me.chkAddress.Location = New System.Drawing.Point(3, 213)
        Me.chkAddress.Name = "chkAddress"
        Me.chkAddress.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAddress.Properties.Appearance.Options.UseBackColor = True
        Me.chkAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAddress.Properties.AutoHeight = False
        Me.chkAddress.Properties.Caption = "Recipient Address"
        Me.chkAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAddress.Size = New System.Drawing.Size(118, 19)
        Me.chkAddress.TabIndex = 26
        Me.chkAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAddress.UseVisualStyleBackColor = False
        '
        'pbStub
        '
        Me.pbStub.BackColor = System.Drawing.Color.White
        Me.pbStub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbStub.Location = New System.Drawing.Point(6, 33)
        Me.pbStub.Name = "pbStub"
        Me.pbStub.Size = New System.Drawing.Size(730, 300)
        Me.pbStub.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbStub.TabIndex = 34
        Me.pbStub.TabStop = False
        Me.pbStub.Visible = False
        '
        'pnlStub
        '
        Me.pnlStub.BackColor = System.Drawing.Color.Transparent
        Me.pnlStub.Controls.Add(Me.btnColumnsDown)
        Me.pnlStub.Controls.Add(Me.btnColumnsUp)
        Me.pnlStub.Controls.Add(Me.clstColumns)
        Me.pnlStub.Controls.Add(Me.Label8)
        Me.pnlStub.Controls.Add(Me.btnTopDown)
        Me.pnlStub.Controls.Add(Me.btnTopUp)
        Me.pnlStub.Controls.Add(Me.clstTop)
        Me.pnlStub.Controls.Add(Me.Label7)
        Me.pnlStub.Location = New System.Drawing.Point(744, 96)
        Me.pnlStub.Name = "pnlStub"
        Me.pnlStub.Size = New System.Drawing.Size(178, 277)
        Me.pnlStub.TabIndex = 35
        Me.pnlStub.Visible = False
        '
        'btnColumnsDown
        '
        Me.btnColumnsDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnColumnsDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnColumnsDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnColumnsDown.Enabled = False
        Me.btnColumnsDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnColumnsDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnColumnsDown.ImageKey = ""
        Me.btnColumnsDown.ImageOptions.Image = CType(resources.GetObject("btnColumnsDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnColumnsDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnColumnsDown.Location = New System.Drawing.Point(152, 161)
        Me.btnColumnsDown.Name = "btnColumnsDown"
        Me.btnColumnsDown.Size = New System.Drawing.Size(23, 25)
        Me.btnColumnsDown.TabIndex = 62
        Me.btnColumnsDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnColumnsDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnColumnsDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnColumnsDown.UseVisualStyleBackColor = False
        '
        'btnColumnsUp
        '
        Me.btnColumnsUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnColumnsUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnColumnsUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnColumnsUp.Enabled = False
        Me.btnColumnsUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnColumnsUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnColumnsUp.ImageKey = ""
        Me.btnColumnsUp.ImageOptions.Image = CType(resources.GetObject("btnColumnsUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnColumnsUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnColumnsUp.Location = New System.Drawing.Point(152, 132)
        Me.btnColumnsUp.Name = "btnColumnsUp"
        Me.btnColumnsUp.Size = New System.Drawing.Size(23, 25)
        Me.btnColumnsUp.TabIndex = 61
        Me.btnColumnsUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnColumnsUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnColumnsUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnColumnsUp.UseVisualStyleBackColor = False
        '
        'clstColumns
        '
        Me.clstColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstColumns.FormattingEnabled = False
        Me.clstColumns.IntegralHeight = False
        Me.clstColumns.Items.Add("Invoice #")
        Me.clstColumns.Items.Add("Invoice Date")
        Me.clstColumns.Items.Add("Code")
        Me.clstColumns.Items.Add("GL Description")
        Me.clstColumns.Items.Add("GL Account #")
        Me.clstColumns.Items.Add("GL Account Name")
        Me.clstColumns.Items.Add("Cost Center")
        Me.clstColumns.Items.Add("Invoice Amt")
        Me.clstColumns.Items.Add("Amt Paid")
        Me.clstColumns.Location = New System.Drawing.Point(3, 132)
        Me.clstColumns.Name = "clstColumns"
        Me.clstColumns.Size = New System.Drawing.Size(143, 116)
        Me.clstColumns.Sorted = False
        Me.clstColumns.TabIndex = 60
        Me.clstColumns.ThreeDCheckBoxes = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(0, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 59
        Me.Label8.Text = "Columns:"
        '
        'btnTopDown
        '
        Me.btnTopDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTopDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTopDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTopDown.Enabled = False
        Me.btnTopDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTopDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnTopDown.ImageKey = ""
        Me.btnTopDown.ImageOptions.Image = CType(resources.GetObject("btnTopDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnTopDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnTopDown.Location = New System.Drawing.Point(152, 46)
        Me.btnTopDown.Name = "btnTopDown"
        Me.btnTopDown.Size = New System.Drawing.Size(23, 25)
        Me.btnTopDown.TabIndex = 58
        Me.btnTopDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTopDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTopDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnTopDown.UseVisualStyleBackColor = False
        '
        'btnTopUp
        '
        Me.btnTopUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTopUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTopUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTopUp.Enabled = False
        Me.btnTopUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTopUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnTopUp.ImageKey = ""
        Me.btnTopUp.ImageOptions.Image = CType(resources.GetObject("btnTopUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnTopUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnTopUp.Location = New System.Drawing.Point(152, 17)
        Me.btnTopUp.Name = "btnTopUp"
        Me.btnTopUp.Size = New System.Drawing.Size(23, 25)
        Me.btnTopUp.TabIndex = 57
        Me.btnTopUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTopUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTopUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnTopUp.UseVisualStyleBackColor = False
        '
        'clstTop
        '
        Me.clstTop.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstTop.FormattingEnabled = False
        Me.clstTop.IntegralHeight = False
        Me.clstTop.Items.Add("Client Name")
        Me.clstTop.Items.Add("Vendor Name")
        Me.clstTop.Items.Add("Date")
        Me.clstTop.Items.Add("Check Number")
        Me.clstTop.Location = New System.Drawing.Point(3, 17)
        Me.clstTop.Name = "clstTop"
        Me.clstTop.Size = New System.Drawing.Size(143, 68)
        Me.clstTop.Sorted = False
        Me.clstTop.TabIndex = 56
        Me.clstTop.ThreeDCheckBoxes = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Top Edge:"
        '
        'txtDY
        '
        Me.txtDY.AcceptsReturn = False
        Me.txtDY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtDY.AutoCompleteCustomSource = Nothing
        Me.txtDY.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDY.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDY.EditValue = "368"
        Me.txtDY.Location = New System.Drawing.Point(240, 537)
        Me.txtDY.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDY.Name = "txtDY"
        Me.txtDY.PasswordChar = ""
        Me.txtDY.ShortCutsEnabled = False
        Me.txtDY.Size = New System.Drawing.Size(44, 20)
        Me.txtDY.TabIndex = 65
        Me.txtDY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(376, 353)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1, 38)
        Me.Panel1.TabIndex = 66
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(373, 391)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(7, 1)
        Me.Panel2.TabIndex = 67
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(376, 353)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1, 38)
        Me.Panel3.TabIndex = 66
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.Location = New System.Drawing.Point(373, 391)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(7, 1)
        Me.Panel4.TabIndex = 67
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.Location = New System.Drawing.Point(376, 353)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1, 38)
        Me.Panel5.TabIndex = 66
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Location = New System.Drawing.Point(376, 353)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1, 38)
        Me.Panel6.TabIndex = 66
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Location = New System.Drawing.Point(373, 391)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(7, 1)
        Me.Panel7.TabIndex = 67
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Black
        Me.Panel8.Location = New System.Drawing.Point(373, 391)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(7, 1)
        Me.Panel8.TabIndex = 67
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Black
        Me.Panel9.Location = New System.Drawing.Point(373, 353)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(7, 1)
        Me.Panel9.TabIndex = 70
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Black
        Me.Panel10.Location = New System.Drawing.Point(373, 353)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(7, 1)
        Me.Panel10.TabIndex = 71
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Black
        Me.Panel11.Location = New System.Drawing.Point(373, 353)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(7, 1)
        Me.Panel11.TabIndex = 68
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.Black
        Me.Panel12.Location = New System.Drawing.Point(373, 353)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(7, 1)
        Me.Panel12.TabIndex = 69
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.Black
        Me.Panel13.Location = New System.Drawing.Point(246, 353)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(7, 1)
        Me.Panel13.TabIndex = 82
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.Black
        Me.Panel14.Location = New System.Drawing.Point(246, 353)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(7, 1)
        Me.Panel14.TabIndex = 83
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.Black
        Me.Panel15.Location = New System.Drawing.Point(246, 353)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(7, 1)
        Me.Panel15.TabIndex = 80
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.Black
        Me.Panel16.Location = New System.Drawing.Point(246, 353)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(7, 1)
        Me.Panel16.TabIndex = 81
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.Black
        Me.Panel17.Location = New System.Drawing.Point(246, 391)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(7, 1)
        Me.Panel17.TabIndex = 78
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.Black
        Me.Panel18.Location = New System.Drawing.Point(246, 391)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(7, 1)
        Me.Panel18.TabIndex = 79
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.Black
        Me.Panel19.Location = New System.Drawing.Point(246, 391)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(7, 1)
        Me.Panel19.TabIndex = 76
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.Black
        Me.Panel20.Location = New System.Drawing.Point(246, 391)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(7, 1)
        Me.Panel20.TabIndex = 77
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.Black
        Me.Panel21.Location = New System.Drawing.Point(249, 353)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1, 38)
        Me.Panel21.TabIndex = 73
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.Black
        Me.Panel22.Location = New System.Drawing.Point(249, 353)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1, 38)
        Me.Panel22.TabIndex = 72
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.Black
        Me.Panel23.Location = New System.Drawing.Point(249, 353)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1, 38)
        Me.Panel23.TabIndex = 75
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.Black
        Me.Panel24.Location = New System.Drawing.Point(249, 353)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1, 38)
        Me.Panel24.TabIndex = 74
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.Black
        Me.Panel25.Location = New System.Drawing.Point(118, 430)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(7, 1)
        Me.Panel25.TabIndex = 94
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.Color.Black
        Me.Panel26.Location = New System.Drawing.Point(118, 430)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(7, 1)
        Me.Panel26.TabIndex = 95
        '
        'Panel27
        '
        Me.Panel27.BackColor = System.Drawing.Color.Black
        Me.Panel27.Location = New System.Drawing.Point(118, 430)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(7, 1)
        Me.Panel27.TabIndex = 92
        '
        'Panel28
        '
        Me.Panel28.BackColor = System.Drawing.Color.Black
        Me.Panel28.Location = New System.Drawing.Point(118, 430)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(7, 1)
        Me.Panel28.TabIndex = 93
        '
        'Panel29
        '
        Me.Panel29.BackColor = System.Drawing.Color.Black
        Me.Panel29.Location = New System.Drawing.Point(118, 468)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(7, 1)
        Me.Panel29.TabIndex = 90
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.Black
        Me.Panel30.Location = New System.Drawing.Point(118, 468)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(7, 1)
        Me.Panel30.TabIndex = 91
        '
        'Panel31
        '
        Me.Panel31.BackColor = System.Drawing.Color.Black
        Me.Panel31.Location = New System.Drawing.Point(118, 468)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(7, 1)
        Me.Panel31.TabIndex = 88
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.Black
        Me.Panel32.Location = New System.Drawing.Point(118, 468)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(7, 1)
        Me.Panel32.TabIndex = 89
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.Black
        Me.Panel33.Location = New System.Drawing.Point(121, 430)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(1, 38)
        Me.Panel33.TabIndex = 85
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.Black
        Me.Panel34.Location = New System.Drawing.Point(121, 430)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(1, 38)
        Me.Panel34.TabIndex = 84
        '
        'Panel35
        '
        Me.Panel35.BackColor = System.Drawing.Color.Black
        Me.Panel35.Location = New System.Drawing.Point(121, 430)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(1, 38)
        Me.Panel35.TabIndex = 87
        '
        'Panel36
        '
        Me.Panel36.BackColor = System.Drawing.Color.Black
        Me.Panel36.Location = New System.Drawing.Point(121, 430)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(1, 38)
        Me.Panel36.TabIndex = 86
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(214, 540)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 13)
        Me.Label12.TabIndex = 96
        Me.Label12.Text = "dY:"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(285, 540)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(19, 13)
        Me.Label13.TabIndex = 97
        Me.Label13.Text = "px"
        '
        'pbDY
        '
        Me.pbDY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbDY.Location = New System.Drawing.Point(305, 540)
        Me.pbDY.Name = "pbDY"
        Me.pbDY.Size = New System.Drawing.Size(16, 16)
        Me.pbDY.TabIndex = 98
        Me.pbDY.TabStop = False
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
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbSave, Me.tsbEdit, Me.tsbDelete, Me.tsbShowStub, Me.tsbShowCalibrationPoints, Me.tsbPrint})
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSave), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowStub, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowCalibrationPoints), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbSave
        '
        Me.tsbSave.Caption = "Save Check Setting"
        Me.tsbSave.Id = 0
        Me.tsbSave.ImageOptions.Image = CType(resources.GetObject("tsbSave.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbSave.ImageOptions.LargeImage = CType(resources.GetObject("tsbSave.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbSave.Name = "tsbSave"
        '
        'tsbEdit
        '
        Me.tsbEdit.Caption = "Edit Check Setting Name"
        Me.tsbEdit.Id = 1
        Me.tsbEdit.ImageOptions.Image = CType(resources.GetObject("tsbEdit.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageOptions.LargeImage = CType(resources.GetObject("tsbEdit.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEdit.Name = "tsbEdit"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Check Setting"
        Me.tsbDelete.Id = 2
        Me.tsbDelete.ImageOptions.Image = CType(resources.GetObject("tsbDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsbDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbShowStub
        '
        Me.tsbShowStub.Caption = "Show Stub"
        Me.tsbShowStub.Id = 3
        Me.tsbShowStub.ImageOptions.Image = CType(resources.GetObject("tsbShowStub.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbShowStub.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowStub.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbShowStub.Name = "tsbShowStub"
        '
        'tsbShowCalibrationPoints
        '
        Me.tsbShowCalibrationPoints.BindableChecked = True
        Me.tsbShowCalibrationPoints.Caption = "Show Calibration Point"
        Me.tsbShowCalibrationPoints.Checked = True
        Me.tsbShowCalibrationPoints.Id = 4
        Me.tsbShowCalibrationPoints.ImageOptions.Image = CType(resources.GetObject("tsbShowCalibrationPoints.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbShowCalibrationPoints.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowCalibrationPoints.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbShowCalibrationPoints.Name = "tsbShowCalibrationPoints"
        '
        'tsbPrint
        '
        Me.tsbPrint.Caption = "Print Test Check"
        Me.tsbPrint.Id = 5
        Me.tsbPrint.ImageOptions.Image = CType(resources.GetObject("tsbPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbPrint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(929, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 566)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(929, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 535)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(929, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 535)
        '
        'grpLayout
        '
        Me.grpLayout.BackColor = System.Drawing.Color.Transparent
        Me.grpLayout.Controls.Add(Me.nudLayoutLeftRight)
        Me.grpLayout.Controls.Add(Me.Label18)
        Me.grpLayout.Controls.Add(Me.nudLayoutUpDown)
        Me.grpLayout.Controls.Add(Me.Label20)
        Me.grpLayout.Location = New System.Drawing.Point(412, 452)
        Me.grpLayout.Name = "grpLayout"
        Me.grpLayout.Size = New System.Drawing.Size(324, 48)
        Me.grpLayout.TabIndex = 23
        Me.grpLayout.TabStop = False
        Me.grpLayout.Text = "Layout Adjustments"
        Me.grpLayout.Visible = False
        '
        'nudLayoutLeftRight
        '
        Me.nudLayoutLeftRight.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLayoutLeftRight.Location = New System.Drawing.Point(265, 19)
        Me.nudLayoutLeftRight.Name = "nudLayoutLeftRight"
        Me.nudLayoutLeftRight.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudLayoutLeftRight.Properties.IsFloatValue = False
        Me.nudLayoutLeftRight.Properties.Mask.EditMask = "N00"
        Me.nudLayoutLeftRight.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudLayoutLeftRight.Properties.MinValue = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudLayoutLeftRight.Size = New System.Drawing.Size(46, 20)
        Me.nudLayoutLeftRight.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(167, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(99, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Right (+) / Left (-):"
        '
        'nudLayoutUpDown
        '
        Me.nudLayoutUpDown.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLayoutUpDown.Location = New System.Drawing.Point(115, 19)
        Me.nudLayoutUpDown.Name = "nudLayoutUpDown"
        Me.nudLayoutUpDown.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudLayoutUpDown.Properties.IsFloatValue = False
        Me.nudLayoutUpDown.Properties.Mask.EditMask = "N00"
        Me.nudLayoutUpDown.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudLayoutUpDown.Properties.MinValue = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudLayoutUpDown.Size = New System.Drawing.Size(46, 20)
        Me.nudLayoutUpDown.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(21, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Up (+) / Down (-):"
        '
        'btnResetLayoutAdj
        '
        Me.btnResetLayoutAdj.Location = New System.Drawing.Point(747, 423)
        Me.btnResetLayoutAdj.Name = "btnResetLayoutAdj"
        Me.btnResetLayoutAdj.Size = New System.Drawing.Size(178, 25)
        Me.btnResetLayoutAdj.TabIndex = 103
        Me.btnResetLayoutAdj.Text = "Reset Layout Adjustments"
        '
        'frmCheckLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(929, 566)
        Me.Controls.Add(Me.btnResetLayoutAdj)
        Me.Controls.Add(Me.grpLayout)
        Me.Controls.Add(Me.pbDY)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Panel25)
        Me.Controls.Add(Me.Panel26)
        Me.Controls.Add(Me.Panel27)
        Me.Controls.Add(Me.Panel28)
        Me.Controls.Add(Me.Panel29)
        Me.Controls.Add(Me.Panel30)
        Me.Controls.Add(Me.Panel31)
        Me.Controls.Add(Me.Panel32)
        Me.Controls.Add(Me.Panel33)
        Me.Controls.Add(Me.Panel34)
        Me.Controls.Add(Me.Panel35)
        Me.Controls.Add(Me.Panel36)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.Panel18)
        Me.Controls.Add(Me.Panel19)
        Me.Controls.Add(Me.Panel20)
        Me.Controls.Add(Me.Panel21)
        Me.Controls.Add(Me.Panel22)
        Me.Controls.Add(Me.Panel23)
        Me.Controls.Add(Me.Panel24)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDY)
        Me.Controls.Add(Me.pbStub)
        Me.Controls.Add(Me.btnShowStub)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.cboCheckSettings)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cboDimensions)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rBottom)
        Me.Controls.Add(Me.pnlBottomBack)
        Me.Controls.Add(Me.rMiddle)
        Me.Controls.Add(Me.pnlMiddleBack)
        Me.Controls.Add(Me.rTop)
        Me.Controls.Add(Me.pnlTopBack)
        Me.Controls.Add(Me.pbCheck)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.pnlCheck)
        Me.Controls.Add(Me.pnlStub)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCheckLayout"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Check Layout"
        CType(Me.chkLogo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUpperSig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUpperSig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLowerSigLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLowerSigLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUpperSigLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUpperSigLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJustifyCenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJustifyCenter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopBack.ResumeLayout(False)
        Me.pnlTopStub2.ResumeLayout(False)
        Me.pnlTopStub2.PerformLayout()
        Me.pnlMiddleBack.ResumeLayout(False)
        Me.pnlMiddleStub1.ResumeLayout(False)
        Me.pnlMiddleStub1.PerformLayout()
        Me.pnlBottomBack.ResumeLayout(False)
        Me.pnlBottomStub1.ResumeLayout(False)
        Me.pnlBottomStub1.PerformLayout()
        CType(Me.cboDimensions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDimensions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMICRSkew.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRightLeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUpDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMemo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCheckSettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCheckSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayeeUpperCase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayeeUpperCase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLowerSig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLowerSig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnShowStub, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCheck.ResumeLayout(False)
        Me.pnlCheck.PerformLayout()
        CType(Me.chkVoidAfter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVoidAfter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRATop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRALeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQBStock.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQBStock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStub, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStub.ResumeLayout(False)
        Me.pnlStub.PerformLayout()
        CType(Me.btnColumnsDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnColumnsUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTopDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTopUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLayout.ResumeLayout(False)
        Me.grpLayout.PerformLayout()
        CType(Me.nudLayoutLeftRight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLayoutUpDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
