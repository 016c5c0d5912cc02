Partial Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebClientWizard))
        Me.accordionMain = New DevExpress.XtraBars.Navigation.AccordionControl()
        Me.aceClientsParent = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceClientsUsingPortal = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceEnableDisableParent = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceEnableDisable = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceSettingsParent = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceSettingsClientContactsParent = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceSettingsContacts = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceServiceRequestSettings = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ace_Settings_GlobalMisc = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceDocumentsParent = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceDocuments = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceLinksParent = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceLinks = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.acePaymentOptionsParent = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceOnlinePaymentOptions = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceOnlinePaymentOptionsGlobal = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layoutControlMain = New DevExpress.XtraLayout.LayoutControl()
        Me.wizMain = New DevExpress.XtraWizard.WizardControl()
        Me.panelBottom = New DevExpress.XtraEditors.PanelControl()
        Me.btnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.panelTop = New DevExpress.XtraEditors.PanelControl()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.wpWelcomePage = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.layoutControlWelcome = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.SimpleLabelItem1 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.wpSettingsClientContacts = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControl_Settings_ClientContacts = New DevExpress.XtraLayout.LayoutControl()
        Me.cb_Settings_Invoices_ShowStubImages = New DevExpress.XtraEditors.CheckEdit()
        Me.barManMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.barBtnDocsAddFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnDocsAddDoc = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnDocsDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnDocsHide = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnDocsUp = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnDocsDown = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.barBtnFilesView = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnFilesAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnFilesRename = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnFilesDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnFilesUp = New DevExpress.XtraBars.BarButtonItem()
        Me.barBtnFilesDown = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFilesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.brBtn_DeleteEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.lb_Settings_ServiceRequest_Emails = New DevExpress.XtraEditors.ListBoxControl()
        Me.layoutControlSettings_ServiceRequestEmail = New DevExpress.XtraLayout.LayoutControl()
        Me.btn_Settings_ServiceRequest_AddNewEmail = New DevExpress.XtraEditors.SimpleButton()
        Me.txt_Settings_ServiceRequest_Email = New DevExpress.XtraEditors.TextEdit()
        Me.btn_Settings_ServiceRequest_UseGlobal = New DevExpress.XtraEditors.SimpleButton()
        Me.cb_Settings_ServiceRequest_ToFollowingEmails = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ServiceRequest_ToManager = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ServiceRequestSendEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ServiceRequest_BtnResetToGlobal = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_Settings_ServiceRequest_Settings = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_ServiceRequest_OtherEmails = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lci_Settings_ServiceRequest_lbEmails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ServiceRequest_txtEmail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ServiceRequest_btnAddEmail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.popMenuEmails = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cb_Settings_Invoice_ShowCheckStubs = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_WebLinks = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_UpdateProfile = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_Notifications = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_AllowServiceRequest = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_Maintenance = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_Documents = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_Delinquency = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_Compliance = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_ClientContacts_Architectural = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbSettings_ClientContacts_ContactGroup = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cb_Settings_ClientContacts_AllowClientContacts = New DevExpress.XtraEditors.CheckEdit()
        Me.nud_Settings_Invoice_AllCurrent = New DevExpress.XtraEditors.SpinEdit()
        Me.nud_Settings_Invoice_PastDays = New DevExpress.XtraEditors.SpinEdit()
        Me.nud_Settings_Invoice_Rejected = New DevExpress.XtraEditors.SpinEdit()
        Me.rgInvoiceViewOptions = New DevExpress.XtraEditors.RadioGroup()
        Me.cmb_Settings_Invoice_InvoiceStage = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cb_Settings_ClientContacts_Invoices = New DevExpress.XtraEditors.CheckEdit()
        Me.lcgSettings_ClientContact = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lci_Settings_ClientContacts_AllowClientContacts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_Settings_ClientContacts_Group = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lci_Settings_ClientContacts_Architectural = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_Delinquency = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_Compliance = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_Documents = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_Maintenance = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_AllowServiceRequests = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_Notifications = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_UpdateProfile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_WebLinks = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_Settings_ClientContacts_InvoiceSettings = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup7 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_Invoices_RadioGroup = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcg_Settings_Invoice_Filters = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lciSettings_Invoices_AllCurrentFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.esiDaysOne = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.esiDaysOne2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.esiDaysOne1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcg_Settings_Invoice_InvoiceDetails = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_ClientContacts_cmbContactGroup = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.wpCompletionPage = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.wpSettingsContacts = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControl_Settings_Contacts = New DevExpress.XtraLayout.LayoutControl()
        Me.cb_Settings_Contacts_WebLinks = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_HideMailMatrix = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_AllowUpdatesToDisplayName = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_AllowUpdatesToMailingAddress = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_UpdateProfile = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_Notifications = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_AllowServiceRequests = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_Maintenance = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_Documents = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_Compliance = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_Architectural = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_AllowDistribution = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_ACHSetup = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_AllowContacts = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Setings_Contacts_AllowManual = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_Contacts_Accounting = New DevExpress.XtraEditors.CheckEdit()
        Me.txt_Settings_Contacts_ACHNotice = New DevExpress.XtraEditors.MemoEdit()
        Me.lcg_Settings_Contacts_Main = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lci_Settings_Contacts_AllowContacts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_Settings_Contacts_page = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lcg_Settings_Contacts_AChSetup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_Contacts_TxtACHNotice = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_Contacts_UpdateProfile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_Settings_Contacts_UpdateProfileSettings = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lci_Settings_Contacts_AllowUpdatesToMailingAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_Contacts_WebLinks = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_Contacts_Notifications = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_Settings_Contacts_MaintenanceSettings = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.wpSettingsServiceRequest = New DevExpress.XtraWizard.WizardPage()
        Me.wpDocuments = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControl_Documents = New DevExpress.XtraLayout.LayoutControl()
        Me.lbl_Documents_Status = New DevExpress.XtraEditors.LabelControl()
        Me.gcDocs = New DevExpress.XtraGrid.GridControl()
        Me.gvDocs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tlDocs = New DevExpress.XtraTreeList.TreeList()
        Me.colDocs = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cmnuDocs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddLibraryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SwitchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecurityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.imageCollection_tlDocs = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.wpLinks = New DevExpress.XtraWizard.WizardPage()
        Me.wpClientPaymentProvider = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControl_PaymentProvider_Client = New DevExpress.XtraLayout.LayoutControl()
        Me.rg_PaymentOptions_Options = New DevExpress.XtraEditors.RadioGroup()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lci_PaymentOptions_rgOptions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_PaymentOptions_Boxes = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.wpEnableDisable = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControlEnableDisable = New DevExpress.XtraLayout.LayoutControl()
        Me.btn_EnableDisable_TurnOnOff = New DevExpress.XtraEditors.SimpleButton()
        Me.lbl_EnableDisable_MainLabel = New DevExpress.XtraEditors.LabelControl()
        Me.LayoutControlGroup9 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lci_EnableDisable_MainLabel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem9 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem8 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem12 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem10 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.wpClientList = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControlClients = New DevExpress.XtraLayout.LayoutControl()
        Me.dgClients = New Global.ControlsLib.DJDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_Clients_LabelTwo = New DevExpress.XtraEditors.LabelControl()
        Me.lbl_Clients_LabelOne = New DevExpress.XtraEditors.LabelControl()
        Me.LayoutControlGroup10 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.wpSettingsGlobalMiscSettings = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControl_Settings_GlobalMisc = New DevExpress.XtraLayout.LayoutControl()
        Me.txt_Settings_GlobalMisc_FailMessage = New DevExpress.XtraEditors.MemoEdit()
        Me.cb_Settings_GlobalMisc_AllowUnitAddress = New DevExpress.XtraEditors.CheckEdit()
        Me.cb_Settings_GlobalMisc_ShowFullLoginScreen = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroup11 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lci_Settings_GlobalMisc_ShowFullLogin = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem11 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lci_Settings_GlobalMisc_AllowUnitAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lci_Settings_GlobalMisc_FailMessage = New DevExpress.XtraLayout.LayoutControlItem()
        Me.wpGlobalPaymentOptions = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControlGlobalPaymentProviders = New DevExpress.XtraLayout.LayoutControl()
        Me.pnlProviders = New DevExpress.XtraEditors.PanelControl()
        Me.Panel3 = New DevExpress.XtraEditors.PanelControl()
        Me.rUseUnitAddress = New Global.ControlsLib.BMRadioButton()
        Me.rUseMailingAddress = New Global.ControlsLib.BMRadioButton()
        Me.btnPropagateProviderSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup12 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.EmptySpaceItem13 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcg_PaymentProviders_Global = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcg_PaymentProviders_AddressSettings = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgMain = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lciWizard = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.aceDirectoryParent = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceDirectoryClientContacts = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.aceDirectoryContacts = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.LayoutControlGroup6 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup8 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmnuFiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadReplacementFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.WebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.accordionMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControlMain.SuspendLayout()
        CType(Me.wizMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizMain.SuspendLayout()
        CType(Me.panelBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelBottom.SuspendLayout()
        CType(Me.panelTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTop.SuspendLayout()
        Me.wpWelcomePage.SuspendLayout()
        CType(Me.layoutControlWelcome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpSettingsClientContacts.SuspendLayout()
        CType(Me.layoutControl_Settings_ClientContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl_Settings_ClientContacts.SuspendLayout()
        CType(Me.cb_Settings_Invoices_ShowStubImages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barManMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lb_Settings_ServiceRequest_Emails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlSettings_ServiceRequestEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControlSettings_ServiceRequestEmail.SuspendLayout()
        CType(Me.txt_Settings_ServiceRequest_Email.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ServiceRequest_ToFollowingEmails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ServiceRequest_ToManager.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ServiceRequestSendEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ServiceRequest_BtnResetToGlobal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_ServiceRequest_Settings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_ServiceRequest_OtherEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ServiceRequest_lbEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ServiceRequest_txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ServiceRequest_btnAddEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popMenuEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Invoice_ShowCheckStubs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_WebLinks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_UpdateProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_Notifications.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_AllowServiceRequest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_Maintenance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_Documents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_Delinquency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_Compliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_Architectural.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSettings_ClientContacts_ContactGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_AllowClientContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nud_Settings_Invoice_AllCurrent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nud_Settings_Invoice_PastDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nud_Settings_Invoice_Rejected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgInvoiceViewOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_Settings_Invoice_InvoiceStage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_ClientContacts_Invoices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgSettings_ClientContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_AllowClientContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_ClientContacts_Group, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_Architectural, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_Delinquency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_Compliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_Documents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_Maintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_AllowServiceRequests, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_Notifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_UpdateProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_WebLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_ClientContacts_InvoiceSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_Invoices_RadioGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_Invoice_Filters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciSettings_Invoices_AllCurrentFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.esiDaysOne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.esiDaysOne2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.esiDaysOne1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_Invoice_InvoiceDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_ClientContacts_cmbContactGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpSettingsContacts.SuspendLayout()
        CType(Me.layoutControl_Settings_Contacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl_Settings_Contacts.SuspendLayout()
        CType(Me.cb_Settings_Contacts_WebLinks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_HideMailMatrix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_AllowUpdatesToDisplayName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_AllowUpdatesToMailingAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_UpdateProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_Notifications.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_AllowServiceRequests.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_Maintenance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_Documents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_Compliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_Architectural.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_AllowDistribution.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_ACHSetup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_AllowContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Setings_Contacts_AllowManual.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_Contacts_Accounting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_Settings_Contacts_ACHNotice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_Contacts_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_Contacts_AllowContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_Contacts_page, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_Contacts_AChSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_Contacts_TxtACHNotice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_Contacts_UpdateProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_Contacts_UpdateProfileSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_Contacts_AllowUpdatesToMailingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_Contacts_WebLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_Contacts_Notifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_Settings_Contacts_MaintenanceSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpSettingsServiceRequest.SuspendLayout()
        Me.wpDocuments.SuspendLayout()
        CType(Me.layoutControl_Documents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl_Documents.SuspendLayout()
        CType(Me.gcDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tlDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDocs.SuspendLayout()
        CType(Me.imageCollection_tlDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpClientPaymentProvider.SuspendLayout()
        CType(Me.layoutControl_PaymentProvider_Client, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl_PaymentProvider_Client.SuspendLayout()
        CType(Me.rg_PaymentOptions_Options.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_PaymentOptions_rgOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_PaymentOptions_Boxes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpEnableDisable.SuspendLayout()
        CType(Me.layoutControlEnableDisable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControlEnableDisable.SuspendLayout()
        CType(Me.LayoutControlGroup9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_EnableDisable_MainLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpClientList.SuspendLayout()
        CType(Me.layoutControlClients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControlClients.SuspendLayout()
        CType(Me.dgClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpSettingsGlobalMiscSettings.SuspendLayout()
        CType(Me.layoutControl_Settings_GlobalMisc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl_Settings_GlobalMisc.SuspendLayout()
        CType(Me.txt_Settings_GlobalMisc_FailMessage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_GlobalMisc_AllowUnitAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Settings_GlobalMisc_ShowFullLoginScreen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_GlobalMisc_ShowFullLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_GlobalMisc_AllowUnitAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lci_Settings_GlobalMisc_FailMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wpGlobalPaymentOptions.SuspendLayout()
        CType(Me.layoutControlGlobalPaymentProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControlGlobalPaymentProviders.SuspendLayout()
        CType(Me.pnlProviders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.LayoutControlGroup12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_PaymentProviders_Global, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcg_PaymentProviders_AddressSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuFiles.SuspendLayout()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'accordionMain
        '
        Me.accordionMain.AllowItemSelection = True
        Me.accordionMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.accordionMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.accordionMain.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceClientsParent, Me.aceEnableDisableParent, Me.aceSettingsParent, Me.aceDocumentsParent, Me.aceLinksParent, Me.acePaymentOptionsParent})
        Me.accordionMain.Location = New System.Drawing.Point(0, 0)
        Me.accordionMain.Name = "accordionMain"
        Me.accordionMain.Size = New System.Drawing.Size(182, 723)
        Me.accordionMain.TabIndex = 1
        '
        'aceClientsParent
        '
        Me.aceClientsParent.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceClientsUsingPortal})
        Me.aceClientsParent.Expanded = True
        Me.aceClientsParent.Name = "aceClientsParent"
        Me.aceClientsParent.Text = "Clients"
        '
        'aceClientsUsingPortal
        '
        Me.aceClientsUsingPortal.Name = "aceClientsUsingPortal"
        Me.aceClientsUsingPortal.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceClientsUsingPortal.Text = "Clients Using Portal"
        '
        'aceEnableDisableParent
        '
        Me.aceEnableDisableParent.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceEnableDisable})
        Me.aceEnableDisableParent.Expanded = True
        Me.aceEnableDisableParent.Name = "aceEnableDisableParent"
        Me.aceEnableDisableParent.Text = "Turn On/Off"
        '
        'aceEnableDisable
        '
        Me.aceEnableDisable.Name = "aceEnableDisable"
        Me.aceEnableDisable.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceEnableDisable.Text = "Turn On/Off"
        '
        'aceSettingsParent
        '
        Me.aceSettingsParent.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceSettingsClientContactsParent, Me.aceSettingsContacts, Me.aceServiceRequestSettings, Me.ace_Settings_GlobalMisc})
        Me.aceSettingsParent.Expanded = True
        Me.aceSettingsParent.Name = "aceSettingsParent"
        Me.aceSettingsParent.Text = "Settings"
        '
        'aceSettingsClientContactsParent
        '
        Me.aceSettingsClientContactsParent.Expanded = True
        Me.aceSettingsClientContactsParent.Name = "aceSettingsClientContactsParent"
        Me.aceSettingsClientContactsParent.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceSettingsClientContactsParent.Text = "Client Contacts"
        '
        'aceSettingsContacts
        '
        Me.aceSettingsContacts.Name = "aceSettingsContacts"
        Me.aceSettingsContacts.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceSettingsContacts.Text = "Contacts"
        '
        'aceServiceRequestSettings
        '
        Me.aceServiceRequestSettings.Name = "aceServiceRequestSettings"
        Me.aceServiceRequestSettings.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceServiceRequestSettings.Text = "Service Request Email"
        '
        'ace_Settings_GlobalMisc
        '
        Me.ace_Settings_GlobalMisc.Name = "ace_Settings_GlobalMisc"
        Me.ace_Settings_GlobalMisc.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ace_Settings_GlobalMisc.Text = "Miscellaneous"
        '
        'aceDocumentsParent
        '
        Me.aceDocumentsParent.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceDocuments})
        Me.aceDocumentsParent.Expanded = True
        Me.aceDocumentsParent.Name = "aceDocumentsParent"
        Me.aceDocumentsParent.Text = "Documents"
        '
        'aceDocuments
        '
        Me.aceDocuments.Expanded = True
        Me.aceDocuments.Name = "aceDocuments"
        Me.aceDocuments.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceDocuments.Text = "Documents"
        '
        'aceLinksParent
        '
        Me.aceLinksParent.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceLinks})
        Me.aceLinksParent.Expanded = True
        Me.aceLinksParent.Name = "aceLinksParent"
        Me.aceLinksParent.Text = "Links"
        '
        'aceLinks
        '
        Me.aceLinks.Name = "aceLinks"
        Me.aceLinks.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceLinks.Text = "Links"
        '
        'acePaymentOptionsParent
        '
        Me.acePaymentOptionsParent.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.aceOnlinePaymentOptions, Me.aceOnlinePaymentOptionsGlobal})
        Me.acePaymentOptionsParent.Expanded = True
        Me.acePaymentOptionsParent.Name = "acePaymentOptionsParent"
        Me.acePaymentOptionsParent.Text = "Online Payment Options"
        '
        'aceOnlinePaymentOptions
        '
        Me.aceOnlinePaymentOptions.Name = "aceOnlinePaymentOptions"
        Me.aceOnlinePaymentOptions.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceOnlinePaymentOptions.Text = "Online Payment Options"
        '
        'aceOnlinePaymentOptionsGlobal
        '
        Me.aceOnlinePaymentOptionsGlobal.Name = "aceOnlinePaymentOptionsGlobal"
        Me.aceOnlinePaymentOptionsGlobal.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.aceOnlinePaymentOptionsGlobal.Text = "Global Online Payment Options"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 23)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.OptionsItemText.TextToControlDistance = 5
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(607, 24)
        '
        'layoutControlMain
        '
        Me.layoutControlMain.Controls.Add(Me.wizMain)
        Me.layoutControlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControlMain.Location = New System.Drawing.Point(182, 0)
        Me.layoutControlMain.Name = "layoutControlMain"
        Me.layoutControlMain.Root = Me.lcgMain
        Me.layoutControlMain.Size = New System.Drawing.Size(921, 723)
        Me.layoutControlMain.TabIndex = 3
        Me.layoutControlMain.Text = "LayoutControl1"
        '
        'wizMain
        '
        Me.wizMain.Controls.Add(Me.panelBottom)
        Me.wizMain.Controls.Add(Me.panelTop)
        Me.wizMain.Controls.Add(Me.wpWelcomePage)
        Me.wizMain.Controls.Add(Me.wpSettingsClientContacts)
        Me.wizMain.Controls.Add(Me.wpCompletionPage)
        Me.wizMain.Controls.Add(Me.wpSettingsContacts)
        Me.wizMain.Controls.Add(Me.wpSettingsServiceRequest)
        Me.wizMain.Controls.Add(Me.wpDocuments)
        Me.wizMain.Controls.Add(Me.wpLinks)
        Me.wizMain.Controls.Add(Me.wpClientPaymentProvider)
        Me.wizMain.Controls.Add(Me.wpEnableDisable)
        Me.wizMain.Controls.Add(Me.wpClientList)
        Me.wizMain.Controls.Add(Me.wpSettingsGlobalMiscSettings)
        Me.wizMain.Controls.Add(Me.wpGlobalPaymentOptions)
        Me.wizMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizMain.Location = New System.Drawing.Point(12, 12)
        Me.wizMain.Name = "wizMain"
        Me.wizMain.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.wpWelcomePage, Me.wpEnableDisable, Me.wpClientList, Me.wpSettingsClientContacts, Me.wpSettingsContacts, Me.wpSettingsServiceRequest, Me.wpSettingsGlobalMiscSettings, Me.wpDocuments, Me.wpLinks, Me.wpClientPaymentProvider, Me.wpGlobalPaymentOptions, Me.wpCompletionPage})
        Me.wizMain.Size = New System.Drawing.Size(897, 699)
        Me.wizMain.Text = ""
        Me.wizMain.WizardStyle = DevExpress.XtraWizard.WizardStyle.WizardAero
        '
        'panelBottom
        '
        Me.panelBottom.Controls.Add(Me.btnExit)
        Me.panelBottom.Controls.Add(Me.btnSave)
        Me.panelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelBottom.Location = New System.Drawing.Point(0, 653)
        Me.panelBottom.Name = "panelBottom"
        Me.panelBottom.Size = New System.Drawing.Size(897, 46)
        Me.panelBottom.TabIndex = 14
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ImageOptions.Image = CType(resources.GetObject("btnExit.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(789, 14)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(103, 22)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageOptions.Image = CType(resources.GetObject("btnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(668, 14)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(115, 22)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save"
        '
        'panelTop
        '
        Me.panelTop.Controls.Add(Me.btnNext)
        Me.panelTop.Controls.Add(Me.btnBack)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(897, 48)
        Me.panelTop.TabIndex = 13
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ImageOptions.Image = CType(resources.GetObject("btnNext.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNext.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnNext.Location = New System.Drawing.Point(766, 10)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(126, 22)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "Next"
        '
        'btnBack
        '
        Me.btnBack.ImageOptions.Image = CType(resources.GetObject("btnBack.ImageOptions.Image"), System.Drawing.Image)
        Me.btnBack.Location = New System.Drawing.Point(5, 12)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(133, 22)
        Me.btnBack.TabIndex = 4
        Me.btnBack.Text = "Back"
        '
        'wpWelcomePage
        '
        Me.wpWelcomePage.Controls.Add(Me.layoutControlWelcome)
        Me.wpWelcomePage.Name = "wpWelcomePage"
        Me.wpWelcomePage.Size = New System.Drawing.Size(837, 531)
        Me.wpWelcomePage.Text = "Welcome to the Caliber Portal Settings Wizard"
        '
        'layoutControlWelcome
        '
        Me.layoutControlWelcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControlWelcome.Location = New System.Drawing.Point(0, 0)
        Me.layoutControlWelcome.Name = "layoutControlWelcome"
        Me.layoutControlWelcome.Root = Me.LayoutControlGroup5
        Me.layoutControlWelcome.Size = New System.Drawing.Size(837, 531)
        Me.layoutControlWelcome.TabIndex = 0
        Me.layoutControlWelcome.Text = "LayoutControl1"
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup5.GroupBordersVisible = False
        Me.LayoutControlGroup5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.SimpleLabelItem1})
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
