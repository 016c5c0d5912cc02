Partial Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeClientDetailsInfo))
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
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpOfficialAddress = New ControlsLib.DJTabPage()
        Me.txtCounty = New ControlsLib.DJTextBox()
        Me.Label82 = New ControlsLib.DJLabel()
        Me.chkExtend = New ControlsLib.TGCheckBox()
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
        Me.tpBillingAddress = New ControlsLib.DJTabPage()
        Me.rdoAddressTypes = New DevExpress.XtraEditors.RadioGroup()
        Me.pnlBilling = New DevExpress.XtraEditors.PanelControl()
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
        Me.tpWebsite = New ControlsLib.DJTabPage()
        Me.txtWebsite = New ControlsLib.DJTextBox()
        Me.Label49 = New ControlsLib.DJLabel()
        Me.tpCustomFields = New ControlsLib.DJTabPage()
        Me.Panel16 = New DevExpress.XtraEditors.PanelControl()
        Me.btnConfigureFields = New ControlsLib.DJButton()
        Me.pnlCFs = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.pnlCFData = New DevExpress.XtraEditors.PanelControl()
        Me.tpClientLogo = New ControlsLib.DJTabPage()
        Me.Panel17 = New DevExpress.XtraEditors.PanelControl()
        Me.Panel2 = New DevExpress.XtraEditors.PanelControl()
        Me.Label48 = New ControlsLib.DJLabel()
        Me.pbClientLogo = New System.Windows.Forms.PictureBox()
        Me.Label36 = New ControlsLib.DJLabel()
        Me.btnChangeLogo = New ControlsLib.DJButton()
        Me.tpHeaderLogo = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlHeaderMain = New DevExpress.XtraEditors.PanelControl()
        Me.chkShowOnReports = New ControlsLib.TGCheckBox()
        Me.pnlHeader = New DevExpress.XtraEditors.PanelControl()
        Me.lblHeaderExplanation = New ControlsLib.DJLabel()
        Me.lblHeaderInfo = New ControlsLib.DJLabel()
        Me.pbHeader = New System.Windows.Forms.PictureBox()
        Me.cmnuHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuHeaderLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuHeaderRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblHeaderLogoText = New ControlsLib.DJLabel()
        Me.btnChangeHeaderLogo = New ControlsLib.DJButton()
        Me.tpArch = New ControlsLib.DJTabPage()
        Me.btnResetClientOverridesForArcProcess = New ControlsLib.DJButton()
        Me.Label71 = New ControlsLib.DJLabel()
        Me.btnConfigClientArcProcess = New ControlsLib.DJButton()
        Me.dgArchProcesses = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label70 = New ControlsLib.DJLabel()
        Me.btnConfigArchFeeTypes = New ControlsLib.DJButton()
        Me.dgArchFeeTypes = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpCompliance = New ControlsLib.DJTabPage()
        Me.pnlSendLetterViolationOnClose = New System.Windows.Forms.Panel()
        Me.cboViolationOnCloseTemplate = New ControlsLib.BMComboBox()
        Me.chkSendLetterOnViolationClose = New ControlsLib.TGCheckBox()
        Me.pbHelpPrintLetters = New System.Windows.Forms.PictureBox()
        Me.cbPortalViolationsViewable = New ControlsLib.TGCheckBox()
        Me.llCaliberAnywhere = New ControlsLib.DJLinkLabel()
        Me.btnMappingTypes = New ControlsLib.DJButton()
        Me.btnNPViewCompliance = New ControlsLib.DJButton()
        Me.cboNPCompliance = New ControlsLib.BMComboBox()
        Me.Label42 = New ControlsLib.DJLabel()
        Me.cboRenter = New ControlsLib.BMComboBox()
        Me.chkRenter = New ControlsLib.TGCheckBox()
        Me.Label45 = New ControlsLib.DJLabel()
        Me.nudAppealDays = New ControlsLib.DJNumericUpDown()
        Me.Label44 = New ControlsLib.DJLabel()
        Me.chkTrackInspectorRoutes = New ControlsLib.TGCheckBox()
        Me.chkEnableGPS = New ControlsLib.TGCheckBox()
        Me.cboReopenViolation = New ControlsLib.BMComboBox()
        Me.Label38 = New ControlsLib.DJLabel()
        Me.nudReopenViolation = New ControlsLib.DJNumericUpDown()
        Me.chkReopenViolation = New ControlsLib.TGCheckBox()
        Me.lblPrintSomethingOrOther = New System.Windows.Forms.Label()
        Me.tpMaintenance = New ControlsLib.DJTabPage()
        Me.btnUseGlobalEmailSettings = New ControlsLib.DJButton()
        Me.pnlEmail = New System.Windows.Forms.Panel()
        Me.txtEmail = New ControlsLib.BMMultiLineTextBox()
        Me.chkEmailOther = New ControlsLib.TGCheckBox()
        Me.chkEmailManager = New ControlsLib.TGCheckBox()
        Me.chkSendEmail = New ControlsLib.TGCheckBox()
        Me.cboOverrideTemplates = New ControlsLib.BMComboBox()
        Me.chkOverrideDefaultWOTemplate = New ControlsLib.TGCheckBox()
        Me.nudWOPastDue = New ControlsLib.DJNumericUpDown()
        Me.Label50 = New ControlsLib.DJLabel()
        Me.chkAllowAdHoc = New ControlsLib.TGCheckBox()
        Me.chkTrackUnitMaintenance = New ControlsLib.TGCheckBox()
        Me.tpVotingRights = New ControlsLib.DJTabPage()
        Me.pnlCompliance = New DevExpress.XtraEditors.PanelControl()
        Me.cboStages = New ControlsLib.BMComboBox()
        Me.Label41 = New ControlsLib.DJLabel()
        Me.nudComplianceDays = New ControlsLib.DJNumericUpDown()
        Me.rOpen = New System.Windows.Forms.RadioButton()
        Me.rStage = New System.Windows.Forms.RadioButton()
        Me.chkVRCompliance = New ControlsLib.TGCheckBox()
        Me.pnlLatePayment = New DevExpress.XtraEditors.PanelControl()
        Me.txtMinimumOwed = New ControlsLib.DJTextBox()
        Me.Label76 = New ControlsLib.DJLabel()
        Me.nudLateDays = New ControlsLib.DJNumericUpDown()
        Me.Label77 = New ControlsLib.DJLabel()
        Me.clstPostingCodes = New ControlsLib.TGCheckedListBox()
        Me.Label78 = New ControlsLib.DJLabel()
        Me.clstTransactionAccounts = New ControlsLib.TGCheckedListBox()
        Me.Label79 = New ControlsLib.DJLabel()
        Me.chkLatePayment = New ControlsLib.TGCheckBox()
        Me.Label80 = New ControlsLib.DJLabel()
        Me.tpCaliberMobile = New ControlsLib.DJTabPage()
        Me.Panel15 = New DevExpress.XtraEditors.PanelControl()
        Me.TabControl3 = New DevExpress.XtraTab.XtraTabControl()
        Me.TabPage3 = New ControlsLib.DJTabPage()
        Me.pnlPic = New DevExpress.XtraEditors.PanelControl()
        Me.chkDeletePic = New ControlsLib.TGCheckBox()
        Me.rNoPicDownload = New System.Windows.Forms.RadioButton()
        Me.rPicDownload = New System.Windows.Forms.RadioButton()
        Me.cboPicTypes = New ControlsLib.BMComboBox()
        Me.nudPic = New ControlsLib.DJNumericUpDown()
        Me.chkPicDateLimit = New ControlsLib.TGCheckBox()
        Me.cboPicDateRanges = New ControlsLib.BMComboBox()
        Me.pnlRec = New DevExpress.XtraEditors.PanelControl()
        Me.chkDeleteRec = New ControlsLib.TGCheckBox()
        Me.nudRec = New ControlsLib.DJNumericUpDown()
        Me.cboRecDateRanges = New ControlsLib.BMComboBox()
        Me.chkRecDateLimit = New ControlsLib.TGCheckBox()
        Me.cboRecTypes = New ControlsLib.BMComboBox()
        Me.rRecDownload = New System.Windows.Forms.RadioButton()
        Me.rNoRecDownload = New System.Windows.Forms.RadioButton()
        Me.chkAllowPics = New ControlsLib.TGCheckBox()
        Me.chkAllowRecs = New ControlsLib.TGCheckBox()
        Me.TabPage4 = New ControlsLib.DJTabPage()
        Me.Panel5 = New DevExpress.XtraEditors.PanelControl()
        Me.cboVDeviceTypes = New ControlsLib.BMComboBox()
        Me.rNoVDownload = New System.Windows.Forms.RadioButton()
        Me.rVDownload = New System.Windows.Forms.RadioButton()
        Me.nudV = New ControlsLib.DJNumericUpDown()
        Me.chkVDateLimit = New ControlsLib.TGCheckBox()
        Me.cboVDateRanges = New ControlsLib.BMComboBox()
        Me.Panel6 = New DevExpress.XtraEditors.PanelControl()
        Me.cboMDeviceTypes = New ControlsLib.BMComboBox()
        Me.rNoMDownload = New System.Windows.Forms.RadioButton()
        Me.rMDownload = New System.Windows.Forms.RadioButton()
        Me.nudM = New ControlsLib.DJNumericUpDown()
        Me.chkMDateLimit = New ControlsLib.TGCheckBox()
        Me.cboMDateRanges = New ControlsLib.BMComboBox()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.txtLegalName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuPhoto.SuspendLayout()
        Me.cmnuDocuments.SuspendLayout()
        Me.cmnuCommunications.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpOfficialAddress.SuspendLayout()
        CType(Me.txtCounty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExtend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExtend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOfficialState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpBillingAddress.SuspendLayout()
        CType(Me.rdoAddressTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBilling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBilling.SuspendLayout()
        CType(Me.txtBillingFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBillingAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWebsite.SuspendLayout()
        CType(Me.txtWebsite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCustomFields.SuspendLayout()
        CType(Me.Panel16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel16.SuspendLayout()
        CType(Me.btnConfigureFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCFs.SuspendLayout()
        CType(Me.pnlCFData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpClientLogo.SuspendLayout()
        CType(Me.Panel17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel17.SuspendLayout()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.pbClientLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnChangeLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpHeaderLogo.SuspendLayout()
        CType(Me.pnlHeaderMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeaderMain.SuspendLayout()
        CType(Me.chkShowOnReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOnReports.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader.SuspendLayout()
        CType(Me.pbHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuHeader.SuspendLayout()
        CType(Me.btnChangeHeaderLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpArch.SuspendLayout()
        CType(Me.btnResetClientOverridesForArcProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnConfigClientArcProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgArchProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnConfigArchFeeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgArchFeeTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCompliance.SuspendLayout()
        Me.pnlSendLetterViolationOnClose.SuspendLayout()
        CType(Me.cboViolationOnCloseTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboViolationOnCloseTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetterOnViolationClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetterOnViolationClose.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpPrintLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPortalViolationsViewable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPortalViolationsViewable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMappingTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNPViewCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNPCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNPCompliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAppealDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAppealDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTrackInspectorRoutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTrackInspectorRoutes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableGPS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableGPS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboReopenViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboReopenViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudReopenViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudReopenViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReopenViolation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReopenViolation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMaintenance.SuspendLayout()
        CType(Me.btnUseGlobalEmailSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEmail.SuspendLayout()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailOther.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailManager.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOverrideTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOverrideTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrideDefaultWOTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrideDefaultWOTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWOPastDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWOPastDue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowAdHoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowAdHoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTrackUnitMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTrackUnitMaintenance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpVotingRights.SuspendLayout()
        CType(Me.pnlCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCompliance.SuspendLayout()
        CType(Me.cboStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudComplianceDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudComplianceDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVRCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVRCompliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLatePayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLatePayment.SuspendLayout()
        CType(Me.txtMinimumOwed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLateDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLateDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstTransactionAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLatePayment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLatePayment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCaliberMobile.SuspendLayout()
        CType(Me.Panel15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel15.SuspendLayout()
        CType(Me.TabControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.pnlPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPic.SuspendLayout()
        CType(Me.chkDeletePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeletePic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPicTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPicTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPicDateLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPicDateLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPicDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPicDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlRec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRec.SuspendLayout()
        CType(Me.chkDeleteRec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeleteRec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecDateLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecDateLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowPics, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowPics.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowRecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowRecs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.Panel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.cboVDeviceTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVDeviceTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVDateLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVDateLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.cboMDeviceTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMDeviceTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMDateLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMDateLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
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
        Me.txtLegalName.Location = New System.Drawing.Point(12, 25)
        Me.txtLegalName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLegalName.Name = "txtLegalName"
        Me.txtLegalName.PasswordChar = ""
        Me.txtLegalName.ShortCutsEnabled = False
        Me.txtLegalName.Size = New System.Drawing.Size(865, 20)
        Me.txtLegalName.TabIndex = 3
        Me.txtLegalName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label24
        '
        Me.Label24.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Appearance.Options.UseBackColor = True
        Me.Label24.Location = New System.Drawing.Point(13, 9)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 13)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Legal Name:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmnuPhoto
        '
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(803, 489)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(723, 489)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ofd1
        '
        Me.ofd1.FileName = "OpenFileDialog1"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.TabControl1.Appearance.Options.UseBackColor = True
        Me.TabControl1.AppearancePage.Header.Options.UseTextOptions = True
        Me.TabControl1.AppearancePage.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TabControl1.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[False]
        Me.TabControl1.HeaderButtons = CType((DevExpress.XtraTab.TabButtons.Prev Or DevExpress.XtraTab.TabButtons.Next), DevExpress.XtraTab.TabButtons)
        Me.TabControl1.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.WhenNeeded
        Me.TabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
        Me.TabControl1.Location = New System.Drawing.Point(12, 61)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.tpOfficialAddress
        Me.TabControl1.Size = New System.Drawing.Size(868, 414)
        Me.TabControl1.TabIndex = 39
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpOfficialAddress, Me.tpBillingAddress, Me.tpWebsite, Me.tpCustomFields, Me.tpClientLogo, Me.tpHeaderLogo, Me.tpArch, Me.tpCompliance, Me.tpMaintenance, Me.tpVotingRights, Me.tpCaliberMobile})
        Me.TabControl1.TabPageWidth = 75
        '
        'tpOfficialAddress
        '
        Me.tpOfficialAddress.AutoScroll = True
        Me.tpOfficialAddress.Controls.Add(Me.txtCounty)
        Me.tpOfficialAddress.Controls.Add(Me.Label82)
        Me.tpOfficialAddress.Controls.Add(Me.chkExtend)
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
        Me.tpOfficialAddress.Size = New System.Drawing.Size(866, 389)
        Me.tpOfficialAddress.Text = "Official Address"
        '
        'txtCounty
        '
        Me.txtCounty.AcceptsReturn = False
        Me.txtCounty.AutoCompleteCustomSource = Nothing
        Me.txtCounty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCounty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCounty.Location = New System.Drawing.Point(11, 166)
        Me.txtCounty.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCounty.Name = "txtCounty"
        Me.txtCounty.PasswordChar = ""
        Me.txtCounty.ShortCutsEnabled = False
        Me.txtCounty.Size = New System.Drawing.Size(112, 20)
        Me.txtCounty.TabIndex = 9
        Me.txtCounty.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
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
        'chkExtend
        '
        Me.chkExtend.AutoCheck = False
        Me.chkExtend.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkExtend.EditValue = True
        Me.chkExtend.Location = New System.Drawing.Point(11, 296)
        Me.chkExtend.Name = "chkExtend"
        Me.chkExtend.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkExtend.Properties.Appearance.Options.UseBackColor = True
        Me.chkExtend.Properties.Appearance.Options.UseTextOptions = True
        Me.chkExtend.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkExtend.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkExtend.Properties.AutoHeight = False
        Me.chkExtend.Properties.Caption = "Extend City/State/Zip/Country to all Units"
        Me.chkExtend.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkExtend.Size = New System.Drawing.Size(226, 19)
        Me.chkExtend.TabIndex = 13
        Me.chkExtend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkExtend.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(11, 6)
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
        Me.txtOfficialAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialAddress2.Name = "txtOfficialAddress2"
        Me.txtOfficialAddress2.PasswordChar = ""
        Me.txtOfficialAddress2.ShortCutsEnabled = False
        Me.txtOfficialAddress2.Size = New System.Drawing.Size(269, 20)
        Me.txtOfficialAddress2.TabIndex = 5
        Me.txtOfficialAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOfficialAddress1
        '
        Me.txtOfficialAddress1.AcceptsReturn = False
        Me.txtOfficialAddress1.AutoCompleteCustomSource = Nothing
        Me.txtOfficialAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialAddress1.Location = New System.Drawing.Point(11, 22)
        Me.txtOfficialAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialAddress1.Name = "txtOfficialAddress1"
        Me.txtOfficialAddress1.PasswordChar = ""
        Me.txtOfficialAddress1.ShortCutsEnabled = False
        Me.txtOfficialAddress1.Size = New System.Drawing.Size(269, 20)
        Me.txtOfficialAddress1.TabIndex = 4
        Me.txtOfficialAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOfficialFax
        '
        Me.txtOfficialFax.AcceptsReturn = False
        Me.txtOfficialFax.AutoCompleteCustomSource = Nothing
        Me.txtOfficialFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialFax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialFax.Location = New System.Drawing.Point(134, 264)
        Me.txtOfficialFax.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialFax.Name = "txtOfficialFax"
        Me.txtOfficialFax.PasswordChar = ""
        Me.txtOfficialFax.ShortCutsEnabled = False
        Me.txtOfficialFax.Size = New System.Drawing.Size(104, 20)
        Me.txtOfficialFax.TabIndex = 12
        Me.txtOfficialFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label23
        '
        Me.Label23.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Appearance.Options.UseBackColor = True
        Me.Label23.Location = New System.Drawing.Point(134, 248)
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
        Me.Label4.Location = New System.Drawing.Point(11, 54)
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
        Me.txtOfficialPhone.Location = New System.Drawing.Point(11, 264)
        Me.txtOfficialPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialPhone.Name = "txtOfficialPhone"
        Me.txtOfficialPhone.PasswordChar = ""
        Me.txtOfficialPhone.ShortCutsEnabled = False
        Me.txtOfficialPhone.Size = New System.Drawing.Size(104, 20)
        Me.txtOfficialPhone.TabIndex = 11
        Me.txtOfficialPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(11, 102)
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
        Me.Label22.Location = New System.Drawing.Point(11, 248)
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
        Me.txtOfficialCountry.Location = New System.Drawing.Point(11, 214)
        Me.txtOfficialCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialCountry.Name = "txtOfficialCountry"
        Me.txtOfficialCountry.PasswordChar = ""
        Me.txtOfficialCountry.ShortCutsEnabled = False
        Me.txtOfficialCountry.Size = New System.Drawing.Size(112, 20)
        Me.txtOfficialCountry.TabIndex = 10
        Me.txtOfficialCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOfficialCity
        '
        Me.txtOfficialCity.AcceptsReturn = False
        Me.txtOfficialCity.AutoCompleteCustomSource = Nothing
        Me.txtOfficialCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialCity.Location = New System.Drawing.Point(11, 118)
        Me.txtOfficialCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialCity.Name = "txtOfficialCity"
        Me.txtOfficialCity.PasswordChar = ""
        Me.txtOfficialCity.ShortCutsEnabled = False
        Me.txtOfficialCity.Size = New System.Drawing.Size(112, 20)
        Me.txtOfficialCity.TabIndex = 6
        Me.txtOfficialCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Appearance.Options.UseBackColor = True
        Me.Label9.Location = New System.Drawing.Point(11, 198)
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
        Me.Label7.Location = New System.Drawing.Point(129, 102)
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
        Me.txtOfficialZip.Location = New System.Drawing.Point(217, 118)
        Me.txtOfficialZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
