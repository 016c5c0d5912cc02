<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOtherDeposits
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOtherDeposits))
        Me.pbClient = New System.Windows.Forms.PictureBox()
        Me.pnlCode = New System.Windows.Forms.Panel()
        Me.cboCodes = New SharedObjects.kwCombobox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlClient = New System.Windows.Forms.Panel()
        Me.cboClients = New SharedObjects.kwCombobox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDepositExit = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dpDate = New ControlsLib.BMDatePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboFrom = New ControlsLib.BMComboBox()
        Me.cboAccounts = New SharedObjects.kwCombobox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboMethods = New ControlsLib.BMComboBox()
        Me.lblCheckNum = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCheckNum = New ControlsLib.DJTextBox()
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.txtMemo = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboBanks = New SharedObjects.kwCombobox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkAllAccountTypes = New ControlsLib.TGCheckBox()
        Me.btnDepositNew = New ControlsLib.DJButton()
        Me.cboCostCenters = New SharedObjects.kwCombobox()
        Me.Label9 = New System.Windows.Forms.Label()
        CType(Me.pbClient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCode.SuspendLayout()
        CType(Me.cboCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClient.SuspendLayout()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDepositExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMethods.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBanks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllAccountTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllAccountTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDepositNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbClient
        '
        Me.pbClient.BackgroundImage = CType(resources.GetObject("pbClient.BackgroundImage"), System.Drawing.Image)
        Me.pbClient.Location = New System.Drawing.Point(40, 6)
        Me.pbClient.Name = "pbClient"
        Me.pbClient.Size = New System.Drawing.Size(16, 16)
        Me.pbClient.TabIndex = 70
        Me.pbClient.TabStop = False
        '
        'pnlCode
        '
        Me.pnlCode.BackColor = System.Drawing.Color.Transparent
        Me.pnlCode.Controls.Add(Me.cboCodes)
        Me.pnlCode.Controls.Add(Me.Label15)
        Me.pnlCode.Location = New System.Drawing.Point(280, 7)
        Me.pnlCode.Name = "pnlCode"
        Me.pnlCode.Size = New System.Drawing.Size(83, 40)
        Me.pnlCode.TabIndex = 69
        '
        'cboCodes
        '
        Me.cboCodes.AutoCompleteCustomSource = CType(resources.GetObject("cboCodes.AutoCompleteCustomSource"), Object)
        Me.cboCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCodes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCodes.DropDownWidth = 0
        Me.cboCodes.DroppedDown = False
        Me.cboCodes.FormattingEnabled = False
        Me.cboCodes.Location = New System.Drawing.Point(3, 16)
        Me.cboCodes.MaxDropDownItems = 7
        Me.cboCodes.MustMatch = True
        Me.cboCodes.Name = "cboCodes"
        Me.cboCodes.Properties.Sorted = True
        Me.cboCodes.Size = New System.Drawing.Size(77, 20)
        Me.cboCodes.Sorted = True
        Me.cboCodes.TabIndex = 1
        Me.cboCodes.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(0, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "Code:"
        '
        'pnlClient
        '
        Me.pnlClient.BackColor = System.Drawing.Color.Transparent
        Me.pnlClient.Controls.Add(Me.cboClients)
        Me.pnlClient.Controls.Add(Me.Label1)
        Me.pnlClient.Location = New System.Drawing.Point(4, 7)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(277, 40)
        Me.pnlClient.TabIndex = 68
        '
        'cboClients
        '
        Me.cboClients.AutoCompleteCustomSource = CType(resources.GetObject("cboClients.AutoCompleteCustomSource"), Object)
        Me.cboClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboClients.DropDownWidth = 0
        Me.cboClients.DroppedDown = False
        Me.cboClients.FormattingEnabled = False
        Me.cboClients.Location = New System.Drawing.Point(3, 16)
        Me.cboClients.MaxDropDownItems = 7
        Me.cboClients.MustMatch = True
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.Sorted = True
        Me.cboClients.Size = New System.Drawing.Size(272, 20)
        Me.cboClients.Sorted = True
        Me.cboClients.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Client:"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Webcontrol_ConnectionsZone.bmp")
        '
        'btnDepositExit
        '
        Me.btnDepositExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDepositExit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepositExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDepositExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepositExit.ImageIndex = 3
        Me.btnDepositExit.ImageKey = ""
        Me.btnDepositExit.ImageList = Me.ImageList1
        Me.btnDepositExit.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnDepositExit.Location = New System.Drawing.Point(307, 280)
        Me.btnDepositExit.Name = "btnDepositExit"
        Me.btnDepositExit.Size = New System.Drawing.Size(112, 27)
        Me.btnDepositExit.TabIndex = 71
        Me.btnDepositExit.Text = " Deposit && Exit"
        Me.btnDepositExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepositExit.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepositExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDepositExit.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(9, "dollar_sign.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(425, 280)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 72
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(392, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Date:"
        '
        'dpDate
        '
        Me.dpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpDate.Checked = False
        Me.dpDate.CustomFormat = "d"
        Me.dpDate.DisplayWhenDisabled = False
        Me.dpDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpDate.Format = Nothing
        Me.dpDate.Location = New System.Drawing.Point(395, 23)
        Me.dpDate.Name = "dpDate"
        '
        '
        '
        Me.dpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpDate.Properties.NullText = " "
        Me.dpDate.ShowCheckBox = False
        Me.dpDate.Size = New System.Drawing.Size(100, 20)
        Me.dpDate.TabIndex = 3
        Me.dpDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(4, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "Received From:"
        '
        'cboFrom
        '
        Me.cboFrom.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboFrom.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFrom.DropDownWidth = 0
        Me.cboFrom.DroppedDown = False
        Me.cboFrom.FormattingEnabled = False
        Me.cboFrom.Location = New System.Drawing.Point(7, 79)
        Me.cboFrom.MaxDropDownItems = 7
        Me.cboFrom.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.cboFrom.Name = "cboFrom"
        Me.cboFrom.Properties.Sorted = True
        Me.cboFrom.Size = New System.Drawing.Size(173, 20)
        Me.cboFrom.Sorted = True
        Me.cboFrom.TabIndex = 4
        '
        'cboAccounts
        '
        Me.cboAccounts.AutoCompleteCustomSource = CType(resources.GetObject("cboAccounts.AutoCompleteCustomSource"), Object)
        Me.cboAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboAccounts.DropDownWidth = 0
        Me.cboAccounts.DroppedDown = False
        Me.cboAccounts.FormattingEnabled = False
        Me.cboAccounts.Location = New System.Drawing.Point(7, 184)
        Me.cboAccounts.MaxDropDownItems = 7
        Me.cboAccounts.MustMatch = True
        Me.cboAccounts.Name = "cboAccounts"
        Me.cboAccounts.Properties.Sorted = True
        Me.cboAccounts.Size = New System.Drawing.Size(295, 20)
        Me.cboAccounts.Sorted = True
        Me.cboAccounts.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(4, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 77
        Me.Label4.Text = "GL Account:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(186, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 13)
        Me.Label5.TabIndex = 79
        Me.Label5.Text = "Payment Method:"
        '
        'cboMethods
        '
        Me.cboMethods.AutoCompleteCustomSource = CType(resources.GetObject("cboMethods.AutoCompleteCustomSource"), Object)
        Me.cboMethods.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMethods.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboMethods.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboMethods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMethods.DropDownWidth = 0
        Me.cboMethods.DroppedDown = False
        Me.cboMethods.FormattingEnabled = False
        Me.cboMethods.Items.Add("Check")
        Me.cboMethods.Items.Add("Cash")
        Me.cboMethods.Items.Add("Credit Card")
        Me.cboMethods.Items.Add("Online")
        Me.cboMethods.Items.Add("EFT")
        Me.cboMethods.Location = New System.Drawing.Point(189, 79)
        Me.cboMethods.MaxDropDownItems = 7
        Me.cboMethods.Name = "cboMethods"
        Me.cboMethods.Size = New System.Drawing.Size(98, 20)
        Me.cboMethods.Sorted = False
        Me.cboMethods.TabIndex = 5
        '
        'lblCheckNum
        '
        Me.lblCheckNum.AutoSize = True
        Me.lblCheckNum.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckNum.Location = New System.Drawing.Point(293, 63)
        Me.lblCheckNum.Name = "lblCheckNum"
        Me.lblCheckNum.Size = New System.Drawing.Size(51, 13)
        Me.lblCheckNum.TabIndex = 81
        Me.lblCheckNum.Text = "Check #:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(392, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 82
        Me.Label7.Text = "Amount:"
        '
        'txtCheckNum
        '
        Me.txtCheckNum.AcceptsReturn = False
        Me.txtCheckNum.AutoCompleteCustomSource = Nothing
        Me.txtCheckNum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCheckNum.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCheckNum.Location = New System.Drawing.Point(296, 80)
        Me.txtCheckNum.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCheckNum.Name = "txtCheckNum"
        Me.txtCheckNum.PasswordChar = ""
        Me.txtCheckNum.ShortCutsEnabled = False
        Me.txtCheckNum.Size = New System.Drawing.Size(91, 20)
        Me.txtCheckNum.TabIndex = 6
        Me.txtCheckNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = False
        Me.txtAmount.AutoCompleteCustomSource = Nothing
        Me.txtAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAmount.Location = New System.Drawing.Point(395, 80)
        Me.txtAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.PasswordChar = ""
        Me.txtAmount.ShortCutsEnabled = False
        Me.txtAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtAmount.TabIndex = 7
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtMemo
        '
        Me.txtMemo.AcceptsReturn = False
        Me.txtMemo.AutoCompleteCustomSource = Nothing
        Me.txtMemo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMemo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMemo.Location = New System.Drawing.Point(7, 131)
        Me.txtMemo.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.PasswordChar = ""
        Me.txtMemo.ShortCutsEnabled = False
        Me.txtMemo.Size = New System.Drawing.Size(488, 20)
        Me.txtMemo.TabIndex = 8
        Me.txtMemo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(4, 115)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "Memo:"
        '
        'cboBanks
        '
        Me.cboBanks.AutoCompleteCustomSource = CType(resources.GetObject("cboBanks.AutoCompleteCustomSource"), Object)
        Me.cboBanks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBanks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboBanks.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboBanks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboBanks.DropDownWidth = 0
        Me.cboBanks.DroppedDown = False
        Me.cboBanks.FormattingEnabled = False
        Me.cboBanks.Location = New System.Drawing.Point(7, 236)
        Me.cboBanks.MaxDropDownItems = 7
        Me.cboBanks.MustMatch = True
        Me.cboBanks.Name = "cboBanks"
        Me.cboBanks.Properties.Sorted = True
        Me.cboBanks.Size = New System.Drawing.Size(295, 20)
        Me.cboBanks.Sorted = True
        Me.cboBanks.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 220)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(146, 13)
        Me.Label6.TabIndex = 87
        Me.Label6.Text = "Deposit Into (Bank Account):"
        '
        'chkAllAccountTypes
        '
        Me.chkAllAccountTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllAccountTypes.AutoCheck = False
        Me.chkAllAccountTypes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllAccountTypes.Location = New System.Drawing.Point(163, 167)
        Me.chkAllAccountTypes.Name = "chkAllAccountTypes"
        Me.chkAllAccountTypes.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllAccountTypes.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllAccountTypes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllAccountTypes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAllAccountTypes.Properties.AutoHeight = False
        Me.chkAllAccountTypes.Properties.Caption = "Display All GL Accounts"
        Me.chkAllAccountTypes.Size = New System.Drawing.Size(139, 17)
        Me.chkAllAccountTypes.TabIndex = 9
        Me.chkAllAccountTypes.TabStop = False
        Me.chkAllAccountTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllAccountTypes.UseVisualStyleBackColor = False
        '
        'btnDepositNew
        '
        Me.btnDepositNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDepositNew.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepositNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDepositNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepositNew.ImageIndex = 3
        Me.btnDepositNew.ImageKey = ""
        Me.btnDepositNew.ImageList = Me.ImageList1
        Me.btnDepositNew.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnDepositNew.Location = New System.Drawing.Point(189, 280)
        Me.btnDepositNew.Name = "btnDepositNew"
        Me.btnDepositNew.Size = New System.Drawing.Size(112, 27)
        Me.btnDepositNew.TabIndex = 70
        Me.btnDepositNew.Text = " Deposit && New"
        Me.btnDepositNew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepositNew.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDepositNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDepositNew.UseVisualStyleBackColor = False
        '
        'cboCostCenters
        '
        Me.cboCostCenters.AutoCompleteCustomSource = CType(resources.GetObject("cboCostCenters.AutoCompleteCustomSource"), Object)
        Me.cboCostCenters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCostCenters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCostCenters.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCostCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCostCenters.DropDownWidth = 0
        Me.cboCostCenters.DroppedDown = False
        Me.cboCostCenters.FormattingEnabled = False
        Me.cboCostCenters.Location = New System.Drawing.Point(311, 184)
        Me.cboCostCenters.MaxDropDownItems = 7
        Me.cboCostCenters.MustMatch = True
        Me.cboCostCenters.Name = "cboCostCenters"
        Me.cboCostCenters.Properties.Sorted = True
        Me.cboCostCenters.Size = New System.Drawing.Size(184, 20)
        Me.cboCostCenters.Sorted = True
        Me.cboCostCenters.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(308, 168)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 90
        Me.Label9.Text = "Cost Center:"
        '
        'frmOtherDeposits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 310)
        Me.Controls.Add(Me.cboCostCenters)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btnDepositNew)
        Me.Controls.Add(Me.cboBanks)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtMemo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.txtCheckNum)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblCheckNum)
        Me.Controls.Add(Me.cboMethods)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboAccounts)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboFrom)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dpDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnDepositExit)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pbClient)
        Me.Controls.Add(Me.pnlCode)
        Me.Controls.Add(Me.pnlClient)
        Me.Controls.Add(Me.chkAllAccountTypes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOtherDeposits"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Other Deposit"
        CType(Me.pbClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCode.ResumeLayout(False)
        Me.pnlCode.PerformLayout()
        CType(Me.cboCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClient.ResumeLayout(False)
        Me.pnlClient.PerformLayout()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDepositExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMethods.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMethods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBanks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllAccountTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllAccountTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDepositNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pbClient As PictureBox
    Friend WithEvents pnlCode As Panel
    Friend WithEvents cboCodes As SharedObjects.kwCombobox
    Friend WithEvents Label15 As Label
    Friend WithEvents pnlClient As Panel
    Friend WithEvents cboClients As SharedObjects.kwCombobox
    Friend WithEvents Label1 As Label
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents btnDepositExit As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dpDate As ControlsLib.BMDatePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboFrom As ControlsLib.BMComboBox
    Friend WithEvents cboAccounts As SharedObjects.kwCombobox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboMethods As ControlsLib.BMComboBox
    Friend WithEvents lblCheckNum As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCheckNum As ControlsLib.DJTextBox
    Friend WithEvents txtAmount As ControlsLib.DJTextBox
    Friend WithEvents txtMemo As ControlsLib.DJTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboBanks As SharedObjects.kwCombobox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkAllAccountTypes As ControlsLib.TGCheckBox
    Friend WithEvents btnDepositNew As ControlsLib.DJButton
    Friend WithEvents cboCostCenters As SharedObjects.kwCombobox
    Friend WithEvents Label9 As Label
End Class
