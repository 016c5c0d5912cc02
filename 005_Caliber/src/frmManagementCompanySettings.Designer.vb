Partial Class frmManagementCompanySettings
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManagementCompanySettings))
        Me.cmnuPhoto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ofdSig = New System.Windows.Forms.OpenFileDialog()
        Me.imgNoPicture = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpAccounting = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.chkIncludeInvoiceAmount = New ControlsLib.TGCheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.chkIncludePayee = New ControlsLib.TGCheckBox()
        Me.chkIncludeLineItemDescription = New ControlsLib.TGCheckBox()
        Me.chkIncludeCheckNumber = New ControlsLib.TGCheckBox()
        Me.chkIncludePaymentString = New ControlsLib.TGCheckBox()
        Me.chkIncludeInvoiceNumber = New ControlsLib.TGCheckBox()
        Me.chkAutoFines = New ControlsLib.TGCheckBox()
        Me.txtNSFFee = New ControlsLib.DJTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.chkAbbreviateStubInformation = New ControlsLib.TGCheckBox()
        Me.chkUseOfficialAddressOnChecks = New ControlsLib.TGCheckBox()
        Me.chkAllowDelinquencyInterest = New ControlsLib.TGCheckBox()
        Me.chkAppendLongDescription = New ControlsLib.TGCheckBox()
        Me.chkEnableThirdParty1 = New ControlsLib.TGCheckBox()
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
        Me.chkEnableAvidPayAutomation = New ControlsLib.TGCheckBox()
        Me.chkEnableVeltalixPayAutomation = New ControlsLib.TGCheckBox()
        Me.tpAddress = New DevExpress.XtraTab.XtraTabPage()
        Me.txtWebsite = New ControlsLib.DJTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFax = New ControlsLib.DJTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPhone = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAddress1 = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAddress2 = New ControlsLib.DJTextBox()
        Me.txtCountry = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCity = New ControlsLib.DJTextBox()
        Me.txtZip = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtState = New ControlsLib.DJTextBox()
        Me.tpSettings = New DevExpress.XtraTab.XtraTabPage()
        Me.btnClear = New ControlsLib.DJButton()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtLanguageSearch = New DevExpress.XtraEditors.TextEdit()
        Me.chkLstLanguages = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.chkVendorRating = New ControlsLib.TGCheckBox()
        Me.chkiColligoAlwaysGenerateNewMatters = New ControlsLib.TGCheckBox()
        Me.chkiColligo = New ControlsLib.TGCheckBox()
        Me.chkAssignUsersBasedOnCostCenters = New ControlsLib.TGCheckBox()
        Me.chkUseRental = New ControlsLib.TGCheckBox()
        Me.chkUseWordPrintDialog = New ControlsLib.TGCheckBox()
        Me.chkNoInsuranceSameAsExpired = New ControlsLib.TGCheckBox()
        Me.chkTrackVendorInsurance = New ControlsLib.TGCheckBox()
        Me.chkCaliberWeb = New ControlsLib.TGCheckBox()
        Me.chkDefaultSalesTax = New ControlsLib.TGCheckBox()
        Me.chkMaintCo = New ControlsLib.TGCheckBox()
        Me.tpLogo = New DevExpress.XtraTab.XtraTabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pb1 = New System.Windows.Forms.PictureBox()
        Me.tpHeaderLogo = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlHeaderMain = New DevExpress.XtraEditors.PanelControl()
        Me.chkShowOnReports = New ControlsLib.TGCheckBox()
        Me.pnlHeader = New DevExpress.XtraEditors.PanelControl()
        Me.lblHeaderExplanation = New ControlsLib.DJLabel()
        Me.lblHeaderInfo = New ControlsLib.DJLabel()
        Me.pbHeader = New System.Windows.Forms.PictureBox()
        Me.cmHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmHeaderLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmHeaderRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblHeaderLogoText = New ControlsLib.DJLabel()
        Me.btnChangeHeaderLogo = New ControlsLib.DJButton()
        Me.tpStatements = New DevExpress.XtraTab.XtraTabPage()
        Me.chkIncludeQRCodeStatements = New ControlsLib.TGCheckBox()
        Me.chkSendStatementsAllPrimary = New ControlsLib.TGCheckBox()
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs = New ControlsLib.TGCheckBox()
        Me.txtPercentLateFee = New ControlsLib.DecimalTextBox()
        Me.rdoPercentLateFe = New System.Windows.Forms.RadioButton()
        Me.rdoFixedLateFee = New System.Windows.Forms.RadioButton()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtACHNote = New ControlsLib.BMMultiLineTextBox()
        Me.txtDefaultStatmentFixedLateFee = New ControlsLib.DecimalTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbDefaultStatementLateDay = New ControlsLib.BMComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtStatementNote = New ControlsLib.BMMultiLineTextBox()
        Me.cboPostingDays = New ControlsLib.BMComboBox()
        Me.cboFrequencies = New ControlsLib.BMComboBox()
        Me.chkCombineTAccts = New ControlsLib.TGCheckBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.chkZeroBalance = New ControlsLib.TGCheckBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.chkACHStatements = New ControlsLib.TGCheckBox()
        Me.chkGroupSubTotal = New ControlsLib.TGCheckBox()
        Me.tpClosingPeriods = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.rgClosingProcess = New DevExpress.XtraEditors.RadioGroup()
        Me.tpBanking = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblBeneficialOwner = New DevExpress.XtraEditors.LabelControl()
        Me.txtBeneficialOwnerName = New DevExpress.XtraEditors.TextEdit()
        Me.nudNumberofDays = New ControlsLib.DJNumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtMgmtCoID = New ControlsLib.DJTextBox()
        Me.chkCentralDisbursing = New ControlsLib.TGCheckBox()
        Me.chkPayleaseEnable = New ControlsLib.TGCheckBox()
        Me.tpAccountNumbering = New DevExpress.XtraTab.XtraTabPage()
        Me.chkUseSuffix = New ControlsLib.TGCheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkUseDelimiter = New ControlsLib.TGCheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblMinLength = New System.Windows.Forms.Label()
        Me.nudMinLength = New ControlsLib.DJNumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblSample = New System.Windows.Forms.Label()
        Me.rAGroupPrefix = New System.Windows.Forms.RadioButton()
        Me.rManual = New System.Windows.Forms.RadioButton()
        Me.rANone = New System.Windows.Forms.RadioButton()
        Me.rAClientPrefix = New System.Windows.Forms.RadioButton()
        Me.tpCompliance = New DevExpress.XtraTab.XtraTabPage()
        Me.chkEnableSendLetterOnClose = New ControlsLib.TGCheckBox()
        Me.cmnuPhoto.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpAccounting.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.chkIncludeInvoiceAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeInvoiceAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePayee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePayee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeLineItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeLineItemDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCheckNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCheckNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePaymentString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePaymentString.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeInvoiceNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeInvoiceNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoFines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoFines.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNSFFee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAbbreviateStubInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAbbreviateStubInformation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseOfficialAddressOnChecks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseOfficialAddressOnChecks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowDelinquencyInterest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowDelinquencyInterest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAppendLongDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAppendLongDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableThirdParty1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableThirdParty1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkEnableAvidPayAutomation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableAvidPayAutomation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableVeltalixPayAutomation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableVeltalixPayAutomation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAddress.SuspendLayout()
        CType(Me.txtWebsite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSettings.SuspendLayout()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLanguageSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLstLanguages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVendorRating, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVendorRating.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkiColligoAlwaysGenerateNewMatters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkiColligoAlwaysGenerateNewMatters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkiColligo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkiColligo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignUsersBasedOnCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignUsersBasedOnCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseRental, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseRental.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseWordPrintDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseWordPrintDialog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoInsuranceSameAsExpired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoInsuranceSameAsExpired.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTrackVendorInsurance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTrackVendorInsurance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCaliberWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCaliberWeb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultSalesTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultSalesTax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMaintCo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMaintCo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpLogo.SuspendLayout()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpHeaderLogo.SuspendLayout()
        CType(Me.pnlHeaderMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeaderMain.SuspendLayout()
        CType(Me.chkShowOnReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOnReports.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader.SuspendLayout()
        CType(Me.pbHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmHeader.SuspendLayout()
        CType(Me.btnChangeHeaderLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpStatements.SuspendLayout()
        CType(Me.chkIncludeQRCodeStatements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeQRCodeStatements.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatementsAllPrimary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatementsAllPrimary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDoubleNamesForStatementsAndCouponsOutputs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercentLateFee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtACHNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDefaultStatmentFixedLateFee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDefaultStatementLateDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDefaultStatementLateDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatementNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFrequencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFrequencies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombineTAccts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombineTAccts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZeroBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkZeroBalance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHStatements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHStatements.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupSubTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupSubTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpClosingPeriods.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.rgClosingProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpBanking.SuspendLayout()
        CType(Me.txtBeneficialOwnerName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumberofDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumberofDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMgmtCoID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentralDisbursing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentralDisbursing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayleaseEnable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayleaseEnable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAccountNumbering.SuspendLayout()
        CType(Me.chkUseSuffix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSuffix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.chkUseDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDelimiter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinLength.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCompliance.SuspendLayout()
        CType(Me.chkEnableSendLetterOnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableSendLetterOnClose.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmnuPhoto
        '
        Me.cmnuPhoto.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuPhoto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem, Me.RemoveToolStripMenuItem})
        Me.cmnuPhoto.Name = "cmnuPhoto"
        Me.cmnuPhoto.Size = New System.Drawing.Size(133, 52)
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(132, 24)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(132, 24)
        Me.RemoveToolStripMenuItem.Text = "Remove"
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(794, 565)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(92, 34)
        Me.btnSave.TabIndex = 99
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
        Me.ImageList1.Images.SetKeyName(4, "")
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(894, 565)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(92, 34)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ofdSig
        '
        Me.ofdSig.Filter = "Image files (.gif, .jpg, .bmp)|*.gif;*.jpg;*.bmp"
        Me.ofdSig.Title = "Select Signature File"
        '
        'imgNoPicture
        '
        Me.imgNoPicture.ImageStream = CType(resources.GetObject("imgNoPicture.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgNoPicture.TransparentColor = System.Drawing.Color.Transparent
        Me.imgNoPicture.Images.SetKeyName(0, "ImageNotFound.gif")
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabControl1.HeaderButtons = DevExpress.XtraTab.TabButtons.None
        Me.TabControl1.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.WhenNeeded
        Me.TabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TabControl1.Location = New System.Drawing.Point(0, 1)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.tpAccounting
        Me.TabControl1.Size = New System.Drawing.Size(998, 556)
        Me.TabControl1.TabIndex = 18
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpAddress, Me.tpSettings, Me.tpLogo, Me.tpHeaderLogo, Me.tpStatements, Me.tpClosingPeriods, Me.tpBanking, Me.tpAccounting, Me.tpAccountNumbering, Me.tpCompliance})
        '
        'tpAccounting
        '
        Me.tpAccounting.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpAccounting.Appearance.PageClient.Options.UseBackColor = True
        Me.tpAccounting.Controls.Add(Me.GroupControl2)
        Me.tpAccounting.Controls.Add(Me.chkAutoFines)
        Me.tpAccounting.Controls.Add(Me.txtNSFFee)
        Me.tpAccounting.Controls.Add(Me.Label23)
        Me.tpAccounting.Controls.Add(Me.chkAbbreviateStubInformation)
        Me.tpAccounting.Controls.Add(Me.chkUseOfficialAddressOnChecks)
        Me.tpAccounting.Controls.Add(Me.chkAllowDelinquencyInterest)
        Me.tpAccounting.Controls.Add(Me.chkAppendLongDescription)
        Me.tpAccounting.Controls.Add(Me.chkEnableThirdParty1)
        Me.tpAccounting.Controls.Add(Me.gcApAutomation)
        Me.tpAccounting.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpAccounting.Name = "tpAccounting"
        Me.tpAccounting.Size = New System.Drawing.Size(996, 526)
        Me.tpAccounting.Text = "Accounting"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.chkIncludeInvoiceAmount)
        Me.GroupControl2.Controls.Add(Me.Label22)
        Me.GroupControl2.Controls.Add(Me.chkIncludePayee)
        Me.GroupControl2.Controls.Add(Me.chkIncludeLineItemDescription)
        Me.GroupControl2.Controls.Add(Me.chkIncludeCheckNumber)
        Me.GroupControl2.Controls.Add(Me.chkIncludePaymentString)
        Me.GroupControl2.Controls.Add(Me.chkIncludeInvoiceNumber)
        Me.GroupControl2.Location = New System.Drawing.Point(18, 10)
        Me.GroupControl2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(518, 256)
        Me.GroupControl2.TabIndex = 19
        Me.GroupControl2.Text = "Cash AP Payment GL Description Options"
        '
        'chkIncludeInvoiceAmount
        '
        Me.chkIncludeInvoiceAmount.AutoCheck = False
        Me.chkIncludeInvoiceAmount.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeInvoiceAmount.Location = New System.Drawing.Point(10, 165)
        Me.chkIncludeInvoiceAmount.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIncludeInvoiceAmount.Name = "chkIncludeInvoiceAmount"
        Me.chkIncludeInvoiceAmount.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeInvoiceAmount.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeInvoiceAmount.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeInvoiceAmount.Properties.AutoHeight = False
        Me.chkIncludeInvoiceAmount.Properties.Caption = "Include Invoice Amount"
        Me.chkIncludeInvoiceAmount.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeInvoiceAmount.Size = New System.Drawing.Size(171, 24)
        Me.chkIncludeInvoiceAmount.TabIndex = 10
        Me.chkIncludeInvoiceAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeInvoiceAmount.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 29)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(505, 46)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "These settings will determine how payment general ledger entry descriptions will b" &
    "e written to the database under a Cash AP basis."
        '
        'chkIncludePayee
        '
        Me.chkIncludePayee.AutoCheck = False
        Me.chkIncludePayee.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePayee.Location = New System.Drawing.Point(10, 75)
        Me.chkIncludePayee.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIncludePayee.Name = "chkIncludePayee"
        Me.chkIncludePayee.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludePayee.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePayee.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludePayee.Properties.AutoHeight = False
        Me.chkIncludePayee.Properties.Caption = "Include Vendor/Payee"
        Me.chkIncludePayee.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePayee.Size = New System.Drawing.Size(165, 24)
        Me.chkIncludePayee.TabIndex = 4
        Me.chkIncludePayee.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePayee.UseVisualStyleBackColor = False
        '
        'chkIncludeLineItemDescription
        '
        Me.chkIncludeLineItemDescription.AutoCheck = False
        Me.chkIncludeLineItemDescription.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeLineItemDescription.Location = New System.Drawing.Point(10, 195)
        Me.chkIncludeLineItemDescription.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIncludeLineItemDescription.Name = "chkIncludeLineItemDescription"
        Me.chkIncludeLineItemDescription.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeLineItemDescription.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeLineItemDescription.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeLineItemDescription.Properties.AutoHeight = False
        Me.chkIncludeLineItemDescription.Properties.Caption = "Include Line Item Description"
        Me.chkIncludeLineItemDescription.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeLineItemDescription.Size = New System.Drawing.Size(205, 24)
        Me.chkIncludeLineItemDescription.TabIndex = 7
        Me.chkIncludeLineItemDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeLineItemDescription.UseVisualStyleBackColor = False
        '
        'chkIncludeCheckNumber
        '
        Me.chkIncludeCheckNumber.AutoCheck = False
        Me.chkIncludeCheckNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCheckNumber.Location = New System.Drawing.Point(10, 106)
        Me.chkIncludeCheckNumber.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIncludeCheckNumber.Name = "chkIncludeCheckNumber"
        Me.chkIncludeCheckNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeCheckNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeCheckNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeCheckNumber.Properties.AutoHeight = False
        Me.chkIncludeCheckNumber.Properties.Caption = "Include Check Number"
        Me.chkIncludeCheckNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeCheckNumber.Size = New System.Drawing.Size(166, 24)
        Me.chkIncludeCheckNumber.TabIndex = 5
        Me.chkIncludeCheckNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCheckNumber.UseVisualStyleBackColor = False
        '
        'chkIncludePaymentString
        '
        Me.chkIncludePaymentString.AutoCheck = False
        Me.chkIncludePaymentString.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePaymentString.Location = New System.Drawing.Point(10, 226)
        Me.chkIncludePaymentString.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIncludePaymentString.Name = "chkIncludePaymentString"
        Me.chkIncludePaymentString.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludePaymentString.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePaymentString.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludePaymentString.Properties.AutoHeight = False
        Me.chkIncludePaymentString.Properties.Caption = "Include ""Payment"" text"
        Me.chkIncludePaymentString.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePaymentString.Size = New System.Drawing.Size(171, 24)
        Me.chkIncludePaymentString.TabIndex = 8
        Me.chkIncludePaymentString.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePaymentString.UseVisualStyleBackColor = False
        '
        'chkIncludeInvoiceNumber
        '
        Me.chkIncludeInvoiceNumber.AutoCheck = False
        Me.chkIncludeInvoiceNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeInvoiceNumber.Location = New System.Drawing.Point(10, 138)
        Me.chkIncludeInvoiceNumber.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIncludeInvoiceNumber.Name = "chkIncludeInvoiceNumber"
        Me.chkIncludeInvoiceNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeInvoiceNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeInvoiceNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkIncludeInvoiceNumber.Properties.AutoHeight = False
        Me.chkIncludeInvoiceNumber.Properties.Caption = "Include Invoice Number"
        Me.chkIncludeInvoiceNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeInvoiceNumber.Size = New System.Drawing.Size(174, 24)
        Me.chkIncludeInvoiceNumber.TabIndex = 6
        Me.chkIncludeInvoiceNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeInvoiceNumber.UseVisualStyleBackColor = False
        '
        'chkAutoFines
        '
        Me.chkAutoFines.AutoCheck = False
        Me.chkAutoFines.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoFines.Location = New System.Drawing.Point(28, 442)
        Me.chkAutoFines.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAutoFines.Name = "chkAutoFines"
        Me.chkAutoFines.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoFines.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoFines.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAutoFines.Properties.AutoHeight = False
        Me.chkAutoFines.Properties.Caption = "Allow Automated Compliance Fines"
        Me.chkAutoFines.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoFines.Size = New System.Drawing.Size(240, 24)
        Me.chkAutoFines.TabIndex = 18
        Me.chkAutoFines.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoFines.UseVisualStyleBackColor = False
        '
        'txtNSFFee
        '
        Me.txtNSFFee.AcceptsReturn = False
        Me.txtNSFFee.AutoCompleteCustomSource = Nothing
        Me.txtNSFFee.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNSFFee.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtNSFFee.Location = New System.Drawing.Point(170, 480)
        Me.txtNSFFee.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNSFFee.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNSFFee.Name = "txtNSFFee"
        Me.txtNSFFee.PasswordChar = ""
        Me.txtNSFFee.ShortCutsEnabled = False
        Me.txtNSFFee.Size = New System.Drawing.Size(88, 22)
        Me.txtNSFFee.TabIndex = 17
        Me.txtNSFFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(24, 484)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(124, 16)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "Returned Check fee:"
        '
        'chkAbbreviateStubInformation
        '
        Me.chkAbbreviateStubInformation.AutoCheck = False
        Me.chkAbbreviateStubInformation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAbbreviateStubInformation.Location = New System.Drawing.Point(28, 414)
        Me.chkAbbreviateStubInformation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAbbreviateStubInformation.Name = "chkAbbreviateStubInformation"
        Me.chkAbbreviateStubInformation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAbbreviateStubInformation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAbbreviateStubInformation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAbbreviateStubInformation.Properties.AutoHeight = False
        Me.chkAbbreviateStubInformation.Properties.Caption = "Show Invoice Totals Only on Check Stubs (This setting will prevent line item deta" &
    "il information from appearing on check stubs)."
        Me.chkAbbreviateStubInformation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAbbreviateStubInformation.Size = New System.Drawing.Size(788, 24)
        Me.chkAbbreviateStubInformation.TabIndex = 15
        Me.chkAbbreviateStubInformation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAbbreviateStubInformation.UseVisualStyleBackColor = False
        '
        'chkUseOfficialAddressOnChecks
        '
        Me.chkUseOfficialAddressOnChecks.AutoCheck = False
        Me.chkUseOfficialAddressOnChecks.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseOfficialAddressOnChecks.Location = New System.Drawing.Point(28, 385)
        Me.chkUseOfficialAddressOnChecks.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUseOfficialAddressOnChecks.Name = "chkUseOfficialAddressOnChecks"
        Me.chkUseOfficialAddressOnChecks.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseOfficialAddressOnChecks.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseOfficialAddressOnChecks.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUseOfficialAddressOnChecks.Properties.AutoHeight = False
        Me.chkUseOfficialAddressOnChecks.Properties.Caption = "Use Client Official Address for Check Printing (default behavior uses Billing Add" &
    "ress)."
        Me.chkUseOfficialAddressOnChecks.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseOfficialAddressOnChecks.Size = New System.Drawing.Size(538, 24)
        Me.chkUseOfficialAddressOnChecks.TabIndex = 14
        Me.chkUseOfficialAddressOnChecks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseOfficialAddressOnChecks.UseVisualStyleBackColor = False
        '
        'chkAllowDelinquencyInterest
        '
        Me.chkAllowDelinquencyInterest.AutoCheck = False
        Me.chkAllowDelinquencyInterest.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowDelinquencyInterest.Location = New System.Drawing.Point(28, 356)
        Me.chkAllowDelinquencyInterest.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAllowDelinquencyInterest.Name = "chkAllowDelinquencyInterest"
        Me.chkAllowDelinquencyInterest.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowDelinquencyInterest.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowDelinquencyInterest.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAllowDelinquencyInterest.Properties.AutoHeight = False
        Me.chkAllowDelinquencyInterest.Properties.Caption = "Allow Interest Processing to be Included in Delinquency Processing"
        Me.chkAllowDelinquencyInterest.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowDelinquencyInterest.Size = New System.Drawing.Size(431, 24)
        Me.chkAllowDelinquencyInterest.TabIndex = 13
        Me.chkAllowDelinquencyInterest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowDelinquencyInterest.UseVisualStyleBackColor = False
        '
        'chkAppendLongDescription
        '
        Me.chkAppendLongDescription.AutoCheck = False
        Me.chkAppendLongDescription.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAppendLongDescription.Location = New System.Drawing.Point(28, 299)
        Me.chkAppendLongDescription.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAppendLongDescription.Name = "chkAppendLongDescription"
        Me.chkAppendLongDescription.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAppendLongDescription.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAppendLongDescription.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAppendLongDescription.Properties.AutoHeight = False
        Me.chkAppendLongDescription.Properties.Caption = "Append Long Description to AP GL Postings"
        Me.chkAppendLongDescription.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAppendLongDescription.Size = New System.Drawing.Size(290, 24)
        Me.chkAppendLongDescription.TabIndex = 11
        Me.chkAppendLongDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAppendLongDescription.UseVisualStyleBackColor = False
        '
        'chkEnableThirdParty1
        '
        Me.chkEnableThirdParty1.AutoCheck = False
        Me.chkEnableThirdParty1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableThirdParty1.Location = New System.Drawing.Point(28, 328)
        Me.chkEnableThirdParty1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkEnableThirdParty1.Name = "chkEnableThirdParty1"
        Me.chkEnableThirdParty1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableThirdParty1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableThirdParty1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEnableThirdParty1.Properties.AutoHeight = False
        Me.chkEnableThirdParty1.Properties.Caption = "Enable Third Party Check Printing Through API"
        Me.chkEnableThirdParty1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableThirdParty1.Size = New System.Drawing.Size(310, 24)
        Me.chkEnableThirdParty1.TabIndex = 10
        Me.chkEnableThirdParty1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableThirdParty1.UseVisualStyleBackColor = False
        '
        'gcApAutomation
        '
        Me.gcApAutomation.Controls.Add(Me.cboManagerApprovalDate)
        Me.gcApAutomation.Controls.Add(Me.chkEnableManagerApproval)
        Me.gcApAutomation.Controls.Add(Me.lblManagerApproval)
        Me.gcApAutomation.Controls.Add(Me.cboAPApprovalDate)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
