<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBillingPreviewConfiguration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBillingPreviewConfiguration))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDown = New ControlsLib.DJButton()
        Me.nudFont = New ControlsLib.DJNumericUpDown()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnUp = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSaveExit = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lstFields = New ControlsLib.TGListBox()
        Me.chkClientName = New ControlsLib.TGCheckBox()
        Me.chkClientCode = New ControlsLib.TGCheckBox()
        Me.chkAccountNum = New ControlsLib.TGCheckBox()
        Me.chkOwner = New ControlsLib.TGCheckBox()
        Me.chkAddress = New ControlsLib.TGCheckBox()
        Me.chkCostCenter = New ControlsLib.TGCheckBox()
        Me.chkRefNum = New ControlsLib.TGCheckBox()
        Me.chkACH = New ControlsLib.TGCheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkUnitNumber = New ControlsLib.TGCheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkGroupCode = New ControlsLib.TGCheckBox()
        Me.chkGroupName = New ControlsLib.TGCheckBox()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFont, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAccountNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAccountNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCostCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCostCenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRefNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRefNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkUnitNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnitNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.chkGroupCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        ' 
        ' Label2
        ' 
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 370)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Font Size:"
        ' 
        ' btnDown
        ' 
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(337, 51)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 62
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        ' 
        ' nudFont
        ' 
        Me.nudFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nudFont.DecimalPlaces = 0
        Me.nudFont.EditValue = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudFont.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFont.Location = New System.Drawing.Point(64, 366)
        Me.nudFont.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFont.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudFont.Name = "nudFont"
        Me.nudFont.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFont.Properties.MinValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudFont.Size = New System.Drawing.Size(44, 20)
        Me.nudFont.TabIndex = 64
        Me.nudFont.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudFont.ThousandsSeparator = ","
        ' 
        ' ImageList1
        ' 
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        ' 
        ' btnUp
        ' 
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(337, 22)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 61
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(161, 13)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "Data Entry Fields Display Order:"
        ' 
        ' btnSaveExit
        ' 
        Me.btnSaveExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveExit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.ImageKey = ""
        Me.btnSaveExit.ImageOptions.ImageIndex = 0
        Me.btnSaveExit.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveExit.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveExit.Location = New System.Drawing.Point(206, 363)
        Me.btnSaveExit.Name = "btnSaveExit"
        Me.btnSaveExit.Size = New System.Drawing.Size(74, 27)
        Me.btnSaveExit.TabIndex = 57
        Me.btnSaveExit.Text = " Save"
        Me.btnSaveExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveExit.UseVisualStyleBackColor = False
        ' 
        ' btnCancel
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
        Me.btnCancel.Location = New System.Drawing.Point(286, 363)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 58
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        ' 
        ' lstFields
        ' 
        Me.lstFields.FormattingEnabled = False
        Me.lstFields.Location = New System.Drawing.Point(7, 22)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(324, 121)
        Me.lstFields.Sorted = False
        Me.lstFields.TabIndex = 65
        ' 
        ' chkClientName
        ' 
        Me.chkClientName.AutoCheck = False
        Me.chkClientName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientName.EditValue = True
        Me.chkClientName.Location = New System.Drawing.Point(7, 5)
        Me.chkClientName.Name = "chkClientName"
        Me.chkClientName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientName.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClientName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkClientName.Properties.AutoHeight = False
        Me.chkClientName.Properties.Caption = "Client Name"
        Me.chkClientName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientName.Size = New System.Drawing.Size(88, 17)
        Me.chkClientName.TabIndex = 66
        Me.chkClientName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientName.UseVisualStyleBackColor = False
        ' 
        ' chkClientCode
        ' 
        Me.chkClientCode.AutoCheck = False
        Me.chkClientCode.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientCode.EditValue = True
        Me.chkClientCode.Location = New System.Drawing.Point(7, 28)
        Me.chkClientCode.Name = "chkClientCode"
        Me.chkClientCode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientCode.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientCode.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClientCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkClientCode.Properties.AutoHeight = False
        Me.chkClientCode.Properties.Caption = "Client Code"
        Me.chkClientCode.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientCode.Size = New System.Drawing.Size(86, 17)
        Me.chkClientCode.TabIndex = 67
        Me.chkClientCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientCode.UseVisualStyleBackColor = False
        ' 
        ' chkAccountNum
        ' 
        Me.chkAccountNum.AutoCheck = False
        Me.chkAccountNum.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAccountNum.EditValue = True
        Me.chkAccountNum.Location = New System.Drawing.Point(7, 5)
        Me.chkAccountNum.Name = "chkAccountNum"
        Me.chkAccountNum.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAccountNum.Properties.Appearance.Options.UseBackColor = True
        Me.chkAccountNum.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAccountNum.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAccountNum.Properties.AutoHeight = False
        Me.chkAccountNum.Properties.Caption = "Account #"
        Me.chkAccountNum.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAccountNum.Size = New System.Drawing.Size(78, 17)
        Me.chkAccountNum.TabIndex = 68
        Me.chkAccountNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAccountNum.UseVisualStyleBackColor = False
        ' 
        ' chkOwner
        ' 
        Me.chkOwner.AutoCheck = False
        Me.chkOwner.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwner.EditValue = True
        Me.chkOwner.Location = New System.Drawing.Point(7, 28)
        Me.chkOwner.Name = "chkOwner"
        Me.chkOwner.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOwner.Properties.Appearance.Options.UseBackColor = True
        Me.chkOwner.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOwner.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOwner.Properties.AutoHeight = False
        Me.chkOwner.Properties.Caption = "Owner"
        Me.chkOwner.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwner.Size = New System.Drawing.Size(61, 17)
        Me.chkOwner.TabIndex = 69
        Me.chkOwner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwner.UseVisualStyleBackColor = False
        ' 
        ' chkAddress
        ' 
        Me.chkAddress.AutoCheck = False
        Me.chkAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAddress.EditValue = True
        Me.chkAddress.Location = New System.Drawing.Point(7, 50)
        Me.chkAddress.Name = "chkAddress"
        Me.chkAddress.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAddress.Properties.Appearance.Options.UseBackColor = True
        Me.chkAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAddress.Properties.AutoHeight = False
        Me.chkAddress.Properties.Caption = "Address"
        Me.chkAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAddress.Size = New System.Drawing.Size(67, 17)
        Me.chkAddress.TabIndex = 70
        Me.chkAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAddress.UseVisualStyleBackColor = False
        ' 
        ' chkCostCenter
        ' 
        Me.chkCostCenter.AutoCheck = False
        Me.chkCostCenter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCostCenter.EditValue = True
        Me.chkCostCenter.Location = New System.Drawing.Point(178, 156)
        Me.chkCostCenter.Name = "chkCostCenter"
        Me.chkCostCenter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCostCenter.Properties.Appearance.Options.UseBackColor = True
        Me.chkCostCenter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCostCenter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCostCenter.Properties.AutoHeight = False
        Me.chkCostCenter.Properties.Caption = "Cost Center"
        Me.chkCostCenter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCostCenter.Size = New System.Drawing.Size(86, 17)
        Me.chkCostCenter.TabIndex = 71
        Me.chkCostCenter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCostCenter.UseVisualStyleBackColor = False
        ' 
        ' chkRefNum
        ' 
        Me.chkRefNum.AutoCheck = False
        Me.chkRefNum.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRefNum.EditValue = True
        Me.chkRefNum.Location = New System.Drawing.Point(178, 179)
        Me.chkRefNum.Name = "chkRefNum"
        Me.chkRefNum.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRefNum.Properties.Appearance.Options.UseBackColor = True
        Me.chkRefNum.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRefNum.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRefNum.Properties.AutoHeight = False
        Me.chkRefNum.Properties.Caption = "Ref #"
        Me.chkRefNum.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRefNum.Size = New System.Drawing.Size(53, 17)
        Me.chkRefNum.TabIndex = 72
        Me.chkRefNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRefNum.UseVisualStyleBackColor = False
        ' 
        ' chkACH
        ' 
        Me.chkACH.AutoCheck = False
        Me.chkACH.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.EditValue = True
        Me.chkACH.Location = New System.Drawing.Point(178, 202)
        Me.chkACH.Name = "chkACH"
        Me.chkACH.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkACH.Properties.Appearance.Options.UseBackColor = True
        Me.chkACH.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACH.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkACH.Properties.AutoHeight = False
        Me.chkACH.Properties.Caption = "ACH"
        Me.chkACH.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACH.Size = New System.Drawing.Size(48, 17)
        Me.chkACH.TabIndex = 73
        Me.chkACH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.UseVisualStyleBackColor = False
        ' 
        ' Panel1
        ' 
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkUnitNumber)
        Me.Panel1.Controls.Add(Me.chkOwner)
        Me.Panel1.Controls.Add(Me.chkAccountNum)
        Me.Panel1.Controls.Add(Me.chkAddress)
        Me.Panel1.Location = New System.Drawing.Point(4, 263)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(168, 93)
        Me.Panel1.TabIndex = 74
        ' 
        ' chkUnitNumber
        ' 
        Me.chkUnitNumber.AutoCheck = False
        Me.chkUnitNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnitNumber.EditValue = True
        Me.chkUnitNumber.Location = New System.Drawing.Point(7, 71)
        Me.chkUnitNumber.Name = "chkUnitNumber"
        Me.chkUnitNumber.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUnitNumber.Properties.Appearance.Options.UseBackColor = True
        Me.chkUnitNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUnitNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUnitNumber.Properties.AutoHeight = False
        Me.chkUnitNumber.Properties.Caption = "Unit Number"
        Me.chkUnitNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnitNumber.Size = New System.Drawing.Size(92, 17)
        Me.chkUnitNumber.TabIndex = 71
        Me.chkUnitNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnitNumber.UseVisualStyleBackColor = False
        ' 
        ' Panel2
        ' 
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkClientCode)
        Me.Panel2.Controls.Add(Me.chkClientName)
        Me.Panel2.Location = New System.Drawing.Point(4, 151)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(168, 50)
        Me.Panel2.TabIndex = 75
        ' 
        ' Panel3
        ' 
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkGroupCode)
        Me.Panel3.Controls.Add(Me.chkGroupName)
        Me.Panel3.Location = New System.Drawing.Point(4, 207)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(168, 50)
        Me.Panel3.TabIndex = 76
        ' 
        ' chkGroupCode
        ' 
        Me.chkGroupCode.AutoCheck = False
        Me.chkGroupCode.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupCode.Location = New System.Drawing.Point(7, 28)
        Me.chkGroupCode.Name = "chkGroupCode"
        Me.chkGroupCode.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupCode.Properties.Appearance.Options.UseBackColor = True
        Me.chkGroupCode.Properties.Appearance.Options.UseTextOptions = True
        Me.chkGroupCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkGroupCode.Properties.AutoHeight = False
        Me.chkGroupCode.Properties.Caption = "Group Code"
        Me.chkGroupCode.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkGroupCode.Size = New System.Drawing.Size(89, 17)
        Me.chkGroupCode.TabIndex = 67
        Me.chkGroupCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupCode.UseVisualStyleBackColor = False
        ' 
        ' chkGroupName
        ' 
        Me.chkGroupName.AutoCheck = False
        Me.chkGroupName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupName.Location = New System.Drawing.Point(7, 5)
        Me.chkGroupName.Name = "chkGroupName"
        Me.chkGroupName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupName.Properties.Appearance.Options.UseBackColor = True
        Me.chkGroupName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkGroupName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkGroupName.Properties.AutoHeight = False
        Me.chkGroupName.Properties.Caption = "Group Name"
        Me.chkGroupName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkGroupName.Size = New System.Drawing.Size(91, 17)
        Me.chkGroupName.TabIndex = 66
        Me.chkGroupName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupName.UseVisualStyleBackColor = False
        ' 
        ' frmBillingPreviewConfiguration
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(364, 396)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.chkACH)
        Me.Controls.Add(Me.chkRefNum)
        Me.Controls.Add(Me.chkCostCenter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.nudFont)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSaveExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBillingPreviewConfiguration"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Billing Entry/Preview Configuration"
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFont, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAccountNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAccountNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCostCenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCostCenter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRefNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRefNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.chkUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnitNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.chkGroupCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label2 As Label
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents nudFont As ControlsLib.DJNumericUpDown
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSaveExit As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents lstFields As ControlsLib.TGListBox
    Friend WithEvents chkClientName As ControlsLib.TGCheckBox
    Friend WithEvents chkClientCode As ControlsLib.TGCheckBox
    Friend WithEvents chkAccountNum As ControlsLib.TGCheckBox
    Friend WithEvents chkOwner As ControlsLib.TGCheckBox
    Friend WithEvents chkAddress As ControlsLib.TGCheckBox
    Friend WithEvents chkCostCenter As ControlsLib.TGCheckBox
    Friend WithEvents chkRefNum As ControlsLib.TGCheckBox
    Friend WithEvents chkACH As ControlsLib.TGCheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents chkGroupCode As ControlsLib.TGCheckBox
    Friend WithEvents chkGroupName As ControlsLib.TGCheckBox
    Friend WithEvents chkUnitNumber As ControlsLib.TGCheckBox
End Class
