Partial Class frmThirdPartyPrinterSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmThirdPartyPrinterSettings))
        Me.chkCompliance = New ControlsLib.TGCheckBox()
        Me.cboComplianceProviders = New ControlsLib.BMComboBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnComplianceOptions = New ControlsLib.DJButton()
        Me.btnMaintenanceOptions = New ControlsLib.DJButton()
        Me.cboMaintenanceProviders = New ControlsLib.BMComboBox()
        Me.chkMaintenance = New ControlsLib.TGCheckBox()
        Me.pnlCompliance = New System.Windows.Forms.Panel()
        Me.pnlMaintenance = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New DevExpress.XtraEditors.GroupControl()
        Me.pnlBankACount = New System.Windows.Forms.Panel()
        Me.tabControlBankACount = New DevExpress.XtraTab.XtraTabControl()
        Me.tabCredentialsBankACount = New ControlsLib.DJTabPage()
        Me.lblBACUserName = New System.Windows.Forms.Label()
        Me.lblBACPassword = New System.Windows.Forms.Label()
        Me.txtBACPassword = New ControlsLib.DJTextBox()
        Me.txtBACUserName = New ControlsLib.DJTextBox()
        Me.tabReturnAddressBankACount = New ControlsLib.DJTabPage()
        Me.rBACClientNameMgmtCoAddress = New System.Windows.Forms.RadioButton()
        Me.rBACClientBillingAddress = New System.Windows.Forms.RadioButton()
        Me.rBACClientOfficialAddress = New System.Windows.Forms.RadioButton()
        Me.pnlBACOtherAddress = New System.Windows.Forms.Panel()
        Me.lblBACLine1 = New System.Windows.Forms.Label()
        Me.txtBACOtherAddressLine1 = New ControlsLib.DJTextBox()
        Me.lblBACLine2 = New System.Windows.Forms.Label()
        Me.txtBACOtherAddressLine2 = New ControlsLib.DJTextBox()
        Me.lblBACLine3 = New System.Windows.Forms.Label()
        Me.txtBACOtherAddressLine3 = New ControlsLib.DJTextBox()
        Me.lblBACLine4 = New System.Windows.Forms.Label()
        Me.txtBACOtherAddressLine4 = New ControlsLib.DJTextBox()
        Me.rBACOtherAddress = New System.Windows.Forms.RadioButton()
        Me.rBACManagementCoAddress = New System.Windows.Forms.RadioButton()
        Me.pnlHoaMailers = New System.Windows.Forms.Panel()
        Me.tabControlHoaMailers = New DevExpress.XtraTab.XtraTabControl()
        Me.tabReturnAddressHoaMailers = New ControlsLib.DJTabPage()
        Me.rHMClientNameMgmtCoAddress = New System.Windows.Forms.RadioButton()
        Me.rHMClientBillingAddress = New System.Windows.Forms.RadioButton()
        Me.rHMClientOfficialAddress = New System.Windows.Forms.RadioButton()
        Me.pnlHMOtherAddress = New System.Windows.Forms.Panel()
        Me.lblHMLine1 = New System.Windows.Forms.Label()
        Me.txtHMOtherAddressLine1 = New ControlsLib.DJTextBox()
        Me.lblHMLine2 = New System.Windows.Forms.Label()
        Me.txtHMOtherAddressLine2 = New ControlsLib.DJTextBox()
        Me.lblHMLine3 = New System.Windows.Forms.Label()
        Me.txtHMOtherAddressLine3 = New ControlsLib.DJTextBox()
        Me.lblHMLine4 = New System.Windows.Forms.Label()
        Me.txtHMOtherAddressLine4 = New ControlsLib.DJTextBox()
        Me.rHMOtherAddress = New System.Windows.Forms.RadioButton()
        Me.rHMManagementCoAddress = New System.Windows.Forms.RadioButton()
        Me.tabCredentialsHoaMailers = New ControlsLib.DJTabPage()
        Me.txtHMAPI_Key = New ControlsLib.DJTextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.pbPrinterInfo = New System.Windows.Forms.PictureBox()
        Me.pnlLetterStream = New System.Windows.Forms.Panel()
        Me.TabControl3 = New DevExpress.XtraTab.XtraTabControl()
        Me.TabPage3 = New ControlsLib.DJTabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtLSAPI_ID = New ControlsLib.DJTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtLSAPI_Key = New ControlsLib.DJTextBox()
        Me.TabPage4 = New ControlsLib.DJTabPage()
        Me.rLSClientNameMgmtCoAddress = New System.Windows.Forms.RadioButton()
        Me.rLSClientBillingAddress = New System.Windows.Forms.RadioButton()
        Me.rLSClientOfficialAddress = New System.Windows.Forms.RadioButton()
        Me.pnlLSOtherAddress = New System.Windows.Forms.Panel()
        Me.txtLSOtherZip = New ControlsLib.DJTextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtLSOtherState = New ControlsLib.DJTextBox()
        Me.txtLSOtherCity = New ControlsLib.DJTextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtLSOtherName1 = New ControlsLib.DJTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtLSOtherName2 = New ControlsLib.DJTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtLSOtherAddr2 = New ControlsLib.DJTextBox()
        Me.txtLSOtherAddr1 = New ControlsLib.DJTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.rLSOtherAddress = New System.Windows.Forms.RadioButton()
        Me.rLSManagementCoAddress = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboProviders = New ControlsLib.BMComboBox()
        Me.pnlSouthData = New System.Windows.Forms.Panel()
        Me.TabControl2 = New DevExpress.XtraTab.XtraTabControl()
        Me.TabPage1 = New ControlsLib.DJTabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSDUserID = New ControlsLib.DJTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtSDPassword = New ControlsLib.DJTextBox()
        Me.TabPage2 = New ControlsLib.DJTabPage()
        Me.rSDClientNameMgmtCoAddress = New System.Windows.Forms.RadioButton()
        Me.rSDClientBillingAddress = New System.Windows.Forms.RadioButton()
        Me.rSDClientOfficialAddress = New System.Windows.Forms.RadioButton()
        Me.pnlSDOtherAddress = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtSDOtherAddressLine1 = New ControlsLib.DJTextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtSDOtherAddressLine2 = New ControlsLib.DJTextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtSDOtherAddressLine4 = New ControlsLib.DJTextBox()
        Me.txtSDOtherAddressLine3 = New ControlsLib.DJTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.rSDOtherAddress = New System.Windows.Forms.RadioButton()
        Me.rSDManagementCoAddress = New System.Windows.Forms.RadioButton()
        Me.pnlOptimalOutsource = New System.Windows.Forms.Panel()
        Me.TabControl4 = New DevExpress.XtraTab.XtraTabControl()
        Me.TabPage5 = New ControlsLib.DJTabPage()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtOOUsername = New ControlsLib.DJTextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtOOPassword = New ControlsLib.DJTextBox()
        Me.TabPage6 = New ControlsLib.DJTabPage()
        Me.rOOClientNameMgmtCoAddress = New System.Windows.Forms.RadioButton()
        Me.rOOClientBillingAddress = New System.Windows.Forms.RadioButton()
        Me.rOOClientOfficialAddress = New System.Windows.Forms.RadioButton()
        Me.pnlOOOtherAddress = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtOOOtherAddressLine1 = New ControlsLib.DJTextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtOOOtherAddressLine2 = New ControlsLib.DJTextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtOOOtherAddressLine4 = New ControlsLib.DJTextBox()
        Me.txtOOOtherAddressLine3 = New ControlsLib.DJTextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.rOOOtherAddress = New System.Windows.Forms.RadioButton()
        Me.rOOManagementCoAddress = New System.Windows.Forms.RadioButton()
        Me.pnlPagePerPage = New System.Windows.Forms.Panel()
        Me.TabControlPagePerPage = New DevExpress.XtraTab.XtraTabControl()
        Me.tpPPCredentials = New ControlsLib.DJTabPage()
        Me.lblPPApiKey = New System.Windows.Forms.Label()
        Me.txtPPApiKey = New ControlsLib.DJTextBox()
        Me.lblPPName = New System.Windows.Forms.Label()
        Me.txtPPName = New ControlsLib.DJTextBox()
        Me.lblPPEmail = New System.Windows.Forms.Label()
        Me.txtPPEmail = New ControlsLib.DJTextBox()
        Me.tpReturnAdressPagePerPage = New ControlsLib.DJTabPage()
        Me.rPPClientNameMgmtCoAddress = New System.Windows.Forms.RadioButton()
        Me.rPPClientBillingAddress = New System.Windows.Forms.RadioButton()
        Me.rPPClientOfficialAddress = New System.Windows.Forms.RadioButton()
        Me.pnlPPOtherAddress = New System.Windows.Forms.Panel()
        Me.lblPPLine1 = New System.Windows.Forms.Label()
        Me.txtPPOtherAddressLine1 = New ControlsLib.DJTextBox()
        Me.lblPPLine2 = New System.Windows.Forms.Label()
        Me.txtPPOtherAddressLine2 = New ControlsLib.DJTextBox()
        Me.lblPPLine3 = New System.Windows.Forms.Label()
        Me.txtPPOtherAddressLine3 = New ControlsLib.DJTextBox()
        Me.lblPPLine4 = New System.Windows.Forms.Label()
        Me.txtPPOtherAddressLine4 = New ControlsLib.DJTextBox()
        Me.rPPOtherAddress = New System.Windows.Forms.RadioButton()
        Me.rPPManagementCoAddress = New System.Windows.Forms.RadioButton()
        Me.txtPPOtherZip = New ControlsLib.DJTextBox()
        Me.lblPPZip = New System.Windows.Forms.Label()
        Me.lblPPCity = New System.Windows.Forms.Label()
        Me.txtPPOtherState = New ControlsLib.DJTextBox()
        Me.txtPPOtherCity = New ControlsLib.DJTextBox()
        Me.lblPPState = New System.Windows.Forms.Label()
        Me.lblPPName1 = New System.Windows.Forms.Label()
        Me.txtPPOtherName1 = New ControlsLib.DJTextBox()
        Me.lblPPName2 = New System.Windows.Forms.Label()
        Me.txtPPOtherName2 = New ControlsLib.DJTextBox()
        Me.lblPPAddr1 = New System.Windows.Forms.Label()
        Me.txtPPOtherAddr2 = New ControlsLib.DJTextBox()
        Me.txtPPOtherAddr1 = New ControlsLib.DJTextBox()
        Me.lblPPAddr2 = New System.Windows.Forms.Label()
        Me.tpPPCompany = New ControlsLib.DJTabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPPPCompanyZipcode = New ControlsLib.DJTextBox()
        Me.txtPPPCompanyName = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPPPCompanyState = New ControlsLib.DJTextBox()
        Me.txtPPPCompanyAddress1 = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPPPCompanyCity = New ControlsLib.DJTextBox()
        Me.txtPPPCompanyAddress2 = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tpPPUser = New ControlsLib.DJTabPage()
        Me.pnlPPPOtherUserInfo = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPPPUserFirstName = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPPPUserLastName = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPPPUserEmail = New ControlsLib.DJTextBox()
        Me.txtPPPUserPhone = New ControlsLib.DJTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.rPPPManualUser = New System.Windows.Forms.RadioButton()
        Me.rPPPCurrentUser = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlCoupons = New System.Windows.Forms.Panel()
        Me.btnCouponOptions = New ControlsLib.DJButton()
        Me.cboCouponProviders = New ControlsLib.BMComboBox()
        Me.chkCoupons = New ControlsLib.TGCheckBox()
        Me.pnlDelinquency = New System.Windows.Forms.Panel()
        Me.btnDelinquencyOptions = New ControlsLib.DJButton()
        Me.cboDelinquencyProviders = New ControlsLib.BMComboBox()
        Me.chkDelinquency = New ControlsLib.TGCheckBox()
        Me.pnlStatements = New System.Windows.Forms.Panel()
        Me.btnStatementsOptions = New ControlsLib.DJButton()
        Me.cboStatementsProviders = New ControlsLib.BMComboBox()
        Me.chkStatements = New ControlsLib.TGCheckBox()
        Me.pnlMiscellaneous = New System.Windows.Forms.Panel()
        Me.btnMiscellaneousOptions = New ControlsLib.DJButton()
        Me.cboMiscellaneousProviders = New ControlsLib.BMComboBox()
        Me.chkMiscellaneous = New ControlsLib.TGCheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.chkCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCompliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboComplianceProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboComplianceProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnComplianceOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMaintenanceOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMaintenanceProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMaintenanceProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMaintenance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCompliance.SuspendLayout()
        Me.pnlMaintenance.SuspendLayout()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlBankACount.SuspendLayout()
        CType(Me.tabControlBankACount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControlBankACount.SuspendLayout()
        Me.tabCredentialsBankACount.SuspendLayout()
        CType(Me.txtBACPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBACUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReturnAddressBankACount.SuspendLayout()
        Me.pnlBACOtherAddress.SuspendLayout()
        CType(Me.txtBACOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBACOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBACOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBACOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHoaMailers.SuspendLayout()
        CType(Me.tabControlHoaMailers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControlHoaMailers.SuspendLayout()
        Me.tabReturnAddressHoaMailers.SuspendLayout()
        Me.pnlHMOtherAddress.SuspendLayout()
        CType(Me.txtHMOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHMOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHMOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHMOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCredentialsHoaMailers.SuspendLayout()
        CType(Me.txtHMAPI_Key.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPrinterInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLetterStream.SuspendLayout()
        CType(Me.TabControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.txtLSAPI_ID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLSAPI_Key.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.pnlLSOtherAddress.SuspendLayout()
        CType(Me.txtLSOtherZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLSOtherState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLSOtherCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLSOtherName1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLSOtherName2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLSOtherAddr2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLSOtherAddr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSouthData.SuspendLayout()
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtSDUserID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSDPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.pnlSDOtherAddress.SuspendLayout()
        CType(Me.txtSDOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSDOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSDOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSDOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptimalOutsource.SuspendLayout()
        CType(Me.TabControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.txtOOUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOOPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.pnlOOOtherAddress.SuspendLayout()
        CType(Me.txtOOOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOOOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOOOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOOOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPagePerPage.SuspendLayout()
        CType(Me.TabControlPagePerPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlPagePerPage.SuspendLayout()
        Me.tpPPCredentials.SuspendLayout()
        CType(Me.txtPPApiKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpReturnAdressPagePerPage.SuspendLayout()
        Me.pnlPPOtherAddress.SuspendLayout()
        CType(Me.txtPPOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherName1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherName2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherAddr2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPOtherAddr1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPPCompany.SuspendLayout()
        CType(Me.txtPPPCompanyZipcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPCompanyName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPCompanyState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPCompanyAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPCompanyCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPCompanyAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPPUser.SuspendLayout()
        Me.pnlPPPOtherUserInfo.SuspendLayout()
        CType(Me.txtPPPUserFirstName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPUserLastName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPUserEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPUserPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnlCoupons.SuspendLayout()
        CType(Me.btnCouponOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCouponProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCouponProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCoupons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCoupons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDelinquency.SuspendLayout()
        CType(Me.btnDelinquencyOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDelinquencyProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDelinquencyProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDelinquency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDelinquency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStatements.SuspendLayout()
        CType(Me.btnStatementsOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatementsProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStatementsProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatements.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMiscellaneous.SuspendLayout()
        CType(Me.btnMiscellaneousOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMiscellaneousProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMiscellaneousProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMiscellaneous, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMiscellaneous.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkCompliance
        '
        Me.chkCompliance.AutoCheck = False
        Me.chkCompliance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCompliance.Location = New System.Drawing.Point(12, 12)
        Me.chkCompliance.Name = "chkCompliance"
        Me.chkCompliance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCompliance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCompliance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCompliance.Properties.AutoHeight = False
        Me.chkCompliance.Properties.Caption = "Compliance Letters"
        Me.chkCompliance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCompliance.Size = New System.Drawing.Size(116, 19)
        Me.chkCompliance.TabIndex = 0
        Me.chkCompliance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCompliance.UseVisualStyleBackColor = False
        '
        'cboComplianceProviders
        '
        Me.cboComplianceProviders.AutoCompleteCustomSource = resources.GetObject("cboComplianceProviders.AutoCompleteCustomSource")
        Me.cboComplianceProviders.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboComplianceProviders.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboComplianceProviders.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboComplianceProviders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComplianceProviders.DropDownWidth = 0
        Me.cboComplianceProviders.DroppedDown = False
        Me.cboComplianceProviders.FormattingEnabled = False
        Me.cboComplianceProviders.Location = New System.Drawing.Point(6, 7)
        Me.cboComplianceProviders.MaxDropDownItems = 7
        Me.cboComplianceProviders.Name = "cboComplianceProviders"
        Me.cboComplianceProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboComplianceProviders.Size = New System.Drawing.Size(152, 20)
        Me.cboComplianceProviders.Sorted = False
        Me.cboComplianceProviders.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(5, "gear.png")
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
        Me.btnSave.Location = New System.Drawing.Point(505, 363)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 4
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(585, 363)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnComplianceOptions
        '
        Me.btnComplianceOptions.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnComplianceOptions.Appearance.Options.UseFont = True
        Me.btnComplianceOptions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnComplianceOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnComplianceOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnComplianceOptions.ImageKey = ""
        Me.btnComplianceOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnComplianceOptions.Location = New System.Drawing.Point(174, 7)
        Me.btnComplianceOptions.Name = "btnComplianceOptions"
        Me.btnComplianceOptions.Size = New System.Drawing.Size(68, 21)
        Me.btnComplianceOptions.TabIndex = 16
        Me.btnComplianceOptions.Text = "OPTIONS..."
        Me.btnComplianceOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnComplianceOptions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnComplianceOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnComplianceOptions.UseVisualStyleBackColor = False
        '
        'btnMaintenanceOptions
        '
        Me.btnMaintenanceOptions.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMaintenanceOptions.Appearance.Options.UseFont = True
        Me.btnMaintenanceOptions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMaintenanceOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMaintenanceOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMaintenanceOptions.ImageKey = ""
        Me.btnMaintenanceOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnMaintenanceOptions.Location = New System.Drawing.Point(174, 5)
        Me.btnMaintenanceOptions.Name = "btnMaintenanceOptions"
        Me.btnMaintenanceOptions.Size = New System.Drawing.Size(68, 21)
        Me.btnMaintenanceOptions.TabIndex = 20
        Me.btnMaintenanceOptions.Text = "OPTIONS..."
        Me.btnMaintenanceOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMaintenanceOptions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMaintenanceOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnMaintenanceOptions.UseVisualStyleBackColor = False
        '
        'cboMaintenanceProviders
        '
        Me.cboMaintenanceProviders.AutoCompleteCustomSource = resources.GetObject("cboMaintenanceProviders.AutoCompleteCustomSource")
        Me.cboMaintenanceProviders.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMaintenanceProviders.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboMaintenanceProviders.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboMaintenanceProviders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMaintenanceProviders.DropDownWidth = 0
        Me.cboMaintenanceProviders.DroppedDown = False
        Me.cboMaintenanceProviders.FormattingEnabled = False
        Me.cboMaintenanceProviders.Location = New System.Drawing.Point(6, 5)
        Me.cboMaintenanceProviders.MaxDropDownItems = 7
        Me.cboMaintenanceProviders.Name = "cboMaintenanceProviders"
        Me.cboMaintenanceProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMaintenanceProviders.Size = New System.Drawing.Size(152, 20)
        Me.cboMaintenanceProviders.Sorted = False
        Me.cboMaintenanceProviders.TabIndex = 18
        '
        'chkMaintenance
        '
        Me.chkMaintenance.AutoCheck = False
        Me.chkMaintenance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMaintenance.Location = New System.Drawing.Point(12, 70)
        Me.chkMaintenance.Name = "chkMaintenance"
        Me.chkMaintenance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMaintenance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMaintenance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkMaintenance.Properties.AutoHeight = False
        Me.chkMaintenance.Properties.Caption = "Maintenance Work Orders"
        Me.chkMaintenance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMaintenance.Size = New System.Drawing.Size(151, 19)
        Me.chkMaintenance.TabIndex = 17
        Me.chkMaintenance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMaintenance.UseVisualStyleBackColor = False
        '
        'pnlCompliance
        '
        Me.pnlCompliance.Controls.Add(Me.btnComplianceOptions)
        Me.pnlCompliance.Controls.Add(Me.cboComplianceProviders)
        Me.pnlCompliance.Enabled = False
        Me.pnlCompliance.Location = New System.Drawing.Point(35, 28)
        Me.pnlCompliance.Name = "pnlCompliance"
        Me.pnlCompliance.Size = New System.Drawing.Size(254, 36)
        Me.pnlCompliance.TabIndex = 21
        '
        'pnlMaintenance
        '
        Me.pnlMaintenance.Controls.Add(Me.btnMaintenanceOptions)
        Me.pnlMaintenance.Controls.Add(Me.cboMaintenanceProviders)
        Me.pnlMaintenance.Enabled = False
        Me.pnlMaintenance.Location = New System.Drawing.Point(35, 88)
        Me.pnlMaintenance.Name = "pnlMaintenance"
        Me.pnlMaintenance.Size = New System.Drawing.Size(254, 34)
        Me.pnlMaintenance.TabIndex = 22
        '
        'GroupBox1
        '
        Me.GroupBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Appearance.Options.UseBackColor = True
        Me.GroupBox1.Controls.Add(Me.pnlBankACount)
        Me.GroupBox1.Controls.Add(Me.pnlHoaMailers)
        Me.GroupBox1.Controls.Add(Me.pbPrinterInfo)
        Me.GroupBox1.Controls.Add(Me.pnlLetterStream)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cboProviders)
        Me.GroupBox1.Controls.Add(Me.pnlSouthData)
        Me.GroupBox1.Controls.Add(Me.pnlOptimalOutsource)
        Me.GroupBox1.Controls.Add(Me.pnlPagePerPage)
        Me.GroupBox1.Location = New System.Drawing.Point(318, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(347, 333)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.Text = "Provider Account Information"
        '
        'pnlBankACount
        '
        Me.pnlBankACount.Controls.Add(Me.tabControlBankACount)
        Me.pnlBankACount.Location = New System.Drawing.Point(15, 46)
        Me.pnlBankACount.Name = "pnlBankACount"
        Me.pnlBankACount.Size = New System.Drawing.Size(326, 281)
        Me.pnlBankACount.TabIndex = 15
        Me.pnlBankACount.Visible = False
        '
        'tabControlBankACount
        '
        Me.tabControlBankACount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControlBankACount.Location = New System.Drawing.Point(0, 0)
        Me.tabControlBankACount.Name = "tabControlBankACount"
        Me.tabControlBankACount.SelectedTabPage = Me.tabCredentialsBankACount
        Me.tabControlBankACount.Size = New System.Drawing.Size(326, 281)
        Me.tabControlBankACount.TabIndex = 13
        Me.tabControlBankACount.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabCredentialsBankACount})
        '
        'tabCredentialsBankACount
        '
        Me.tabCredentialsBankACount.Controls.Add(Me.lblBACUserName)
        Me.tabCredentialsBankACount.Controls.Add(Me.lblBACPassword)
        Me.tabCredentialsBankACount.Controls.Add(Me.txtBACPassword)
        Me.tabCredentialsBankACount.Controls.Add(Me.txtBACUserName)
        Me.tabCredentialsBankACount.Name = "tabCredentialsBankACount"
        Me.tabCredentialsBankACount.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCredentialsBankACount.Size = New System.Drawing.Size(324, 256)
        Me.tabCredentialsBankACount.Text = "Credentials"
        '
        'lblBACUserName
        '
        Me.lblBACUserName.AutoSize = True
        Me.lblBACUserName.Location = New System.Drawing.Point(3, 21)
        Me.lblBACUserName.Name = "lblBACUserName"
        Me.lblBACUserName.Size = New System.Drawing.Size(63, 13)
        Me.lblBACUserName.TabIndex = 3
        Me.lblBACUserName.Text = "User Name:"
        '
        'lblBACPassword
        '
        Me.lblBACPassword.AutoSize = True
        Me.lblBACPassword.Location = New System.Drawing.Point(4, 44)
        Me.lblBACPassword.Name = "lblBACPassword"
        Me.lblBACPassword.Size = New System.Drawing.Size(57, 13)
        Me.lblBACPassword.TabIndex = 3
        Me.lblBACPassword.Text = "Password:"
        '
        'txtBACPassword
        '
        Me.txtBACPassword.AcceptsReturn = False
        Me.txtBACPassword.AutoCompleteCustomSource = Nothing
        Me.txtBACPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBACPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBACPassword.Location = New System.Drawing.Point(69, 40)
        Me.txtBACPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBACPassword.Name = "txtBACPassword"
        Me.txtBACPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtBACPassword.Properties.UseSystemPasswordChar = True
        Me.txtBACPassword.ShortCutsEnabled = False
        Me.txtBACPassword.Size = New System.Drawing.Size(241, 20)
        Me.txtBACPassword.TabIndex = 4
        Me.txtBACPassword.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtBACUserName
        '
        Me.txtBACUserName.AcceptsReturn = False
        Me.txtBACUserName.AutoCompleteCustomSource = Nothing
        Me.txtBACUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBACUserName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBACUserName.Location = New System.Drawing.Point(69, 17)
        Me.txtBACUserName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBACUserName.Name = "txtBACUserName"
        Me.txtBACUserName.PasswordChar = ""
        Me.txtBACUserName.ShortCutsEnabled = False
        Me.txtBACUserName.Size = New System.Drawing.Size(241, 20)
        Me.txtBACUserName.TabIndex = 4
        Me.txtBACUserName.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'tabReturnAddressBankACount
        '
        Me.tabReturnAddressBankACount.Controls.Add(Me.rBACClientNameMgmtCoAddress)
        Me.tabReturnAddressBankACount.Controls.Add(Me.rBACClientBillingAddress)
        Me.tabReturnAddressBankACount.Controls.Add(Me.rBACClientOfficialAddress)
        Me.tabReturnAddressBankACount.Controls.Add(Me.pnlBACOtherAddress)
        Me.tabReturnAddressBankACount.Controls.Add(Me.rBACOtherAddress)
        Me.tabReturnAddressBankACount.Controls.Add(Me.rBACManagementCoAddress)
        Me.tabReturnAddressBankACount.Name = "tabReturnAddressBankACount"
        Me.tabReturnAddressBankACount.Padding = New System.Windows.Forms.Padding(3)
        Me.tabReturnAddressBankACount.Size = New System.Drawing.Size(324, 256)
        Me.tabReturnAddressBankACount.Text = "Return Address"
        '
        'rBACClientNameMgmtCoAddress
        '
        Me.rBACClientNameMgmtCoAddress.AutoSize = True
        Me.rBACClientNameMgmtCoAddress.Location = New System.Drawing.Point(12, 30)
        Me.rBACClientNameMgmtCoAddress.Name = "rBACClientNameMgmtCoAddress"
        Me.rBACClientNameMgmtCoAddress.Size = New System.Drawing.Size(299, 17)
        Me.rBACClientNameMgmtCoAddress.TabIndex = 5
        Me.rBACClientNameMgmtCoAddress.Text = "Use Client Name with c/o Management Company Address"
        Me.rBACClientNameMgmtCoAddress.UseVisualStyleBackColor = False
        '
        'rBACClientBillingAddress
        '
        Me.rBACClientBillingAddress.AutoSize = True
        Me.rBACClientBillingAddress.Location = New System.Drawing.Point(12, 66)
        Me.rBACClientBillingAddress.Name = "rBACClientBillingAddress"
        Me.rBACClientBillingAddress.Size = New System.Drawing.Size(144, 17)
        Me.rBACClientBillingAddress.TabIndex = 4
        Me.rBACClientBillingAddress.Text = "Use Client Billing Address"
        Me.rBACClientBillingAddress.UseVisualStyleBackColor = False
        '
        'rBACClientOfficialAddress
        '
        Me.rBACClientOfficialAddress.AutoSize = True
        Me.rBACClientOfficialAddress.Location = New System.Drawing.Point(12, 48)
        Me.rBACClientOfficialAddress.Name = "rBACClientOfficialAddress"
        Me.rBACClientOfficialAddress.Size = New System.Drawing.Size(151, 17)
        Me.rBACClientOfficialAddress.TabIndex = 3
        Me.rBACClientOfficialAddress.Text = "Use Client Official Address"
        Me.rBACClientOfficialAddress.UseVisualStyleBackColor = False
        '
        'pnlBACOtherAddress
        '
        Me.pnlBACOtherAddress.Controls.Add(Me.lblBACLine1)
        Me.pnlBACOtherAddress.Controls.Add(Me.txtBACOtherAddressLine1)
        Me.pnlBACOtherAddress.Controls.Add(Me.lblBACLine2)
        Me.pnlBACOtherAddress.Controls.Add(Me.txtBACOtherAddressLine2)
        Me.pnlBACOtherAddress.Controls.Add(Me.lblBACLine3)
        Me.pnlBACOtherAddress.Controls.Add(Me.txtBACOtherAddressLine3)
        Me.pnlBACOtherAddress.Controls.Add(Me.lblBACLine4)
        Me.pnlBACOtherAddress.Controls.Add(Me.txtBACOtherAddressLine4)
        Me.pnlBACOtherAddress.Enabled = False
        Me.pnlBACOtherAddress.Location = New System.Drawing.Point(19, 102)
        Me.pnlBACOtherAddress.Name = "pnlBACOtherAddress"
        Me.pnlBACOtherAddress.Size = New System.Drawing.Size(293, 158)
        Me.pnlBACOtherAddress.TabIndex = 2
        '
        'lblBACLine1
        '
        Me.lblBACLine1.AutoSize = True
        Me.lblBACLine1.Location = New System.Drawing.Point(13, 11)
        Me.lblBACLine1.Name = "lblBACLine1"
        Me.lblBACLine1.Size = New System.Drawing.Size(39, 13)
        Me.lblBACLine1.TabIndex = 9
        Me.lblBACLine1.Text = "Line 1:"
        '
        'txtBACOtherAddressLine1
        '
        Me.txtBACOtherAddressLine1.AcceptsReturn = False
        Me.txtBACOtherAddressLine1.AutoCompleteCustomSource = Nothing
        Me.txtBACOtherAddressLine1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBACOtherAddressLine1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBACOtherAddressLine1.Location = New System.Drawing.Point(58, 8)
        Me.txtBACOtherAddressLine1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBACOtherAddressLine1.Name = "txtBACOtherAddressLine1"
        Me.txtBACOtherAddressLine1.PasswordChar = ""
        Me.txtBACOtherAddressLine1.ShortCutsEnabled = False
        Me.txtBACOtherAddressLine1.Size = New System.Drawing.Size(218, 20)
        Me.txtBACOtherAddressLine1.TabIndex = 10
        Me.txtBACOtherAddressLine1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblBACLine2
        '
        Me.lblBACLine2.AutoSize = True
        Me.lblBACLine2.Location = New System.Drawing.Point(13, 37)
        Me.lblBACLine2.Name = "lblBACLine2"
        Me.lblBACLine2.Size = New System.Drawing.Size(39, 13)
        Me.lblBACLine2.TabIndex = 11
        Me.lblBACLine2.Text = "Line 2:"
        '
        'txtBACOtherAddressLine2
        '
        Me.txtBACOtherAddressLine2.AcceptsReturn = False
        Me.txtBACOtherAddressLine2.AutoCompleteCustomSource = Nothing
        Me.txtBACOtherAddressLine2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBACOtherAddressLine2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBACOtherAddressLine2.Location = New System.Drawing.Point(58, 34)
        Me.txtBACOtherAddressLine2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBACOtherAddressLine2.Name = "txtBACOtherAddressLine2"
        Me.txtBACOtherAddressLine2.PasswordChar = ""
        Me.txtBACOtherAddressLine2.ShortCutsEnabled = False
        Me.txtBACOtherAddressLine2.Size = New System.Drawing.Size(218, 20)
        Me.txtBACOtherAddressLine2.TabIndex = 12
        Me.txtBACOtherAddressLine2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblBACLine3
        '
        Me.lblBACLine3.AutoSize = True
        Me.lblBACLine3.Location = New System.Drawing.Point(13, 63)
        Me.lblBACLine3.Name = "lblBACLine3"
        Me.lblBACLine3.Size = New System.Drawing.Size(39, 13)
        Me.lblBACLine3.TabIndex = 13
        Me.lblBACLine3.Text = "Line 3:"
        '
        'txtBACOtherAddressLine3
        '
        Me.txtBACOtherAddressLine3.AcceptsReturn = False
        Me.txtBACOtherAddressLine3.AutoCompleteCustomSource = Nothing
        Me.txtBACOtherAddressLine3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBACOtherAddressLine3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBACOtherAddressLine3.Location = New System.Drawing.Point(58, 60)
        Me.txtBACOtherAddressLine3.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBACOtherAddressLine3.Name = "txtBACOtherAddressLine3"
        Me.txtBACOtherAddressLine3.PasswordChar = ""
        Me.txtBACOtherAddressLine3.ShortCutsEnabled = False
        Me.txtBACOtherAddressLine3.Size = New System.Drawing.Size(218, 20)
        Me.txtBACOtherAddressLine3.TabIndex = 14
        Me.txtBACOtherAddressLine3.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblBACLine4
        '
        Me.lblBACLine4.AutoSize = True
        Me.lblBACLine4.Location = New System.Drawing.Point(13, 89)
        Me.lblBACLine4.Name = "lblBACLine4"
        Me.lblBACLine4.Size = New System.Drawing.Size(39, 13)
        Me.lblBACLine4.TabIndex = 15
        Me.lblBACLine4.Text = "Line 4:"
        '
        'txtBACOtherAddressLine4
        '
        Me.txtBACOtherAddressLine4.AcceptsReturn = False
        Me.txtBACOtherAddressLine4.AutoCompleteCustomSource = Nothing
        Me.txtBACOtherAddressLine4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBACOtherAddressLine4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBACOtherAddressLine4.Location = New System.Drawing.Point(58, 86)
        Me.txtBACOtherAddressLine4.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBACOtherAddressLine4.Name = "txtBACOtherAddressLine4"
        Me.txtBACOtherAddressLine4.PasswordChar = ""
        Me.txtBACOtherAddressLine4.ShortCutsEnabled = False
        Me.txtBACOtherAddressLine4.Size = New System.Drawing.Size(218, 20)
        Me.txtBACOtherAddressLine4.TabIndex = 16
        Me.txtBACOtherAddressLine4.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'rBACOtherAddress
        '
        Me.rBACOtherAddress.AutoSize = True
        Me.rBACOtherAddress.Location = New System.Drawing.Point(12, 84)
        Me.rBACOtherAddress.Name = "rBACOtherAddress"
        Me.rBACOtherAddress.Size = New System.Drawing.Size(152, 17)
        Me.rBACOtherAddress.TabIndex = 1
        Me.rBACOtherAddress.Text = "Use the following address:"
        Me.rBACOtherAddress.UseVisualStyleBackColor = False
        '
        'rBACManagementCoAddress
        '
        Me.rBACManagementCoAddress.AutoSize = True
        Me.rBACManagementCoAddress.Checked = True
        Me.rBACManagementCoAddress.Location = New System.Drawing.Point(12, 12)
        Me.rBACManagementCoAddress.Name = "rBACManagementCoAddress"
        Me.rBACManagementCoAddress.Size = New System.Drawing.Size(249, 17)
        Me.rBACManagementCoAddress.TabIndex = 0
        Me.rBACManagementCoAddress.TabStop = True
        Me.rBACManagementCoAddress.Text = "Use Management Company Name and Address"
        Me.rBACManagementCoAddress.UseVisualStyleBackColor = False
        '
        'pnlHoaMailers
        '
        Me.pnlHoaMailers.Controls.Add(Me.tabControlHoaMailers)
        Me.pnlHoaMailers.Location = New System.Drawing.Point(15, 46)
        Me.pnlHoaMailers.Name = "pnlHoaMailers"
        Me.pnlHoaMailers.Size = New System.Drawing.Size(326, 281)
        Me.pnlHoaMailers.TabIndex = 15
        Me.pnlHoaMailers.Visible = False
        '
        'tabControlHoaMailers
        '
        Me.tabControlHoaMailers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControlHoaMailers.Location = New System.Drawing.Point(0, 0)
        Me.tabControlHoaMailers.Name = "tabControlHoaMailers"
        Me.tabControlHoaMailers.SelectedTabPage = Me.tabReturnAddressHoaMailers
        Me.tabControlHoaMailers.Size = New System.Drawing.Size(326, 281)
        Me.tabControlHoaMailers.TabIndex = 13
        Me.tabControlHoaMailers.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabCredentialsHoaMailers, Me.tabReturnAddressHoaMailers})
        '
        'tabReturnAddressHoaMailers
        '
        Me.tabReturnAddressHoaMailers.Controls.Add(Me.rHMClientNameMgmtCoAddress)
        Me.tabReturnAddressHoaMailers.Controls.Add(Me.rHMClientBillingAddress)
        Me.tabReturnAddressHoaMailers.Controls.Add(Me.rHMClientOfficialAddress)
        Me.tabReturnAddressHoaMailers.Controls.Add(Me.pnlHMOtherAddress)
        Me.tabReturnAddressHoaMailers.Controls.Add(Me.rHMOtherAddress)
        Me.tabReturnAddressHoaMailers.Controls.Add(Me.rHMManagementCoAddress)
        Me.tabReturnAddressHoaMailers.Name = "tabReturnAddressHoaMailers"
        Me.tabReturnAddressHoaMailers.Padding = New System.Windows.Forms.Padding(3)
        Me.tabReturnAddressHoaMailers.Size = New System.Drawing.Size(324, 256)
        Me.tabReturnAddressHoaMailers.Text = "Return Address"
        '
        'rHMClientNameMgmtCoAddress
        '
        Me.rHMClientNameMgmtCoAddress.AutoSize = True
        Me.rHMClientNameMgmtCoAddress.Location = New System.Drawing.Point(12, 30)
        Me.rHMClientNameMgmtCoAddress.Name = "rHMClientNameMgmtCoAddress"
        Me.rHMClientNameMgmtCoAddress.Size = New System.Drawing.Size(299, 17)
        Me.rHMClientNameMgmtCoAddress.TabIndex = 5
        Me.rHMClientNameMgmtCoAddress.Text = "Use Client Name with c/o Management Company Address"
        Me.rHMClientNameMgmtCoAddress.UseVisualStyleBackColor = False
        '
        'rHMClientBillingAddress
        '
        Me.rHMClientBillingAddress.AutoSize = True
        Me.rHMClientBillingAddress.Location = New System.Drawing.Point(12, 66)
        Me.rHMClientBillingAddress.Name = "rHMClientBillingAddress"
        Me.rHMClientBillingAddress.Size = New System.Drawing.Size(144, 17)
        Me.rHMClientBillingAddress.TabIndex = 4
        Me.rHMClientBillingAddress.Text = "Use Client Billing Address"
        Me.rHMClientBillingAddress.UseVisualStyleBackColor = False
        '
        'rHMClientOfficialAddress
        '
        Me.rHMClientOfficialAddress.AutoSize = True
        Me.rHMClientOfficialAddress.Location = New System.Drawing.Point(12, 48)
        Me.rHMClientOfficialAddress.Name = "rHMClientOfficialAddress"
        Me.rHMClientOfficialAddress.Size = New System.Drawing.Size(151, 17)
        Me.rHMClientOfficialAddress.TabIndex = 3
        Me.rHMClientOfficialAddress.Text = "Use Client Official Address"
        Me.rHMClientOfficialAddress.UseVisualStyleBackColor = False
        '
        'pnlHMOtherAddress
        '
        Me.pnlHMOtherAddress.Controls.Add(Me.lblHMLine1)
        Me.pnlHMOtherAddress.Controls.Add(Me.txtHMOtherAddressLine1)
        Me.pnlHMOtherAddress.Controls.Add(Me.lblHMLine2)
        Me.pnlHMOtherAddress.Controls.Add(Me.txtHMOtherAddressLine2)
        Me.pnlHMOtherAddress.Controls.Add(Me.lblHMLine3)
        Me.pnlHMOtherAddress.Controls.Add(Me.txtHMOtherAddressLine3)
        Me.pnlHMOtherAddress.Controls.Add(Me.lblHMLine4)
        Me.pnlHMOtherAddress.Controls.Add(Me.txtHMOtherAddressLine4)
        Me.pnlHMOtherAddress.Enabled = False
        Me.pnlHMOtherAddress.Location = New System.Drawing.Point(19, 102)
        Me.pnlHMOtherAddress.Name = "pnlHMOtherAddress"
        Me.pnlHMOtherAddress.Size = New System.Drawing.Size(293, 158)
        Me.pnlHMOtherAddress.TabIndex = 2
        '
        'lblHMLine1
        '
        Me.lblHMLine1.AutoSize = True
        Me.lblHMLine1.Location = New System.Drawing.Point(13, 11)
        Me.lblHMLine1.Name = "lblHMLine1"
        Me.lblHMLine1.Size = New System.Drawing.Size(39, 13)
        Me.lblHMLine1.TabIndex = 9
        Me.lblHMLine1.Text = "Line 1:"
        '
        'txtHMOtherAddressLine1
        '
        Me.txtHMOtherAddressLine1.AcceptsReturn = False
        Me.txtHMOtherAddressLine1.AutoCompleteCustomSource = Nothing
        Me.txtHMOtherAddressLine1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHMOtherAddressLine1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHMOtherAddressLine1.Location = New System.Drawing.Point(58, 8)
        Me.txtHMOtherAddressLine1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHMOtherAddressLine1.Name = "txtHMOtherAddressLine1"
        Me.txtHMOtherAddressLine1.PasswordChar = ""
        Me.txtHMOtherAddressLine1.ShortCutsEnabled = False
        Me.txtHMOtherAddressLine1.Size = New System.Drawing.Size(218, 20)
        Me.txtHMOtherAddressLine1.TabIndex = 10
        Me.txtHMOtherAddressLine1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblHMLine2
        '
        Me.lblHMLine2.AutoSize = True
        Me.lblHMLine2.Location = New System.Drawing.Point(13, 37)
        Me.lblHMLine2.Name = "lblHMLine2"
        Me.lblHMLine2.Size = New System.Drawing.Size(39, 13)
        Me.lblHMLine2.TabIndex = 11
        Me.lblHMLine2.Text = "Line 2:"
        '
        'txtHMOtherAddressLine2
        '
        Me.txtHMOtherAddressLine2.AcceptsReturn = False
        Me.txtHMOtherAddressLine2.AutoCompleteCustomSource = Nothing
        Me.txtHMOtherAddressLine2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHMOtherAddressLine2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHMOtherAddressLine2.Location = New System.Drawing.Point(58, 34)
        Me.txtHMOtherAddressLine2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHMOtherAddressLine2.Name = "txtHMOtherAddressLine2"
        Me.txtHMOtherAddressLine2.PasswordChar = ""
        Me.txtHMOtherAddressLine2.ShortCutsEnabled = False
        Me.txtHMOtherAddressLine2.Size = New System.Drawing.Size(218, 20)
        Me.txtHMOtherAddressLine2.TabIndex = 12
        Me.txtHMOtherAddressLine2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblHMLine3
        '
        Me.lblHMLine3.AutoSize = True
        Me.lblHMLine3.Location = New System.Drawing.Point(13, 63)
        Me.lblHMLine3.Name = "lblHMLine3"
        Me.lblHMLine3.Size = New System.Drawing.Size(39, 13)
        Me.lblHMLine3.TabIndex = 13
        Me.lblHMLine3.Text = "Line 3:"
        '
        'txtHMOtherAddressLine3
        '
        Me.txtHMOtherAddressLine3.AcceptsReturn = False
        Me.txtHMOtherAddressLine3.AutoCompleteCustomSource = Nothing
        Me.txtHMOtherAddressLine3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHMOtherAddressLine3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHMOtherAddressLine3.Location = New System.Drawing.Point(58, 60)
        Me.txtHMOtherAddressLine3.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHMOtherAddressLine3.Name = "txtHMOtherAddressLine3"
        Me.txtHMOtherAddressLine3.PasswordChar = ""
        Me.txtHMOtherAddressLine3.ShortCutsEnabled = False
        Me.txtHMOtherAddressLine3.Size = New System.Drawing.Size(218, 20)
        Me.txtHMOtherAddressLine3.TabIndex = 14
        Me.txtHMOtherAddressLine3.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblHMLine4
        '
        Me.lblHMLine4.AutoSize = True
        Me.lblHMLine4.Location = New System.Drawing.Point(13, 89)
        Me.lblHMLine4.Name = "lblHMLine4"
        Me.lblHMLine4.Size = New System.Drawing.Size(39, 13)
        Me.lblHMLine4.TabIndex = 15
        Me.lblHMLine4.Text = "Line 4:"
        '
        'txtHMOtherAddressLine4
        '
        Me.txtHMOtherAddressLine4.AcceptsReturn = False
        Me.txtHMOtherAddressLine4.AutoCompleteCustomSource = Nothing
        Me.txtHMOtherAddressLine4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHMOtherAddressLine4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHMOtherAddressLine4.Location = New System.Drawing.Point(58, 86)
        Me.txtHMOtherAddressLine4.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHMOtherAddressLine4.Name = "txtHMOtherAddressLine4"
        Me.txtHMOtherAddressLine4.PasswordChar = ""
        Me.txtHMOtherAddressLine4.ShortCutsEnabled = False
        Me.txtHMOtherAddressLine4.Size = New System.Drawing.Size(218, 20)
        Me.txtHMOtherAddressLine4.TabIndex = 16
        Me.txtHMOtherAddressLine4.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'rHMOtherAddress
        '
        Me.rHMOtherAddress.AutoSize = True
        Me.rHMOtherAddress.Location = New System.Drawing.Point(12, 84)
        Me.rHMOtherAddress.Name = "rHMOtherAddress"
        Me.rHMOtherAddress.Size = New System.Drawing.Size(152, 17)
        Me.rHMOtherAddress.TabIndex = 1
        Me.rHMOtherAddress.Text = "Use the following address:"
        Me.rHMOtherAddress.UseVisualStyleBackColor = False
        '
        'rHMManagementCoAddress
        '
        Me.rHMManagementCoAddress.AutoSize = True
        Me.rHMManagementCoAddress.Checked = True
        Me.rHMManagementCoAddress.Location = New System.Drawing.Point(12, 12)
        Me.rHMManagementCoAddress.Name = "rHMManagementCoAddress"
        Me.rHMManagementCoAddress.Size = New System.Drawing.Size(249, 17)
        Me.rHMManagementCoAddress.TabIndex = 0
        Me.rHMManagementCoAddress.TabStop = True
        Me.rHMManagementCoAddress.Text = "Use Management Company Name and Address"
        Me.rHMManagementCoAddress.UseVisualStyleBackColor = False
        '
        'tabCredentialsHoaMailers
        '
        Me.tabCredentialsHoaMailers.Controls.Add(Me.txtHMAPI_Key)
        Me.tabCredentialsHoaMailers.Controls.Add(Me.Label31)
        Me.tabCredentialsHoaMailers.Name = "tabCredentialsHoaMailers"
        Me.tabCredentialsHoaMailers.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCredentialsHoaMailers.Size = New System.Drawing.Size(324, 256)
        Me.tabCredentialsHoaMailers.Text = "Credentials"
        '
        'txtHMAPI_Key
        '
        Me.txtHMAPI_Key.AcceptsReturn = False
        Me.txtHMAPI_Key.AutoCompleteCustomSource = Nothing
        Me.txtHMAPI_Key.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHMAPI_Key.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHMAPI_Key.Location = New System.Drawing.Point(69, 17)
        Me.txtHMAPI_Key.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHMAPI_Key.Name = "txtHMAPI_Key"
        Me.txtHMAPI_Key.PasswordChar = ""
        Me.txtHMAPI_Key.ShortCutsEnabled = False
        Me.txtHMAPI_Key.Size = New System.Drawing.Size(241, 20)
        Me.txtHMAPI_Key.TabIndex = 4
        Me.txtHMAPI_Key.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 26)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(52, 13)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "API_Key:"
        '
        'pbPrinterInfo
        '
        Me.pbPrinterInfo.Image = CType(resources.GetObject("pbPrinterInfo.Image"), System.Drawing.Image)
        Me.pbPrinterInfo.Location = New System.Drawing.Point(230, 26)
        Me.pbPrinterInfo.Name = "pbPrinterInfo"
        Me.pbPrinterInfo.Size = New System.Drawing.Size(16, 16)
        Me.pbPrinterInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbPrinterInfo.TabIndex = 16
        Me.pbPrinterInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbPrinterInfo, "Click here to get information about the selected provider.")
        Me.pbPrinterInfo.Visible = False
        '
        'pnlLetterStream
        '
        Me.pnlLetterStream.Controls.Add(Me.TabControl3)
        Me.pnlLetterStream.Location = New System.Drawing.Point(15, 46)
        Me.pnlLetterStream.Name = "pnlLetterStream"
        Me.pnlLetterStream.Size = New System.Drawing.Size(326, 281)
        Me.pnlLetterStream.TabIndex = 14
        Me.pnlLetterStream.Visible = False
        '
        'TabControl3
        '
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(0, 0)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedTabPage = Me.TabPage3
        Me.TabControl3.Size = New System.Drawing.Size(326, 281)
        Me.TabControl3.TabIndex = 13
        Me.TabControl3.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage3, Me.TabPage4})
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.txtLSAPI_ID)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.txtLSAPI_Key)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(324, 256)
        Me.TabPage3.Text = "Credentials"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "API_ID:"
        '
        'txtLSAPI_ID
        '
        Me.txtLSAPI_ID.AcceptsReturn = False
        Me.txtLSAPI_ID.AutoCompleteCustomSource = Nothing
        Me.txtLSAPI_ID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSAPI_ID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSAPI_ID.Location = New System.Drawing.Point(69, 10)
        Me.txtLSAPI_ID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSAPI_ID.Name = "txtLSAPI_ID"
        Me.txtLSAPI_ID.PasswordChar = ""
        Me.txtLSAPI_ID.ShortCutsEnabled = False
        Me.txtLSAPI_ID.Size = New System.Drawing.Size(241, 20)
        Me.txtLSAPI_ID.TabIndex = 2
        Me.txtLSAPI_ID.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 45)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "API_Key:"
        '
        'txtLSAPI_Key
        '
        Me.txtLSAPI_Key.AcceptsReturn = False
        Me.txtLSAPI_Key.AutoCompleteCustomSource = Nothing
        Me.txtLSAPI_Key.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSAPI_Key.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSAPI_Key.Location = New System.Drawing.Point(69, 36)
        Me.txtLSAPI_Key.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSAPI_Key.Name = "txtLSAPI_Key"
        Me.txtLSAPI_Key.PasswordChar = ""
        Me.txtLSAPI_Key.ShortCutsEnabled = False
        Me.txtLSAPI_Key.Size = New System.Drawing.Size(241, 20)
        Me.txtLSAPI_Key.TabIndex = 4
        Me.txtLSAPI_Key.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.rLSClientNameMgmtCoAddress)
        Me.TabPage4.Controls.Add(Me.rLSClientBillingAddress)
        Me.TabPage4.Controls.Add(Me.rLSClientOfficialAddress)
        Me.TabPage4.Controls.Add(Me.pnlLSOtherAddress)
        Me.TabPage4.Controls.Add(Me.rLSOtherAddress)
        Me.TabPage4.Controls.Add(Me.rLSManagementCoAddress)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(324, 256)
        Me.TabPage4.Text = "Return Address"
        '
        'rLSClientNameMgmtCoAddress
        '
        Me.rLSClientNameMgmtCoAddress.AutoSize = True
        Me.rLSClientNameMgmtCoAddress.Location = New System.Drawing.Point(12, 30)
        Me.rLSClientNameMgmtCoAddress.Name = "rLSClientNameMgmtCoAddress"
        Me.rLSClientNameMgmtCoAddress.Size = New System.Drawing.Size(299, 17)
        Me.rLSClientNameMgmtCoAddress.TabIndex = 5
        Me.rLSClientNameMgmtCoAddress.Text = "Use Client Name with c/o Management Company Address"
        Me.rLSClientNameMgmtCoAddress.UseVisualStyleBackColor = False
        '
        'rLSClientBillingAddress
        '
        Me.rLSClientBillingAddress.AutoSize = True
        Me.rLSClientBillingAddress.Location = New System.Drawing.Point(12, 66)
        Me.rLSClientBillingAddress.Name = "rLSClientBillingAddress"
        Me.rLSClientBillingAddress.Size = New System.Drawing.Size(144, 17)
        Me.rLSClientBillingAddress.TabIndex = 4
        Me.rLSClientBillingAddress.Text = "Use Client Billing Address"
        Me.rLSClientBillingAddress.UseVisualStyleBackColor = False
        '
        'rLSClientOfficialAddress
        '
        Me.rLSClientOfficialAddress.AutoSize = True
        Me.rLSClientOfficialAddress.Location = New System.Drawing.Point(12, 48)
        Me.rLSClientOfficialAddress.Name = "rLSClientOfficialAddress"
        Me.rLSClientOfficialAddress.Size = New System.Drawing.Size(151, 17)
        Me.rLSClientOfficialAddress.TabIndex = 3
        Me.rLSClientOfficialAddress.Text = "Use Client Official Address"
        Me.rLSClientOfficialAddress.UseVisualStyleBackColor = False
        '
        'pnlLSOtherAddress
        '
        Me.pnlLSOtherAddress.Controls.Add(Me.txtLSOtherZip)
        Me.pnlLSOtherAddress.Controls.Add(Me.Label27)
        Me.pnlLSOtherAddress.Controls.Add(Me.Label25)
        Me.pnlLSOtherAddress.Controls.Add(Me.txtLSOtherState)
        Me.pnlLSOtherAddress.Controls.Add(Me.txtLSOtherCity)
        Me.pnlLSOtherAddress.Controls.Add(Me.Label26)
        Me.pnlLSOtherAddress.Controls.Add(Me.Label17)
        Me.pnlLSOtherAddress.Controls.Add(Me.txtLSOtherName1)
        Me.pnlLSOtherAddress.Controls.Add(Me.Label18)
        Me.pnlLSOtherAddress.Controls.Add(Me.txtLSOtherName2)
        Me.pnlLSOtherAddress.Controls.Add(Me.Label19)
        Me.pnlLSOtherAddress.Controls.Add(Me.txtLSOtherAddr2)
        Me.pnlLSOtherAddress.Controls.Add(Me.txtLSOtherAddr1)
        Me.pnlLSOtherAddress.Controls.Add(Me.Label24)
        Me.pnlLSOtherAddress.Enabled = False
        Me.pnlLSOtherAddress.Location = New System.Drawing.Point(19, 102)
        Me.pnlLSOtherAddress.Name = "pnlLSOtherAddress"
        Me.pnlLSOtherAddress.Size = New System.Drawing.Size(293, 158)
        Me.pnlLSOtherAddress.TabIndex = 2
        '
        'txtLSOtherZip
        '
        Me.txtLSOtherZip.AcceptsReturn = False
        Me.txtLSOtherZip.AutoCompleteCustomSource = Nothing
        Me.txtLSOtherZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSOtherZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSOtherZip.Location = New System.Drawing.Point(196, 128)
        Me.txtLSOtherZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSOtherZip.Name = "txtLSOtherZip"
        Me.txtLSOtherZip.PasswordChar = ""
        Me.txtLSOtherZip.ShortCutsEnabled = False
        Me.txtLSOtherZip.Size = New System.Drawing.Size(80, 20)
        Me.txtLSOtherZip.TabIndex = 22
        Me.txtLSOtherZip.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(165, 131)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(25, 13)
        Me.Label27.TabIndex = 21
        Me.Label27.Text = "Zip:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(8, 107)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(30, 13)
        Me.Label25.TabIndex = 17
        Me.Label25.Text = "City:"
        '
        'txtLSOtherState
        '
        Me.txtLSOtherState.AcceptsReturn = False
        Me.txtLSOtherState.AutoCompleteCustomSource = Nothing
        Me.txtLSOtherState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSOtherState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSOtherState.Location = New System.Drawing.Point(58, 128)
        Me.txtLSOtherState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSOtherState.Name = "txtLSOtherState"
        Me.txtLSOtherState.PasswordChar = ""
        Me.txtLSOtherState.ShortCutsEnabled = False
        Me.txtLSOtherState.Size = New System.Drawing.Size(61, 20)
        Me.txtLSOtherState.TabIndex = 20
        Me.txtLSOtherState.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtLSOtherCity
        '
        Me.txtLSOtherCity.AcceptsReturn = False
        Me.txtLSOtherCity.AutoCompleteCustomSource = Nothing
        Me.txtLSOtherCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSOtherCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSOtherCity.Location = New System.Drawing.Point(58, 104)
        Me.txtLSOtherCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSOtherCity.Name = "txtLSOtherCity"
        Me.txtLSOtherCity.PasswordChar = ""
        Me.txtLSOtherCity.ShortCutsEnabled = False
        Me.txtLSOtherCity.Size = New System.Drawing.Size(218, 20)
        Me.txtLSOtherCity.TabIndex = 18
        Me.txtLSOtherCity.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 131)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(37, 13)
        Me.Label26.TabIndex = 19
        Me.Label26.Text = "State:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 13)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Name 1:"
        '
        'txtLSOtherName1
        '
        Me.txtLSOtherName1.AcceptsReturn = False
        Me.txtLSOtherName1.AutoCompleteCustomSource = Nothing
        Me.txtLSOtherName1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSOtherName1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSOtherName1.Location = New System.Drawing.Point(58, 8)
        Me.txtLSOtherName1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSOtherName1.Name = "txtLSOtherName1"
        Me.txtLSOtherName1.PasswordChar = ""
        Me.txtLSOtherName1.ShortCutsEnabled = False
        Me.txtLSOtherName1.Size = New System.Drawing.Size(218, 20)
        Me.txtLSOtherName1.TabIndex = 10
        Me.txtLSOtherName1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 35)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 13)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Name 2:"
        '
        'txtLSOtherName2
        '
        Me.txtLSOtherName2.AcceptsReturn = False
        Me.txtLSOtherName2.AutoCompleteCustomSource = Nothing
        Me.txtLSOtherName2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSOtherName2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSOtherName2.Location = New System.Drawing.Point(58, 32)
        Me.txtLSOtherName2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSOtherName2.Name = "txtLSOtherName2"
        Me.txtLSOtherName2.PasswordChar = ""
        Me.txtLSOtherName2.ShortCutsEnabled = False
        Me.txtLSOtherName2.Size = New System.Drawing.Size(218, 20)
        Me.txtLSOtherName2.TabIndex = 12
        Me.txtLSOtherName2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 13)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Addr1:"
        '
        'txtLSOtherAddr2
        '
        Me.txtLSOtherAddr2.AcceptsReturn = False
        Me.txtLSOtherAddr2.AutoCompleteCustomSource = Nothing
        Me.txtLSOtherAddr2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSOtherAddr2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSOtherAddr2.Location = New System.Drawing.Point(58, 80)
        Me.txtLSOtherAddr2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSOtherAddr2.Name = "txtLSOtherAddr2"
        Me.txtLSOtherAddr2.PasswordChar = ""
        Me.txtLSOtherAddr2.ShortCutsEnabled = False
        Me.txtLSOtherAddr2.Size = New System.Drawing.Size(218, 20)
        Me.txtLSOtherAddr2.TabIndex = 16
        Me.txtLSOtherAddr2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtLSOtherAddr1
        '
        Me.txtLSOtherAddr1.AcceptsReturn = False
        Me.txtLSOtherAddr1.AutoCompleteCustomSource = Nothing
        Me.txtLSOtherAddr1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLSOtherAddr1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLSOtherAddr1.Location = New System.Drawing.Point(58, 56)
        Me.txtLSOtherAddr1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLSOtherAddr1.Name = "txtLSOtherAddr1"
        Me.txtLSOtherAddr1.PasswordChar = ""
        Me.txtLSOtherAddr1.ShortCutsEnabled = False
        Me.txtLSOtherAddr1.Size = New System.Drawing.Size(218, 20)
        Me.txtLSOtherAddr1.TabIndex = 14
        Me.txtLSOtherAddr1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 83)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "Addr2:"
        '
        'rLSOtherAddress
        '
        Me.rLSOtherAddress.AutoSize = True
        Me.rLSOtherAddress.Location = New System.Drawing.Point(12, 84)
        Me.rLSOtherAddress.Name = "rLSOtherAddress"
        Me.rLSOtherAddress.Size = New System.Drawing.Size(152, 17)
        Me.rLSOtherAddress.TabIndex = 1
        Me.rLSOtherAddress.Text = "Use the following address:"
        Me.rLSOtherAddress.UseVisualStyleBackColor = False
        '
        'rLSManagementCoAddress
        '
        Me.rLSManagementCoAddress.AutoSize = True
        Me.rLSManagementCoAddress.Checked = True
        Me.rLSManagementCoAddress.Location = New System.Drawing.Point(12, 12)
        Me.rLSManagementCoAddress.Name = "rLSManagementCoAddress"
        Me.rLSManagementCoAddress.Size = New System.Drawing.Size(249, 17)
        Me.rLSManagementCoAddress.TabIndex = 0
        Me.rLSManagementCoAddress.TabStop = True
        Me.rLSManagementCoAddress.Text = "Use Management Company Name and Address"
        Me.rLSManagementCoAddress.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Provider:"
        '
        'cboProviders
        '
        Me.cboProviders.AutoCompleteCustomSource = resources.GetObject("cboProviders.AutoCompleteCustomSource")
        Me.cboProviders.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboProviders.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboProviders.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboProviders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProviders.DropDownWidth = 0
        Me.cboProviders.DroppedDown = False
        Me.cboProviders.FormattingEnabled = False
        Me.cboProviders.Location = New System.Drawing.Point(71, 23)
        Me.cboProviders.MaxDropDownItems = 7
        Me.cboProviders.Name = "cboProviders"
        Me.cboProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboProviders.Size = New System.Drawing.Size(152, 20)
        Me.cboProviders.Sorted = False
        Me.cboProviders.TabIndex = 2
        '
        'pnlSouthData
        '
        Me.pnlSouthData.Controls.Add(Me.TabControl2)
        Me.pnlSouthData.Location = New System.Drawing.Point(15, 46)
        Me.pnlSouthData.Name = "pnlSouthData"
        Me.pnlSouthData.Size = New System.Drawing.Size(326, 281)
        Me.pnlSouthData.TabIndex = 5
        Me.pnlSouthData.Visible = False
        '
        'TabControl2
        '
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedTabPage = Me.TabPage1
        Me.TabControl2.Size = New System.Drawing.Size(326, 281)
        Me.TabControl2.TabIndex = 13
        Me.TabControl2.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage1, Me.TabPage2})
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.txtSDUserID)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txtSDPassword)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(324, 256)
        Me.TabPage1.Text = "Credentials"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "UserID:"
        '
        'txtSDUserID
        '
        Me.txtSDUserID.AcceptsReturn = False
        Me.txtSDUserID.AutoCompleteCustomSource = Nothing
        Me.txtSDUserID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSDUserID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSDUserID.Location = New System.Drawing.Point(69, 10)
        Me.txtSDUserID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSDUserID.Name = "txtSDUserID"
        Me.txtSDUserID.PasswordChar = ""
        Me.txtSDUserID.ShortCutsEnabled = False
        Me.txtSDUserID.Size = New System.Drawing.Size(125, 20)
        Me.txtSDUserID.TabIndex = 2
        Me.txtSDUserID.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 45)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 13)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Password"
        '
        'txtSDPassword
        '
        Me.txtSDPassword.AcceptsReturn = False
        Me.txtSDPassword.AutoCompleteCustomSource = Nothing
        Me.txtSDPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSDPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSDPassword.Location = New System.Drawing.Point(69, 36)
        Me.txtSDPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSDPassword.Name = "txtSDPassword"
        Me.txtSDPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSDPassword.Properties.UseSystemPasswordChar = True
        Me.txtSDPassword.ShortCutsEnabled = False
        Me.txtSDPassword.Size = New System.Drawing.Size(125, 20)
        Me.txtSDPassword.TabIndex = 4
        Me.txtSDPassword.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.rSDClientNameMgmtCoAddress)
        Me.TabPage2.Controls.Add(Me.rSDClientBillingAddress)
        Me.TabPage2.Controls.Add(Me.rSDClientOfficialAddress)
        Me.TabPage2.Controls.Add(Me.pnlSDOtherAddress)
        Me.TabPage2.Controls.Add(Me.rSDOtherAddress)
        Me.TabPage2.Controls.Add(Me.rSDManagementCoAddress)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(324, 256)
        Me.TabPage2.Text = "Return Address"
        '
        'rSDClientNameMgmtCoAddress
        '
        Me.rSDClientNameMgmtCoAddress.AutoSize = True
        Me.rSDClientNameMgmtCoAddress.Location = New System.Drawing.Point(12, 37)
        Me.rSDClientNameMgmtCoAddress.Name = "rSDClientNameMgmtCoAddress"
        Me.rSDClientNameMgmtCoAddress.Size = New System.Drawing.Size(299, 17)
        Me.rSDClientNameMgmtCoAddress.TabIndex = 5
        Me.rSDClientNameMgmtCoAddress.Text = "Use Client Name with c/o Management Company Address"
        Me.rSDClientNameMgmtCoAddress.UseVisualStyleBackColor = False
        '
        'rSDClientBillingAddress
        '
        Me.rSDClientBillingAddress.AutoSize = True
        Me.rSDClientBillingAddress.Location = New System.Drawing.Point(12, 87)
        Me.rSDClientBillingAddress.Name = "rSDClientBillingAddress"
        Me.rSDClientBillingAddress.Size = New System.Drawing.Size(144, 17)
        Me.rSDClientBillingAddress.TabIndex = 4
        Me.rSDClientBillingAddress.Text = "Use Client Billing Address"
        Me.rSDClientBillingAddress.UseVisualStyleBackColor = False
        '
        'rSDClientOfficialAddress
        '
        Me.rSDClientOfficialAddress.AutoSize = True
        Me.rSDClientOfficialAddress.Location = New System.Drawing.Point(12, 62)
        Me.rSDClientOfficialAddress.Name = "rSDClientOfficialAddress"
        Me.rSDClientOfficialAddress.Size = New System.Drawing.Size(151, 17)
        Me.rSDClientOfficialAddress.TabIndex = 3
        Me.rSDClientOfficialAddress.Text = "Use Client Official Address"
        Me.rSDClientOfficialAddress.UseVisualStyleBackColor = False
        '
        'pnlSDOtherAddress
        '
        Me.pnlSDOtherAddress.Controls.Add(Me.Label20)
        Me.pnlSDOtherAddress.Controls.Add(Me.txtSDOtherAddressLine1)
        Me.pnlSDOtherAddress.Controls.Add(Me.Label21)
        Me.pnlSDOtherAddress.Controls.Add(Me.txtSDOtherAddressLine2)
        Me.pnlSDOtherAddress.Controls.Add(Me.Label22)
        Me.pnlSDOtherAddress.Controls.Add(Me.txtSDOtherAddressLine4)
        Me.pnlSDOtherAddress.Controls.Add(Me.txtSDOtherAddressLine3)
        Me.pnlSDOtherAddress.Controls.Add(Me.Label23)
        Me.pnlSDOtherAddress.Enabled = False
        Me.pnlSDOtherAddress.Location = New System.Drawing.Point(19, 123)
        Me.pnlSDOtherAddress.Name = "pnlSDOtherAddress"
        Me.pnlSDOtherAddress.Size = New System.Drawing.Size(293, 119)
        Me.pnlSDOtherAddress.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(13, 11)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 13)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = "Line 1:"
        '
        'txtSDOtherAddressLine1
        '
        Me.txtSDOtherAddressLine1.AcceptsReturn = False
        Me.txtSDOtherAddressLine1.AutoCompleteCustomSource = Nothing
        Me.txtSDOtherAddressLine1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSDOtherAddressLine1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSDOtherAddressLine1.Location = New System.Drawing.Point(58, 8)
        Me.txtSDOtherAddressLine1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSDOtherAddressLine1.Name = "txtSDOtherAddressLine1"
        Me.txtSDOtherAddressLine1.PasswordChar = ""
        Me.txtSDOtherAddressLine1.ShortCutsEnabled = False
        Me.txtSDOtherAddressLine1.Size = New System.Drawing.Size(218, 20)
        Me.txtSDOtherAddressLine1.TabIndex = 10
        Me.txtSDOtherAddressLine1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(13, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 13)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Line 2:"
        '
        'txtSDOtherAddressLine2
        '
        Me.txtSDOtherAddressLine2.AcceptsReturn = False
        Me.txtSDOtherAddressLine2.AutoCompleteCustomSource = Nothing
        Me.txtSDOtherAddressLine2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSDOtherAddressLine2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSDOtherAddressLine2.Location = New System.Drawing.Point(58, 34)
        Me.txtSDOtherAddressLine2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSDOtherAddressLine2.Name = "txtSDOtherAddressLine2"
        Me.txtSDOtherAddressLine2.PasswordChar = ""
        Me.txtSDOtherAddressLine2.ShortCutsEnabled = False
        Me.txtSDOtherAddressLine2.Size = New System.Drawing.Size(218, 20)
        Me.txtSDOtherAddressLine2.TabIndex = 12
        Me.txtSDOtherAddressLine2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(13, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 13)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "Line 3:"
        '
        'txtSDOtherAddressLine4
        '
        Me.txtSDOtherAddressLine4.AcceptsReturn = False
        Me.txtSDOtherAddressLine4.AutoCompleteCustomSource = Nothing
        Me.txtSDOtherAddressLine4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSDOtherAddressLine4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSDOtherAddressLine4.Location = New System.Drawing.Point(58, 86)
        Me.txtSDOtherAddressLine4.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSDOtherAddressLine4.Name = "txtSDOtherAddressLine4"
        Me.txtSDOtherAddressLine4.PasswordChar = ""
        Me.txtSDOtherAddressLine4.ShortCutsEnabled = False
        Me.txtSDOtherAddressLine4.Size = New System.Drawing.Size(218, 20)
        Me.txtSDOtherAddressLine4.TabIndex = 16
        Me.txtSDOtherAddressLine4.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtSDOtherAddressLine3
        '
        Me.txtSDOtherAddressLine3.AcceptsReturn = False
        Me.txtSDOtherAddressLine3.AutoCompleteCustomSource = Nothing
        Me.txtSDOtherAddressLine3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSDOtherAddressLine3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSDOtherAddressLine3.Location = New System.Drawing.Point(58, 60)
        Me.txtSDOtherAddressLine3.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSDOtherAddressLine3.Name = "txtSDOtherAddressLine3"
        Me.txtSDOtherAddressLine3.PasswordChar = ""
        Me.txtSDOtherAddressLine3.ShortCutsEnabled = False
        Me.txtSDOtherAddressLine3.Size = New System.Drawing.Size(218, 20)
        Me.txtSDOtherAddressLine3.TabIndex = 14
        Me.txtSDOtherAddressLine3.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(13, 89)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 13)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Line 4:"
        '
        'rSDOtherAddress
        '
        Me.rSDOtherAddress.AutoSize = True
        Me.rSDOtherAddress.Location = New System.Drawing.Point(12, 112)
        Me.rSDOtherAddress.Name = "rSDOtherAddress"
        Me.rSDOtherAddress.Size = New System.Drawing.Size(152, 17)
        Me.rSDOtherAddress.TabIndex = 1
        Me.rSDOtherAddress.Text = "Use the following address:"
        Me.rSDOtherAddress.UseVisualStyleBackColor = False
        '
        'rSDManagementCoAddress
        '
        Me.rSDManagementCoAddress.AutoSize = True
        Me.rSDManagementCoAddress.Checked = True
        Me.rSDManagementCoAddress.Location = New System.Drawing.Point(12, 12)
        Me.rSDManagementCoAddress.Name = "rSDManagementCoAddress"
        Me.rSDManagementCoAddress.Size = New System.Drawing.Size(249, 17)
        Me.rSDManagementCoAddress.TabIndex = 0
        Me.rSDManagementCoAddress.TabStop = True
        Me.rSDManagementCoAddress.Text = "Use Management Company Name and Address"
        Me.rSDManagementCoAddress.UseVisualStyleBackColor = False
        '
        'pnlOptimalOutsource
        '
        Me.pnlOptimalOutsource.Controls.Add(Me.TabControl4)
        Me.pnlOptimalOutsource.Location = New System.Drawing.Point(15, 46)
        Me.pnlOptimalOutsource.Name = "pnlOptimalOutsource"
        Me.pnlOptimalOutsource.Size = New System.Drawing.Size(326, 281)
        Me.pnlOptimalOutsource.TabIndex = 15
        Me.pnlOptimalOutsource.Visible = False
        '
        'TabControl4
        '
        Me.TabControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl4.Location = New System.Drawing.Point(0, 0)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedTabPage = Me.TabPage5
        Me.TabControl4.Size = New System.Drawing.Size(326, 281)
        Me.TabControl4.TabIndex = 13
        Me.TabControl4.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPage5, Me.TabPage6})
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label28)
        Me.TabPage5.Controls.Add(Me.txtOOUsername)
        Me.TabPage5.Controls.Add(Me.Label29)
        Me.TabPage5.Controls.Add(Me.txtOOPassword)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(324, 256)
        Me.TabPage5.Text = "Credentials"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(59, 13)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Username:"
        '
        'txtOOUsername
        '
        Me.txtOOUsername.AcceptsReturn = False
        Me.txtOOUsername.AutoCompleteCustomSource = Nothing
        Me.txtOOUsername.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOOUsername.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOOUsername.Location = New System.Drawing.Point(69, 10)
        Me.txtOOUsername.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOOUsername.Name = "txtOOUsername"
        Me.txtOOUsername.PasswordChar = ""
        Me.txtOOUsername.ShortCutsEnabled = False
        Me.txtOOUsername.Size = New System.Drawing.Size(241, 20)
        Me.txtOOUsername.TabIndex = 2
        Me.txtOOUsername.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(12, 45)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 13)
        Me.Label29.TabIndex = 3
        Me.Label29.Text = "Password:"
        '
        'txtOOPassword
        '
        Me.txtOOPassword.AcceptsReturn = False
        Me.txtOOPassword.AutoCompleteCustomSource = Nothing
        Me.txtOOPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOOPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOOPassword.Location = New System.Drawing.Point(69, 36)
        Me.txtOOPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOOPassword.Name = "txtOOPassword"
        Me.txtOOPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOOPassword.Properties.UseSystemPasswordChar = True
        Me.txtOOPassword.ShortCutsEnabled = False
        Me.txtOOPassword.Size = New System.Drawing.Size(241, 20)
        Me.txtOOPassword.TabIndex = 4
        Me.txtOOPassword.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.rOOClientNameMgmtCoAddress)
        Me.TabPage6.Controls.Add(Me.rOOClientBillingAddress)
        Me.TabPage6.Controls.Add(Me.rOOClientOfficialAddress)
        Me.TabPage6.Controls.Add(Me.pnlOOOtherAddress)
        Me.TabPage6.Controls.Add(Me.rOOOtherAddress)
        Me.TabPage6.Controls.Add(Me.rOOManagementCoAddress)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(324, 256)
        Me.TabPage6.Text = "Return Address"
        '
        'rOOClientNameMgmtCoAddress
        '
        Me.rOOClientNameMgmtCoAddress.AutoSize = True
        Me.rOOClientNameMgmtCoAddress.Location = New System.Drawing.Point(12, 37)
        Me.rOOClientNameMgmtCoAddress.Name = "rOOClientNameMgmtCoAddress"
        Me.rOOClientNameMgmtCoAddress.Size = New System.Drawing.Size(299, 17)
        Me.rOOClientNameMgmtCoAddress.TabIndex = 5
        Me.rOOClientNameMgmtCoAddress.Text = "Use Client Name with c/o Management Company Address"
        Me.rOOClientNameMgmtCoAddress.UseVisualStyleBackColor = False
        '
        'rOOClientBillingAddress
        '
        Me.rOOClientBillingAddress.AutoSize = True
        Me.rOOClientBillingAddress.Location = New System.Drawing.Point(12, 87)
        Me.rOOClientBillingAddress.Name = "rOOClientBillingAddress"
        Me.rOOClientBillingAddress.Size = New System.Drawing.Size(144, 17)
        Me.rOOClientBillingAddress.TabIndex = 4
        Me.rOOClientBillingAddress.Text = "Use Client Billing Address"
        Me.rOOClientBillingAddress.UseVisualStyleBackColor = False
        '
        'rOOClientOfficialAddress
        '
        Me.rOOClientOfficialAddress.AutoSize = True
        Me.rOOClientOfficialAddress.Location = New System.Drawing.Point(12, 62)
        Me.rOOClientOfficialAddress.Name = "rOOClientOfficialAddress"
        Me.rOOClientOfficialAddress.Size = New System.Drawing.Size(151, 17)
        Me.rOOClientOfficialAddress.TabIndex = 3
        Me.rOOClientOfficialAddress.Text = "Use Client Official Address"
        Me.rOOClientOfficialAddress.UseVisualStyleBackColor = False
        '
        'pnlOOOtherAddress
        '
        Me.pnlOOOtherAddress.Controls.Add(Me.Label33)
        Me.pnlOOOtherAddress.Controls.Add(Me.txtOOOtherAddressLine1)
        Me.pnlOOOtherAddress.Controls.Add(Me.Label34)
        Me.pnlOOOtherAddress.Controls.Add(Me.txtOOOtherAddressLine2)
        Me.pnlOOOtherAddress.Controls.Add(Me.Label35)
        Me.pnlOOOtherAddress.Controls.Add(Me.txtOOOtherAddressLine4)
        Me.pnlOOOtherAddress.Controls.Add(Me.txtOOOtherAddressLine3)
        Me.pnlOOOtherAddress.Controls.Add(Me.Label36)
        Me.pnlOOOtherAddress.Enabled = False
        Me.pnlOOOtherAddress.Location = New System.Drawing.Point(19, 123)
        Me.pnlOOOtherAddress.Name = "pnlOOOtherAddress"
        Me.pnlOOOtherAddress.Size = New System.Drawing.Size(293, 119)
        Me.pnlOOOtherAddress.TabIndex = 2
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(8, 11)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(39, 13)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "Line 1:"
        '
        'txtOOOtherAddressLine1
        '
        Me.txtOOOtherAddressLine1.AcceptsReturn = False
        Me.txtOOOtherAddressLine1.AutoCompleteCustomSource = Nothing
        Me.txtOOOtherAddressLine1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOOOtherAddressLine1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOOOtherAddressLine1.Location = New System.Drawing.Point(58, 8)
        Me.txtOOOtherAddressLine1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOOOtherAddressLine1.Name = "txtOOOtherAddressLine1"
        Me.txtOOOtherAddressLine1.PasswordChar = ""
        Me.txtOOOtherAddressLine1.ShortCutsEnabled = False
        Me.txtOOOtherAddressLine1.Size = New System.Drawing.Size(218, 20)
        Me.txtOOOtherAddressLine1.TabIndex = 10
        Me.txtOOOtherAddressLine1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(8, 37)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(39, 13)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "Line 2:"
        '
        'txtOOOtherAddressLine2
        '
        Me.txtOOOtherAddressLine2.AcceptsReturn = False
        Me.txtOOOtherAddressLine2.AutoCompleteCustomSource = Nothing
        Me.txtOOOtherAddressLine2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOOOtherAddressLine2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOOOtherAddressLine2.Location = New System.Drawing.Point(58, 34)
        Me.txtOOOtherAddressLine2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOOOtherAddressLine2.Name = "txtOOOtherAddressLine2"
        Me.txtOOOtherAddressLine2.PasswordChar = ""
        Me.txtOOOtherAddressLine2.ShortCutsEnabled = False
        Me.txtOOOtherAddressLine2.Size = New System.Drawing.Size(218, 20)
        Me.txtOOOtherAddressLine2.TabIndex = 12
        Me.txtOOOtherAddressLine2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(8, 63)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(39, 13)
        Me.Label35.TabIndex = 13
        Me.Label35.Text = "Line 3:"
        '
        'txtOOOtherAddressLine4
        '
        Me.txtOOOtherAddressLine4.AcceptsReturn = False
        Me.txtOOOtherAddressLine4.AutoCompleteCustomSource = Nothing
        Me.txtOOOtherAddressLine4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOOOtherAddressLine4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOOOtherAddressLine4.Location = New System.Drawing.Point(58, 86)
        Me.txtOOOtherAddressLine4.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOOOtherAddressLine4.Name = "txtOOOtherAddressLine4"
        Me.txtOOOtherAddressLine4.PasswordChar = ""
        Me.txtOOOtherAddressLine4.ShortCutsEnabled = False
        Me.txtOOOtherAddressLine4.Size = New System.Drawing.Size(218, 20)
        Me.txtOOOtherAddressLine4.TabIndex = 16
        Me.txtOOOtherAddressLine4.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtOOOtherAddressLine3
        '
        Me.txtOOOtherAddressLine3.AcceptsReturn = False
        Me.txtOOOtherAddressLine3.AutoCompleteCustomSource = Nothing
        Me.txtOOOtherAddressLine3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOOOtherAddressLine3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOOOtherAddressLine3.Location = New System.Drawing.Point(58, 60)
        Me.txtOOOtherAddressLine3.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOOOtherAddressLine3.Name = "txtOOOtherAddressLine3"
        Me.txtOOOtherAddressLine3.PasswordChar = ""
        Me.txtOOOtherAddressLine3.ShortCutsEnabled = False
        Me.txtOOOtherAddressLine3.Size = New System.Drawing.Size(218, 20)
        Me.txtOOOtherAddressLine3.TabIndex = 14
        Me.txtOOOtherAddressLine3.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(8, 89)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(39, 13)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "Line 4:"
        '
        'rOOOtherAddress
        '
        Me.rOOOtherAddress.AutoSize = True
        Me.rOOOtherAddress.Location = New System.Drawing.Point(12, 112)
        Me.rOOOtherAddress.Name = "rOOOtherAddress"
        Me.rOOOtherAddress.Size = New System.Drawing.Size(152, 17)
        Me.rOOOtherAddress.TabIndex = 1
        Me.rOOOtherAddress.Text = "Use the following address:"
        Me.rOOOtherAddress.UseVisualStyleBackColor = False
        '
        'rOOManagementCoAddress
        '
        Me.rOOManagementCoAddress.AutoSize = True
        Me.rOOManagementCoAddress.Checked = True
        Me.rOOManagementCoAddress.Location = New System.Drawing.Point(12, 12)
        Me.rOOManagementCoAddress.Name = "rOOManagementCoAddress"
        Me.rOOManagementCoAddress.Size = New System.Drawing.Size(249, 17)
        Me.rOOManagementCoAddress.TabIndex = 0
        Me.rOOManagementCoAddress.TabStop = True
        Me.rOOManagementCoAddress.Text = "Use Management Company Name and Address"
        Me.rOOManagementCoAddress.UseVisualStyleBackColor = False
        '
        'pnlPagePerPage
        '
        Me.pnlPagePerPage.Controls.Add(Me.TabControlPagePerPage)
        Me.pnlPagePerPage.Location = New System.Drawing.Point(15, 46)
        Me.pnlPagePerPage.Name = "pnlPagePerPage"
        Me.pnlPagePerPage.Size = New System.Drawing.Size(326, 281)
        Me.pnlPagePerPage.TabIndex = 3
        Me.pnlPagePerPage.Visible = False
        '
        'TabControlPagePerPage
        '
        Me.TabControlPagePerPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPagePerPage.Location = New System.Drawing.Point(0, 0)
        Me.TabControlPagePerPage.Name = "TabControlPagePerPage"
        Me.TabControlPagePerPage.SelectedTabPage = Me.tpPPCredentials
        Me.TabControlPagePerPage.Size = New System.Drawing.Size(326, 281)
        Me.TabControlPagePerPage.TabIndex = 13
        Me.TabControlPagePerPage.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpPPCredentials, Me.tpReturnAdressPagePerPage})
        '
        'tpPPCredentials
        '
        Me.tpPPCredentials.Controls.Add(Me.lblPPApiKey)
        Me.tpPPCredentials.Controls.Add(Me.txtPPApiKey)
        Me.tpPPCredentials.Controls.Add(Me.lblPPName)
        Me.tpPPCredentials.Controls.Add(Me.txtPPName)
        Me.tpPPCredentials.Controls.Add(Me.lblPPEmail)
        Me.tpPPCredentials.Controls.Add(Me.txtPPEmail)
        Me.tpPPCredentials.Name = "tpPPCredentials"
        Me.tpPPCredentials.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPPCredentials.Size = New System.Drawing.Size(324, 256)
        Me.tpPPCredentials.Text = "Credentials"
        '
        'lblPPApiKey
        '
        Me.lblPPApiKey.AutoSize = True
        Me.lblPPApiKey.Location = New System.Drawing.Point(12, 19)
        Me.lblPPApiKey.Name = "lblPPApiKey"
        Me.lblPPApiKey.Size = New System.Drawing.Size(77, 13)
        Me.lblPPApiKey.TabIndex = 1
        Me.lblPPApiKey.Text = "Client Api Key:"
        '
        'txtPPApiKey
        '
        Me.txtPPApiKey.AcceptsReturn = False
        Me.txtPPApiKey.AutoCompleteCustomSource = Nothing
        Me.txtPPApiKey.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPApiKey.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPApiKey.Location = New System.Drawing.Point(89, 10)
        Me.txtPPApiKey.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPApiKey.Name = "txtPPApiKey"
        Me.txtPPApiKey.PasswordChar = ""
        Me.txtPPApiKey.ShortCutsEnabled = False
        Me.txtPPApiKey.Size = New System.Drawing.Size(125, 20)
        Me.txtPPApiKey.TabIndex = 2
        Me.txtPPApiKey.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPName
        '
        Me.lblPPName.AutoSize = True
        Me.lblPPName.Location = New System.Drawing.Point(12, 36)
        Me.lblPPName.Name = "lblPPName"
        Me.lblPPName.Size = New System.Drawing.Size(38, 13)
        Me.lblPPName.TabIndex = 1
        Me.lblPPName.Text = "Name:"
        '
        'txtPPName
        '
        Me.txtPPName.AcceptsReturn = False
        Me.txtPPName.AutoCompleteCustomSource = Nothing
        Me.txtPPName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPName.Location = New System.Drawing.Point(89, 30)
        Me.txtPPName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPName.Name = "txtPPName"
        Me.txtPPName.PasswordChar = ""
        Me.txtPPName.ShortCutsEnabled = False
        Me.txtPPName.Size = New System.Drawing.Size(125, 20)
        Me.txtPPName.TabIndex = 2
        Me.txtPPName.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPEmail
        '
        Me.lblPPEmail.AutoSize = True
        Me.lblPPEmail.Location = New System.Drawing.Point(12, 56)
        Me.lblPPEmail.Name = "lblPPEmail"
        Me.lblPPEmail.Size = New System.Drawing.Size(35, 13)
        Me.lblPPEmail.TabIndex = 1
        Me.lblPPEmail.Text = "Email:"
        '
        'txtPPEmail
        '
        Me.txtPPEmail.AcceptsReturn = False
        Me.txtPPEmail.AutoCompleteCustomSource = Nothing
        Me.txtPPEmail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPEmail.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPEmail.Location = New System.Drawing.Point(89, 50)
        Me.txtPPEmail.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPEmail.Name = "txtPPEmail"
        Me.txtPPEmail.PasswordChar = ""
        Me.txtPPEmail.ShortCutsEnabled = False
        Me.txtPPEmail.Size = New System.Drawing.Size(125, 20)
        Me.txtPPEmail.TabIndex = 2
        Me.txtPPEmail.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'tpReturnAdressPagePerPage
        '
        Me.tpReturnAdressPagePerPage.Controls.Add(Me.rPPClientNameMgmtCoAddress)
        Me.tpReturnAdressPagePerPage.Controls.Add(Me.rPPClientBillingAddress)
        Me.tpReturnAdressPagePerPage.Controls.Add(Me.rPPClientOfficialAddress)
        Me.tpReturnAdressPagePerPage.Controls.Add(Me.pnlPPOtherAddress)
        Me.tpReturnAdressPagePerPage.Controls.Add(Me.rPPOtherAddress)
        Me.tpReturnAdressPagePerPage.Controls.Add(Me.rPPManagementCoAddress)
        Me.tpReturnAdressPagePerPage.Name = "tpReturnAdressPagePerPage"
        Me.tpReturnAdressPagePerPage.Padding = New System.Windows.Forms.Padding(3)
        Me.tpReturnAdressPagePerPage.Size = New System.Drawing.Size(324, 256)
        Me.tpReturnAdressPagePerPage.Text = "Return Address"
        '
        'rPPClientNameMgmtCoAddress
        '
        Me.rPPClientNameMgmtCoAddress.AutoSize = True
        Me.rPPClientNameMgmtCoAddress.Location = New System.Drawing.Point(12, 30)
        Me.rPPClientNameMgmtCoAddress.Name = "rPPClientNameMgmtCoAddress"
        Me.rPPClientNameMgmtCoAddress.Size = New System.Drawing.Size(299, 17)
        Me.rPPClientNameMgmtCoAddress.TabIndex = 5
        Me.rPPClientNameMgmtCoAddress.Text = "Use Client Name with c/o Management Company Address"
        Me.rPPClientNameMgmtCoAddress.UseVisualStyleBackColor = False
        '
        'rPPClientBillingAddress
        '
        Me.rPPClientBillingAddress.AutoSize = True
        Me.rPPClientBillingAddress.Location = New System.Drawing.Point(12, 66)
        Me.rPPClientBillingAddress.Name = "rPPClientBillingAddress"
        Me.rPPClientBillingAddress.Size = New System.Drawing.Size(144, 17)
        Me.rPPClientBillingAddress.TabIndex = 4
        Me.rPPClientBillingAddress.Text = "Use Client Billing Address"
        Me.rPPClientBillingAddress.UseVisualStyleBackColor = False
        '
        'rPPClientOfficialAddress
        '
        Me.rPPClientOfficialAddress.AutoSize = True
        Me.rPPClientOfficialAddress.Location = New System.Drawing.Point(12, 48)
        Me.rPPClientOfficialAddress.Name = "rPPClientOfficialAddress"
        Me.rPPClientOfficialAddress.Size = New System.Drawing.Size(151, 17)
        Me.rPPClientOfficialAddress.TabIndex = 3
        Me.rPPClientOfficialAddress.Text = "Use Client Official Address"
        Me.rPPClientOfficialAddress.UseVisualStyleBackColor = False
        '
        'pnlPPOtherAddress
        '
        Me.pnlPPOtherAddress.Controls.Add(Me.lblPPLine1)
        Me.pnlPPOtherAddress.Controls.Add(Me.txtPPOtherAddressLine1)
        Me.pnlPPOtherAddress.Controls.Add(Me.lblPPLine2)
        Me.pnlPPOtherAddress.Controls.Add(Me.txtPPOtherAddressLine2)
        Me.pnlPPOtherAddress.Controls.Add(Me.lblPPLine3)
        Me.pnlPPOtherAddress.Controls.Add(Me.txtPPOtherAddressLine3)
        Me.pnlPPOtherAddress.Controls.Add(Me.lblPPLine4)
        Me.pnlPPOtherAddress.Controls.Add(Me.txtPPOtherAddressLine4)
        Me.pnlPPOtherAddress.Enabled = False
        Me.pnlPPOtherAddress.Location = New System.Drawing.Point(19, 102)
        Me.pnlPPOtherAddress.Name = "pnlPPOtherAddress"
        Me.pnlPPOtherAddress.Size = New System.Drawing.Size(293, 158)
        Me.pnlPPOtherAddress.TabIndex = 2
        '
        'lblPPLine1
        '
        Me.lblPPLine1.AutoSize = True
        Me.lblPPLine1.Location = New System.Drawing.Point(13, 11)
        Me.lblPPLine1.Name = "lblPPLine1"
        Me.lblPPLine1.Size = New System.Drawing.Size(39, 13)
        Me.lblPPLine1.TabIndex = 9
        Me.lblPPLine1.Text = "Line 1:"
        '
        'txtPPOtherAddressLine1
        '
        Me.txtPPOtherAddressLine1.AcceptsReturn = False
        Me.txtPPOtherAddressLine1.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherAddressLine1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherAddressLine1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherAddressLine1.Location = New System.Drawing.Point(58, 8)
        Me.txtPPOtherAddressLine1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherAddressLine1.Name = "txtPPOtherAddressLine1"
        Me.txtPPOtherAddressLine1.PasswordChar = ""
        Me.txtPPOtherAddressLine1.ShortCutsEnabled = False
        Me.txtPPOtherAddressLine1.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherAddressLine1.TabIndex = 10
        Me.txtPPOtherAddressLine1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPLine2
        '
        Me.lblPPLine2.AutoSize = True
        Me.lblPPLine2.Location = New System.Drawing.Point(13, 37)
        Me.lblPPLine2.Name = "lblPPLine2"
        Me.lblPPLine2.Size = New System.Drawing.Size(39, 13)
        Me.lblPPLine2.TabIndex = 11
        Me.lblPPLine2.Text = "Line 2:"
        '
        'txtPPOtherAddressLine2
        '
        Me.txtPPOtherAddressLine2.AcceptsReturn = False
        Me.txtPPOtherAddressLine2.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherAddressLine2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherAddressLine2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherAddressLine2.Location = New System.Drawing.Point(58, 34)
        Me.txtPPOtherAddressLine2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherAddressLine2.Name = "txtPPOtherAddressLine2"
        Me.txtPPOtherAddressLine2.PasswordChar = ""
        Me.txtPPOtherAddressLine2.ShortCutsEnabled = False
        Me.txtPPOtherAddressLine2.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherAddressLine2.TabIndex = 12
        Me.txtPPOtherAddressLine2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPLine3
        '
        Me.lblPPLine3.AutoSize = True
        Me.lblPPLine3.Location = New System.Drawing.Point(13, 63)
        Me.lblPPLine3.Name = "lblPPLine3"
        Me.lblPPLine3.Size = New System.Drawing.Size(39, 13)
        Me.lblPPLine3.TabIndex = 13
        Me.lblPPLine3.Text = "Line 3:"
        '
        'txtPPOtherAddressLine3
        '
        Me.txtPPOtherAddressLine3.AcceptsReturn = False
        Me.txtPPOtherAddressLine3.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherAddressLine3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherAddressLine3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherAddressLine3.Location = New System.Drawing.Point(58, 60)
        Me.txtPPOtherAddressLine3.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherAddressLine3.Name = "txtPPOtherAddressLine3"
        Me.txtPPOtherAddressLine3.PasswordChar = ""
        Me.txtPPOtherAddressLine3.ShortCutsEnabled = False
        Me.txtPPOtherAddressLine3.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherAddressLine3.TabIndex = 14
        Me.txtPPOtherAddressLine3.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPLine4
        '
        Me.lblPPLine4.AutoSize = True
        Me.lblPPLine4.Location = New System.Drawing.Point(13, 89)
        Me.lblPPLine4.Name = "lblPPLine4"
        Me.lblPPLine4.Size = New System.Drawing.Size(39, 13)
        Me.lblPPLine4.TabIndex = 15
        Me.lblPPLine4.Text = "Line 4:"
        '
        'txtPPOtherAddressLine4
        '
        Me.txtPPOtherAddressLine4.AcceptsReturn = False
        Me.txtPPOtherAddressLine4.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherAddressLine4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherAddressLine4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherAddressLine4.Location = New System.Drawing.Point(58, 86)
        Me.txtPPOtherAddressLine4.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherAddressLine4.Name = "txtPPOtherAddressLine4"
        Me.txtPPOtherAddressLine4.PasswordChar = ""
        Me.txtPPOtherAddressLine4.ShortCutsEnabled = False
        Me.txtPPOtherAddressLine4.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherAddressLine4.TabIndex = 16
        Me.txtPPOtherAddressLine4.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'rPPOtherAddress
        '
        Me.rPPOtherAddress.AutoSize = True
        Me.rPPOtherAddress.Location = New System.Drawing.Point(12, 84)
        Me.rPPOtherAddress.Name = "rPPOtherAddress"
        Me.rPPOtherAddress.Size = New System.Drawing.Size(152, 17)
        Me.rPPOtherAddress.TabIndex = 1
        Me.rPPOtherAddress.Text = "Use the following address:"
        Me.rPPOtherAddress.UseVisualStyleBackColor = False
        '
        'rPPManagementCoAddress
        '
        Me.rPPManagementCoAddress.AutoSize = True
        Me.rPPManagementCoAddress.Checked = True
        Me.rPPManagementCoAddress.Location = New System.Drawing.Point(12, 12)
        Me.rPPManagementCoAddress.Name = "rPPManagementCoAddress"
        Me.rPPManagementCoAddress.Size = New System.Drawing.Size(249, 17)
        Me.rPPManagementCoAddress.TabIndex = 0
        Me.rPPManagementCoAddress.TabStop = True
        Me.rPPManagementCoAddress.Text = "Use Management Company Name and Address"
        Me.rPPManagementCoAddress.UseVisualStyleBackColor = False
        '
        'txtPPOtherZip
        '
        Me.txtPPOtherZip.AcceptsReturn = False
        Me.txtPPOtherZip.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherZip.Location = New System.Drawing.Point(196, 128)
        Me.txtPPOtherZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherZip.Name = "txtPPOtherZip"
        Me.txtPPOtherZip.PasswordChar = ""
        Me.txtPPOtherZip.ShortCutsEnabled = False
        Me.txtPPOtherZip.Size = New System.Drawing.Size(80, 20)
        Me.txtPPOtherZip.TabIndex = 22
        Me.txtPPOtherZip.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPZip
        '
        Me.lblPPZip.AutoSize = True
        Me.lblPPZip.Location = New System.Drawing.Point(165, 131)
        Me.lblPPZip.Name = "lblPPZip"
        Me.lblPPZip.Size = New System.Drawing.Size(25, 13)
        Me.lblPPZip.TabIndex = 21
        Me.lblPPZip.Text = "Zip:"
        '
        'lblPPCity
        '
        Me.lblPPCity.AutoSize = True
        Me.lblPPCity.Location = New System.Drawing.Point(8, 107)
        Me.lblPPCity.Name = "lblPPCity"
        Me.lblPPCity.Size = New System.Drawing.Size(30, 13)
        Me.lblPPCity.TabIndex = 17
        Me.lblPPCity.Text = "City:"
        '
        'txtPPOtherState
        '
        Me.txtPPOtherState.AcceptsReturn = False
        Me.txtPPOtherState.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherState.Location = New System.Drawing.Point(58, 128)
        Me.txtPPOtherState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherState.Name = "txtPPOtherState"
        Me.txtPPOtherState.PasswordChar = ""
        Me.txtPPOtherState.ShortCutsEnabled = False
        Me.txtPPOtherState.Size = New System.Drawing.Size(61, 20)
        Me.txtPPOtherState.TabIndex = 20
        Me.txtPPOtherState.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtPPOtherCity
        '
        Me.txtPPOtherCity.AcceptsReturn = False
        Me.txtPPOtherCity.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherCity.Location = New System.Drawing.Point(58, 104)
        Me.txtPPOtherCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherCity.Name = "txtPPOtherCity"
        Me.txtPPOtherCity.PasswordChar = ""
        Me.txtPPOtherCity.ShortCutsEnabled = False
        Me.txtPPOtherCity.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherCity.TabIndex = 18
        Me.txtPPOtherCity.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPState
        '
        Me.lblPPState.AutoSize = True
        Me.lblPPState.Location = New System.Drawing.Point(8, 131)
        Me.lblPPState.Name = "lblPPState"
        Me.lblPPState.Size = New System.Drawing.Size(37, 13)
        Me.lblPPState.TabIndex = 19
        Me.lblPPState.Text = "State:"
        '
        'lblPPName1
        '
        Me.lblPPName1.AutoSize = True
        Me.lblPPName1.Location = New System.Drawing.Point(8, 11)
        Me.lblPPName1.Name = "lblPPName1"
        Me.lblPPName1.Size = New System.Drawing.Size(47, 13)
        Me.lblPPName1.TabIndex = 9
        Me.lblPPName1.Text = "Name 1:"
        '
        'txtPPOtherName1
        '
        Me.txtPPOtherName1.AcceptsReturn = False
        Me.txtPPOtherName1.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherName1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherName1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherName1.Location = New System.Drawing.Point(58, 8)
        Me.txtPPOtherName1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherName1.Name = "txtPPOtherName1"
        Me.txtPPOtherName1.PasswordChar = ""
        Me.txtPPOtherName1.ShortCutsEnabled = False
        Me.txtPPOtherName1.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherName1.TabIndex = 10
        Me.txtPPOtherName1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPName2
        '
        Me.lblPPName2.AutoSize = True
        Me.lblPPName2.Location = New System.Drawing.Point(8, 35)
        Me.lblPPName2.Name = "lblPPName2"
        Me.lblPPName2.Size = New System.Drawing.Size(47, 13)
        Me.lblPPName2.TabIndex = 11
        Me.lblPPName2.Text = "Name 2:"
        '
        'txtPPOtherName2
        '
        Me.txtPPOtherName2.AcceptsReturn = False
        Me.txtPPOtherName2.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherName2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherName2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherName2.Location = New System.Drawing.Point(58, 32)
        Me.txtPPOtherName2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherName2.Name = "txtPPOtherName2"
        Me.txtPPOtherName2.PasswordChar = ""
        Me.txtPPOtherName2.ShortCutsEnabled = False
        Me.txtPPOtherName2.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherName2.TabIndex = 12
        Me.txtPPOtherName2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPAddr1
        '
        Me.lblPPAddr1.AutoSize = True
        Me.lblPPAddr1.Location = New System.Drawing.Point(8, 59)
        Me.lblPPAddr1.Name = "lblPPAddr1"
        Me.lblPPAddr1.Size = New System.Drawing.Size(40, 13)
        Me.lblPPAddr1.TabIndex = 13
        Me.lblPPAddr1.Text = "Addr1:"
        '
        'txtPPOtherAddr2
        '
        Me.txtPPOtherAddr2.AcceptsReturn = False
        Me.txtPPOtherAddr2.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherAddr2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherAddr2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherAddr2.Location = New System.Drawing.Point(58, 80)
        Me.txtPPOtherAddr2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherAddr2.Name = "txtPPOtherAddr2"
        Me.txtPPOtherAddr2.PasswordChar = ""
        Me.txtPPOtherAddr2.ShortCutsEnabled = False
        Me.txtPPOtherAddr2.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherAddr2.TabIndex = 16
        Me.txtPPOtherAddr2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtPPOtherAddr1
        '
        Me.txtPPOtherAddr1.AcceptsReturn = False
        Me.txtPPOtherAddr1.AutoCompleteCustomSource = Nothing
        Me.txtPPOtherAddr1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPOtherAddr1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPOtherAddr1.Location = New System.Drawing.Point(58, 56)
        Me.txtPPOtherAddr1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPOtherAddr1.Name = "txtPPOtherAddr1"
        Me.txtPPOtherAddr1.PasswordChar = ""
        Me.txtPPOtherAddr1.ShortCutsEnabled = False
        Me.txtPPOtherAddr1.Size = New System.Drawing.Size(218, 20)
        Me.txtPPOtherAddr1.TabIndex = 14
        Me.txtPPOtherAddr1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'lblPPAddr2
        '
        Me.lblPPAddr2.AutoSize = True
        Me.lblPPAddr2.Location = New System.Drawing.Point(8, 83)
        Me.lblPPAddr2.Name = "lblPPAddr2"
        Me.lblPPAddr2.Size = New System.Drawing.Size(40, 13)
        Me.lblPPAddr2.TabIndex = 15
        Me.lblPPAddr2.Text = "Addr2:"
        '
        'tpPPCompany
        '
        Me.tpPPCompany.Controls.Add(Me.Label12)
        Me.tpPPCompany.Controls.Add(Me.Label2)
        Me.tpPPCompany.Controls.Add(Me.txtPPPCompanyZipcode)
        Me.tpPPCompany.Controls.Add(Me.txtPPPCompanyName)
        Me.tpPPCompany.Controls.Add(Me.Label7)
        Me.tpPPCompany.Controls.Add(Me.Label3)
        Me.tpPPCompany.Controls.Add(Me.txtPPPCompanyState)
        Me.tpPPCompany.Controls.Add(Me.txtPPPCompanyAddress1)
        Me.tpPPCompany.Controls.Add(Me.Label6)
        Me.tpPPCompany.Controls.Add(Me.Label4)
        Me.tpPPCompany.Controls.Add(Me.txtPPPCompanyCity)
        Me.tpPPCompany.Controls.Add(Me.txtPPPCompanyAddress2)
        Me.tpPPCompany.Controls.Add(Me.Label5)
        Me.tpPPCompany.Name = "tpPPCompany"
        Me.tpPPCompany.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPPCompany.Size = New System.Drawing.Size(324, 256)
        Me.tpPPCompany.Text = "Company"
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.ForeColor = System.Drawing.Color.Maroon
        Me.Label12.Location = New System.Drawing.Point(13, 194)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(939, 59)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "*NOTE:  If the Company Name field above is left blank, the name and address locat" &
    "ed in the Management Company screen (Admin menu) will be used."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Name:"
        '
        'txtPPPCompanyZipcode
        '
        Me.txtPPPCompanyZipcode.AcceptsReturn = False
        Me.txtPPPCompanyZipcode.AutoCompleteCustomSource = Nothing
        Me.txtPPPCompanyZipcode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPCompanyZipcode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPCompanyZipcode.Location = New System.Drawing.Point(69, 140)
        Me.txtPPPCompanyZipcode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPCompanyZipcode.Name = "txtPPPCompanyZipcode"
        Me.txtPPPCompanyZipcode.PasswordChar = ""
        Me.txtPPPCompanyZipcode.ShortCutsEnabled = False
        Me.txtPPPCompanyZipcode.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPCompanyZipcode.TabIndex = 12
        Me.txtPPPCompanyZipcode.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtPPPCompanyName
        '
        Me.txtPPPCompanyName.AcceptsReturn = False
        Me.txtPPPCompanyName.AutoCompleteCustomSource = Nothing
        Me.txtPPPCompanyName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPCompanyName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPCompanyName.Location = New System.Drawing.Point(69, 10)
        Me.txtPPPCompanyName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPCompanyName.Name = "txtPPPCompanyName"
        Me.txtPPPCompanyName.PasswordChar = ""
        Me.txtPPPCompanyName.ShortCutsEnabled = False
        Me.txtPPPCompanyName.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPCompanyName.TabIndex = 2
        Me.txtPPPCompanyName.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 149)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Zip Code:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Address 1:"
        '
        'txtPPPCompanyState
        '
        Me.txtPPPCompanyState.AcceptsReturn = False
        Me.txtPPPCompanyState.AutoCompleteCustomSource = Nothing
        Me.txtPPPCompanyState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPCompanyState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPCompanyState.Location = New System.Drawing.Point(69, 114)
        Me.txtPPPCompanyState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPCompanyState.Name = "txtPPPCompanyState"
        Me.txtPPPCompanyState.PasswordChar = ""
        Me.txtPPPCompanyState.ShortCutsEnabled = False
        Me.txtPPPCompanyState.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPCompanyState.TabIndex = 10
        Me.txtPPPCompanyState.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtPPPCompanyAddress1
        '
        Me.txtPPPCompanyAddress1.AcceptsReturn = False
        Me.txtPPPCompanyAddress1.AutoCompleteCustomSource = Nothing
        Me.txtPPPCompanyAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPCompanyAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPCompanyAddress1.Location = New System.Drawing.Point(69, 36)
        Me.txtPPPCompanyAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPCompanyAddress1.Name = "txtPPPCompanyAddress1"
        Me.txtPPPCompanyAddress1.PasswordChar = ""
        Me.txtPPPCompanyAddress1.ShortCutsEnabled = False
        Me.txtPPPCompanyAddress1.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPCompanyAddress1.TabIndex = 4
        Me.txtPPPCompanyAddress1.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 123)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "State:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Address 2:"
        '
        'txtPPPCompanyCity
        '
        Me.txtPPPCompanyCity.AcceptsReturn = False
        Me.txtPPPCompanyCity.AutoCompleteCustomSource = Nothing
        Me.txtPPPCompanyCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPCompanyCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPCompanyCity.Location = New System.Drawing.Point(69, 88)
        Me.txtPPPCompanyCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPCompanyCity.Name = "txtPPPCompanyCity"
        Me.txtPPPCompanyCity.PasswordChar = ""
        Me.txtPPPCompanyCity.ShortCutsEnabled = False
        Me.txtPPPCompanyCity.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPCompanyCity.TabIndex = 8
        Me.txtPPPCompanyCity.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtPPPCompanyAddress2
        '
        Me.txtPPPCompanyAddress2.AcceptsReturn = False
        Me.txtPPPCompanyAddress2.AutoCompleteCustomSource = Nothing
        Me.txtPPPCompanyAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPCompanyAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPCompanyAddress2.Location = New System.Drawing.Point(69, 62)
        Me.txtPPPCompanyAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPCompanyAddress2.Name = "txtPPPCompanyAddress2"
        Me.txtPPPCompanyAddress2.PasswordChar = ""
        Me.txtPPPCompanyAddress2.ShortCutsEnabled = False
        Me.txtPPPCompanyAddress2.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPCompanyAddress2.TabIndex = 6
        Me.txtPPPCompanyAddress2.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "City:"
        '
        'tpPPUser
        '
        Me.tpPPUser.Controls.Add(Me.pnlPPPOtherUserInfo)
        Me.tpPPUser.Controls.Add(Me.rPPPManualUser)
        Me.tpPPUser.Controls.Add(Me.rPPPCurrentUser)
        Me.tpPPUser.Name = "tpPPUser"
        Me.tpPPUser.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPPUser.Size = New System.Drawing.Size(324, 256)
        Me.tpPPUser.Text = "User"
        '
        'pnlPPPOtherUserInfo
        '
        Me.pnlPPPOtherUserInfo.Controls.Add(Me.Label1)
        Me.pnlPPPOtherUserInfo.Controls.Add(Me.txtPPPUserFirstName)
        Me.pnlPPPOtherUserInfo.Controls.Add(Me.Label8)
        Me.pnlPPPOtherUserInfo.Controls.Add(Me.txtPPPUserLastName)
        Me.pnlPPPOtherUserInfo.Controls.Add(Me.Label9)
        Me.pnlPPPOtherUserInfo.Controls.Add(Me.txtPPPUserEmail)
        Me.pnlPPPOtherUserInfo.Controls.Add(Me.txtPPPUserPhone)
        Me.pnlPPPOtherUserInfo.Controls.Add(Me.Label10)
        Me.pnlPPPOtherUserInfo.Enabled = False
        Me.pnlPPPOtherUserInfo.Location = New System.Drawing.Point(19, 52)
        Me.pnlPPPOtherUserInfo.Name = "pnlPPPOtherUserInfo"
        Me.pnlPPPOtherUserInfo.Size = New System.Drawing.Size(293, 119)
        Me.pnlPPPOtherUserInfo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "First Name:"
        '
        'txtPPPUserFirstName
        '
        Me.txtPPPUserFirstName.AcceptsReturn = False
        Me.txtPPPUserFirstName.AutoCompleteCustomSource = Nothing
        Me.txtPPPUserFirstName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPUserFirstName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPUserFirstName.Location = New System.Drawing.Point(76, 8)
        Me.txtPPPUserFirstName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPUserFirstName.Name = "txtPPPUserFirstName"
        Me.txtPPPUserFirstName.PasswordChar = ""
        Me.txtPPPUserFirstName.ShortCutsEnabled = False
        Me.txtPPPUserFirstName.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPUserFirstName.TabIndex = 10
        Me.txtPPPUserFirstName.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Last Name:"
        '
        'txtPPPUserLastName
        '
        Me.txtPPPUserLastName.AcceptsReturn = False
        Me.txtPPPUserLastName.AutoCompleteCustomSource = Nothing
        Me.txtPPPUserLastName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPUserLastName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPUserLastName.Location = New System.Drawing.Point(76, 34)
        Me.txtPPPUserLastName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPUserLastName.Name = "txtPPPUserLastName"
        Me.txtPPPUserLastName.PasswordChar = ""
        Me.txtPPPUserLastName.ShortCutsEnabled = False
        Me.txtPPPUserLastName.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPUserLastName.TabIndex = 12
        Me.txtPPPUserLastName.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Phone:"
        '
        'txtPPPUserEmail
        '
        Me.txtPPPUserEmail.AcceptsReturn = False
        Me.txtPPPUserEmail.AutoCompleteCustomSource = Nothing
        Me.txtPPPUserEmail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPUserEmail.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPUserEmail.Location = New System.Drawing.Point(76, 86)
        Me.txtPPPUserEmail.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPUserEmail.Name = "txtPPPUserEmail"
        Me.txtPPPUserEmail.PasswordChar = ""
        Me.txtPPPUserEmail.ShortCutsEnabled = False
        Me.txtPPPUserEmail.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPUserEmail.TabIndex = 16
        Me.txtPPPUserEmail.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'txtPPPUserPhone
        '
        Me.txtPPPUserPhone.AcceptsReturn = False
        Me.txtPPPUserPhone.AutoCompleteCustomSource = Nothing
        Me.txtPPPUserPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPPPUserPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPPPUserPhone.Location = New System.Drawing.Point(76, 60)
        Me.txtPPPUserPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPPPUserPhone.Name = "txtPPPUserPhone"
        Me.txtPPPUserPhone.PasswordChar = ""
        Me.txtPPPUserPhone.ShortCutsEnabled = False
        Me.txtPPPUserPhone.Size = New System.Drawing.Size(200, 20)
        Me.txtPPPUserPhone.TabIndex = 14
        Me.txtPPPUserPhone.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Email:"
        '
        'rPPPManualUser
        '
        Me.rPPPManualUser.AutoSize = True
        Me.rPPPManualUser.Location = New System.Drawing.Point(12, 35)
        Me.rPPPManualUser.Name = "rPPPManualUser"
        Me.rPPPManualUser.Size = New System.Drawing.Size(168, 17)
        Me.rPPPManualUser.TabIndex = 1
        Me.rPPPManualUser.Text = "Use the following information:"
        Me.rPPPManualUser.UseVisualStyleBackColor = False
        '
        'rPPPCurrentUser
        '
        Me.rPPPCurrentUser.AutoSize = True
        Me.rPPPCurrentUser.Checked = True
        Me.rPPPCurrentUser.Location = New System.Drawing.Point(12, 12)
        Me.rPPPCurrentUser.Name = "rPPPCurrentUser"
        Me.rPPPCurrentUser.Size = New System.Drawing.Size(216, 17)
        Me.rPPPCurrentUser.TabIndex = 0
        Me.rPPPCurrentUser.TabStop = True
        Me.rPPPCurrentUser.Text = "Use currently logged in user information"
        Me.rPPPCurrentUser.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.pnlDelinquency)
        Me.Panel2.Controls.Add(Me.chkDelinquency)
        Me.Panel2.Controls.Add(Me.pnlCoupons)
        Me.Panel2.Controls.Add(Me.chkCoupons)
        Me.Panel2.Controls.Add(Me.pnlStatements)
        Me.Panel2.Controls.Add(Me.chkStatements)
        Me.Panel2.Controls.Add(Me.pnlMiscellaneous)
        Me.Panel2.Controls.Add(Me.chkMiscellaneous)
        Me.Panel2.Controls.Add(Me.pnlMaintenance)
        Me.Panel2.Controls.Add(Me.pnlCompliance)
        Me.Panel2.Controls.Add(Me.chkMaintenance)
        Me.Panel2.Controls.Add(Me.chkCompliance)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(312, 402)
        Me.Panel2.TabIndex = 24
        '
        'pnlCoupons
        '
        Me.pnlCoupons.Controls.Add(Me.btnCouponOptions)
        Me.pnlCoupons.Controls.Add(Me.cboCouponProviders)
        Me.pnlCoupons.Enabled = False
        Me.pnlCoupons.Location = New System.Drawing.Point(35, 262)
        Me.pnlCoupons.Name = "pnlCoupons"
        Me.pnlCoupons.Size = New System.Drawing.Size(254, 34)
        Me.pnlCoupons.TabIndex = 28
        '
        'btnCouponOptions
        '
        Me.btnCouponOptions.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCouponOptions.Appearance.Options.UseFont = True
        Me.btnCouponOptions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCouponOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCouponOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCouponOptions.ImageKey = ""
        Me.btnCouponOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCouponOptions.Location = New System.Drawing.Point(174, 5)
        Me.btnCouponOptions.Name = "btnCouponOptions"
        Me.btnCouponOptions.Size = New System.Drawing.Size(68, 21)
        Me.btnCouponOptions.TabIndex = 20
        Me.btnCouponOptions.Text = "OPTIONS..."
        Me.btnCouponOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCouponOptions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCouponOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCouponOptions.UseVisualStyleBackColor = False
        '
        'cboCouponProviders
        '
        Me.cboCouponProviders.AutoCompleteCustomSource = resources.GetObject("cboCouponProviders.AutoCompleteCustomSource")
        Me.cboCouponProviders.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCouponProviders.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCouponProviders.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCouponProviders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCouponProviders.DropDownWidth = 0
        Me.cboCouponProviders.DroppedDown = False
        Me.cboCouponProviders.FormattingEnabled = False
        Me.cboCouponProviders.Location = New System.Drawing.Point(6, 5)
        Me.cboCouponProviders.MaxDropDownItems = 7
        Me.cboCouponProviders.Name = "cboCouponProviders"
        Me.cboCouponProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCouponProviders.Size = New System.Drawing.Size(152, 20)
        Me.cboCouponProviders.Sorted = False
        Me.cboCouponProviders.TabIndex = 18
        '
        'chkCoupons
        '
        Me.chkCoupons.AutoCheck = False
        Me.chkCoupons.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCoupons.Location = New System.Drawing.Point(12, 244)
        Me.chkCoupons.Name = "chkCoupons"
        Me.chkCoupons.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCoupons.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCoupons.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCoupons.Properties.AutoHeight = False
        Me.chkCoupons.Properties.Caption = "Coupons"
        Me.chkCoupons.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCoupons.Size = New System.Drawing.Size(128, 19)
        Me.chkCoupons.TabIndex = 27
        Me.chkCoupons.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCoupons.UseVisualStyleBackColor = False
        '
        'pnlDelinquency
        '
        Me.pnlDelinquency.Controls.Add(Me.btnDelinquencyOptions)
        Me.pnlDelinquency.Controls.Add(Me.cboDelinquencyProviders)
        Me.pnlDelinquency.Enabled = False
        Me.pnlDelinquency.Location = New System.Drawing.Point(35, 320)
        Me.pnlDelinquency.Name = "pnlDelinquency"
        Me.pnlDelinquency.Size = New System.Drawing.Size(254, 34)
        Me.pnlDelinquency.TabIndex = 30
        '
        'btnDelinquencyOptions
        '
        Me.btnDelinquencyOptions.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelinquencyOptions.Appearance.Options.UseFont = True
        Me.btnDelinquencyOptions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelinquencyOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelinquencyOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelinquencyOptions.ImageKey = ""
        Me.btnDelinquencyOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnDelinquencyOptions.Location = New System.Drawing.Point(174, 5)
        Me.btnDelinquencyOptions.Name = "btnDelinquencyOptions"
        Me.btnDelinquencyOptions.Size = New System.Drawing.Size(68, 21)
        Me.btnDelinquencyOptions.TabIndex = 20
        Me.btnDelinquencyOptions.Text = "OPTIONS..."
        Me.btnDelinquencyOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelinquencyOptions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelinquencyOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDelinquencyOptions.UseVisualStyleBackColor = False
        '
        'cboDelinquencyProviders
        '
        Me.cboDelinquencyProviders.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDelinquencyProviders.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDelinquencyProviders.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDelinquencyProviders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelinquencyProviders.DropDownWidth = 0
        Me.cboDelinquencyProviders.DroppedDown = False
        Me.cboDelinquencyProviders.FormattingEnabled = False
        Me.cboDelinquencyProviders.Location = New System.Drawing.Point(6, 5)
        Me.cboDelinquencyProviders.MaxDropDownItems = 7
        Me.cboDelinquencyProviders.Name = "cboDelinquencyProviders"
        Me.cboDelinquencyProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDelinquencyProviders.Size = New System.Drawing.Size(152, 20)
        Me.cboDelinquencyProviders.Sorted = False
        Me.cboDelinquencyProviders.TabIndex = 18
        '
        'chkDelinquency
        '
        Me.chkDelinquency.AutoCheck = False
        Me.chkDelinquency.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDelinquency.Location = New System.Drawing.Point(12, 302)
        Me.chkDelinquency.Name = "chkDelinquency"
        Me.chkDelinquency.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDelinquency.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDelinquency.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDelinquency.Properties.AutoHeight = False
        Me.chkDelinquency.Properties.Caption = "Delinquency"
        Me.chkDelinquency.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDelinquency.Size = New System.Drawing.Size(128, 19)
        Me.chkDelinquency.TabIndex = 29
        Me.chkDelinquency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDelinquency.UseVisualStyleBackColor = False
        '
        'pnlStatements
        '
        Me.pnlStatements.Controls.Add(Me.btnStatementsOptions)
        Me.pnlStatements.Controls.Add(Me.cboStatementsProviders)
        Me.pnlStatements.Enabled = False
        Me.pnlStatements.Location = New System.Drawing.Point(35, 204)
        Me.pnlStatements.Name = "pnlStatements"
        Me.pnlStatements.Size = New System.Drawing.Size(254, 34)
        Me.pnlStatements.TabIndex = 26
        '
        'btnStatementsOptions
        '
        Me.btnStatementsOptions.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStatementsOptions.Appearance.Options.UseFont = True
        Me.btnStatementsOptions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStatementsOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStatementsOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStatementsOptions.ImageKey = ""
        Me.btnStatementsOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnStatementsOptions.Location = New System.Drawing.Point(174, 5)
        Me.btnStatementsOptions.Name = "btnStatementsOptions"
        Me.btnStatementsOptions.Size = New System.Drawing.Size(68, 21)
        Me.btnStatementsOptions.TabIndex = 20
        Me.btnStatementsOptions.Text = "OPTIONS..."
        Me.btnStatementsOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStatementsOptions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStatementsOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnStatementsOptions.UseVisualStyleBackColor = False
        '
        'cboStatementsProviders
        '
        Me.cboStatementsProviders.AutoCompleteCustomSource = resources.GetObject("cboStatementsProviders.AutoCompleteCustomSource")
        Me.cboStatementsProviders.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStatementsProviders.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStatementsProviders.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStatementsProviders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatementsProviders.DropDownWidth = 0
        Me.cboStatementsProviders.DroppedDown = False
        Me.cboStatementsProviders.FormattingEnabled = False
        Me.cboStatementsProviders.Location = New System.Drawing.Point(6, 5)
        Me.cboStatementsProviders.MaxDropDownItems = 7
        Me.cboStatementsProviders.Name = "cboStatementsProviders"
        Me.cboStatementsProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStatementsProviders.Size = New System.Drawing.Size(152, 20)
        Me.cboStatementsProviders.Sorted = False
        Me.cboStatementsProviders.TabIndex = 18
        '
        'chkStatements
        '
        Me.chkStatements.AutoCheck = False
        Me.chkStatements.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStatements.Location = New System.Drawing.Point(12, 186)
        Me.chkStatements.Name = "chkStatements"
        Me.chkStatements.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStatements.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStatements.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkStatements.Properties.AutoHeight = False
        Me.chkStatements.Properties.Caption = "Statements"
        Me.chkStatements.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkStatements.Size = New System.Drawing.Size(128, 19)
        Me.chkStatements.TabIndex = 25
        Me.chkStatements.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStatements.UseVisualStyleBackColor = False
        '
        'pnlMiscellaneous
        '
        Me.pnlMiscellaneous.Controls.Add(Me.btnMiscellaneousOptions)
        Me.pnlMiscellaneous.Controls.Add(Me.cboMiscellaneousProviders)
        Me.pnlMiscellaneous.Enabled = False
        Me.pnlMiscellaneous.Location = New System.Drawing.Point(35, 146)
        Me.pnlMiscellaneous.Name = "pnlMiscellaneous"
        Me.pnlMiscellaneous.Size = New System.Drawing.Size(254, 34)
        Me.pnlMiscellaneous.TabIndex = 24
        '
        'btnMiscellaneousOptions
        '
        Me.btnMiscellaneousOptions.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMiscellaneousOptions.Appearance.Options.UseFont = True
        Me.btnMiscellaneousOptions.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMiscellaneousOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMiscellaneousOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMiscellaneousOptions.ImageKey = ""
        Me.btnMiscellaneousOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnMiscellaneousOptions.Location = New System.Drawing.Point(174, 5)
        Me.btnMiscellaneousOptions.Name = "btnMiscellaneousOptions"
        Me.btnMiscellaneousOptions.Size = New System.Drawing.Size(68, 21)
        Me.btnMiscellaneousOptions.TabIndex = 20
        Me.btnMiscellaneousOptions.Text = "OPTIONS..."
        Me.btnMiscellaneousOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMiscellaneousOptions.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMiscellaneousOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnMiscellaneousOptions.UseVisualStyleBackColor = False
        '
        'cboMiscellaneousProviders
        '
        Me.cboMiscellaneousProviders.AutoCompleteCustomSource = resources.GetObject("cboMiscellaneousProviders.AutoCompleteCustomSource")
        Me.cboMiscellaneousProviders.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMiscellaneousProviders.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboMiscellaneousProviders.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboMiscellaneousProviders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMiscellaneousProviders.DropDownWidth = 0
        Me.cboMiscellaneousProviders.DroppedDown = False
        Me.cboMiscellaneousProviders.FormattingEnabled = False
        Me.cboMiscellaneousProviders.Location = New System.Drawing.Point(6, 5)
        Me.cboMiscellaneousProviders.MaxDropDownItems = 7
        Me.cboMiscellaneousProviders.Name = "cboMiscellaneousProviders"
        Me.cboMiscellaneousProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMiscellaneousProviders.Size = New System.Drawing.Size(152, 20)
        Me.cboMiscellaneousProviders.Sorted = False
        Me.cboMiscellaneousProviders.TabIndex = 18
        '
        'chkMiscellaneous
        '
        Me.chkMiscellaneous.AutoCheck = False
        Me.chkMiscellaneous.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMiscellaneous.Location = New System.Drawing.Point(12, 128)
        Me.chkMiscellaneous.Name = "chkMiscellaneous"
        Me.chkMiscellaneous.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMiscellaneous.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMiscellaneous.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkMiscellaneous.Properties.AutoHeight = False
        Me.chkMiscellaneous.Properties.Caption = "Miscellaneous Letters"
        Me.chkMiscellaneous.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMiscellaneous.Size = New System.Drawing.Size(128, 19)
        Me.chkMiscellaneous.TabIndex = 23
        Me.chkMiscellaneous.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMiscellaneous.UseVisualStyleBackColor = False
        '
        'frmThirdPartyPrinterSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 402)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.IconOptions.Icon = CType(resources.GetObject("frmThirdPartyPrinterSettings.IconOptions.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(673, 434)
        Me.Name = "frmThirdPartyPrinterSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Third Party Printer Settings"
        CType(Me.chkCompliance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCompliance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboComplianceProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboComplianceProviders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnComplianceOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMaintenanceOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMaintenanceProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMaintenanceProviders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMaintenance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCompliance.ResumeLayout(False)
        Me.pnlMaintenance.ResumeLayout(False)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlBankACount.ResumeLayout(False)
        CType(Me.tabControlBankACount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControlBankACount.ResumeLayout(False)
        Me.tabCredentialsBankACount.ResumeLayout(False)
        Me.tabCredentialsBankACount.PerformLayout()
        CType(Me.txtBACPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBACUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReturnAddressBankACount.ResumeLayout(False)
        Me.tabReturnAddressBankACount.PerformLayout()
        Me.pnlBACOtherAddress.ResumeLayout(False)
        Me.pnlBACOtherAddress.PerformLayout()
        CType(Me.txtBACOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBACOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBACOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBACOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHoaMailers.ResumeLayout(False)
        CType(Me.tabControlHoaMailers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControlHoaMailers.ResumeLayout(False)
        Me.tabReturnAddressHoaMailers.ResumeLayout(False)
        Me.tabReturnAddressHoaMailers.PerformLayout()
        Me.pnlHMOtherAddress.ResumeLayout(False)
        Me.pnlHMOtherAddress.PerformLayout()
        CType(Me.txtHMOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHMOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHMOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHMOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCredentialsHoaMailers.ResumeLayout(False)
        Me.tabCredentialsHoaMailers.PerformLayout()
        CType(Me.txtHMAPI_Key.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPrinterInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLetterStream.ResumeLayout(False)
        CType(Me.TabControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.txtLSAPI_ID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLSAPI_Key.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.pnlLSOtherAddress.ResumeLayout(False)
        Me.pnlLSOtherAddress.PerformLayout()
        CType(Me.txtLSOtherZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLSOtherState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLSOtherCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLSOtherName1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLSOtherName2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLSOtherAddr2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLSOtherAddr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboProviders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSouthData.ResumeLayout(False)
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtSDUserID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSDPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.pnlSDOtherAddress.ResumeLayout(False)
        Me.pnlSDOtherAddress.PerformLayout()
        CType(Me.txtSDOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSDOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSDOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSDOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptimalOutsource.ResumeLayout(False)
        CType(Me.TabControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.txtOOUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOOPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.pnlOOOtherAddress.ResumeLayout(False)
        Me.pnlOOOtherAddress.PerformLayout()
        CType(Me.txtOOOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOOOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOOOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOOOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPagePerPage.ResumeLayout(False)
        CType(Me.TabControlPagePerPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlPagePerPage.ResumeLayout(False)
        Me.tpPPCredentials.ResumeLayout(False)
        Me.tpPPCredentials.PerformLayout()
        CType(Me.txtPPApiKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpReturnAdressPagePerPage.ResumeLayout(False)
        Me.tpReturnAdressPagePerPage.PerformLayout()
        Me.pnlPPOtherAddress.ResumeLayout(False)
        Me.pnlPPOtherAddress.PerformLayout()
        CType(Me.txtPPOtherAddressLine1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherAddressLine2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherAddressLine3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherAddressLine4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherName1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherName2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherAddr2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPOtherAddr1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPPCompany.ResumeLayout(False)
        Me.tpPPCompany.PerformLayout()
        CType(Me.txtPPPCompanyZipcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPCompanyName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPCompanyState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPCompanyAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPCompanyCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPCompanyAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPPUser.ResumeLayout(False)
        Me.tpPPUser.PerformLayout()
        Me.pnlPPPOtherUserInfo.ResumeLayout(False)
        Me.pnlPPPOtherUserInfo.PerformLayout()
        CType(Me.txtPPPUserFirstName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPUserLastName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPUserEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPUserPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.pnlCoupons.ResumeLayout(False)
        CType(Me.btnCouponOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCouponProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCouponProviders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCoupons.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCoupons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDelinquency.ResumeLayout(False)
        CType(Me.btnDelinquencyOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDelinquencyProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDelinquencyProviders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDelinquency.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDelinquency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStatements.ResumeLayout(False)
        CType(Me.btnStatementsOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatementsProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStatementsProviders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatements.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMiscellaneous.ResumeLayout(False)
        CType(Me.btnMiscellaneousOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMiscellaneousProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMiscellaneousProviders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMiscellaneous.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMiscellaneous, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
