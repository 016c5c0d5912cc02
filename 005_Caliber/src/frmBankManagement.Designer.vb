Partial Class frmBankManagement
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBankManagement))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDepositRouting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpAddress = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAddress1 = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAddress2 = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCity = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtState = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtZip = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCountry = New ControlsLib.DJTextBox()
        Me.tpRoutingNum = New DevExpress.XtraTab.XtraTabPage()
        Me.txtAlternateRtNumber = New ControlsLib.DJTextBox()
        Me.txtDepositRoutingNumber = New ControlsLib.DJTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtBranchID = New ControlsLib.DJTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFractional = New ControlsLib.DJTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCheckingRoutingNumber = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkAlternate = New ControlsLib.TGCheckBox()
        Me.tpContact = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFax = New ControlsLib.DJTextBox()
        Me.txtContact = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtMobilePhone = New ControlsLib.DJTextBox()
        Me.txtOfficePhone = New ControlsLib.DJTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tpCoupon = New DevExpress.XtraTab.XtraTabPage()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmbScanLine = New ControlsLib.BMComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmbCoupon = New ControlsLib.BMComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtRemitCountry = New ControlsLib.DJTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtRemitAddr1 = New ControlsLib.DJTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtRemitAddr2 = New ControlsLib.DJTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtRemitCity = New ControlsLib.DJTextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtRemitState = New ControlsLib.DJTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtRemitZip = New ControlsLib.DJTextBox()
        Me.tpLockbox = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlTruist = New System.Windows.Forms.Panel()
        Me.btnTruist = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlAdvancedPartner = New System.Windows.Forms.Panel()
        Me.lblIntegrationPartnerName = New System.Windows.Forms.Label()
        Me.btnAdvancedPartnerSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlCAB = New System.Windows.Forms.Panel()
        Me.btnGenerateAccountIDReport = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCabSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlELMENIA = New System.Windows.Forms.Panel()
        Me.btnELMENIASettings = New DevExpress.XtraEditors.SimpleButton()
        Me.btnChangePartner = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlQUAVENO = New System.Windows.Forms.Panel()
        Me.btnQUAVENO = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLoadQUAVENOData = New DevExpress.XtraEditors.SimpleButton()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkCheckAltIntegration = New ControlsLib.TGCheckBox()
        Me.cboAdvancedIntegration = New ControlsLib.BMComboBox()
        Me.chkNoPositivePay = New ControlsLib.TGCheckBox()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.cmbPositivePayOutput = New ControlsLib.BMComboBox()
        Me.chkRemoveTAcctExtension = New ControlsLib.TGCheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbLockbox = New ControlsLib.BMComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pbNachaWebHeader = New System.Windows.Forms.PictureBox()
        Me.chkUseNachaWebHeader = New ControlsLib.TGCheckBox()
        Me.btnNOnStandardACH = New ControlsLib.DJButton()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmbACHICDCodes = New ControlsLib.BMComboBox()
        Me.chkUnbalanced = New ControlsLib.TGCheckBox()
        Me.btnPreNote = New ControlsLib.DJButton()
        Me.btnBuildNachaFile = New ControlsLib.DJButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnClearImport = New ControlsLib.DJButton()
        Me.btnConfigureLockboxImport = New ControlsLib.DJButton()
        Me.btnOutputLockboxVerification = New ControlsLib.DJButton()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.pnlUnion = New System.Windows.Forms.Panel()
        Me.btnUnion = New DevExpress.XtraEditors.SimpleButton()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmbBankingFormats = New ControlsLib.BMComboBox()
        Me.txtMgmtCoID = New ControlsLib.DJTextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtBranch = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tpAddress.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRoutingNum.SuspendLayout()
        CType(Me.txtAlternateRtNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDepositRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBranchID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFractional.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckingRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlternate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlternate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpContact.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobilePhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficePhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCoupon.SuspendLayout()
        CType(Me.cmbScanLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbScanLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCoupon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCoupon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtRemitCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitAddr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitAddr2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpLockbox.SuspendLayout()
        Me.pnlTruist.SuspendLayout()
        Me.pnlAdvancedPartner.SuspendLayout()
        Me.pnlCAB.SuspendLayout()
        Me.pnlELMENIA.SuspendLayout()
        Me.pnlQUAVENO.SuspendLayout()
        CType(Me.chkCheckAltIntegration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAltIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAdvancedIntegration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAdvancedIntegration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoPositivePay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoPositivePay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPositivePayOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPositivePayOutput.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveTAcctExtension, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemoveTAcctExtension.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLockbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLockbox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pbNachaWebHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseNachaWebHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseNachaWebHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNOnStandardACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbACHICDCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbACHICDCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnbalanced, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnbalanced.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPreNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBuildNachaFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.btnClearImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnConfigureLockboxImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOutputLockboxVerification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUnion.SuspendLayout()
        CType(Me.cmbBankingFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBankingFormats.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMgmtCoID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBranch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.colDepositRouting, Me.Column3, Me.Column9})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(0, 28)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(325, 582)
        Me.dgMain.TabIndex = 5
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 58
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column2.HeaderText = "Checking Routing #"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 104
        '
        'colDepositRouting
        '
        Me.colDepositRouting.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDepositRouting.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDepositRouting.HeaderText = "Deposit Routing #"
        Me.colDepositRouting.Name = "colDepositRouting"
        Me.colDepositRouting.ReadOnly = True
        Me.colDepositRouting.Width = 98
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column3.HeaderText = "Address"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 70
        '
        'Column9
        '
        Me.Column9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column9.HeaderText = ""
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgMain)
        Me.SplitContainer1.Panel1.Controls.Add(Me.StandaloneBarDockControl1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlMain)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1020, 610)
        Me.SplitContainer1.SplitterDistance = 325
        Me.SplitContainer1.TabIndex = 6
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(325, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNew, Me.tsbDelete})
        Me.BarManager1.MaxItemId = 2
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "Tools"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New Bank"
        Me.tsbNew.Id = 0
        Me.tsbNew.ImageOptions.Image = CType(resources.GetObject("tsbNew.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbNew.ImageOptions.LargeImage = CType(resources.GetObject("tsbNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Bank"
        Me.tsbDelete.Id = 1
        Me.tsbDelete.ImageOptions.Image = CType(resources.GetObject("tsbDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsbDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1020, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 610)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1020, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 610)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1020, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 610)
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.SystemColors.Control
        Me.pnlMain.Controls.Add(Me.XtraTabControl1)
        Me.pnlMain.Controls.Add(Me.Label32)
        Me.pnlMain.Controls.Add(Me.cmbBankingFormats)
        Me.pnlMain.Controls.Add(Me.txtMgmtCoID)
        Me.pnlMain.Controls.Add(Me.Label25)
        Me.pnlMain.Controls.Add(Me.txtBranch)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Controls.Add(Me.txtName)
        Me.pnlMain.Controls.Add(Me.Label13)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(691, 572)
        Me.pnlMain.TabIndex = 27
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.XtraTabControl1.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[True]
        Me.XtraTabControl1.HeaderButtons = DevExpress.XtraTab.TabButtons.None
        Me.XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 98)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tpAddress
        Me.XtraTabControl1.Size = New System.Drawing.Size(691, 474)
        Me.XtraTabControl1.TabIndex = 7
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpAddress, Me.tpRoutingNum, Me.tpContact, Me.tpCoupon, Me.tpLockbox})
        '
        'tpAddress
        '
        Me.tpAddress.Controls.Add(Me.Panel2)
        Me.tpAddress.Name = "tpAddress"
        Me.tpAddress.Size = New System.Drawing.Size(685, 446)
        Me.tpAddress.Text = "Address"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.txtAddress1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.txtAddress2)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.txtCity)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.txtState)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.txtZip)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtCountry)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(685, 446)
        Me.Panel2.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Address 1:"
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = False
        Me.txtAddress1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress1.AutoCompleteCustomSource = Nothing
        Me.txtAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress1.Location = New System.Drawing.Point(95, 6)
        Me.txtAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.PasswordChar = ""
        Me.txtAddress1.ShortCutsEnabled = False
        Me.txtAddress1.Size = New System.Drawing.Size(577, 20)
        Me.txtAddress1.TabIndex = 3
        Me.txtAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Address 2:"
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = False
        Me.txtAddress2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress2.AutoCompleteCustomSource = Nothing
        Me.txtAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress2.Location = New System.Drawing.Point(95, 34)
        Me.txtAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.PasswordChar = ""
        Me.txtAddress2.ShortCutsEnabled = False
        Me.txtAddress2.Size = New System.Drawing.Size(577, 20)
        Me.txtAddress2.TabIndex = 4
        Me.txtAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "City:"
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = False
        Me.txtCity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCity.AutoCompleteCustomSource = Nothing
        Me.txtCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCity.Location = New System.Drawing.Point(95, 62)
        Me.txtCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = ""
        Me.txtCity.ShortCutsEnabled = False
        Me.txtCity.Size = New System.Drawing.Size(577, 20)
        Me.txtCity.TabIndex = 5
        Me.txtCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "State/Province:"
        '
        'txtState
        '
        Me.txtState.AcceptsReturn = False
        Me.txtState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtState.AutoCompleteCustomSource = Nothing
        Me.txtState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtState.Location = New System.Drawing.Point(95, 90)
        Me.txtState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtState.Name = "txtState"
        Me.txtState.PasswordChar = ""
        Me.txtState.ShortCutsEnabled = False
        Me.txtState.Size = New System.Drawing.Size(440, 20)
        Me.txtState.TabIndex = 6
        Me.txtState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Zip Code:"
        '
        'txtZip
        '
        Me.txtZip.AcceptsReturn = False
        Me.txtZip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZip.AutoCompleteCustomSource = Nothing
        Me.txtZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtZip.Location = New System.Drawing.Point(95, 118)
        Me.txtZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZip.Name = "txtZip"
        Me.txtZip.PasswordChar = ""
        Me.txtZip.ShortCutsEnabled = False
        Me.txtZip.Size = New System.Drawing.Size(440, 20)
        Me.txtZip.TabIndex = 7
        Me.txtZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 149)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Country:"
        '
        'txtCountry
        '
        Me.txtCountry.AcceptsReturn = False
        Me.txtCountry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCountry.AutoCompleteCustomSource = Nothing
        Me.txtCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCountry.Location = New System.Drawing.Point(95, 146)
        Me.txtCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.PasswordChar = ""
        Me.txtCountry.ShortCutsEnabled = False
        Me.txtCountry.Size = New System.Drawing.Size(440, 20)
        Me.txtCountry.TabIndex = 8
        Me.txtCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'tpRoutingNum
        '
        Me.tpRoutingNum.Controls.Add(Me.txtAlternateRtNumber)
        Me.tpRoutingNum.Controls.Add(Me.txtDepositRoutingNumber)
        Me.tpRoutingNum.Controls.Add(Me.Label18)
        Me.tpRoutingNum.Controls.Add(Me.Label17)
        Me.tpRoutingNum.Controls.Add(Me.txtBranchID)
        Me.tpRoutingNum.Controls.Add(Me.Label16)
        Me.tpRoutingNum.Controls.Add(Me.Label15)
        Me.tpRoutingNum.Controls.Add(Me.txtFractional)
        Me.tpRoutingNum.Controls.Add(Me.Label14)
        Me.tpRoutingNum.Controls.Add(Me.txtCheckingRoutingNumber)
        Me.tpRoutingNum.Controls.Add(Me.Label8)
        Me.tpRoutingNum.Controls.Add(Me.chkAlternate)
        Me.tpRoutingNum.Name = "tpRoutingNum"
        Me.tpRoutingNum.Size = New System.Drawing.Size(685, 446)
        Me.tpRoutingNum.Text = "Routing Number"
        '
        'txtAlternateRtNumber
        '
        Me.txtAlternateRtNumber.AcceptsReturn = False
        Me.txtAlternateRtNumber.AutoCompleteCustomSource = Nothing
        Me.txtAlternateRtNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAlternateRtNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAlternateRtNumber.Enabled = False
        Me.txtAlternateRtNumber.Location = New System.Drawing.Point(26, 180)
        Me.txtAlternateRtNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAlternateRtNumber.Name = "txtAlternateRtNumber"
        Me.txtAlternateRtNumber.PasswordChar = ""
        Me.txtAlternateRtNumber.ShortCutsEnabled = False
        Me.txtAlternateRtNumber.Size = New System.Drawing.Size(132, 20)
        Me.txtAlternateRtNumber.TabIndex = 27
        Me.txtAlternateRtNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDepositRoutingNumber
        '
        Me.txtDepositRoutingNumber.AcceptsReturn = False
        Me.txtDepositRoutingNumber.AutoCompleteCustomSource = Nothing
        Me.txtDepositRoutingNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDepositRoutingNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDepositRoutingNumber.Location = New System.Drawing.Point(164, 25)
        Me.txtDepositRoutingNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDepositRoutingNumber.Name = "txtDepositRoutingNumber"
        Me.txtDepositRoutingNumber.PasswordChar = ""
        Me.txtDepositRoutingNumber.ShortCutsEnabled = False
        Me.txtDepositRoutingNumber.Size = New System.Drawing.Size(132, 20)
        Me.txtDepositRoutingNumber.TabIndex = 22
        Me.txtDepositRoutingNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(161, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(127, 13)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Deposit Routing Number:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(149, 79)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(87, 13)
        Me.Label17.TabIndex = 21
        Me.Label17.Text = "(e.g.  08209 AZ)"
        '
        'txtBranchID
        '
        Me.txtBranchID.AcceptsReturn = False
        Me.txtBranchID.AutoCompleteCustomSource = Nothing
        Me.txtBranchID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBranchID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBranchID.Location = New System.Drawing.Point(11, 76)
        Me.txtBranchID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBranchID.Name = "txtBranchID"
        Me.txtBranchID.PasswordChar = ""
        Me.txtBranchID.ShortCutsEnabled = False
        Me.txtBranchID.Size = New System.Drawing.Size(132, 20)
        Me.txtBranchID.TabIndex = 10
        Me.txtBranchID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(8, 60)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(135, 13)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "Location/Branch Identifier:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(149, 131)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(103, 13)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "(e.g.  91-515/1221)"
        '
        'txtFractional
        '
        Me.txtFractional.AcceptsReturn = False
        Me.txtFractional.AutoCompleteCustomSource = Nothing
        Me.txtFractional.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFractional.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFractional.Location = New System.Drawing.Point(11, 128)
        Me.txtFractional.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFractional.Name = "txtFractional"
        Me.txtFractional.PasswordChar = ""
        Me.txtFractional.ShortCutsEnabled = False
        Me.txtFractional.Size = New System.Drawing.Size(132, 20)
        Me.txtFractional.TabIndex = 11
        Me.txtFractional.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(8, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(135, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Fractional Routing Symbol:"
        '
        'txtCheckingRoutingNumber
        '
        Me.txtCheckingRoutingNumber.AcceptsReturn = False
        Me.txtCheckingRoutingNumber.AutoCompleteCustomSource = Nothing
        Me.txtCheckingRoutingNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCheckingRoutingNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCheckingRoutingNumber.Location = New System.Drawing.Point(11, 25)
        Me.txtCheckingRoutingNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCheckingRoutingNumber.Name = "txtCheckingRoutingNumber"
        Me.txtCheckingRoutingNumber.PasswordChar = ""
        Me.txtCheckingRoutingNumber.ShortCutsEnabled = False
        Me.txtCheckingRoutingNumber.Size = New System.Drawing.Size(132, 20)
        Me.txtCheckingRoutingNumber.TabIndex = 9
        Me.txtCheckingRoutingNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Check Routing Number:"
        '
        'chkAlternate
        '
        Me.chkAlternate.AutoCheck = False
        Me.chkAlternate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlternate.Location = New System.Drawing.Point(11, 161)
        Me.chkAlternate.Name = "chkAlternate"
        '
        'chkAlternate.Properties
        '
        Me.chkAlternate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAlternate.Properties.Appearance.Options.UseBackColor = True
        Me.chkAlternate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAlternate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlternate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAlternate.Properties.AutoHeight = False
        Me.chkAlternate.Properties.Caption = "Alternate Destination Routing Number (for ACH)"
        Me.chkAlternate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAlternate.Size = New System.Drawing.Size(257, 19)
        Me.chkAlternate.TabIndex = 28
        Me.chkAlternate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAlternate.UseVisualStyleBackColor = False
        '
        'tpContact
        '
        Me.tpContact.Controls.Add(Me.Panel3)
        Me.tpContact.Name = "tpContact"
        Me.tpContact.Size = New System.Drawing.Size(685, 446)
        Me.tpContact.Text = "Contact Info"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.txtFax)
        Me.Panel3.Controls.Add(Me.txtContact)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.txtMobilePhone)
        Me.Panel3.Controls.Add(Me.txtOfficePhone)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(685, 446)
        Me.Panel3.TabIndex = 23
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Contact Name:"
        '
        'txtFax
        '
        Me.txtFax.AcceptsReturn = False
        Me.txtFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFax.AutoCompleteCustomSource = Nothing
        Me.txtFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFax.Location = New System.Drawing.Point(95, 90)
        Me.txtFax.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFax.Name = "txtFax"
        Me.txtFax.PasswordChar = ""
        Me.txtFax.ShortCutsEnabled = False
        Me.txtFax.Size = New System.Drawing.Size(440, 20)
        Me.txtFax.TabIndex = 15
        Me.txtFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtContact
        '
        Me.txtContact.AcceptsReturn = False
        Me.txtContact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContact.AutoCompleteCustomSource = Nothing
        Me.txtContact.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtContact.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtContact.Location = New System.Drawing.Point(95, 6)
        Me.txtContact.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtContact.Name = "txtContact"
        Me.txtContact.PasswordChar = ""
        Me.txtContact.ShortCutsEnabled = False
        Me.txtContact.Size = New System.Drawing.Size(575, 20)
        Me.txtContact.TabIndex = 12
        Me.txtContact.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 93)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Fax:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(73, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Office Phone:"
        '
        'txtMobilePhone
        '
        Me.txtMobilePhone.AcceptsReturn = False
        Me.txtMobilePhone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMobilePhone.AutoCompleteCustomSource = Nothing
        Me.txtMobilePhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMobilePhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMobilePhone.Location = New System.Drawing.Point(95, 62)
        Me.txtMobilePhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMobilePhone.Name = "txtMobilePhone"
        Me.txtMobilePhone.PasswordChar = ""
        Me.txtMobilePhone.ShortCutsEnabled = False
        Me.txtMobilePhone.Size = New System.Drawing.Size(440, 20)
        Me.txtMobilePhone.TabIndex = 14
        Me.txtMobilePhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOfficePhone
        '
        Me.txtOfficePhone.AcceptsReturn = False
        Me.txtOfficePhone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOfficePhone.AutoCompleteCustomSource = Nothing
        Me.txtOfficePhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficePhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficePhone.Location = New System.Drawing.Point(95, 34)
        Me.txtOfficePhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficePhone.Name = "txtOfficePhone"
        Me.txtOfficePhone.PasswordChar = ""
        Me.txtOfficePhone.ShortCutsEnabled = False
        Me.txtOfficePhone.Size = New System.Drawing.Size(440, 20)
        Me.txtOfficePhone.TabIndex = 13
        Me.txtOfficePhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Mobile Phone:"
        '
        'tpCoupon
        '
        Me.tpCoupon.Controls.Add(Me.Label29)
        Me.tpCoupon.Controls.Add(Me.cmbScanLine)
        Me.tpCoupon.Controls.Add(Me.Label26)
        Me.tpCoupon.Controls.Add(Me.cmbCoupon)
        Me.tpCoupon.Controls.Add(Me.GroupBox3)
        Me.tpCoupon.Name = "tpCoupon"
        Me.tpCoupon.Size = New System.Drawing.Size(685, 446)
        Me.tpCoupon.Text = "Coupon Settings"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(12, 235)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(83, 13)
        Me.Label29.TabIndex = 30
        Me.Label29.Text = "Scan Line Type:"
        '
        'cmbScanLine
        '
        Me.cmbScanLine.AutoCompleteCustomSource = CType(resources.GetObject("cmbScanLine.AutoCompleteCustomSource"), Object)
        Me.cmbScanLine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbScanLine.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbScanLine.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbScanLine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScanLine.DropDownWidth = 0
        Me.cmbScanLine.DroppedDown = False
        Me.cmbScanLine.FormattingEnabled = False
        Me.cmbScanLine.Location = New System.Drawing.Point(103, 231)
        Me.cmbScanLine.MaxDropDownItems = 7
        Me.cmbScanLine.Name = "cmbScanLine"
        Me.cmbScanLine.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbScanLine.Properties.Sorted = True
        Me.cmbScanLine.Size = New System.Drawing.Size(276, 20)
        Me.cmbScanLine.Sorted = True
        Me.cmbScanLine.TabIndex = 29
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(5, 9)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(84, 13)
        Me.Label26.TabIndex = 28
        Me.Label26.Text = "Coupon Layout:"
        '
        'cmbCoupon
        '
        Me.cmbCoupon.AutoCompleteCustomSource = CType(resources.GetObject("cmbCoupon.AutoCompleteCustomSource"), Object)
        Me.cmbCoupon.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCoupon.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCoupon.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCoupon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCoupon.DropDownWidth = 0
        Me.cmbCoupon.DroppedDown = False
        Me.cmbCoupon.FormattingEnabled = False
        Me.cmbCoupon.Location = New System.Drawing.Point(103, 5)
        Me.cmbCoupon.MaxDropDownItems = 7
        Me.cmbCoupon.Name = "cmbCoupon"
        Me.cmbCoupon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCoupon.Properties.Sorted = True
        Me.cmbCoupon.Size = New System.Drawing.Size(276, 20)
        Me.cmbCoupon.Sorted = True
        Me.cmbCoupon.TabIndex = 10
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.txtRemitCountry)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.txtRemitAddr1)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.txtRemitAddr2)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.txtRemitCity)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.txtRemitState)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.txtRemitZip)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 34)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(349, 180)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Remittance Address"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(18, 150)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(50, 13)
        Me.Label24.TabIndex = 22
        Me.Label24.Text = "Country:"
        '
        'txtRemitCountry
        '
        Me.txtRemitCountry.AcceptsReturn = False
        Me.txtRemitCountry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemitCountry.AutoCompleteCustomSource = Nothing
        Me.txtRemitCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRemitCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRemitCountry.Location = New System.Drawing.Point(105, 147)
        Me.txtRemitCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRemitCountry.Name = "txtRemitCountry"
        Me.txtRemitCountry.PasswordChar = ""
        Me.txtRemitCountry.ShortCutsEnabled = False
        Me.txtRemitCountry.Size = New System.Drawing.Size(125, 20)
        Me.txtRemitCountry.TabIndex = 21
        Me.txtRemitCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(18, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 13)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "Address 1:"
        '
        'txtRemitAddr1
        '
        Me.txtRemitAddr1.AcceptsReturn = False
        Me.txtRemitAddr1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemitAddr1.AutoCompleteCustomSource = Nothing
        Me.txtRemitAddr1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRemitAddr1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRemitAddr1.Location = New System.Drawing.Point(105, 17)
        Me.txtRemitAddr1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRemitAddr1.Name = "txtRemitAddr1"
        Me.txtRemitAddr1.PasswordChar = ""
        Me.txtRemitAddr1.ShortCutsEnabled = False
        Me.txtRemitAddr1.Size = New System.Drawing.Size(201, 20)
        Me.txtRemitAddr1.TabIndex = 12
        Me.txtRemitAddr1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(18, 46)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 13)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "Address 2:"
        '
        'txtRemitAddr2
        '
        Me.txtRemitAddr2.AcceptsReturn = False
        Me.txtRemitAddr2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemitAddr2.AutoCompleteCustomSource = Nothing
        Me.txtRemitAddr2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRemitAddr2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRemitAddr2.Location = New System.Drawing.Point(105, 43)
        Me.txtRemitAddr2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRemitAddr2.Name = "txtRemitAddr2"
        Me.txtRemitAddr2.PasswordChar = ""
        Me.txtRemitAddr2.ShortCutsEnabled = False
        Me.txtRemitAddr2.Size = New System.Drawing.Size(201, 20)
        Me.txtRemitAddr2.TabIndex = 13
        Me.txtRemitAddr2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(18, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(30, 13)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "City:"
        '
        'txtRemitCity
        '
        Me.txtRemitCity.AcceptsReturn = False
        Me.txtRemitCity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemitCity.AutoCompleteCustomSource = Nothing
        Me.txtRemitCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRemitCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRemitCity.Location = New System.Drawing.Point(105, 69)
        Me.txtRemitCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRemitCity.Name = "txtRemitCity"
        Me.txtRemitCity.PasswordChar = ""
        Me.txtRemitCity.ShortCutsEnabled = False
        Me.txtRemitCity.Size = New System.Drawing.Size(125, 20)
        Me.txtRemitCity.TabIndex = 15
        Me.txtRemitCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(18, 98)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(82, 13)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "State/Province:"
        '
        'txtRemitState
        '
        Me.txtRemitState.AcceptsReturn = False
        Me.txtRemitState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemitState.AutoCompleteCustomSource = Nothing
        Me.txtRemitState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRemitState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRemitState.Location = New System.Drawing.Point(105, 95)
        Me.txtRemitState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRemitState.Name = "txtRemitState"
        Me.txtRemitState.PasswordChar = ""
        Me.txtRemitState.ShortCutsEnabled = False
        Me.txtRemitState.Size = New System.Drawing.Size(125, 20)
        Me.txtRemitState.TabIndex = 16
        Me.txtRemitState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(18, 124)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 13)
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "Zip Code:"
        '
        'txtRemitZip
        '
        Me.txtRemitZip.AcceptsReturn = False
        Me.txtRemitZip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemitZip.AutoCompleteCustomSource = Nothing
        Me.txtRemitZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRemitZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRemitZip.Location = New System.Drawing.Point(105, 121)
        Me.txtRemitZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRemitZip.Name = "txtRemitZip"
        Me.txtRemitZip.PasswordChar = ""
        Me.txtRemitZip.ShortCutsEnabled = False
        Me.txtRemitZip.Size = New System.Drawing.Size(125, 20)
        Me.txtRemitZip.TabIndex = 18
        Me.txtRemitZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'tpLockbox
        '
        Me.tpLockbox.Controls.Add(Me.btnChangePartner)
        Me.tpLockbox.Controls.Add(Me.pnlTruist)
        Me.tpLockbox.Controls.Add(Me.pnlAdvancedPartner)
        Me.tpLockbox.Controls.Add(Me.pnlCAB)
        Me.tpLockbox.Controls.Add(Me.pnlELMENIA)
        Me.tpLockbox.Controls.Add(Me.pnlQUAVENO)
        Me.tpLockbox.Controls.Add(Me.Label31)
        Me.tpLockbox.Controls.Add(Me.chkCheckAltIntegration)
        Me.tpLockbox.Controls.Add(Me.cboAdvancedIntegration)
        Me.tpLockbox.Controls.Add(Me.chkNoPositivePay)
        Me.tpLockbox.Controls.Add(Me.pbHelp)
        Me.tpLockbox.Controls.Add(Me.cmbPositivePayOutput)
        Me.tpLockbox.Controls.Add(Me.chkRemoveTAcctExtension)
        Me.tpLockbox.Controls.Add(Me.Label27)
        Me.tpLockbox.Controls.Add(Me.cmbLockbox)
        Me.tpLockbox.Controls.Add(Me.GroupBox2)
        Me.tpLockbox.Controls.Add(Me.GroupBox1)
        Me.tpLockbox.Controls.Add(Me.Label28)
        Me.tpLockbox.Controls.Add(Me.pnlUnion)
        Me.tpLockbox.Name = "tpLockbox"
        Me.tpLockbox.Size = New System.Drawing.Size(685, 500)
        Me.tpLockbox.Text = "Bank Integration"
        '
        'pnlTruist
        '
        Me.pnlTruist.Controls.Add(Me.btnTruist)
        Me.pnlTruist.Location = New System.Drawing.Point(288, 320)
        Me.pnlTruist.Name = "pnlTruist"
        Me.pnlTruist.Size = New System.Drawing.Size(241, 28)
        Me.pnlTruist.TabIndex = 45
        '
        'btnTruist
        '
        Me.btnTruist.Location = New System.Drawing.Point(3, 2)
        Me.btnTruist.Name = "btnTruist"
        Me.btnTruist.Size = New System.Drawing.Size(68, 20)
        Me.btnTruist.TabIndex = 0
        Me.btnTruist.Text = "Settings..."
        '
        'pnlAdvancedPartner
        '
        Me.pnlAdvancedPartner.Controls.Add(Me.lblIntegrationPartnerName)
        Me.pnlAdvancedPartner.Controls.Add(Me.btnAdvancedPartnerSettings)
        Me.pnlAdvancedPartner.Location = New System.Drawing.Point(288, 320)
        Me.pnlAdvancedPartner.Name = "pnlAdvancedPartner"
        Me.pnlAdvancedPartner.Size = New System.Drawing.Size(241, 28)
        Me.pnlAdvancedPartner.TabIndex = 43
        '
        'lblIntegrationPartnerName
        '
        Me.lblIntegrationPartnerName.AutoSize = True
        Me.lblIntegrationPartnerName.Location = New System.Drawing.Point(77, 5)
        Me.lblIntegrationPartnerName.Name = "lblIntegrationPartnerName"
        Me.lblIntegrationPartnerName.Size = New System.Drawing.Size(57, 13)
        Me.lblIntegrationPartnerName.TabIndex = 1
        Me.lblIntegrationPartnerName.Text = "Pending..."
        '
        'btnAdvancedPartnerSettings
        '
        Me.btnAdvancedPartnerSettings.Location = New System.Drawing.Point(3, 2)
        Me.btnAdvancedPartnerSettings.Name = "btnAdvancedPartnerSettings"
        Me.btnAdvancedPartnerSettings.Size = New System.Drawing.Size(68, 20)
        Me.btnAdvancedPartnerSettings.TabIndex = 0
        Me.btnAdvancedPartnerSettings.Text = "Settings..."
        '
        'pnlCAB
        '
        Me.pnlCAB.BackColor = System.Drawing.Color.Transparent
        Me.pnlCAB.Controls.Add(Me.btnGenerateAccountIDReport)
        Me.pnlCAB.Controls.Add(Me.btnCabSettings)
        Me.pnlCAB.Location = New System.Drawing.Point(288, 320)
        Me.pnlCAB.Name = "pnlCAB"
        Me.pnlCAB.Size = New System.Drawing.Size(241, 28)
        Me.pnlCAB.TabIndex = 41
        Me.pnlCAB.Visible = False
        '
        'btnGenerateAccountIDReport
        '
        Me.btnGenerateAccountIDReport.Location = New System.Drawing.Point(77, 3)
        Me.btnGenerateAccountIDReport.Name = "btnGenerateAccountIDReport"
        Me.btnGenerateAccountIDReport.Size = New System.Drawing.Size(154, 20)
        Me.btnGenerateAccountIDReport.TabIndex = 35
        Me.btnGenerateAccountIDReport.Text = "Generate Account ID's Report"
        '
        'btnCabSettings
        '
        Me.btnCabSettings.Location = New System.Drawing.Point(3, 3)
        Me.btnCabSettings.Name = "btnCabSettings"
        Me.btnCabSettings.Size = New System.Drawing.Size(68, 20)
        Me.btnCabSettings.TabIndex = 34
        Me.btnCabSettings.Text = "Settings..."
        '
        'pnlELMENIA
        '
        Me.pnlELMENIA.BackColor = System.Drawing.Color.Transparent
        Me.pnlELMENIA.Controls.Add(Me.btnELMENIASettings)
        Me.pnlELMENIA.Location = New System.Drawing.Point(288, 320)
        Me.pnlELMENIA.Name = "pnlELMENIA"
        Me.pnlELMENIA.Size = New System.Drawing.Size(151, 28)
        Me.pnlELMENIA.TabIndex = 40
        Me.pnlELMENIA.Visible = False
        '
        'btnELMENIASettings
        '
        Me.btnELMENIASettings.Location = New System.Drawing.Point(3, 3)
        Me.btnELMENIASettings.Name = "btnELMENIASettings"
        Me.btnELMENIASettings.Size = New System.Drawing.Size(68, 20)
        Me.btnELMENIASettings.TabIndex = 34
        Me.btnELMENIASettings.Text = "Settings..."
        '
        'pnlQUAVENO
        '
        Me.pnlQUAVENO.BackColor = System.Drawing.Color.Transparent
        Me.pnlQUAVENO.Controls.Add(Me.btnQUAVENO)
        Me.pnlQUAVENO.Controls.Add(Me.btnLoadQUAVENOData)
        Me.pnlQUAVENO.Location = New System.Drawing.Point(288, 320)
        Me.pnlQUAVENO.Name = "pnlQUAVENO"
        Me.pnlQUAVENO.Size = New System.Drawing.Size(151, 28)
        Me.pnlQUAVENO.TabIndex = 39
        Me.pnlQUAVENO.Visible = False
        '
        'btnQUAVENO
        '
        Me.btnQUAVENO.Location = New System.Drawing.Point(3, 3)
        Me.btnQUAVENO.Name = "btnQUAVENO"
        Me.btnQUAVENO.Size = New System.Drawing.Size(68, 20)
        Me.btnQUAVENO.TabIndex = 34
        Me.btnQUAVENO.Text = "Settings..."
        '
        'btnLoadQUAVENOData
        '
        Me.btnLoadQUAVENOData.Location = New System.Drawing.Point(77, 3)
        Me.btnLoadQUAVENOData.Name = "btnLoadQUAVENOData"
        Me.btnLoadQUAVENOData.Size = New System.Drawing.Size(68, 20)
        Me.btnLoadQUAVENOData.TabIndex = 35
        Me.btnLoadQUAVENOData.Text = "Load Data"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(11, 306)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(137, 13)
        Me.Label31.TabIndex = 38
        Me.Label31.Text = "Use Advanced Integration:"
        '
        'cboAdvancedIntegration
        '
        Me.cboAdvancedIntegration.AutoCompleteCustomSource = CType(resources.GetObject("cboAdvancedIntegration.AutoCompleteCustomSource"), Object)
        Me.cboAdvancedIntegration.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAdvancedIntegration.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAdvancedIntegration.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAdvancedIntegration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAdvancedIntegration.DropDownWidth = 0
        Me.cboAdvancedIntegration.DroppedDown = False
        Me.cboAdvancedIntegration.FormattingEnabled = False
        Me.cboAdvancedIntegration.Location = New System.Drawing.Point(18, 325)
        Me.cboAdvancedIntegration.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboAdvancedIntegration.MaxDropDownItems = 7
        Me.cboAdvancedIntegration.Name = "cboAdvancedIntegration"
        Me.cboAdvancedIntegration.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAdvancedIntegration.Size = New System.Drawing.Size(231, 20)
        Me.cboAdvancedIntegration.Sorted = False
        Me.cboAdvancedIntegration.TabIndex = 37
        '
        'chkCheckAltIntegration
        '
        Me.chkCheckAltIntegration.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCheckAltIntegration.AutoCheck = False
        Me.chkCheckAltIntegration.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAltIntegration.Location = New System.Drawing.Point(14, 380)
        Me.chkCheckAltIntegration.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCheckAltIntegration.Name = "chkCheckAltIntegration"
        '
        'chkCheckAltIntegration.Properties
        '
        Me.chkCheckAltIntegration.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAltIntegration.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAltIntegration.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAltIntegration.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAltIntegration.Properties.AutoHeight = False
        Me.chkCheckAltIntegration.Properties.Caption = "CheckAlt Lockbox"
        Me.chkCheckAltIntegration.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAltIntegration.Size = New System.Drawing.Size(150, 24)
        Me.chkCheckAltIntegration.TabIndex = 29
        Me.chkCheckAltIntegration.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCheckAltIntegration.UseVisualStyleBackColor = False
        '
        'chkNoPositivePay
        '
        Me.chkNoPositivePay.AutoCheck = False
        Me.chkNoPositivePay.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoPositivePay.Location = New System.Drawing.Point(31, 380)
        Me.chkNoPositivePay.Name = "chkNoPositivePay"
        '
        'chkNoPositivePay.Properties
        '
        Me.chkNoPositivePay.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkNoPositivePay.Properties.Appearance.Options.UseBackColor = True
        Me.chkNoPositivePay.Properties.Appearance.Options.UseTextOptions = True
        Me.chkNoPositivePay.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoPositivePay.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkNoPositivePay.Properties.AutoHeight = False
        Me.chkNoPositivePay.Properties.Caption = "DO NOT send Positive Pay data to DataVault"
        Me.chkNoPositivePay.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoPositivePay.Size = New System.Drawing.Size(240, 19)
        Me.chkNoPositivePay.TabIndex = 36
        Me.chkNoPositivePay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoPositivePay.UseVisualStyleBackColor = False
        Me.chkNoPositivePay.Visible = False
        '
        'pbHelp
        '
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(157, 304)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 33
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = ""
        Me.ToolTip1.SetToolTip(Me.pbHelp, "What's This?")
        '
        'cmbPositivePayOutput
        '
        Me.cmbPositivePayOutput.AutoCompleteCustomSource = CType(resources.GetObject("cmbPositivePayOutput.AutoCompleteCustomSource"), Object)
        Me.cmbPositivePayOutput.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbPositivePayOutput.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbPositivePayOutput.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbPositivePayOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPositivePayOutput.DropDownWidth = 0
        Me.cmbPositivePayOutput.DroppedDown = False
        Me.cmbPositivePayOutput.FormattingEnabled = False
        Me.cmbPositivePayOutput.Location = New System.Drawing.Point(122, 265)
        Me.cmbPositivePayOutput.MaxDropDownItems = 7
        Me.cmbPositivePayOutput.Name = "cmbPositivePayOutput"
        Me.cmbPositivePayOutput.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPositivePayOutput.Properties.Sorted = True
        Me.cmbPositivePayOutput.Size = New System.Drawing.Size(276, 20)
        Me.cmbPositivePayOutput.Sorted = True
        Me.cmbPositivePayOutput.TabIndex = 30
        '
        'chkRemoveTAcctExtension
        '
        Me.chkRemoveTAcctExtension.AutoCheck = False
        Me.chkRemoveTAcctExtension.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRemoveTAcctExtension.Location = New System.Drawing.Point(14, 218)
        Me.chkRemoveTAcctExtension.Name = "chkRemoveTAcctExtension"
        '
        'chkRemoveTAcctExtension.Properties
        '
        Me.chkRemoveTAcctExtension.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRemoveTAcctExtension.Properties.Appearance.Options.UseBackColor = True
        Me.chkRemoveTAcctExtension.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRemoveTAcctExtension.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRemoveTAcctExtension.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRemoveTAcctExtension.Properties.AutoHeight = False
        Me.chkRemoveTAcctExtension.Properties.Caption = "Remove Transaction Account Extension from validation files, coupons and statement" &
    "s."
        Me.chkRemoveTAcctExtension.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRemoveTAcctExtension.Size = New System.Drawing.Size(360, 41)
        Me.chkRemoveTAcctExtension.TabIndex = 29
        Me.chkRemoveTAcctExtension.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRemoveTAcctExtension.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(9, 198)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(94, 13)
        Me.Label27.TabIndex = 28
        Me.Label27.Text = "Validation Output:"
        '
        'cmbLockbox
        '
        Me.cmbLockbox.AutoCompleteCustomSource = CType(resources.GetObject("cmbLockbox.AutoCompleteCustomSource"), Object)
        Me.cmbLockbox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbLockbox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbLockbox.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbLockbox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLockbox.DropDownWidth = 0
        Me.cmbLockbox.DroppedDown = False
        Me.cmbLockbox.FormattingEnabled = False
        Me.cmbLockbox.Location = New System.Drawing.Point(122, 195)
        Me.cmbLockbox.MaxDropDownItems = 7
        Me.cmbLockbox.Name = "cmbLockbox"
        Me.cmbLockbox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbLockbox.Properties.Sorted = True
        Me.cmbLockbox.Size = New System.Drawing.Size(276, 20)
        Me.cmbLockbox.Sorted = True
        Me.cmbLockbox.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.pbNachaWebHeader)
        Me.GroupBox2.Controls.Add(Me.chkUseNachaWebHeader)
        Me.GroupBox2.Controls.Add(Me.btnNOnStandardACH)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.cmbACHICDCodes)
        Me.GroupBox2.Controls.Add(Me.chkUnbalanced)
        Me.GroupBox2.Controls.Add(Me.btnPreNote)
        Me.GroupBox2.Controls.Add(Me.btnBuildNachaFile)
        Me.GroupBox2.Location = New System.Drawing.Point(181, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(281, 183)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "NACHA Settings"
        '
        'pbNachaWebHeader
        '
        Me.pbNachaWebHeader.BackColor = System.Drawing.Color.Transparent
        Me.pbNachaWebHeader.Image = CType(resources.GetObject("pbNachaWebHeader.Image"), System.Drawing.Image)
        Me.pbNachaWebHeader.Location = New System.Drawing.Point(162, 79)
        Me.pbNachaWebHeader.Name = "pbNachaWebHeader"
        Me.pbNachaWebHeader.Size = New System.Drawing.Size(16, 16)
        Me.pbNachaWebHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbNachaWebHeader.TabIndex = 35
        Me.pbNachaWebHeader.TabStop = False
        Me.pbNachaWebHeader.Tag = ""
        Me.ToolTip1.SetToolTip(Me.pbNachaWebHeader, "What's This?")
        '
        'chkUseNachaWebHeader
        '
        Me.chkUseNachaWebHeader.AutoCheck = False
        Me.chkUseNachaWebHeader.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseNachaWebHeader.Location = New System.Drawing.Point(14, 79)
        Me.chkUseNachaWebHeader.Name = "chkUseNachaWebHeader"
        '
        'chkUseNachaWebHeader.Properties
        '
        Me.chkUseNachaWebHeader.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseNachaWebHeader.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseNachaWebHeader.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseNachaWebHeader.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseNachaWebHeader.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseNachaWebHeader.Properties.AutoHeight = False
        Me.chkUseNachaWebHeader.Properties.Caption = "Include NACHA WEB Code"
        Me.chkUseNachaWebHeader.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseNachaWebHeader.Size = New System.Drawing.Size(192, 19)
        Me.chkUseNachaWebHeader.TabIndex = 34
        Me.chkUseNachaWebHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseNachaWebHeader.UseVisualStyleBackColor = False
        '
        'btnNOnStandardACH
        '
        Me.btnNOnStandardACH.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNOnStandardACH.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNOnStandardACH.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNOnStandardACH.ImageKey = ""
        Me.btnNOnStandardACH.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnNOnStandardACH.Location = New System.Drawing.Point(8, 147)
        Me.btnNOnStandardACH.Name = "btnNOnStandardACH"
        Me.btnNOnStandardACH.Size = New System.Drawing.Size(267, 23)
        Me.btnNOnStandardACH.TabIndex = 33
        Me.btnNOnStandardACH.Text = "Configure Non-Standard ACH Output"
        Me.btnNOnStandardACH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNOnStandardACH.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNOnStandardACH.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnNOnStandardACH.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(5, 105)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(182, 13)
        Me.Label30.TabIndex = 32
        Me.Label30.Text = "Identification Code Designator (ICD)"
        '
        'cmbACHICDCodes
        '
        Me.cmbACHICDCodes.AutoCompleteCustomSource = CType(resources.GetObject("cmbACHICDCodes.AutoCompleteCustomSource"), Object)
        Me.cmbACHICDCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbACHICDCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbACHICDCodes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbACHICDCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbACHICDCodes.DropDownWidth = 0
        Me.cmbACHICDCodes.DroppedDown = False
        Me.cmbACHICDCodes.FormattingEnabled = False
        Me.cmbACHICDCodes.Location = New System.Drawing.Point(8, 121)
        Me.cmbACHICDCodes.MaxDropDownItems = 7
        Me.cmbACHICDCodes.Name = "cmbACHICDCodes"
        Me.cmbACHICDCodes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbACHICDCodes.Size = New System.Drawing.Size(267, 20)
        Me.cmbACHICDCodes.Sorted = False
        Me.cmbACHICDCodes.TabIndex = 30
        '
        'chkUnbalanced
        '
        Me.chkUnbalanced.AutoCheck = False
        Me.chkUnbalanced.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnbalanced.Location = New System.Drawing.Point(14, 54)
        Me.chkUnbalanced.Name = "chkUnbalanced"
        '
        'chkUnbalanced.Properties
        '
        Me.chkUnbalanced.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUnbalanced.Properties.Appearance.Options.UseBackColor = True
        Me.chkUnbalanced.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUnbalanced.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnbalanced.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUnbalanced.Properties.AutoHeight = False
        Me.chkUnbalanced.Properties.Caption = "Generate unbalanced ACH files."
        Me.chkUnbalanced.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnbalanced.Size = New System.Drawing.Size(192, 19)
        Me.chkUnbalanced.TabIndex = 29
        Me.chkUnbalanced.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnbalanced.UseVisualStyleBackColor = False
        '
        'btnPreNote
        '
        Me.btnPreNote.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreNote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreNote.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreNote.ImageKey = ""
        Me.btnPreNote.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPreNote.Location = New System.Drawing.Point(147, 25)
        Me.btnPreNote.Name = "btnPreNote"
        Me.btnPreNote.Size = New System.Drawing.Size(128, 23)
        Me.btnPreNote.TabIndex = 3
        Me.btnPreNote.Text = "Generate Pre Note"
        Me.btnPreNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreNote.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreNote.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnPreNote.UseVisualStyleBackColor = False
        '
        'btnBuildNachaFile
        '
        Me.btnBuildNachaFile.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBuildNachaFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBuildNachaFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBuildNachaFile.ImageKey = ""
        Me.btnBuildNachaFile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnBuildNachaFile.Location = New System.Drawing.Point(8, 25)
        Me.btnBuildNachaFile.Name = "btnBuildNachaFile"
        Me.btnBuildNachaFile.Size = New System.Drawing.Size(138, 23)
        Me.btnBuildNachaFile.TabIndex = 2
        Me.btnBuildNachaFile.Text = "Generate NACHA File"
        Me.btnBuildNachaFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBuildNachaFile.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBuildNachaFile.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnBuildNachaFile.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnClearImport)
        Me.GroupBox1.Controls.Add(Me.btnConfigureLockboxImport)
        Me.GroupBox1.Controls.Add(Me.btnOutputLockboxVerification)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 8)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(162, 183)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Lockbox Functions"
        '
        'btnClearImport
        '
        Me.btnClearImport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearImport.ImageKey = ""
        Me.btnClearImport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClearImport.Location = New System.Drawing.Point(17, 95)
        Me.btnClearImport.Name = "btnClearImport"
        Me.btnClearImport.Size = New System.Drawing.Size(128, 23)
        Me.btnClearImport.TabIndex = 2
        Me.btnClearImport.Text = "Clear Import Setup"
        Me.btnClearImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearImport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearImport.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClearImport.UseVisualStyleBackColor = False
        '
        'btnConfigureLockboxImport
        '
        Me.btnConfigureLockboxImport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureLockboxImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfigureLockboxImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureLockboxImport.ImageKey = ""
        Me.btnConfigureLockboxImport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnConfigureLockboxImport.Location = New System.Drawing.Point(17, 25)
        Me.btnConfigureLockboxImport.Name = "btnConfigureLockboxImport"
        Me.btnConfigureLockboxImport.Size = New System.Drawing.Size(128, 23)
        Me.btnConfigureLockboxImport.TabIndex = 0
        Me.btnConfigureLockboxImport.Text = "Configure Import"
        Me.btnConfigureLockboxImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureLockboxImport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureLockboxImport.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnConfigureLockboxImport.UseVisualStyleBackColor = False
        '
        'btnOutputLockboxVerification
        '
        Me.btnOutputLockboxVerification.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOutputLockboxVerification.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOutputLockboxVerification.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOutputLockboxVerification.ImageKey = ""
        Me.btnOutputLockboxVerification.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnOutputLockboxVerification.Location = New System.Drawing.Point(17, 54)
        Me.btnOutputLockboxVerification.Name = "btnOutputLockboxVerification"
        Me.btnOutputLockboxVerification.Size = New System.Drawing.Size(128, 23)
        Me.btnOutputLockboxVerification.TabIndex = 1
        Me.btnOutputLockboxVerification.Text = "Output Validation File"
        Me.btnOutputLockboxVerification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOutputLockboxVerification.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOutputLockboxVerification.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOutputLockboxVerification.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(9, 268)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(106, 13)
        Me.Label28.TabIndex = 31
        Me.Label28.Text = "Positive Pay Output:"
        '
        'pnlUnion
        '
        Me.pnlUnion.BackColor = System.Drawing.Color.Transparent
        Me.pnlUnion.Controls.Add(Me.btnUnion)
        Me.pnlUnion.Location = New System.Drawing.Point(288, 320)
        Me.pnlUnion.Name = "pnlUnion"
        Me.pnlUnion.Size = New System.Drawing.Size(151, 28)
        Me.pnlUnion.TabIndex = 42
        Me.pnlUnion.Visible = False
        '
        'btnUnion
        '
        Me.btnUnion.Location = New System.Drawing.Point(3, 3)
        Me.btnUnion.Name = "btnUnion"
        Me.btnUnion.Size = New System.Drawing.Size(68, 20)
        Me.btnUnion.TabIndex = 34
        Me.btnUnion.Text = "Settings..."
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(208, 62)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(85, 13)
        Me.Label32.TabIndex = 29
        Me.Label32.Text = "Banking Format:"
        '
        'cmbBankingFormats
        '
        Me.cmbBankingFormats.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbBankingFormats.AutoCompleteCustomSource = CType(resources.GetObject("cmbBankingFormats.AutoCompleteCustomSource"), Object)
        Me.cmbBankingFormats.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBankingFormats.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBankingFormats.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBankingFormats.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBankingFormats.DropDownWidth = 0
        Me.cmbBankingFormats.DroppedDown = False
        Me.cmbBankingFormats.FormattingEnabled = False
        Me.cmbBankingFormats.Location = New System.Drawing.Point(301, 59)
        Me.cmbBankingFormats.MaxDropDownItems = 7
        Me.cmbBankingFormats.Name = "cmbBankingFormats"
        Me.cmbBankingFormats.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBankingFormats.Size = New System.Drawing.Size(382, 20)
        Me.cmbBankingFormats.Sorted = False
        Me.cmbBankingFormats.TabIndex = 28
        '
        'txtMgmtCoID
        '
        Me.txtMgmtCoID.AcceptsReturn = False
        Me.txtMgmtCoID.AutoCompleteCustomSource = Nothing
        Me.txtMgmtCoID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMgmtCoID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMgmtCoID.Location = New System.Drawing.Point(79, 59)
        Me.txtMgmtCoID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMgmtCoID.Name = "txtMgmtCoID"
        Me.txtMgmtCoID.PasswordChar = ""
        Me.txtMgmtCoID.ShortCutsEnabled = False
        Me.txtMgmtCoID.Size = New System.Drawing.Size(117, 20)
        Me.txtMgmtCoID.TabIndex = 26
        Me.txtMgmtCoID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 62)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(67, 13)
        Me.Label25.TabIndex = 27
        Me.Label25.Text = "Mgmt Co ID:"
        '
        'txtBranch
        '
        Me.txtBranch.AcceptsReturn = False
        Me.txtBranch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBranch.AutoCompleteCustomSource = Nothing
        Me.txtBranch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBranch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBranch.Location = New System.Drawing.Point(79, 33)
        Me.txtBranch.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBranch.Name = "txtBranch"
        Me.txtBranch.PasswordChar = ""
        Me.txtBranch.ShortCutsEnabled = False
        Me.txtBranch.Size = New System.Drawing.Size(604, 20)
        Me.txtBranch.TabIndex = 2
        Me.txtBranch.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bank Name:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(79, 8)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(604, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Branch:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 572)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(691, 38)
        Me.Panel1.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 4
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(532, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 16
        Me.btnSave.Text = " Select"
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
        Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(612, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn2.HeaderText = "Checking Routing #"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn3.HeaderText = "Deposit Routing #"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn4.HeaderText = "Address"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(566, 272)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(566, 272)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'btnChangePartner
        '
        Me.btnChangePartner.Location = New System.Drawing.Point(289, 353)
        Me.btnChangePartner.Name = "btnChangePartner"
        Me.btnChangePartner.Size = New System.Drawing.Size(90, 22)
        Me.btnChangePartner.TabIndex = 46
        Me.btnChangePartner.Text = "Change Partner"
        '
        'frmBankManagement
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1020, 610)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBankManagement"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Bank Management"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tpAddress.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRoutingNum.ResumeLayout(False)
        Me.tpRoutingNum.PerformLayout()
        CType(Me.txtAlternateRtNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDepositRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBranchID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFractional.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckingRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlternate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlternate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpContact.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobilePhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficePhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCoupon.ResumeLayout(False)
        Me.tpCoupon.PerformLayout()
        CType(Me.cmbScanLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbScanLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCoupon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCoupon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.txtRemitCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitAddr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitAddr2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpLockbox.ResumeLayout(False)
        Me.tpLockbox.PerformLayout()
        Me.pnlTruist.ResumeLayout(False)
        Me.pnlAdvancedPartner.ResumeLayout(False)
        Me.pnlAdvancedPartner.PerformLayout()
        Me.pnlCAB.ResumeLayout(False)
        Me.pnlELMENIA.ResumeLayout(False)
        Me.pnlQUAVENO.ResumeLayout(False)
        CType(Me.chkCheckAltIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAltIntegration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAdvancedIntegration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAdvancedIntegration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoPositivePay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoPositivePay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPositivePayOutput.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPositivePayOutput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveTAcctExtension.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemoveTAcctExtension, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLockbox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLockbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.pbNachaWebHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseNachaWebHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseNachaWebHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNOnStandardACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbACHICDCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbACHICDCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnbalanced.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnbalanced, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPreNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBuildNachaFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.btnClearImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnConfigureLockboxImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOutputLockboxVerification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUnion.ResumeLayout(False)
        CType(Me.cmbBankingFormats.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBankingFormats, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMgmtCoID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBranch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
