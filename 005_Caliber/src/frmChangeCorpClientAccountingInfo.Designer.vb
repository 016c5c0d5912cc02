Partial Class frmChangeCorpClientAccountingInfo
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeCorpClientAccountingInfo))
        Me.txtLegalName = New ControlsLib.DJTextBox()
        Me.Label24 = New ControlsLib.DJLabel()
        Me.cmnuPhoto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmnuDocuments = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCommunications = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpClientInfo = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlActivation = New System.Windows.Forms.Panel()
        Me.txtActivation = New ControlsLib.DJTextBox()
        Me.DjLabel5 = New ControlsLib.DJLabel()
        Me.pnlTax = New System.Windows.Forms.Panel()
        Me.DjLabel1 = New ControlsLib.DJLabel()
        Me.txtEIN = New ControlsLib.DJTextBox()
        Me.btnEditEIN = New ControlsLib.DJButton()
        Me.txtStateTaxID = New ControlsLib.DJTextBox()
        Me.DjLabel2 = New ControlsLib.DJLabel()
        Me.btnEditStateTaxID = New ControlsLib.DJButton()
        Me.lblCorpAccounting = New System.Windows.Forms.Label()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.DjLabel3 = New ControlsLib.DJLabel()
        Me.DjLabel4 = New ControlsLib.DJLabel()
        Me.txtClientCode = New ControlsLib.DJTextBox()
        Me.txtClientName = New ControlsLib.DJTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboCorpAccountingPayee = New System.Windows.Forms.ComboBox()
        Me.lblCorpAcctPayee = New DevExpress.XtraEditors.LabelControl()
        Me.tpOfficialAddress = New DevExpress.XtraTab.XtraTabPage()
        Me.txtCounty = New ControlsLib.DJTextBox()
        Me.Label82 = New ControlsLib.DJLabel()
        Me.Label3 = New ControlsLib.DJLabel()
        Me.txtOfficialAddress2 = New ControlsLib.DJTextBox()
        Me.txtOfficialAddress1 = New ControlsLib.DJTextBox()
        Me.txtOfficialFax = New ControlsLib.DJTextBox()
        Me.Label23 = New ControlsLib.DJLabel()
        Me.Label4 = New ControlsLib.DJLabel()
        Me.txtOfficialPhone = New ControlsLib.DJTextBox()
        Me.Label6 = New ControlsLib.DJLabel()
        Me.Label22 = New ControlsLib.DJLabel()
        Me.txtOfficialCountry = New ControlsLib.DJTextBox()
        Me.txtOfficialCity = New ControlsLib.DJTextBox()
        Me.Label9 = New ControlsLib.DJLabel()
        Me.Label7 = New ControlsLib.DJLabel()
        Me.txtOfficialZip = New ControlsLib.DJTextBox()
        Me.txtOfficialState = New ControlsLib.DJTextBox()
        Me.Label8 = New ControlsLib.DJLabel()
        Me.tpBillingAddress = New DevExpress.XtraTab.XtraTabPage()
        Me.rUniqueAddress = New System.Windows.Forms.RadioButton()
        Me.rMgmtCoAddress = New System.Windows.Forms.RadioButton()
        Me.pnlBilling = New System.Windows.Forms.Panel()
        Me.txtBillingFax = New ControlsLib.DJTextBox()
        Me.Label83 = New ControlsLib.DJLabel()
        Me.txtBillingPhone = New ControlsLib.DJTextBox()
        Me.Label84 = New ControlsLib.DJLabel()
        Me.txtBillingCountry = New ControlsLib.DJTextBox()
        Me.Label11 = New ControlsLib.DJLabel()
        Me.txtBillingZip = New ControlsLib.DJTextBox()
        Me.Label12 = New ControlsLib.DJLabel()
        Me.txtBillingState = New ControlsLib.DJTextBox()
        Me.Label13 = New ControlsLib.DJLabel()
        Me.Label14 = New ControlsLib.DJLabel()
        Me.txtBillingCity = New ControlsLib.DJTextBox()
        Me.Label15 = New ControlsLib.DJLabel()
        Me.Label16 = New ControlsLib.DJLabel()
        Me.txtBillingAddress1 = New ControlsLib.DJTextBox()
        Me.txtBillingAddress2 = New ControlsLib.DJTextBox()
        Me.rOfficialAddress = New System.Windows.Forms.RadioButton()
        Me.tpAccounting = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAR = New System.Windows.Forms.Panel()
        Me.rARAccrual = New System.Windows.Forms.RadioButton()
        Me.rARCash = New System.Windows.Forms.RadioButton()
        Me.Label10 = New ControlsLib.DJLabel()
        Me.pnlAP = New System.Windows.Forms.Panel()
        Me.rAPAccrual = New System.Windows.Forms.RadioButton()
        Me.rAPCash = New System.Windows.Forms.RadioButton()
        Me.Label5 = New ControlsLib.DJLabel()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboReserveREGLAccount = New ControlsLib.BMComboBox()
        Me.Label70 = New ControlsLib.DJLabel()
        Me.pnlSecondSigner = New System.Windows.Forms.Panel()
        Me.cboSecondSigner = New ControlsLib.BMComboBox()
        Me.Label86 = New ControlsLib.DJLabel()
        Me.pnlFirstSigner = New System.Windows.Forms.Panel()
        Me.cboFirstSigner = New ControlsLib.BMComboBox()
        Me.Label61 = New ControlsLib.DJLabel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cboOperatingREGLAccount = New ControlsLib.BMComboBox()
        Me.Label53 = New ControlsLib.DJLabel()
        Me.Label39 = New ControlsLib.DJLabel()
        Me.cboFYStartMonth = New ControlsLib.BMComboBox()
        Me.Label33 = New ControlsLib.DJLabel()
        Me.nudClientClosingDay = New ControlsLib.DJNumericUpDown()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboCheckSettings = New ControlsLib.BMComboBox()
        Me.rSelect = New System.Windows.Forms.RadioButton()
        Me.rMaster = New System.Windows.Forms.RadioButton()
        Me.pnlAPAccount = New System.Windows.Forms.Panel()
        Me.cboAPAccounts = New ControlsLib.BMComboBox()
        Me.Label17 = New ControlsLib.DJLabel()
        Me.Label18 = New ControlsLib.DJLabel()
        Me.tpWorkflow = New DevExpress.XtraTab.XtraTabPage()
        Me.gcApAutomation = New DevExpress.XtraEditors.GroupControl()
        Me.cboManagerApprovalDate = New ControlsLib.BMComboBox()
        Me.chkEnableManagerApproval = New ControlsLib.TGCheckBox()
        Me.lblManagerApproval = New System.Windows.Forms.Label()
        Me.cboAPApprovalDate = New ControlsLib.BMComboBox()
        Me.chkEnableAPApproval = New ControlsLib.TGCheckBox()
        Me.lblAPApproval = New System.Windows.Forms.Label()
        Me.cboPostToGLDate = New ControlsLib.BMComboBox()
        Me.chkEnablePostToGL = New ControlsLib.TGCheckBox()
        Me.lblPostToGL = New System.Windows.Forms.Label()
        Me.chkEnableOverrideManagementSetting = New ControlsLib.TGCheckBox()
        Me.chkAutoPostGL = New ControlsLib.TGCheckBox()
        Me.chkAutoCheck = New ControlsLib.TGCheckBox()
        Me.Label30 = New ControlsLib.DJLabel()
        Me.Label29 = New ControlsLib.DJLabel()
        Me.Label28 = New ControlsLib.DJLabel()
        Me.Label27 = New ControlsLib.DJLabel()
        Me.Label26 = New ControlsLib.DJLabel()
        Me.Label25 = New ControlsLib.DJLabel()
        Me.chkReadyToPayComp = New ControlsLib.TGCheckBox()
        Me.chkPostToGLComp = New ControlsLib.TGCheckBox()
        Me.chkValidatedComp = New ControlsLib.TGCheckBox()
        Me.Label20 = New ControlsLib.DJLabel()
        Me.chkRejected = New ControlsLib.TGCheckBox()
        Me.chkReadyToPay = New ControlsLib.TGCheckBox()
        Me.chkPostedToGL = New ControlsLib.TGCheckBox()
        Me.chkOnHold = New ControlsLib.TGCheckBox()
        Me.chkValidated = New ControlsLib.TGCheckBox()
        Me.chkReceived = New ControlsLib.TGCheckBox()
        Me.Label19 = New ControlsLib.DJLabel()
        Me.dgDelProcName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIsConfigured = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colPC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label77 = New ControlsLib.DJLabel()
        Me.Label42 = New ControlsLib.DJLabel()
        Me.Label81 = New ControlsLib.DJLabel()
        Me.cmbStatementLateDay = New ControlsLib.BMComboBox()
        Me.Label40 = New ControlsLib.DJLabel()
        Me.Label31 = New ControlsLib.DJLabel()
        Me.Label43 = New ControlsLib.DJLabel()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.txtLegalName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuPhoto.SuspendLayout()
        Me.cmnuDocuments.SuspendLayout()
        Me.cmnuCommunications.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpClientInfo.SuspendLayout()
        Me.pnlActivation.SuspendLayout()
        CType(Me.txtActivation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTax.SuspendLayout()
        CType(Me.txtEIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEditEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStateTaxID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEditStateTaxID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOfficialAddress.SuspendLayout()
        CType(Me.txtCounty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpBillingAddress.SuspendLayout()
        Me.pnlBilling.SuspendLayout()
        CType(Me.txtBillingFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAccounting.SuspendLayout()
        Me.pnlAR.SuspendLayout()
        Me.pnlAP.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.cboReserveREGLAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboReserveREGLAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSecondSigner.SuspendLayout()
        CType(Me.cboSecondSigner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSecondSigner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFirstSigner.SuspendLayout()
        CType(Me.cboFirstSigner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFirstSigner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.cboOperatingREGLAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOperatingREGLAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFYStartMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFYStartMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudClientClosingDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudClientClosingDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cboCheckSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCheckSettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAPAccount.SuspendLayout()
        CType(Me.cboAPAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAPAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWorkflow.SuspendLayout()
        CType(Me.gcApAutomation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcApAutomation.SuspendLayout()
        CType(Me.cboManagerApprovalDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboManagerApprovalDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableManagerApproval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableManagerApproval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAPApprovalDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAPApprovalDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableAPApproval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableAPApproval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostToGLDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostToGLDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnablePostToGL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnablePostToGL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableOverrideManagementSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableOverrideManagementSetting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoPostGL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoPostGL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoCheck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadyToPayComp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadyToPayComp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPostToGLComp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPostToGLComp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidatedComp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidatedComp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRejected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadyToPay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadyToPay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPostedToGL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPostedToGL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidated.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReceived, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReceived.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatementLateDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatementLateDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLegalName
        '
        Me.txtLegalName.AcceptsReturn = False
        Me.txtLegalName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLegalName.AutoCompleteCustomSource = Nothing
        Me.txtLegalName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLegalName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLegalName.Location = New System.Drawing.Point(14, 67)
        Me.txtLegalName.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtLegalName.Name = "txtLegalName"
        Me.txtLegalName.PasswordChar = ""
        Me.txtLegalName.ShortCutsEnabled = False
        Me.txtLegalName.Size = New System.Drawing.Size(411, 20)
        Me.txtLegalName.TabIndex = 3
        Me.txtLegalName.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label24
        '
        Me.Label24.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Appearance.Options.UseBackColor = True
        Me.Label24.Location = New System.Drawing.Point(14, 51)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 13)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Legal Name:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmnuPhoto
        '
        Me.cmnuPhoto.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuPhoto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem, Me.RemoveToolStripMenuItem})
        Me.cmnuPhoto.Name = "cmnuPhoto"
        Me.cmnuPhoto.Size = New System.Drawing.Size(118, 48)
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        '
        'cmnuDocuments
        '
        Me.cmnuDocuments.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuDocuments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddDocumentToolStripMenuItem, Me.EditDocumentToolStripMenuItem, Me.DeleteDocumentToolStripMenuItem, Me.ToolStripMenuItem1, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem})
        Me.cmnuDocuments.Name = "cmnuDocuments"
        Me.cmnuDocuments.Size = New System.Drawing.Size(167, 120)
        '
        'AddDocumentToolStripMenuItem
        '
        Me.AddDocumentToolStripMenuItem.Name = "AddDocumentToolStripMenuItem"
        Me.AddDocumentToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.AddDocumentToolStripMenuItem.Text = "Add Document"
        '
        'EditDocumentToolStripMenuItem
        '
        Me.EditDocumentToolStripMenuItem.Name = "EditDocumentToolStripMenuItem"
        Me.EditDocumentToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.EditDocumentToolStripMenuItem.Text = "Edit Document"
        '
        'DeleteDocumentToolStripMenuItem
        '
        Me.DeleteDocumentToolStripMenuItem.Name = "DeleteDocumentToolStripMenuItem"
        Me.DeleteDocumentToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.DeleteDocumentToolStripMenuItem.Text = "Delete Document"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(163, 6)
        '
        'MoveUpToolStripMenuItem
        '
        Me.MoveUpToolStripMenuItem.Name = "MoveUpToolStripMenuItem"
        Me.MoveUpToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.MoveUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.MoveDownToolStripMenuItem.Text = "Move Down"
        '
        'cmnuCommunications
        '
        Me.cmnuCommunications.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuCommunications.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLinkToolStripMenuItem, Me.EditLinkToolStripMenuItem, Me.DeleteLinkToolStripMenuItem, Me.ToolStripMenuItem2, Me.MoveUpToolStripMenuItem1, Me.MoveDownToolStripMenuItem1})
        Me.cmnuCommunications.Name = "cmnuCommunications"
        Me.cmnuCommunications.Size = New System.Drawing.Size(139, 120)
        '
        'AddLinkToolStripMenuItem
        '
        Me.AddLinkToolStripMenuItem.Name = "AddLinkToolStripMenuItem"
        Me.AddLinkToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.AddLinkToolStripMenuItem.Text = "Add Link"
        '
        'EditLinkToolStripMenuItem
        '
        Me.EditLinkToolStripMenuItem.Name = "EditLinkToolStripMenuItem"
        Me.EditLinkToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.EditLinkToolStripMenuItem.Text = "Edit Link"
        '
        'DeleteLinkToolStripMenuItem
        '
        Me.DeleteLinkToolStripMenuItem.Name = "DeleteLinkToolStripMenuItem"
        Me.DeleteLinkToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.DeleteLinkToolStripMenuItem.Text = "Delete Link"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(135, 6)
        '
        'MoveUpToolStripMenuItem1
        '
        Me.MoveUpToolStripMenuItem1.Name = "MoveUpToolStripMenuItem1"
        Me.MoveUpToolStripMenuItem1.Size = New System.Drawing.Size(138, 22)
        Me.MoveUpToolStripMenuItem1.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem1
        '
        Me.MoveDownToolStripMenuItem1.Name = "MoveDownToolStripMenuItem1"
        Me.MoveDownToolStripMenuItem1.Size = New System.Drawing.Size(138, 22)
        Me.MoveDownToolStripMenuItem1.Text = "Move Down"
        '
        'ofd1
        '
        Me.ofd1.FileName = "OpenFileDialog1"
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
        Me.btnSave.Location = New System.Drawing.Point(760, 539)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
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
        Me.btnCancel.Location = New System.Drawing.Point(840, 539)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabMain.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tabMain.Appearance.Options.UseBackColor = True
        Me.tabMain.AppearancePage.Header.Options.UseTextOptions = True
        Me.tabMain.AppearancePage.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tabMain.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[False]
        Me.tabMain.HeaderButtons = CType((DevExpress.XtraTab.TabButtons.Prev Or DevExpress.XtraTab.TabButtons.[Next]), DevExpress.XtraTab.TabButtons)
        Me.tabMain.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.Never
        Me.tabMain.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.tabMain.Location = New System.Drawing.Point(12, 12)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpClientInfo
        Me.tabMain.Size = New System.Drawing.Size(901, 521)
        Me.tabMain.TabIndex = 39
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpClientInfo, Me.tpOfficialAddress, Me.tpBillingAddress, Me.tpAccounting, Me.tpWorkflow})
        Me.tabMain.TabPageWidth = 75
        '
        'tpClientInfo
        '
        Me.tpClientInfo.AutoScroll = True
        Me.tpClientInfo.Controls.Add(Me.pnlActivation)
        Me.tpClientInfo.Controls.Add(Me.pnlTax)
        Me.tpClientInfo.Controls.Add(Me.lblCorpAccounting)
        Me.tpClientInfo.Controls.Add(Me.chkActive)
        Me.tpClientInfo.Controls.Add(Me.DjLabel3)
        Me.tpClientInfo.Controls.Add(Me.DjLabel4)
        Me.tpClientInfo.Controls.Add(Me.txtLegalName)
        Me.tpClientInfo.Controls.Add(Me.Label24)
        Me.tpClientInfo.Controls.Add(Me.txtClientCode)
        Me.tpClientInfo.Controls.Add(Me.txtClientName)
        Me.tpClientInfo.Controls.Add(Me.Label21)
        Me.tpClientInfo.Controls.Add(Me.cboCorpAccountingPayee)
        Me.tpClientInfo.Controls.Add(Me.lblCorpAcctPayee)
        Me.tpClientInfo.Name = "tpClientInfo"
        Me.tpClientInfo.Size = New System.Drawing.Size(899, 496)
        Me.tpClientInfo.Text = "General"
        '
        'pnlActivation
        '
        Me.pnlActivation.BackColor = System.Drawing.Color.Transparent
        Me.pnlActivation.Controls.Add(Me.txtActivation)
        Me.pnlActivation.Controls.Add(Me.DjLabel5)
        Me.pnlActivation.Location = New System.Drawing.Point(15, 305)
        Me.pnlActivation.Name = "pnlActivation"
        Me.pnlActivation.Size = New System.Drawing.Size(172, 29)
        Me.pnlActivation.TabIndex = 140
        '
        'txtActivation
        '
        Me.txtActivation.AcceptsReturn = False
        Me.txtActivation.AutoCompleteCustomSource = Nothing
        Me.txtActivation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtActivation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtActivation.Location = New System.Drawing.Point(98, 2)
        Me.txtActivation.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtActivation.Name = "txtActivation"
        Me.txtActivation.PasswordChar = ""
        Me.txtActivation.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActivation.Properties.Appearance.Options.UseFont = True
        Me.txtActivation.ShortCutsEnabled = False
        Me.txtActivation.Size = New System.Drawing.Size(63, 20)
        Me.txtActivation.TabIndex = 0
        Me.txtActivation.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'DjLabel5
        '
        Me.DjLabel5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.DjLabel5.Appearance.Options.UseBackColor = True
        Me.DjLabel5.Location = New System.Drawing.Point(10, 5)
        Me.DjLabel5.Name = "DjLabel5"
        Me.DjLabel5.Size = New System.Drawing.Size(80, 13)
        Me.DjLabel5.TabIndex = 106
        Me.DjLabel5.Text = "Activation Code:"
        Me.DjLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTax
        '
        Me.pnlTax.Controls.Add(Me.DjLabel1)
        Me.pnlTax.Controls.Add(Me.txtEIN)
        Me.pnlTax.Controls.Add(Me.btnEditEIN)
        Me.pnlTax.Controls.Add(Me.txtStateTaxID)
        Me.pnlTax.Controls.Add(Me.DjLabel2)
        Me.pnlTax.Controls.Add(Me.btnEditStateTaxID)
        Me.pnlTax.Location = New System.Drawing.Point(2, 101)
        Me.pnlTax.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlTax.Name = "pnlTax"
        Me.pnlTax.Size = New System.Drawing.Size(326, 102)
        Me.pnlTax.TabIndex = 139
        '
        'DjLabel1
        '
        Me.DjLabel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.DjLabel1.Appearance.Options.UseBackColor = True
        Me.DjLabel1.Location = New System.Drawing.Point(12, 3)
        Me.DjLabel1.Name = "DjLabel1"
        Me.DjLabel1.Size = New System.Drawing.Size(21, 13)
        Me.DjLabel1.TabIndex = 104
        Me.DjLabel1.Text = "EIN:"
        Me.DjLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEIN
        '
        Me.txtEIN.AcceptsReturn = False
        Me.txtEIN.AutoCompleteCustomSource = Nothing
        Me.txtEIN.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEIN.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEIN.Location = New System.Drawing.Point(13, 19)
        Me.txtEIN.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtEIN.Name = "txtEIN"
        Me.txtEIN.PasswordChar = "*"
        Me.txtEIN.Properties.UseSystemPasswordChar = True
        Me.txtEIN.ShortCutsEnabled = False
        Me.txtEIN.Size = New System.Drawing.Size(226, 20)
        Me.txtEIN.TabIndex = 4
        Me.txtEIN.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'btnEditEIN
        '
        Me.btnEditEIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditEIN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditEIN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditEIN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditEIN.ImageKey = ""
        Me.btnEditEIN.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEditEIN.Location = New System.Drawing.Point(271, 19)
        Me.btnEditEIN.Name = "btnEditEIN"
        Me.btnEditEIN.Size = New System.Drawing.Size(42, 20)
        Me.btnEditEIN.TabIndex = 5
        Me.btnEditEIN.Text = "Edit"
        Me.btnEditEIN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditEIN.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditEIN.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEditEIN.UseVisualStyleBackColor = False
        '
        'txtStateTaxID
        '
        Me.txtStateTaxID.AcceptsReturn = False
        Me.txtStateTaxID.AutoCompleteCustomSource = Nothing
        Me.txtStateTaxID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStateTaxID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStateTaxID.Location = New System.Drawing.Point(12, 64)
        Me.txtStateTaxID.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtStateTaxID.Name = "txtStateTaxID"
        Me.txtStateTaxID.PasswordChar = "*"
        Me.txtStateTaxID.Properties.UseSystemPasswordChar = True
        Me.txtStateTaxID.ShortCutsEnabled = False
        Me.txtStateTaxID.Size = New System.Drawing.Size(226, 20)
        Me.txtStateTaxID.TabIndex = 7
        Me.txtStateTaxID.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'DjLabel2
        '
        Me.DjLabel2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.DjLabel2.Appearance.Options.UseBackColor = True
        Me.DjLabel2.Location = New System.Drawing.Point(12, 45)
        Me.DjLabel2.Name = "DjLabel2"
        Me.DjLabel2.Size = New System.Drawing.Size(65, 13)
        Me.DjLabel2.TabIndex = 119
        Me.DjLabel2.Text = "State Tax ID:"
        Me.DjLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditStateTaxID
        '
        Me.btnEditStateTaxID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditStateTaxID.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditStateTaxID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditStateTaxID.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditStateTaxID.ImageKey = ""
        Me.btnEditStateTaxID.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEditStateTaxID.Location = New System.Drawing.Point(271, 64)
        Me.btnEditStateTaxID.Name = "btnEditStateTaxID"
        Me.btnEditStateTaxID.Size = New System.Drawing.Size(42, 20)
        Me.btnEditStateTaxID.TabIndex = 8
        Me.btnEditStateTaxID.Text = "Edit"
        Me.btnEditStateTaxID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditStateTaxID.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditStateTaxID.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEditStateTaxID.UseVisualStyleBackColor = False
        '
        'lblCorpAccounting
        '
        Me.lblCorpAccounting.AutoSize = True
        Me.lblCorpAccounting.Location = New System.Drawing.Point(744, 20)
        Me.lblCorpAccounting.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCorpAccounting.Name = "lblCorpAccounting"
        Me.lblCorpAccounting.Size = New System.Drawing.Size(142, 13)
        Me.lblCorpAccounting.TabIndex = 138
        Me.lblCorpAccounting.Text = "Corporate Accounting Client"
        '
        'chkActive
        '
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.Location = New System.Drawing.Point(449, 21)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 131
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'DjLabel3
        '
        Me.DjLabel3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.DjLabel3.Appearance.Options.UseBackColor = True
        Me.DjLabel3.Location = New System.Drawing.Point(272, 4)
        Me.DjLabel3.Name = "DjLabel3"
        Me.DjLabel3.Size = New System.Drawing.Size(29, 13)
        Me.DjLabel3.TabIndex = 135
        Me.DjLabel3.Text = "Code:"
        Me.DjLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DjLabel4
        '
        Me.DjLabel4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.DjLabel4.Appearance.Options.UseBackColor = True
        Me.DjLabel4.Location = New System.Drawing.Point(14, 4)
        Me.DjLabel4.Name = "DjLabel4"
        Me.DjLabel4.Size = New System.Drawing.Size(31, 13)
        Me.DjLabel4.TabIndex = 134
        Me.DjLabel4.Text = "Name:"
        Me.DjLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtClientCode
        '
        Me.txtClientCode.AcceptsReturn = False
        Me.txtClientCode.AutoCompleteCustomSource = Nothing
        Me.txtClientCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtClientCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtClientCode.Location = New System.Drawing.Point(270, 20)
        Me.txtClientCode.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtClientCode.Name = "txtClientCode"
        Me.txtClientCode.PasswordChar = ""
        Me.txtClientCode.ShortCutsEnabled = False
        Me.txtClientCode.Size = New System.Drawing.Size(155, 20)
        Me.txtClientCode.TabIndex = 130
        Me.txtClientCode.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtClientName
        '
        Me.txtClientName.AcceptsReturn = False
        Me.txtClientName.AutoCompleteCustomSource = Nothing
        Me.txtClientName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtClientName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtClientName.Location = New System.Drawing.Point(15, 20)
        Me.txtClientName.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.PasswordChar = ""
        Me.txtClientName.ShortCutsEnabled = False
        Me.txtClientName.Size = New System.Drawing.Size(232, 20)
        Me.txtClientName.TabIndex = 126
        Me.txtClientName.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(17, 20)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 13)
        Me.Label21.TabIndex = 127
        Me.Label21.Text = "Accounts Receivable:"
        '
        'cboCorpAccountingPayee
        '
        Me.cboCorpAccountingPayee.FormattingEnabled = True
        Me.cboCorpAccountingPayee.Location = New System.Drawing.Point(14, 256)
        Me.cboCorpAccountingPayee.Name = "cboCorpAccountingPayee"
        Me.cboCorpAccountingPayee.Size = New System.Drawing.Size(236, 21)
        Me.cboCorpAccountingPayee.TabIndex = 137
        '
        'lblCorpAcctPayee
        '
        Me.lblCorpAcctPayee.Location = New System.Drawing.Point(15, 238)
        Me.lblCorpAcctPayee.Margin = New System.Windows.Forms.Padding(2)
        Me.lblCorpAcctPayee.Name = "lblCorpAcctPayee"
        Me.lblCorpAcctPayee.Size = New System.Drawing.Size(142, 13)
        Me.lblCorpAcctPayee.TabIndex = 136
        Me.lblCorpAcctPayee.Text = "Corporate Accounting Payee:"
        '
        'tpOfficialAddress
        '
        Me.tpOfficialAddress.AutoScroll = True
        Me.tpOfficialAddress.Controls.Add(Me.txtCounty)
        Me.tpOfficialAddress.Controls.Add(Me.Label82)
        Me.tpOfficialAddress.Controls.Add(Me.Label3)
        Me.tpOfficialAddress.Controls.Add(Me.txtOfficialAddress2)
        Me.tpOfficialAddress.Controls.Add(Me.txtOfficialAddress1)
        Me.tpOfficialAddress.Controls.Add(Me.txtOfficialFax)
        Me.tpOfficialAddress.Controls.Add(Me.Label23)
        Me.tpOfficialAddress.Controls.Add(Me.Label4)
        Me.tpOfficialAddress.Controls.Add(Me.txtOfficialPhone)
        Me.tpOfficialAddress.Controls.Add(Me.Label6)
        Me.tpOfficialAddress.Controls.Add(Me.Label22)
        Me.tpOfficialAddress.Controls.Add(Me.txtOfficialCountry)
        Me.tpOfficialAddress.Controls.Add(Me.txtOfficialCity)
        Me.tpOfficialAddress.Controls.Add(Me.Label9)
        Me.tpOfficialAddress.Controls.Add(Me.Label7)
        Me.tpOfficialAddress.Controls.Add(Me.txtOfficialZip)
        Me.tpOfficialAddress.Controls.Add(Me.txtOfficialState)
        Me.tpOfficialAddress.Controls.Add(Me.Label8)
        Me.tpOfficialAddress.Name = "tpOfficialAddress"
        Me.tpOfficialAddress.Size = New System.Drawing.Size(899, 496)
        Me.tpOfficialAddress.Text = "Official Address"
        '
        'txtCounty
        '
        Me.txtCounty.AcceptsReturn = False
        Me.txtCounty.AutoCompleteCustomSource = Nothing
        Me.txtCounty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCounty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCounty.Location = New System.Drawing.Point(11, 169)
        Me.txtCounty.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtCounty.Name = "txtCounty"
        Me.txtCounty.PasswordChar = ""
        Me.txtCounty.ShortCutsEnabled = False
        Me.txtCounty.Size = New System.Drawing.Size(112, 20)
        Me.txtCounty.TabIndex = 9
        Me.txtCounty.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label82
        '
        Me.Label82.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Appearance.Options.UseBackColor = True
        Me.Label82.Location = New System.Drawing.Point(11, 150)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(39, 13)
        Me.Label82.TabIndex = 39
        Me.Label82.Text = "County:"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(11, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Address:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOfficialAddress2
        '
        Me.txtOfficialAddress2.AcceptsReturn = False
        Me.txtOfficialAddress2.AutoCompleteCustomSource = Nothing
        Me.txtOfficialAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialAddress2.Location = New System.Drawing.Point(11, 70)
        Me.txtOfficialAddress2.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtOfficialAddress2.Name = "txtOfficialAddress2"
        Me.txtOfficialAddress2.PasswordChar = ""
        Me.txtOfficialAddress2.ShortCutsEnabled = False
        Me.txtOfficialAddress2.Size = New System.Drawing.Size(367, 20)
        Me.txtOfficialAddress2.TabIndex = 5
        Me.txtOfficialAddress2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtOfficialAddress1
        '
        Me.txtOfficialAddress1.AcceptsReturn = False
        Me.txtOfficialAddress1.AutoCompleteCustomSource = Nothing
        Me.txtOfficialAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialAddress1.Location = New System.Drawing.Point(11, 22)
        Me.txtOfficialAddress1.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtOfficialAddress1.Name = "txtOfficialAddress1"
        Me.txtOfficialAddress1.PasswordChar = ""
        Me.txtOfficialAddress1.ShortCutsEnabled = False
        Me.txtOfficialAddress1.Size = New System.Drawing.Size(367, 20)
        Me.txtOfficialAddress1.TabIndex = 4
        Me.txtOfficialAddress1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtOfficialFax
        '
        Me.txtOfficialFax.AcceptsReturn = False
        Me.txtOfficialFax.AutoCompleteCustomSource = Nothing
        Me.txtOfficialFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialFax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialFax.Location = New System.Drawing.Point(140, 270)
        Me.txtOfficialFax.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtOfficialFax.Name = "txtOfficialFax"
        Me.txtOfficialFax.PasswordChar = ""
        Me.txtOfficialFax.ShortCutsEnabled = False
        Me.txtOfficialFax.Size = New System.Drawing.Size(112, 20)
        Me.txtOfficialFax.TabIndex = 12
        Me.txtOfficialFax.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label23
        '
        Me.Label23.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Appearance.Options.UseBackColor = True
        Me.Label23.Location = New System.Drawing.Point(140, 254)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(22, 13)
        Me.Label23.TabIndex = 36
        Me.Label23.Text = "Fax:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.Options.UseBackColor = True
        Me.Label4.Location = New System.Drawing.Point(11, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Address Line 2:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOfficialPhone
        '
        Me.txtOfficialPhone.AcceptsReturn = False
        Me.txtOfficialPhone.AutoCompleteCustomSource = Nothing
        Me.txtOfficialPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialPhone.Location = New System.Drawing.Point(11, 270)
        Me.txtOfficialPhone.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtOfficialPhone.Name = "txtOfficialPhone"
        Me.txtOfficialPhone.PasswordChar = ""
        Me.txtOfficialPhone.ShortCutsEnabled = False
        Me.txtOfficialPhone.Size = New System.Drawing.Size(112, 20)
        Me.txtOfficialPhone.TabIndex = 11
        Me.txtOfficialPhone.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(11, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(23, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "City:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Appearance.Options.UseBackColor = True
        Me.Label22.Location = New System.Drawing.Point(11, 254)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 13)
        Me.Label22.TabIndex = 34
        Me.Label22.Text = "Phone:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOfficialCountry
        '
        Me.txtOfficialCountry.AcceptsReturn = False
        Me.txtOfficialCountry.AutoCompleteCustomSource = Nothing
        Me.txtOfficialCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialCountry.Location = New System.Drawing.Point(11, 218)
        Me.txtOfficialCountry.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtOfficialCountry.Name = "txtOfficialCountry"
        Me.txtOfficialCountry.PasswordChar = ""
        Me.txtOfficialCountry.ShortCutsEnabled = False
        Me.txtOfficialCountry.Size = New System.Drawing.Size(112, 20)
        Me.txtOfficialCountry.TabIndex = 10
        Me.txtOfficialCountry.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtOfficialCity
        '
        Me.txtOfficialCity.AcceptsReturn = False
        Me.txtOfficialCity.AutoCompleteCustomSource = Nothing
        Me.txtOfficialCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialCity.Location = New System.Drawing.Point(11, 120)
        Me.txtOfficialCity.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtOfficialCity.Name = "txtOfficialCity"
        Me.txtOfficialCity.PasswordChar = ""
        Me.txtOfficialCity.ShortCutsEnabled = False
        Me.txtOfficialCity.Size = New System.Drawing.Size(112, 20)
        Me.txtOfficialCity.TabIndex = 6
        Me.txtOfficialCity.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label9
        '
        Me.Label9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Appearance.Options.UseBackColor = True
        Me.Label9.Location = New System.Drawing.Point(11, 199)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Country:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Appearance.Options.UseBackColor = True
        Me.Label7.Location = New System.Drawing.Point(140, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "State/Province:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOfficialZip
        '
        Me.txtOfficialZip.AcceptsReturn = False
        Me.txtOfficialZip.AutoCompleteCustomSource = Nothing
        Me.txtOfficialZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialZip.Location = New System.Drawing.Point(266, 120)
        Me.txtOfficialZip.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtOfficialZip.Name = "txtOfficialZip"
        Me.txtOfficialZip.PasswordChar = ""
        Me.txtOfficialZip.ShortCutsEnabled = False
        Me.txtOfficialZip.Size = New System.Drawing.Size(112, 20)
        Me.txtOfficialZip.TabIndex = 8
        Me.txtOfficialZip.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtOfficialState
        '
        Me.txtOfficialState.AcceptsReturn = False
        Me.txtOfficialState.AutoCompleteCustomSource = Nothing
        Me.txtOfficialState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialState.Location = New System.Drawing.Point(140, 120)
        Me.txtOfficialState.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtOfficialState.Name = "txtOfficialState"
        Me.txtOfficialState.PasswordChar = ""
        Me.txtOfficialState.ShortCutsEnabled = False
        Me.txtOfficialState.Size = New System.Drawing.Size(112, 20)
        Me.txtOfficialState.TabIndex = 7
        Me.txtOfficialState.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label8
        '
        Me.Label8.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Appearance.Options.UseBackColor = True
        Me.Label8.Location = New System.Drawing.Point(266, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Zip Code:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpBillingAddress
        '
        Me.tpBillingAddress.AutoScroll = True
        Me.tpBillingAddress.Controls.Add(Me.rUniqueAddress)
        Me.tpBillingAddress.Controls.Add(Me.rMgmtCoAddress)
        Me.tpBillingAddress.Controls.Add(Me.pnlBilling)
        Me.tpBillingAddress.Controls.Add(Me.rOfficialAddress)
        Me.tpBillingAddress.Name = "tpBillingAddress"
        Me.tpBillingAddress.Size = New System.Drawing.Size(899, 496)
        Me.tpBillingAddress.Text = "Billing Address"
        '
        'rUniqueAddress
        '
        Me.rUniqueAddress.AutoSize = True
        Me.rUniqueAddress.BackColor = System.Drawing.Color.Transparent
        Me.rUniqueAddress.Location = New System.Drawing.Point(460, 11)
        Me.rUniqueAddress.Name = "rUniqueAddress"
        Me.rUniqueAddress.Size = New System.Drawing.Size(100, 17)
        Me.rUniqueAddress.TabIndex = 12
        Me.rUniqueAddress.Text = "Unique Address"
        Me.rUniqueAddress.UseVisualStyleBackColor = False
        '
        'rMgmtCoAddress
        '
        Me.rMgmtCoAddress.AutoSize = True
        Me.rMgmtCoAddress.BackColor = System.Drawing.Color.Transparent
        Me.rMgmtCoAddress.Location = New System.Drawing.Point(188, 11)
        Me.rMgmtCoAddress.Name = "rMgmtCoAddress"
        Me.rMgmtCoAddress.Size = New System.Drawing.Size(220, 17)
        Me.rMgmtCoAddress.TabIndex = 11
        Me.rMgmtCoAddress.Text = "Same as Management Company Address"
        Me.rMgmtCoAddress.UseVisualStyleBackColor = False
        '
        'pnlBilling
        '
        Me.pnlBilling.BackColor = System.Drawing.Color.Transparent
        Me.pnlBilling.Controls.Add(Me.txtBillingFax)
        Me.pnlBilling.Controls.Add(Me.Label83)
        Me.pnlBilling.Controls.Add(Me.txtBillingPhone)
        Me.pnlBilling.Controls.Add(Me.Label84)
        Me.pnlBilling.Controls.Add(Me.txtBillingCountry)
        Me.pnlBilling.Controls.Add(Me.Label11)
        Me.pnlBilling.Controls.Add(Me.txtBillingZip)
        Me.pnlBilling.Controls.Add(Me.Label12)
        Me.pnlBilling.Controls.Add(Me.txtBillingState)
        Me.pnlBilling.Controls.Add(Me.Label13)
        Me.pnlBilling.Controls.Add(Me.Label14)
        Me.pnlBilling.Controls.Add(Me.txtBillingCity)
        Me.pnlBilling.Controls.Add(Me.Label15)
        Me.pnlBilling.Controls.Add(Me.Label16)
        Me.pnlBilling.Controls.Add(Me.txtBillingAddress1)
        Me.pnlBilling.Controls.Add(Me.txtBillingAddress2)
        Me.pnlBilling.Location = New System.Drawing.Point(3, 52)
        Me.pnlBilling.Name = "pnlBilling"
        Me.pnlBilling.Size = New System.Drawing.Size(611, 360)
        Me.pnlBilling.TabIndex = 38
        '
        'txtBillingFax
        '
        Me.txtBillingFax.AcceptsReturn = False
        Me.txtBillingFax.AutoCompleteCustomSource = Nothing
        Me.txtBillingFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingFax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingFax.Location = New System.Drawing.Point(154, 230)
        Me.txtBillingFax.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtBillingFax.Name = "txtBillingFax"
        Me.txtBillingFax.PasswordChar = ""
        Me.txtBillingFax.ShortCutsEnabled = False
        Me.txtBillingFax.Size = New System.Drawing.Size(126, 20)
        Me.txtBillingFax.TabIndex = 38
        Me.txtBillingFax.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label83
        '
        Me.Label83.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Appearance.Options.UseBackColor = True
        Me.Label83.Location = New System.Drawing.Point(154, 214)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(22, 13)
        Me.Label83.TabIndex = 40
        Me.Label83.Text = "Fax:"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBillingPhone
        '
        Me.txtBillingPhone.AcceptsReturn = False
        Me.txtBillingPhone.AutoCompleteCustomSource = Nothing
        Me.txtBillingPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingPhone.Location = New System.Drawing.Point(7, 230)
        Me.txtBillingPhone.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtBillingPhone.Name = "txtBillingPhone"
        Me.txtBillingPhone.PasswordChar = ""
        Me.txtBillingPhone.ShortCutsEnabled = False
        Me.txtBillingPhone.Size = New System.Drawing.Size(141, 20)
        Me.txtBillingPhone.TabIndex = 37
        Me.txtBillingPhone.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label84
        '
        Me.Label84.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Appearance.Options.UseBackColor = True
        Me.Label84.Location = New System.Drawing.Point(7, 214)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(34, 13)
        Me.Label84.TabIndex = 39
        Me.Label84.Text = "Phone:"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBillingCountry
        '
        Me.txtBillingCountry.AcceptsReturn = False
        Me.txtBillingCountry.AutoCompleteCustomSource = Nothing
        Me.txtBillingCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingCountry.Location = New System.Drawing.Point(6, 179)
        Me.txtBillingCountry.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtBillingCountry.Name = "txtBillingCountry"
        Me.txtBillingCountry.PasswordChar = ""
        Me.txtBillingCountry.ShortCutsEnabled = False
        Me.txtBillingCountry.Size = New System.Drawing.Size(142, 20)
        Me.txtBillingCountry.TabIndex = 18
        Me.txtBillingCountry.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label11
        '
        Me.Label11.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Appearance.Options.UseBackColor = True
        Me.Label11.Location = New System.Drawing.Point(6, 163)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Country:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBillingZip
        '
        Me.txtBillingZip.AcceptsReturn = False
        Me.txtBillingZip.AutoCompleteCustomSource = Nothing
        Me.txtBillingZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingZip.Location = New System.Drawing.Point(286, 126)
        Me.txtBillingZip.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtBillingZip.Name = "txtBillingZip"
        Me.txtBillingZip.PasswordChar = ""
        Me.txtBillingZip.ShortCutsEnabled = False
        Me.txtBillingZip.Size = New System.Drawing.Size(119, 20)
        Me.txtBillingZip.TabIndex = 17
        Me.txtBillingZip.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label12
        '
        Me.Label12.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Appearance.Options.UseBackColor = True
        Me.Label12.Location = New System.Drawing.Point(295, 110)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Zip Code:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBillingState
        '
        Me.txtBillingState.AcceptsReturn = False
        Me.txtBillingState.AutoCompleteCustomSource = Nothing
        Me.txtBillingState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingState.Location = New System.Drawing.Point(154, 126)
        Me.txtBillingState.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtBillingState.Name = "txtBillingState"
        Me.txtBillingState.PasswordChar = ""
        Me.txtBillingState.ShortCutsEnabled = False
        Me.txtBillingState.Size = New System.Drawing.Size(126, 20)
        Me.txtBillingState.TabIndex = 16
        Me.txtBillingState.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label13
        '
        Me.Label13.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Appearance.Options.UseBackColor = True
        Me.Label13.Location = New System.Drawing.Point(154, 110)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "State/Province:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Appearance.Options.UseBackColor = True
        Me.Label14.Location = New System.Drawing.Point(6, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Address:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBillingCity
        '
        Me.txtBillingCity.AcceptsReturn = False
        Me.txtBillingCity.AutoCompleteCustomSource = Nothing
        Me.txtBillingCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingCity.Location = New System.Drawing.Point(6, 126)
        Me.txtBillingCity.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtBillingCity.Name = "txtBillingCity"
        Me.txtBillingCity.PasswordChar = ""
        Me.txtBillingCity.ShortCutsEnabled = False
        Me.txtBillingCity.Size = New System.Drawing.Size(142, 20)
        Me.txtBillingCity.TabIndex = 15
        Me.txtBillingCity.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label15
        '
        Me.Label15.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Appearance.Options.UseBackColor = True
        Me.Label15.Location = New System.Drawing.Point(6, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(23, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "City:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Appearance.Options.UseBackColor = True
        Me.Label16.Location = New System.Drawing.Point(6, 52)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 13)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Address Line 2:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBillingAddress1
        '
        Me.txtBillingAddress1.AcceptsReturn = False
        Me.txtBillingAddress1.AutoCompleteCustomSource = Nothing
        Me.txtBillingAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingAddress1.Location = New System.Drawing.Point(6, 19)
        Me.txtBillingAddress1.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtBillingAddress1.Name = "txtBillingAddress1"
        Me.txtBillingAddress1.PasswordChar = ""
        Me.txtBillingAddress1.ShortCutsEnabled = False
        Me.txtBillingAddress1.Size = New System.Drawing.Size(399, 20)
        Me.txtBillingAddress1.TabIndex = 13
        Me.txtBillingAddress1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtBillingAddress2
        '
        Me.txtBillingAddress2.AcceptsReturn = False
        Me.txtBillingAddress2.AutoCompleteCustomSource = Nothing
        Me.txtBillingAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingAddress2.Location = New System.Drawing.Point(6, 68)
        Me.txtBillingAddress2.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtBillingAddress2.Name = "txtBillingAddress2"
        Me.txtBillingAddress2.PasswordChar = ""
        Me.txtBillingAddress2.ShortCutsEnabled = False
        Me.txtBillingAddress2.Size = New System.Drawing.Size(399, 20)
        Me.txtBillingAddress2.TabIndex = 14
        Me.txtBillingAddress2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'rOfficialAddress
        '
        Me.rOfficialAddress.AutoSize = True
        Me.rOfficialAddress.BackColor = System.Drawing.Color.Transparent
        Me.rOfficialAddress.Location = New System.Drawing.Point(8, 11)
        Me.rOfficialAddress.Name = "rOfficialAddress"
        Me.rOfficialAddress.Size = New System.Drawing.Size(143, 17)
        Me.rOfficialAddress.TabIndex = 10
        Me.rOfficialAddress.Text = "Same as Official Address"
        Me.rOfficialAddress.UseVisualStyleBackColor = False
        '
        'tpAccounting
        '
        Me.tpAccounting.AutoScroll = True
        Me.tpAccounting.Controls.Add(Me.pnlAR)
        Me.tpAccounting.Controls.Add(Me.Label10)
        Me.tpAccounting.Controls.Add(Me.pnlAP)
        Me.tpAccounting.Controls.Add(Me.Label5)
        Me.tpAccounting.Controls.Add(Me.Label2)
        Me.tpAccounting.Controls.Add(Me.Panel2)
        Me.tpAccounting.Controls.Add(Me.pnlSecondSigner)
        Me.tpAccounting.Controls.Add(Me.pnlFirstSigner)
        Me.tpAccounting.Controls.Add(Me.Panel4)
        Me.tpAccounting.Controls.Add(Me.Label39)
        Me.tpAccounting.Controls.Add(Me.cboFYStartMonth)
        Me.tpAccounting.Controls.Add(Me.Label33)
        Me.tpAccounting.Controls.Add(Me.nudClientClosingDay)
        Me.tpAccounting.Controls.Add(Me.Panel1)
        Me.tpAccounting.Controls.Add(Me.pnlAPAccount)
        Me.tpAccounting.Controls.Add(Me.Label18)
        Me.tpAccounting.Name = "tpAccounting"
        Me.tpAccounting.Size = New System.Drawing.Size(899, 496)
        Me.tpAccounting.Text = "Accounting"
        '
        'pnlAR
        '
        Me.pnlAR.Controls.Add(Me.rARAccrual)
        Me.pnlAR.Controls.Add(Me.rARCash)
        Me.pnlAR.Location = New System.Drawing.Point(132, 15)
        Me.pnlAR.Name = "pnlAR"
        Me.pnlAR.Size = New System.Drawing.Size(136, 33)
        Me.pnlAR.TabIndex = 69
        '
        'rARAccrual
        '
        Me.rARAccrual.AutoSize = True
        Me.rARAccrual.Checked = True
        Me.rARAccrual.Location = New System.Drawing.Point(61, 11)
        Me.rARAccrual.Name = "rARAccrual"
        Me.rARAccrual.Size = New System.Drawing.Size(60, 17)
        Me.rARAccrual.TabIndex = 1
        Me.rARAccrual.TabStop = True
        Me.rARAccrual.Text = "Accrual"
        Me.rARAccrual.UseVisualStyleBackColor = False
        '
        'rARCash
        '
        Me.rARCash.AutoSize = True
        Me.rARCash.Location = New System.Drawing.Point(6, 11)
        Me.rARCash.Name = "rARCash"
        Me.rARCash.Size = New System.Drawing.Size(49, 17)
        Me.rARCash.TabIndex = 0
        Me.rARCash.Text = "Cash"
        Me.rARCash.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(15, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 13)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "Accounts Receivable:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAP
        '
        Me.pnlAP.Controls.Add(Me.rAPAccrual)
        Me.pnlAP.Controls.Add(Me.rAPCash)
        Me.pnlAP.Location = New System.Drawing.Point(132, 64)
        Me.pnlAP.Name = "pnlAP"
        Me.pnlAP.Size = New System.Drawing.Size(136, 32)
        Me.pnlAP.TabIndex = 67
        '
        'rAPAccrual
        '
        Me.rAPAccrual.AutoSize = True
        Me.rAPAccrual.Location = New System.Drawing.Point(61, 2)
        Me.rAPAccrual.Name = "rAPAccrual"
        Me.rAPAccrual.Size = New System.Drawing.Size(60, 17)
        Me.rAPAccrual.TabIndex = 1
        Me.rAPAccrual.Text = "Accrual"
        Me.rAPAccrual.UseVisualStyleBackColor = False
        '
        'rAPCash
        '
        Me.rAPCash.AutoSize = True
        Me.rAPCash.Checked = True
        Me.rAPCash.Location = New System.Drawing.Point(6, 2)
        Me.rAPCash.Name = "rAPCash"
        Me.rAPCash.Size = New System.Drawing.Size(49, 17)
        Me.rAPCash.TabIndex = 0
        Me.rAPCash.TabStop = True
        Me.rAPCash.Text = "Cash"
        Me.rAPCash.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(15, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 13)
        Me.Label5.TabIndex = 66
        Me.Label5.Text = "Accounts Payable:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Accounting Basis:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.cboReserveREGLAccount)
        Me.Panel2.Controls.Add(Me.Label70)
        Me.Panel2.Location = New System.Drawing.Point(9, 162)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(771, 28)
        Me.Panel2.TabIndex = 64
        '
        'cboReserveREGLAccount
        '
        Me.cboReserveREGLAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboReserveREGLAccount.AutoCompleteCustomSource = resources.GetObject("cboReserveREGLAccount.AutoCompleteCustomSource")
        Me.cboReserveREGLAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboReserveREGLAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboReserveREGLAccount.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboReserveREGLAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboReserveREGLAccount.DropDownWidth = 0
        Me.cboReserveREGLAccount.DroppedDown = False
        Me.cboReserveREGLAccount.FormattingEnabled = False
        Me.cboReserveREGLAccount.Location = New System.Drawing.Point(173, 2)
        Me.cboReserveREGLAccount.MaxDropDownItems = 10
        Me.cboReserveREGLAccount.Name = "cboReserveREGLAccount"
        Me.cboReserveREGLAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboReserveREGLAccount.Properties.DropDownRows = 10
        Me.cboReserveREGLAccount.Size = New System.Drawing.Size(594, 20)
        Me.cboReserveREGLAccount.Sorted = False
        Me.cboReserveREGLAccount.TabIndex = 45
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(3, 6)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(139, 13)
        Me.Label70.TabIndex = 44
        Me.Label70.Text = "Retained Earnings Reserves:"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSecondSigner
        '
        Me.pnlSecondSigner.Controls.Add(Me.cboSecondSigner)
        Me.pnlSecondSigner.Controls.Add(Me.Label86)
        Me.pnlSecondSigner.Location = New System.Drawing.Point(488, 228)
        Me.pnlSecondSigner.Name = "pnlSecondSigner"
        Me.pnlSecondSigner.Size = New System.Drawing.Size(168, 53)
        Me.pnlSecondSigner.TabIndex = 59
        Me.pnlSecondSigner.Visible = False
        '
        'cboSecondSigner
        '
        Me.cboSecondSigner.AutoCompleteCustomSource = resources.GetObject("cboSecondSigner.AutoCompleteCustomSource")
        Me.cboSecondSigner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSecondSigner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSecondSigner.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSecondSigner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSecondSigner.DropDownWidth = 400
        Me.cboSecondSigner.DroppedDown = False
        Me.cboSecondSigner.FormattingEnabled = False
        Me.cboSecondSigner.Location = New System.Drawing.Point(6, 24)
        Me.cboSecondSigner.MaxDropDownItems = 10
        Me.cboSecondSigner.Name = "cboSecondSigner"
        Me.cboSecondSigner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSecondSigner.Properties.DropDownRows = 10
        Me.cboSecondSigner.Size = New System.Drawing.Size(156, 20)
        Me.cboSecondSigner.Sorted = False
        Me.cboSecondSigner.TabIndex = 1
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(3, 5)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(72, 13)
        Me.Label86.TabIndex = 0
        Me.Label86.Text = "Second Signer:"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFirstSigner
        '
        Me.pnlFirstSigner.Controls.Add(Me.cboFirstSigner)
        Me.pnlFirstSigner.Controls.Add(Me.Label61)
        Me.pnlFirstSigner.Location = New System.Drawing.Point(314, 227)
        Me.pnlFirstSigner.Name = "pnlFirstSigner"
        Me.pnlFirstSigner.Size = New System.Drawing.Size(168, 53)
        Me.pnlFirstSigner.TabIndex = 58
        Me.pnlFirstSigner.Visible = False
        '
        'cboFirstSigner
        '
        Me.cboFirstSigner.AutoCompleteCustomSource = resources.GetObject("cboFirstSigner.AutoCompleteCustomSource")
        Me.cboFirstSigner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFirstSigner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboFirstSigner.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboFirstSigner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFirstSigner.DropDownWidth = 400
        Me.cboFirstSigner.DroppedDown = False
        Me.cboFirstSigner.FormattingEnabled = False
        Me.cboFirstSigner.Location = New System.Drawing.Point(6, 24)
        Me.cboFirstSigner.MaxDropDownItems = 10
        Me.cboFirstSigner.Name = "cboFirstSigner"
        Me.cboFirstSigner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFirstSigner.Properties.DropDownRows = 10
        Me.cboFirstSigner.Size = New System.Drawing.Size(156, 20)
        Me.cboFirstSigner.Sorted = False
        Me.cboFirstSigner.TabIndex = 1
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(3, 5)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(58, 13)
        Me.Label61.TabIndex = 0
        Me.Label61.Text = "First Signer:"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.Controls.Add(Me.cboOperatingREGLAccount)
        Me.Panel4.Controls.Add(Me.Label53)
        Me.Panel4.Location = New System.Drawing.Point(9, 132)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(771, 28)
        Me.Panel4.TabIndex = 47
        '
        'cboOperatingREGLAccount
        '
        Me.cboOperatingREGLAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOperatingREGLAccount.AutoCompleteCustomSource = resources.GetObject("cboOperatingREGLAccount.AutoCompleteCustomSource")
        Me.cboOperatingREGLAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboOperatingREGLAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboOperatingREGLAccount.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboOperatingREGLAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboOperatingREGLAccount.DropDownWidth = 0
        Me.cboOperatingREGLAccount.DroppedDown = False
        Me.cboOperatingREGLAccount.FormattingEnabled = False
        Me.cboOperatingREGLAccount.Location = New System.Drawing.Point(173, 2)
        Me.cboOperatingREGLAccount.MaxDropDownItems = 10
        Me.cboOperatingREGLAccount.Name = "cboOperatingREGLAccount"
        Me.cboOperatingREGLAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboOperatingREGLAccount.Properties.DropDownRows = 10
        Me.cboOperatingREGLAccount.Size = New System.Drawing.Size(594, 20)
        Me.cboOperatingREGLAccount.Sorted = False
        Me.cboOperatingREGLAccount.TabIndex = 45
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(3, 6)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(142, 13)
        Me.Label53.TabIndex = 44
        Me.Label53.Text = "Retained Earnings Operating:"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(280, 304)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(115, 13)
        Me.Label39.TabIndex = 55
        Me.Label39.Text = "Fiscal Year Start Month:"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboFYStartMonth
        '
        Me.cboFYStartMonth.AutoCompleteCustomSource = resources.GetObject("cboFYStartMonth.AutoCompleteCustomSource")
        Me.cboFYStartMonth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFYStartMonth.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboFYStartMonth.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboFYStartMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFYStartMonth.DropDownWidth = 0
        Me.cboFYStartMonth.DroppedDown = False
        Me.cboFYStartMonth.FormattingEnabled = False
        Me.cboFYStartMonth.Location = New System.Drawing.Point(413, 301)
        Me.cboFYStartMonth.MaxDropDownItems = 10
        Me.cboFYStartMonth.Name = "cboFYStartMonth"
        Me.cboFYStartMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFYStartMonth.Properties.DropDownRows = 10
        Me.cboFYStartMonth.Properties.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.cboFYStartMonth.Size = New System.Drawing.Size(121, 20)
        Me.cboFYStartMonth.Sorted = False
        Me.cboFYStartMonth.TabIndex = 54
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(9, 305)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(192, 13)
        Me.Label33.TabIndex = 49
        Me.Label33.Text = "Day of month to use for closing periods:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudClientClosingDay
        '
        Me.nudClientClosingDay.DecimalPlaces = 0
        Me.nudClientClosingDay.EditValue = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nudClientClosingDay.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudClientClosingDay.Location = New System.Drawing.Point(213, 302)
        Me.nudClientClosingDay.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudClientClosingDay.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudClientClosingDay.Name = "nudClientClosingDay"
        Me.nudClientClosingDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudClientClosingDay.Properties.Mask.EditMask = "N00"
        Me.nudClientClosingDay.Properties.MaskSettings.Set("mask", "N00")
        Me.nudClientClosingDay.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudClientClosingDay.Size = New System.Drawing.Size(41, 20)
        Me.nudClientClosingDay.TabIndex = 48
        Me.nudClientClosingDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudClientClosingDay.ThousandsSeparator = ","
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboCheckSettings)
        Me.Panel1.Controls.Add(Me.rSelect)
        Me.Panel1.Controls.Add(Me.rMaster)
        Me.Panel1.Location = New System.Drawing.Point(3, 225)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(305, 53)
        Me.Panel1.TabIndex = 47
        '
        'cboCheckSettings
        '
        Me.cboCheckSettings.AutoCompleteCustomSource = resources.GetObject("cboCheckSettings.AutoCompleteCustomSource")
        Me.cboCheckSettings.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCheckSettings.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCheckSettings.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCheckSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCheckSettings.DropDownWidth = 0
        Me.cboCheckSettings.DroppedDown = False
        Me.cboCheckSettings.Enabled = False
        Me.cboCheckSettings.FormattingEnabled = False
        Me.cboCheckSettings.Location = New System.Drawing.Point(117, 24)
        Me.cboCheckSettings.MaxDropDownItems = 10
        Me.cboCheckSettings.Name = "cboCheckSettings"
        Me.cboCheckSettings.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCheckSettings.Properties.DropDownRows = 10
        Me.cboCheckSettings.Size = New System.Drawing.Size(180, 20)
        Me.cboCheckSettings.Sorted = False
        Me.cboCheckSettings.TabIndex = 2
        '
        'rSelect
        '
        Me.rSelect.AutoSize = True
        Me.rSelect.Location = New System.Drawing.Point(12, 25)
        Me.rSelect.Name = "rSelect"
        Me.rSelect.Size = New System.Drawing.Size(103, 17)
        Me.rSelect.TabIndex = 1
        Me.rSelect.Text = "Selected layout:"
        Me.rSelect.UseVisualStyleBackColor = False
        '
        'rMaster
        '
        Me.rMaster.AutoSize = True
        Me.rMaster.Checked = True
        Me.rMaster.Location = New System.Drawing.Point(12, 3)
        Me.rMaster.Name = "rMaster"
        Me.rMaster.Size = New System.Drawing.Size(154, 17)
        Me.rMaster.TabIndex = 0
        Me.rMaster.TabStop = True
        Me.rMaster.Text = "Use master 'Default' layout"
        Me.rMaster.UseVisualStyleBackColor = False
        '
        'pnlAPAccount
        '
        Me.pnlAPAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAPAccount.Controls.Add(Me.cboAPAccounts)
        Me.pnlAPAccount.Controls.Add(Me.Label17)
        Me.pnlAPAccount.Location = New System.Drawing.Point(36, 104)
        Me.pnlAPAccount.Name = "pnlAPAccount"
        Me.pnlAPAccount.Size = New System.Drawing.Size(744, 26)
        Me.pnlAPAccount.TabIndex = 46
        Me.pnlAPAccount.Visible = False
        '
        'cboAPAccounts
        '
        Me.cboAPAccounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAPAccounts.AutoCompleteCustomSource = resources.GetObject("cboAPAccounts.AutoCompleteCustomSource")
        Me.cboAPAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAPAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAPAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAPAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboAPAccounts.DropDownWidth = 0
        Me.cboAPAccounts.DroppedDown = False
        Me.cboAPAccounts.FormattingEnabled = False
        Me.cboAPAccounts.Location = New System.Drawing.Point(146, 2)
        Me.cboAPAccounts.MaxDropDownItems = 10
        Me.cboAPAccounts.Name = "cboAPAccounts"
        Me.cboAPAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAPAccounts.Properties.DropDownRows = 10
        Me.cboAPAccounts.Size = New System.Drawing.Size(594, 20)
        Me.cboAPAccounts.Sorted = False
        Me.cboAPAccounts.TabIndex = 45
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(44, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 13)
        Me.Label17.TabIndex = 44
        Me.Label17.Text = "AP GL Account:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(12, 206)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(69, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Check Layout:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpWorkflow
        '
        Me.tpWorkflow.AutoScroll = True
        Me.tpWorkflow.Controls.Add(Me.gcApAutomation)
        Me.tpWorkflow.Controls.Add(Me.chkAutoPostGL)
        Me.tpWorkflow.Controls.Add(Me.chkAutoCheck)
        Me.tpWorkflow.Controls.Add(Me.Label30)
        Me.tpWorkflow.Controls.Add(Me.Label29)
        Me.tpWorkflow.Controls.Add(Me.Label28)
        Me.tpWorkflow.Controls.Add(Me.Label27)
        Me.tpWorkflow.Controls.Add(Me.Label26)
        Me.tpWorkflow.Controls.Add(Me.Label25)
        Me.tpWorkflow.Controls.Add(Me.chkReadyToPayComp)
        Me.tpWorkflow.Controls.Add(Me.chkPostToGLComp)
        Me.tpWorkflow.Controls.Add(Me.chkValidatedComp)
        Me.tpWorkflow.Controls.Add(Me.Label20)
        Me.tpWorkflow.Controls.Add(Me.chkRejected)
        Me.tpWorkflow.Controls.Add(Me.chkReadyToPay)
        Me.tpWorkflow.Controls.Add(Me.chkPostedToGL)
        Me.tpWorkflow.Controls.Add(Me.chkOnHold)
        Me.tpWorkflow.Controls.Add(Me.chkValidated)
        Me.tpWorkflow.Controls.Add(Me.chkReceived)
        Me.tpWorkflow.Controls.Add(Me.Label19)
        Me.tpWorkflow.Name = "tpWorkflow"
        Me.tpWorkflow.Size = New System.Drawing.Size(899, 496)
        Me.tpWorkflow.Text = "AP Workflow"
        '
        'gcApAutomation
        '
        Me.gcApAutomation.Controls.Add(Me.cboManagerApprovalDate)
        Me.gcApAutomation.Controls.Add(Me.chkEnableManagerApproval)
        Me.gcApAutomation.Controls.Add(Me.lblManagerApproval)
        Me.gcApAutomation.Controls.Add(Me.cboAPApprovalDate)
        Me.gcApAutomation.Controls.Add(Me.chkEnableAPApproval)
        Me.gcApAutomation.Controls.Add(Me.lblAPApproval)
        Me.gcApAutomation.Controls.Add(Me.cboPostToGLDate)
        Me.gcApAutomation.Controls.Add(Me.chkEnablePostToGL)
        Me.gcApAutomation.Controls.Add(Me.lblPostToGL)
        Me.gcApAutomation.Controls.Add(Me.chkEnableOverrideManagementSetting)
        Me.gcApAutomation.Location = New System.Drawing.Point(450, 4)
        Me.gcApAutomation.Margin = New System.Windows.Forms.Padding(4)
        Me.gcApAutomation.Name = "gcApAutomation"
        Me.gcApAutomation.Size = New System.Drawing.Size(445, 431)
        Me.gcApAutomation.TabIndex = 35
        Me.gcApAutomation.Text = "AP Automation"
        '
        'cboManagerApprovalDate
        '
        Me.cboManagerApprovalDate.AutoCompleteCustomSource = resources.GetObject("cboManagerApprovalDate.AutoCompleteCustomSource")
        Me.cboManagerApprovalDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboManagerApprovalDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboManagerApprovalDate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboManagerApprovalDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboManagerApprovalDate.DropDownWidth = 0
        Me.cboManagerApprovalDate.DroppedDown = False
        Me.cboManagerApprovalDate.Enabled = False
        Me.cboManagerApprovalDate.FormattingEnabled = False
        Me.cboManagerApprovalDate.Items.Add("Current Date")
        Me.cboManagerApprovalDate.Items.Add("Invoice Date")
        Me.cboManagerApprovalDate.Location = New System.Drawing.Point(51, 294)
        Me.cboManagerApprovalDate.Margin = New System.Windows.Forms.Padding(4)
        Me.cboManagerApprovalDate.MaxDropDownItems = 2
        Me.cboManagerApprovalDate.Name = "cboManagerApprovalDate"
        Me.cboManagerApprovalDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboManagerApprovalDate.Properties.DropDownRows = 2
        Me.cboManagerApprovalDate.Size = New System.Drawing.Size(122, 20)
        Me.cboManagerApprovalDate.Sorted = False
        Me.cboManagerApprovalDate.TabIndex = 40
        '
        'chkEnableManagerApproval
        '
        Me.chkEnableManagerApproval.AutoCheck = False
        Me.chkEnableManagerApproval.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableManagerApproval.Location = New System.Drawing.Point(28, 269)
        Me.chkEnableManagerApproval.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEnableManagerApproval.Name = "chkEnableManagerApproval"
        Me.chkEnableManagerApproval.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableManagerApproval.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableManagerApproval.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEnableManagerApproval.Properties.AutoHeight = False
        Me.chkEnableManagerApproval.Properties.Caption = "Mark Incoming Invoices as 'Manager Approved'"
        Me.chkEnableManagerApproval.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableManagerApproval.Size = New System.Drawing.Size(312, 24)
        Me.chkEnableManagerApproval.TabIndex = 39
        Me.chkEnableManagerApproval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableManagerApproval.UseVisualStyleBackColor = False
        '
        'lblManagerApproval
        '
        Me.lblManagerApproval.AutoSize = True
        Me.lblManagerApproval.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold)
        Me.lblManagerApproval.Location = New System.Drawing.Point(6, 246)
        Me.lblManagerApproval.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblManagerApproval.Name = "lblManagerApproval"
        Me.lblManagerApproval.Size = New System.Drawing.Size(111, 13)
        Me.lblManagerApproval.TabIndex = 38
        Me.lblManagerApproval.Text = "Manager Approval"
        '
        'cboAPApprovalDate
        '
        Me.cboAPApprovalDate.AutoCompleteCustomSource = resources.GetObject("cboAPApprovalDate.AutoCompleteCustomSource")
        Me.cboAPApprovalDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAPApprovalDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAPApprovalDate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAPApprovalDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboAPApprovalDate.DropDownWidth = 0
        Me.cboAPApprovalDate.DroppedDown = False
        Me.cboAPApprovalDate.Enabled = False
        Me.cboAPApprovalDate.FormattingEnabled = False
        Me.cboAPApprovalDate.Items.Add("Current Date")
        Me.cboAPApprovalDate.Items.Add("Invoice Date")
        Me.cboAPApprovalDate.Location = New System.Drawing.Point(51, 208)
        Me.cboAPApprovalDate.Margin = New System.Windows.Forms.Padding(4)
        Me.cboAPApprovalDate.MaxDropDownItems = 2
        Me.cboAPApprovalDate.Name = "cboAPApprovalDate"
        Me.cboAPApprovalDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAPApprovalDate.Properties.DropDownRows = 2
        Me.cboAPApprovalDate.Size = New System.Drawing.Size(122, 20)
        Me.cboAPApprovalDate.Sorted = False
        Me.cboAPApprovalDate.TabIndex = 37
        '
        'chkEnableAPApproval
        '
        Me.chkEnableAPApproval.AutoCheck = False
        Me.chkEnableAPApproval.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableAPApproval.Location = New System.Drawing.Point(28, 180)
        Me.chkEnableAPApproval.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEnableAPApproval.Name = "chkEnableAPApproval"
        Me.chkEnableAPApproval.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableAPApproval.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableAPApproval.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEnableAPApproval.Properties.AutoHeight = False
        Me.chkEnableAPApproval.Properties.Caption = "Mark Incoming Invoices as 'AP Approved'"
        Me.chkEnableAPApproval.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableAPApproval.Size = New System.Drawing.Size(312, 24)
        Me.chkEnableAPApproval.TabIndex = 36
        Me.chkEnableAPApproval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableAPApproval.UseVisualStyleBackColor = False
        '
        'lblAPApproval
        '
        Me.lblAPApproval.AutoSize = True
        Me.lblAPApproval.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold)
        Me.lblAPApproval.Location = New System.Drawing.Point(6, 155)
        Me.lblAPApproval.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAPApproval.Name = "lblAPApproval"
        Me.lblAPApproval.Size = New System.Drawing.Size(76, 13)
        Me.lblAPApproval.TabIndex = 35
        Me.lblAPApproval.Text = "AP Approval"
        '
        'cboPostToGLDate
        '
        Me.cboPostToGLDate.AutoCompleteCustomSource = resources.GetObject("cboPostToGLDate.AutoCompleteCustomSource")
        Me.cboPostToGLDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPostToGLDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPostToGLDate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPostToGLDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboPostToGLDate.DropDownWidth = 0
        Me.cboPostToGLDate.DroppedDown = False
        Me.cboPostToGLDate.Enabled = False
        Me.cboPostToGLDate.FormattingEnabled = False
        Me.cboPostToGLDate.Items.Add("Current Date")
        Me.cboPostToGLDate.Items.Add("Invoice Date")
        Me.cboPostToGLDate.Location = New System.Drawing.Point(51, 117)
        Me.cboPostToGLDate.Margin = New System.Windows.Forms.Padding(4)
        Me.cboPostToGLDate.MaxDropDownItems = 2
        Me.cboPostToGLDate.Name = "cboPostToGLDate"
        Me.cboPostToGLDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostToGLDate.Properties.DropDownRows = 2
        Me.cboPostToGLDate.Size = New System.Drawing.Size(122, 20)
        Me.cboPostToGLDate.Sorted = False
        Me.cboPostToGLDate.TabIndex = 34
        '
        'chkEnablePostToGL
        '
        Me.chkEnablePostToGL.AutoCheck = False
        Me.chkEnablePostToGL.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnablePostToGL.Location = New System.Drawing.Point(28, 90)
        Me.chkEnablePostToGL.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEnablePostToGL.Name = "chkEnablePostToGL"
        Me.chkEnablePostToGL.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnablePostToGL.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnablePostToGL.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEnablePostToGL.Properties.AutoHeight = False
        Me.chkEnablePostToGL.Properties.Caption = "Automatically Post to GL (Accrual Only)"
        Me.chkEnablePostToGL.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnablePostToGL.Size = New System.Drawing.Size(312, 24)
        Me.chkEnablePostToGL.TabIndex = 33
        Me.chkEnablePostToGL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnablePostToGL.UseVisualStyleBackColor = False
        '
        'lblPostToGL
        '
        Me.lblPostToGL.AutoSize = True
        Me.lblPostToGL.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold)
        Me.lblPostToGL.Location = New System.Drawing.Point(6, 70)
        Me.lblPostToGL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPostToGL.Name = "lblPostToGL"
        Me.lblPostToGL.Size = New System.Drawing.Size(64, 13)
        Me.lblPostToGL.TabIndex = 32
        Me.lblPostToGL.Text = "Post to GL"
        '
        'chkEnableOverrideManagementSetting
        '
        Me.chkEnableOverrideManagementSetting.AutoCheck = False
        Me.chkEnableOverrideManagementSetting.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableOverrideManagementSetting.Location = New System.Drawing.Point(10, 38)
        Me.chkEnableOverrideManagementSetting.Margin = New System.Windows.Forms.Padding(4)
        Me.chkEnableOverrideManagementSetting.Name = "chkEnableOverrideManagementSetting"
        Me.chkEnableOverrideManagementSetting.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableOverrideManagementSetting.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableOverrideManagementSetting.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEnableOverrideManagementSetting.Properties.AutoHeight = False
        Me.chkEnableOverrideManagementSetting.Properties.Caption = "Override Management Setting."
        Me.chkEnableOverrideManagementSetting.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableOverrideManagementSetting.Size = New System.Drawing.Size(312, 24)
        Me.chkEnableOverrideManagementSetting.TabIndex = 30
        Me.chkEnableOverrideManagementSetting.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableOverrideManagementSetting.UseVisualStyleBackColor = False
        '
        'chkAutoPostGL
        '
        Me.chkAutoPostGL.AutoCheck = False
        Me.chkAutoPostGL.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoPostGL.Enabled = False
        Me.chkAutoPostGL.Location = New System.Drawing.Point(229, 125)
        Me.chkAutoPostGL.Name = "chkAutoPostGL"
        Me.chkAutoPostGL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoPostGL.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoPostGL.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoPostGL.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoPostGL.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAutoPostGL.Properties.AutoHeight = False
        Me.chkAutoPostGL.Properties.Caption = "Auto check 'Post to GL' checkbox"
        Me.chkAutoPostGL.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoPostGL.Size = New System.Drawing.Size(183, 19)
        Me.chkAutoPostGL.TabIndex = 5
        Me.chkAutoPostGL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoPostGL.UseVisualStyleBackColor = False
        '
        'chkAutoCheck
        '
        Me.chkAutoCheck.AutoCheck = False
        Me.chkAutoCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoCheck.EditValue = True
        Me.chkAutoCheck.Location = New System.Drawing.Point(229, 153)
        Me.chkAutoCheck.Name = "chkAutoCheck"
        Me.chkAutoCheck.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoCheck.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoCheck.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoCheck.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoCheck.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAutoCheck.Properties.AutoHeight = False
        Me.chkAutoCheck.Properties.Caption = "Auto check upon final approval"
        Me.chkAutoCheck.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoCheck.Size = New System.Drawing.Size(174, 19)
        Me.chkAutoCheck.TabIndex = 15
        Me.chkAutoCheck.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoCheck.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Appearance.Options.UseBackColor = True
        Me.Label30.Location = New System.Drawing.Point(193, 211)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(43, 13)
        Me.Label30.TabIndex = 28
        Me.Label30.Text = "Required"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Appearance.Options.UseBackColor = True
        Me.Label29.Appearance.Options.UseFont = True
        Me.Label29.Location = New System.Drawing.Point(183, 211)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(4, 10)
        Me.Label29.TabIndex = 27
        Me.Label29.Text = "2"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Appearance.Options.UseBackColor = True
        Me.Label28.Appearance.Options.UseFont = True
        Me.Label28.Location = New System.Drawing.Point(107, 152)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(4, 10)
        Me.Label28.TabIndex = 26
        Me.Label28.Text = "2"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Appearance.Options.UseBackColor = True
        Me.Label27.Location = New System.Drawing.Point(26, 213)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(90, 13)
        Me.Label27.TabIndex = 25
        Me.Label27.Text = "Required if Accrual"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Appearance.Options.UseFont = True
        Me.Label26.Location = New System.Drawing.Point(17, 214)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(4, 10)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "1"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Appearance.Options.UseBackColor = True
        Me.Label25.Appearance.Options.UseFont = True
        Me.Label25.Location = New System.Drawing.Point(104, 124)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(4, 10)
        Me.Label25.TabIndex = 23
        Me.Label25.Text = "1"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkReadyToPayComp
        '
        Me.chkReadyToPayComp.AutoCheck = False
        Me.chkReadyToPayComp.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReadyToPayComp.Location = New System.Drawing.Point(184, 153)
        Me.chkReadyToPayComp.Name = "chkReadyToPayComp"
        Me.chkReadyToPayComp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReadyToPayComp.Properties.Appearance.Options.UseBackColor = True
        Me.chkReadyToPayComp.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReadyToPayComp.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReadyToPayComp.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkReadyToPayComp.Properties.AutoHeight = False
        Me.chkReadyToPayComp.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReadyToPayComp.Size = New System.Drawing.Size(24, 19)
        Me.chkReadyToPayComp.TabIndex = 18
        Me.chkReadyToPayComp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReadyToPayComp.UseVisualStyleBackColor = False
        '
        'chkPostToGLComp
        '
        Me.chkPostToGLComp.AutoCheck = False
        Me.chkPostToGLComp.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPostToGLComp.Location = New System.Drawing.Point(184, 125)
        Me.chkPostToGLComp.Name = "chkPostToGLComp"
        Me.chkPostToGLComp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPostToGLComp.Properties.Appearance.Options.UseBackColor = True
        Me.chkPostToGLComp.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPostToGLComp.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPostToGLComp.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPostToGLComp.Properties.AutoHeight = False
        Me.chkPostToGLComp.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPostToGLComp.Size = New System.Drawing.Size(24, 19)
        Me.chkPostToGLComp.TabIndex = 14
        Me.chkPostToGLComp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPostToGLComp.UseVisualStyleBackColor = False
        '
        'chkValidatedComp
        '
        Me.chkValidatedComp.AutoCheck = False
        Me.chkValidatedComp.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkValidatedComp.Location = New System.Drawing.Point(184, 75)
        Me.chkValidatedComp.Name = "chkValidatedComp"
        Me.chkValidatedComp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkValidatedComp.Properties.Appearance.Options.UseBackColor = True
        Me.chkValidatedComp.Properties.Appearance.Options.UseTextOptions = True
        Me.chkValidatedComp.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkValidatedComp.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkValidatedComp.Properties.AutoHeight = False
        Me.chkValidatedComp.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkValidatedComp.Size = New System.Drawing.Size(24, 19)
        Me.chkValidatedComp.TabIndex = 12
        Me.chkValidatedComp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkValidatedComp.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Appearance.Options.UseBackColor = True
        Me.Label20.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Label20.Location = New System.Drawing.Point(184, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(167, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Must Complete Previous Milestone:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkRejected
        '
        Me.chkRejected.AutoCheck = False
        Me.chkRejected.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRejected.EditValue = True
        Me.chkRejected.Location = New System.Drawing.Point(19, 185)
        Me.chkRejected.Name = "chkRejected"
        Me.chkRejected.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRejected.Properties.Appearance.Options.UseBackColor = True
        Me.chkRejected.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRejected.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRejected.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRejected.Properties.AutoHeight = False
        Me.chkRejected.Properties.Caption = "Rejected"
        Me.chkRejected.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRejected.Size = New System.Drawing.Size(69, 19)
        Me.chkRejected.TabIndex = 10
        Me.chkRejected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRejected.UseVisualStyleBackColor = False
        '
        'chkReadyToPay
        '
        Me.chkReadyToPay.AutoCheck = False
        Me.chkReadyToPay.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReadyToPay.EditValue = True
        Me.chkReadyToPay.Enabled = False
        Me.chkReadyToPay.Location = New System.Drawing.Point(20, 153)
        Me.chkReadyToPay.Name = "chkReadyToPay"
        Me.chkReadyToPay.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReadyToPay.Properties.Appearance.Options.UseBackColor = True
        Me.chkReadyToPay.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReadyToPay.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReadyToPay.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkReadyToPay.Properties.AutoHeight = False
        Me.chkReadyToPay.Properties.Caption = "Ready to Pay"
        Me.chkReadyToPay.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReadyToPay.Size = New System.Drawing.Size(91, 19)
        Me.chkReadyToPay.TabIndex = 9
        Me.chkReadyToPay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReadyToPay.UseVisualStyleBackColor = False
        '
        'chkPostedToGL
        '
        Me.chkPostedToGL.AutoCheck = False
        Me.chkPostedToGL.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPostedToGL.EditValue = True
        Me.chkPostedToGL.Enabled = False
        Me.chkPostedToGL.Location = New System.Drawing.Point(19, 125)
        Me.chkPostedToGL.Name = "chkPostedToGL"
        Me.chkPostedToGL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPostedToGL.Properties.Appearance.Options.UseBackColor = True
        Me.chkPostedToGL.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPostedToGL.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPostedToGL.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPostedToGL.Properties.AutoHeight = False
        Me.chkPostedToGL.Properties.Caption = "Posted to GL"
        Me.chkPostedToGL.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPostedToGL.Size = New System.Drawing.Size(87, 19)
        Me.chkPostedToGL.TabIndex = 4
        Me.chkPostedToGL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPostedToGL.UseVisualStyleBackColor = False
        '
        'chkOnHold
        '
        Me.chkOnHold.AutoCheck = False
        Me.chkOnHold.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOnHold.EditValue = True
        Me.chkOnHold.Location = New System.Drawing.Point(19, 100)
        Me.chkOnHold.Name = "chkOnHold"
        Me.chkOnHold.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOnHold.Properties.Appearance.Options.UseBackColor = True
        Me.chkOnHold.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOnHold.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOnHold.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOnHold.Properties.AutoHeight = False
        Me.chkOnHold.Properties.Caption = "On Hold"
        Me.chkOnHold.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOnHold.Size = New System.Drawing.Size(64, 19)
        Me.chkOnHold.TabIndex = 3
        Me.chkOnHold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOnHold.UseVisualStyleBackColor = False
        '
        'chkValidated
        '
        Me.chkValidated.AutoCheck = False
        Me.chkValidated.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkValidated.EditValue = True
        Me.chkValidated.Location = New System.Drawing.Point(20, 75)
        Me.chkValidated.Name = "chkValidated"
        Me.chkValidated.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkValidated.Properties.Appearance.Options.UseBackColor = True
        Me.chkValidated.Properties.Appearance.Options.UseTextOptions = True
        Me.chkValidated.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkValidated.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkValidated.Properties.AutoHeight = False
        Me.chkValidated.Properties.Caption = "Validated"
        Me.chkValidated.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkValidated.Size = New System.Drawing.Size(70, 19)
        Me.chkValidated.TabIndex = 2
        Me.chkValidated.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkValidated.UseVisualStyleBackColor = False
        '
        'chkReceived
        '
        Me.chkReceived.AutoCheck = False
        Me.chkReceived.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReceived.EditValue = True
        Me.chkReceived.Location = New System.Drawing.Point(20, 47)
        Me.chkReceived.Name = "chkReceived"
        Me.chkReceived.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReceived.Properties.Appearance.Options.UseBackColor = True
        Me.chkReceived.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReceived.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReceived.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkReceived.Properties.AutoHeight = False
        Me.chkReceived.Properties.Caption = "Received"
        Me.chkReceived.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReceived.Size = New System.Drawing.Size(70, 19)
        Me.chkReceived.TabIndex = 1
        Me.chkReceived.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReceived.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Appearance.Options.UseBackColor = True
        Me.Label19.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Label19.Location = New System.Drawing.Point(20, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(169, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Payment Approval Milestones:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgDelProcName
        '
        Me.dgDelProcName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgDelProcName.HeaderText = "Delinquency Process"
        Me.dgDelProcName.Name = "dgDelProcName"
        Me.dgDelProcName.ReadOnly = True
        '
        'colIsConfigured
        '
        Me.colIsConfigured.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colIsConfigured.HeaderText = "Configured"
        Me.colIsConfigured.Name = "colIsConfigured"
        Me.colIsConfigured.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Delinquency Fee Types"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Configured"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        '
        'colPC
        '
        Me.colPC.HeaderText = "Selected Posting Code"
        Me.colPC.Name = "colPC"
        Me.colPC.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'Label77
        '
        Me.Label77.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Appearance.Options.UseBackColor = True
        Me.Label77.Appearance.Options.UseTextOptions = True
        Me.Label77.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Label77.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Label77.Location = New System.Drawing.Point(24, 42)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(238, 36)
        Me.Label77.TabIndex = 32
        Me.Label77.Text = "(Also known as the number of days before late fees can be charged. )"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Appearance.Options.UseBackColor = True
        Me.Label42.Location = New System.Drawing.Point(632, 85)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(11, 13)
        Me.Label42.TabIndex = 31
        Me.Label42.Text = "%"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label81
        '
        Me.Label81.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label81.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Appearance.Options.UseBackColor = True
        Me.Label81.Appearance.Options.UseTextOptions = True
        Me.Label81.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.Label81.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.Label81.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Label81.Location = New System.Drawing.Point(350, 20)
        Me.Label81.MinimumSize = New System.Drawing.Size(256, 56)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(528, 56)
        Me.Label81.TabIndex = 27
        Me.Label81.Text = "Use increments of 30 to show statement late day in following months (e.g. 45 = Statement due Jan 1,  Late on Feb 15).  NOTE: A value of 31 will set the late date as the last day of the due date month."
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbStatementLateDay
        '
        Me.cmbStatementLateDay.AutoCompleteCustomSource = resources.GetObject("cmbStatementLateDay.AutoCompleteCustomSource")
        Me.cmbStatementLateDay.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbStatementLateDay.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbStatementLateDay.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbStatementLateDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatementLateDay.DropDownWidth = 0
        Me.cmbStatementLateDay.DroppedDown = False
        Me.cmbStatementLateDay.FormattingEnabled = False
        Me.cmbStatementLateDay.Location = New System.Drawing.Point(290, 22)
        Me.cmbStatementLateDay.MaxDropDownItems = 10
        Me.cmbStatementLateDay.Name = "cmbStatementLateDay"
        Me.cmbStatementLateDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStatementLateDay.Properties.DropDownRows = 10
        Me.cmbStatementLateDay.Size = New System.Drawing.Size(54, 20)
        Me.cmbStatementLateDay.Sorted = False
        Me.cmbStatementLateDay.TabIndex = 25
        '
        'Label40
        '
        Me.Label40.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Appearance.Options.UseBackColor = True
        Me.Label40.Location = New System.Drawing.Point(25, 84)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(237, 13)
        Me.Label40.TabIndex = 14
        Me.Label40.Text = "Late fee amount to print on statements/coupons:"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Appearance.Options.UseBackColor = True
        Me.Label31.Location = New System.Drawing.Point(24, 25)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(238, 13)
        Me.Label31.TabIndex = 13
        Me.Label31.Text = "Date to show as ""If RECEIVED after"" on coupons:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Appearance.Options.UseBackColor = True
        Me.Label43.Location = New System.Drawing.Point(407, 86)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(6, 13)
        Me.Label43.TabIndex = 26
        Me.Label43.Text = "$"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(0, 0)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButton1.TabIndex = 9
        Me.SimpleButton1.Text = "SimpleButton1"
        '
        'frmChangeCorpClientAccountingInfo
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(926, 575)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(712, 526)
        Me.Name = "frmChangeCorpClientAccountingInfo"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Client Details"
        CType(Me.txtLegalName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuPhoto.ResumeLayout(False)
        Me.cmnuDocuments.ResumeLayout(False)
        Me.cmnuCommunications.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpClientInfo.ResumeLayout(False)
        Me.tpClientInfo.PerformLayout()
        Me.pnlActivation.ResumeLayout(False)
        Me.pnlActivation.PerformLayout()
        CType(Me.txtActivation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTax.ResumeLayout(False)
        Me.pnlTax.PerformLayout()
        CType(Me.txtEIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEditEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStateTaxID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEditStateTaxID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOfficialAddress.ResumeLayout(False)
        Me.tpOfficialAddress.PerformLayout()
        CType(Me.txtCounty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOfficialState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpBillingAddress.ResumeLayout(False)
        Me.tpBillingAddress.PerformLayout()
        Me.pnlBilling.ResumeLayout(False)
        Me.pnlBilling.PerformLayout()
        CType(Me.txtBillingFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillingPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillingCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillingZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillingState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillingCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillingAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBillingAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAccounting.ResumeLayout(False)
        Me.tpAccounting.PerformLayout()
        Me.pnlAR.ResumeLayout(False)
        Me.pnlAR.PerformLayout()
        Me.pnlAP.ResumeLayout(False)
        Me.pnlAP.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cboReserveREGLAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboReserveREGLAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSecondSigner.ResumeLayout(False)
        Me.pnlSecondSigner.PerformLayout()
        CType(Me.cboSecondSigner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSecondSigner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFirstSigner.ResumeLayout(False)
        Me.pnlFirstSigner.PerformLayout()
        CType(Me.cboFirstSigner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFirstSigner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cboOperatingREGLAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOperatingREGLAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFYStartMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFYStartMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudClientClosingDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudClientClosingDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboCheckSettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCheckSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAPAccount.ResumeLayout(False)
        Me.pnlAPAccount.PerformLayout()
        CType(Me.cboAPAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAPAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWorkflow.ResumeLayout(False)
        Me.tpWorkflow.PerformLayout()
        CType(Me.gcApAutomation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcApAutomation.ResumeLayout(False)
        Me.gcApAutomation.PerformLayout()
        CType(Me.cboManagerApprovalDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboManagerApprovalDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableManagerApproval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableManagerApproval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAPApprovalDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAPApprovalDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableAPApproval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableAPApproval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostToGLDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostToGLDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnablePostToGL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnablePostToGL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableOverrideManagementSetting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableOverrideManagementSetting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoPostGL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoPostGL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoCheck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadyToPayComp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadyToPayComp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPostToGLComp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPostToGLComp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidatedComp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidatedComp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRejected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadyToPay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadyToPay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPostedToGL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPostedToGL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnHold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidated.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReceived.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReceived, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatementLateDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatementLateDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
