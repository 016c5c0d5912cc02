Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebClient))
        Me.cmnuLinks = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddLinkLibraryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLinkFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SwitchLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveLinkUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveLinkDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecurityLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sbLinkMain = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.sbMain = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmnuURL = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveURLUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveURLDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpSettings = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnOpenWizard = New ControlsLib.DJButton()
        Me.btnUseGlobalEmailSettings = New ControlsLib.DJButton()
        Me.pnlEmail = New System.Windows.Forms.Panel()
        Me.txtEmail = New ControlsLib.BMMultiLineTextBox()
        Me.chkEmailOther = New ControlsLib.TGCheckBox()
        Me.chkEmailManager = New ControlsLib.TGCheckBox()
        Me.chkSendEmail = New ControlsLib.TGCheckBox()
        Me.lstContactGroups = New ControlsLib.TGListBox()
        Me.pnlC = New System.Windows.Forms.Panel()
        Me.chkArcNotifyMgmtCo = New ControlsLib.TGCheckBox()
        Me.chkACHAllowManual = New ControlsLib.TGCheckBox()
        Me.chkACHAllowDistribution = New ControlsLib.TGCheckBox()
        Me.chkCNotifications = New ControlsLib.TGCheckBox()
        Me.chkCArchitectural = New ControlsLib.TGCheckBox()
        Me.chkHideMailMatrix = New ControlsLib.TGCheckBox()
        Me.chkCProfileDisplayName = New ControlsLib.TGCheckBox()
        Me.chkCServiceRequest = New ControlsLib.TGCheckBox()
        Me.txtACHNotice = New ControlsLib.BMMultiLineTextBox()
        Me.cmnuACHNotice = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UseMasterACHNoticeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkCProfileMailingAddress = New ControlsLib.TGCheckBox()
        Me.chkCWebLinks = New ControlsLib.TGCheckBox()
        Me.chkCProfile = New ControlsLib.TGCheckBox()
        Me.chkCMaintenance = New ControlsLib.TGCheckBox()
        Me.chkCDocuments = New ControlsLib.TGCheckBox()
        Me.chkCCompliance = New ControlsLib.TGCheckBox()
        Me.chkCAccounting = New ControlsLib.TGCheckBox()
        Me.chkCACHSetup = New ControlsLib.TGCheckBox()
        Me.chkC = New ControlsLib.TGCheckBox()
        Me.pnlCC = New System.Windows.Forms.Panel()
        Me.chkCCNotifications = New ControlsLib.TGCheckBox()
        Me.chkCCArchitectural = New ControlsLib.TGCheckBox()
        Me.btnInvoiceSettings = New ControlsLib.DJButton()
        Me.chkCCServiceRequest = New ControlsLib.TGCheckBox()
        Me.chkCCWebLinks = New ControlsLib.TGCheckBox()
        Me.chkCCProfile = New ControlsLib.TGCheckBox()
        Me.chkCCMaintenance = New ControlsLib.TGCheckBox()
        Me.chkCCInvoices = New ControlsLib.TGCheckBox()
        Me.chkCCDocuments = New ControlsLib.TGCheckBox()
        Me.chkCCDelinquency = New ControlsLib.TGCheckBox()
        Me.chkCCCompliance = New ControlsLib.TGCheckBox()
        Me.chkCC = New ControlsLib.TGCheckBox()
        Me.tpPaymentOptions = New DevExpress.XtraTab.XtraTabPage()
        Me.rSelectedProviders = New System.Windows.Forms.RadioButton()
        Me.rPONone = New System.Windows.Forms.RadioButton()
        Me.tpDocuments = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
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
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tsDocsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbDLResetToMaster = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbViewClientContactDirectory = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbViewContactDirectory = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDirectorySettings = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsDocs = New DevExpress.XtraBars.Bar()
        Me.tsDocsAddFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsAddDocument = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsHide = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsUp = New DevExpress.XtraBars.BarButtonItem()
        Me.tsDocsDown = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFiles = New DevExpress.XtraBars.Bar()
        Me.tsFilesView = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFilesAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFilesRename = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFilesDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFilesUp = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFilesDown = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFilesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.gcDocs = New DevExpress.XtraGrid.GridControl()
        Me.gvDocs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpLinks = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.tlLinks = New DevExpress.XtraTreeList.TreeList()
        Me.colLinks = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.gcLinks = New DevExpress.XtraGrid.GridControl()
        Me.gvLinks = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpDirectoryListing = New DevExpress.XtraTab.XtraTabPage()
        Me.scDirectory = New System.Windows.Forms.SplitContainer()
        Me.pnlDLCC = New System.Windows.Forms.Panel()
        Me.chkDLCCOwnersCanView = New ControlsLib.TGCheckBox()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkCWLayout = New ControlsLib.TGCheckBox()
        Me.cboDLContactGroups = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboCCOrderBy3 = New ControlsLib.BMComboBox()
        Me.lblCCOrderBy3 = New System.Windows.Forms.Label()
        Me.cboCCOrderBy2 = New ControlsLib.BMComboBox()
        Me.lblCCOrderBy2 = New System.Windows.Forms.Label()
        Me.cboCCOrderBy1 = New ControlsLib.BMComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pCCDown = New System.Windows.Forms.PictureBox()
        Me.pCCUp = New System.Windows.Forms.PictureBox()
        Me.chkDLCCDateRange = New ControlsLib.TGCheckBox()
        Me.chkDLCCEnd = New ControlsLib.TGCheckBox()
        Me.chkDLCCStart = New ControlsLib.TGCheckBox()
        Me.lstDLCCOrder = New ControlsLib.TGListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkDLCCPhoto = New ControlsLib.TGCheckBox()
        Me.chkDLCCEmail = New ControlsLib.TGCheckBox()
        Me.chkDLCCPhone = New ControlsLib.TGCheckBox()
        Me.chkDLCCName = New ControlsLib.TGCheckBox()
        Me.chkDLCCTitle = New ControlsLib.TGCheckBox()
        Me.pnlDLCCAddress = New System.Windows.Forms.Panel()
        Me.chkDLCCOneLine = New ControlsLib.TGCheckBox()
        Me.chkDLCCCountry = New ControlsLib.TGCheckBox()
        Me.chkDLCCZipCode = New ControlsLib.TGCheckBox()
        Me.chkDLCCState = New ControlsLib.TGCheckBox()
        Me.chkDLCCCity = New ControlsLib.TGCheckBox()
        Me.chkDLCCLotNumber = New ControlsLib.TGCheckBox()
        Me.chkDLCCUnitNumber = New ControlsLib.TGCheckBox()
        Me.chkDLCCAddress2 = New ControlsLib.TGCheckBox()
        Me.chkDLCCAddress1 = New ControlsLib.TGCheckBox()
        Me.chkDLCCAddress = New ControlsLib.TGCheckBox()
        Me.chkDLCCDesc3 = New ControlsLib.TGCheckBox()
        Me.chkDLCCDesc2 = New ControlsLib.TGCheckBox()
        Me.chkDLCCDesc1 = New ControlsLib.TGCheckBox()
        Me.chkDLCC = New ControlsLib.TGCheckBox()
        Me.pnlDLC = New System.Windows.Forms.Panel()
        Me.cboCOrderBy3 = New ControlsLib.BMComboBox()
        Me.lblCOrderBy3 = New System.Windows.Forms.Label()
        Me.cboCOrderBy2 = New ControlsLib.BMComboBox()
        Me.lblCOrderBy2 = New System.Windows.Forms.Label()
        Me.cboCOrderBy1 = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pCDown = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pCUp = New System.Windows.Forms.PictureBox()
        Me.lstDLCOrder = New ControlsLib.TGListBox()
        Me.pnlDLCPeople = New System.Windows.Forms.Panel()
        Me.chkDLCSplitSpouse = New ControlsLib.TGCheckBox()
        Me.chkDLCThirdParties = New ControlsLib.TGCheckBox()
        Me.chkDLCAllOtherOccupants = New ControlsLib.TGCheckBox()
        Me.chkDLCPrimaryOccupant = New ControlsLib.TGCheckBox()
        Me.chkDLCAllOtherOwners = New ControlsLib.TGCheckBox()
        Me.chkDLCPrimaryOwner = New ControlsLib.TGCheckBox()
        Me.chkDLCEmail = New ControlsLib.TGCheckBox()
        Me.chkDLCPhone = New ControlsLib.TGCheckBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.rDLCLF = New System.Windows.Forms.RadioButton()
        Me.rDLCFL = New System.Windows.Forms.RadioButton()
        Me.chkDLCName = New ControlsLib.TGCheckBox()
        Me.pnlDLCMailingAddress = New System.Windows.Forms.Panel()
        Me.chkDLCMailingOneLine = New ControlsLib.TGCheckBox()
        Me.chkDLCMailingCountry = New ControlsLib.TGCheckBox()
        Me.chkDLCMailingZipCode = New ControlsLib.TGCheckBox()
        Me.chkDLCMailingState = New ControlsLib.TGCheckBox()
        Me.chkDLCMailingCity = New ControlsLib.TGCheckBox()
        Me.chkDLCMailingUnitNumber = New ControlsLib.TGCheckBox()
        Me.chkDLCMailingAddress2 = New ControlsLib.TGCheckBox()
        Me.chkDLCMailingAddress1 = New ControlsLib.TGCheckBox()
        Me.chkDLCMailingAddress = New ControlsLib.TGCheckBox()
        Me.pnlDLCUnitAddress = New System.Windows.Forms.Panel()
        Me.chkDLCUnitOneLine = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitCountry = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitZipCode = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitState = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitCity = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitLotNumber = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitUnitNumber = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitAddress2 = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitAddress1 = New ControlsLib.TGCheckBox()
        Me.chkDLCUnitAddress = New ControlsLib.TGCheckBox()
        Me.chkDLCDesc3 = New ControlsLib.TGCheckBox()
        Me.chkDLCDesc2 = New ControlsLib.TGCheckBox()
        Me.chkDLCDesc1 = New ControlsLib.TGCheckBox()
        Me.chkDLCOwnersCanView = New ControlsLib.TGCheckBox()
        Me.chkDLC = New ControlsLib.TGCheckBox()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tpSecurity = New DevExpress.XtraTab.XtraTabPage()
        Me.llOneWayEncryption = New ControlsLib.DJLinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnOverwritePasswords = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGenerateUIDPWD = New ControlsLib.DJButton()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnEnableCheckbox = New ControlsLib.DJButton()
        Me.chkUseCaliberWeb2 = New ControlsLib.TGCheckBox()
        Me.cmnuLinks.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.cmnuURL.SuspendLayout()
        Me.cmnuFiles.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpSettings.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.btnOpenWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUseGlobalEmailSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEmail.SuspendLayout()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailOther.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEmailManager.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstContactGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlC.SuspendLayout()
        CType(Me.chkArcNotifyMgmtCo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArcNotifyMgmtCo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHAllowManual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHAllowManual.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHAllowDistribution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHAllowDistribution.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCNotifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCNotifications.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCArchitectural, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCArchitectural.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideMailMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideMailMatrix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCProfileDisplayName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCProfileDisplayName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCServiceRequest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCServiceRequest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtACHNotice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuACHNotice.SuspendLayout()
        CType(Me.chkCProfileMailingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCProfileMailingAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCWebLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCWebLinks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCMaintenance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCDocuments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCompliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCAccounting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCAccounting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCACHSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCACHSetup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCC.SuspendLayout()
        CType(Me.chkCCNotifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCNotifications.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCArchitectural, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCArchitectural.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnInvoiceSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCServiceRequest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCServiceRequest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCWebLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCWebLinks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCMaintenance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCInvoices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCDocuments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCDelinquency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCDelinquency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCCompliance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCCCompliance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPaymentOptions.SuspendLayout()
        Me.tpDocuments.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.Panel1.SuspendLayout()
        CType(Me.SplitContainerControl1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.Panel2.SuspendLayout()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.tlDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDocs.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpLinks.SuspendLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl2.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.Panel1.SuspendLayout()
        CType(Me.SplitContainerControl2.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.Panel2.SuspendLayout()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.tlLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDirectoryListing.SuspendLayout()
        CType(Me.scDirectory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scDirectory.Panel1.SuspendLayout()
        Me.scDirectory.Panel2.SuspendLayout()
        Me.scDirectory.SuspendLayout()
        Me.pnlDLCC.SuspendLayout()
        CType(Me.chkDLCCOwnersCanView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCOwnersCanView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCWLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCWLayout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDLContactGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDLContactGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCCOrderBy3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCCOrderBy3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCCOrderBy2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCCOrderBy2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCCOrderBy1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCCOrderBy1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pCCDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pCCUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCDateRange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstDLCCOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCPhoto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDLCCAddress.SuspendLayout()
        CType(Me.chkDLCCOneLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCOneLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCZipCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCZipCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCCity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCLotNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCLotNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCUnitNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCUnitNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCAddress2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCAddress1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCDesc3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCDesc3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCDesc2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCDesc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCDesc1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCCDesc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDLC.SuspendLayout()
        CType(Me.cboCOrderBy3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCOrderBy3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCOrderBy2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCOrderBy2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCOrderBy1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCOrderBy1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pCDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pCUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstDLCOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDLCPeople.SuspendLayout()
        CType(Me.chkDLCSplitSpouse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCSplitSpouse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCThirdParties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCThirdParties.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCAllOtherOccupants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCAllOtherOccupants.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCPrimaryOccupant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCPrimaryOccupant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCAllOtherOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCAllOtherOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCPrimaryOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCPrimaryOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.chkDLCName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDLCMailingAddress.SuspendLayout()
        CType(Me.chkDLCMailingOneLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingOneLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingZipCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingZipCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingCity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingUnitNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingUnitNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingAddress2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingAddress1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCMailingAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDLCUnitAddress.SuspendLayout()
        CType(Me.chkDLCUnitOneLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitOneLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitZipCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitZipCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitCity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitLotNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitLotNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitUnitNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitUnitNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitAddress2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitAddress1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCUnitAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCDesc3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCDesc3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCDesc2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCDesc2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCDesc1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCDesc1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCOwnersCanView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLCOwnersCanView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDLC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSecurity.SuspendLayout()
        CType(Me.btnOverwritePasswords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenerateUIDPWD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.btnEnableCheckbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCaliberWeb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCaliberWeb2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmnuLinks
        '
        Me.cmnuLinks.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLinkLibraryToolStripMenuItem, Me.AddLinkFolderToolStripMenuItem, Me.AddLinkToolStripMenuItem, Me.ToolStripSeparator1, Me.SwitchLinkToolStripMenuItem, Me.ShowHideLinksToolStripMenuItem, Me.MoveLinkUpToolStripMenuItem, Me.MoveLinkDownToolStripMenuItem, Me.ToolStripSeparator2, Me.CopyLinkToolStripMenuItem, Me.CutLinkToolStripMenuItem, Me.PasteLinkToolStripMenuItem, Me.ToolStripSeparator3, Me.RenameLinkToolStripMenuItem, Me.DeleteLinkToolStripMenuItem, Me.SecurityLinkToolStripMenuItem})
        Me.cmnuLinks.Name = "cmnuDocs"
        Me.cmnuLinks.Size = New System.Drawing.Size(156, 308)
        '
        'AddLinkLibraryToolStripMenuItem
        '
        Me.AddLinkLibraryToolStripMenuItem.Name = "AddLinkLibraryToolStripMenuItem"
        Me.AddLinkLibraryToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddLinkLibraryToolStripMenuItem.Text = "Add Library"
        '
        'AddLinkFolderToolStripMenuItem
        '
        Me.AddLinkFolderToolStripMenuItem.Name = "AddLinkFolderToolStripMenuItem"
        Me.AddLinkFolderToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddLinkFolderToolStripMenuItem.Text = "Add Folder"
        '
        'AddLinkToolStripMenuItem
        '
        Me.AddLinkToolStripMenuItem.Name = "AddLinkToolStripMenuItem"
        Me.AddLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddLinkToolStripMenuItem.Text = "Add Link"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(152, 6)
        '
        'SwitchLinkToolStripMenuItem
        '
        Me.SwitchLinkToolStripMenuItem.Name = "SwitchLinkToolStripMenuItem"
        Me.SwitchLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.SwitchLinkToolStripMenuItem.Text = "Switch"
        '
        'ShowHideLinksToolStripMenuItem
        '
        Me.ShowHideLinksToolStripMenuItem.Name = "ShowHideLinksToolStripMenuItem"
        Me.ShowHideLinksToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ShowHideLinksToolStripMenuItem.Text = "ShowHideLinks"
        '
        'MoveLinkUpToolStripMenuItem
        '
        Me.MoveLinkUpToolStripMenuItem.Name = "MoveLinkUpToolStripMenuItem"
        Me.MoveLinkUpToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.MoveLinkUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveLinkDownToolStripMenuItem
        '
        Me.MoveLinkDownToolStripMenuItem.Name = "MoveLinkDownToolStripMenuItem"
        Me.MoveLinkDownToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.MoveLinkDownToolStripMenuItem.Text = "Move Down"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(152, 6)
        '
        'CopyLinkToolStripMenuItem
        '
        Me.CopyLinkToolStripMenuItem.Name = "CopyLinkToolStripMenuItem"
        Me.CopyLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CopyLinkToolStripMenuItem.Text = "Copy"
        '
        'CutLinkToolStripMenuItem
        '
        Me.CutLinkToolStripMenuItem.Name = "CutLinkToolStripMenuItem"
        Me.CutLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.CutLinkToolStripMenuItem.Text = "Cut"
        '
        'PasteLinkToolStripMenuItem
        '
        Me.PasteLinkToolStripMenuItem.Name = "PasteLinkToolStripMenuItem"
        Me.PasteLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PasteLinkToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(152, 6)
        '
        'RenameLinkToolStripMenuItem
        '
        Me.RenameLinkToolStripMenuItem.Name = "RenameLinkToolStripMenuItem"
        Me.RenameLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.RenameLinkToolStripMenuItem.Text = "Rename"
        '
        'DeleteLinkToolStripMenuItem
        '
        Me.DeleteLinkToolStripMenuItem.Name = "DeleteLinkToolStripMenuItem"
        Me.DeleteLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.DeleteLinkToolStripMenuItem.Text = "Delete"
        '
        'SecurityLinkToolStripMenuItem
        '
        Me.SecurityLinkToolStripMenuItem.Name = "SecurityLinkToolStripMenuItem"
        Me.SecurityLinkToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.SecurityLinkToolStripMenuItem.Text = "Security"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 592)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(958, 44)
        Me.Panel1.TabIndex = 4
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(877, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList2.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList2.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList2.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList2.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList2.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList2.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList2.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(9, "PrintHS.png")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbLinkMain})
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 510)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(950, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbLinkMain
        '
        Me.sbLinkMain.Name = "sbLinkMain"
        Me.sbLinkMain.Size = New System.Drawing.Size(13, 17)
        Me.sbLinkMain.Text = "  "
        Me.sbLinkMain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbMain})
        Me.StatusStrip2.Location = New System.Drawing.Point(3, 510)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(950, 22)
        Me.StatusStrip2.SizingGrip = False
        Me.StatusStrip2.TabIndex = 1
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'sbMain
        '
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Size = New System.Drawing.Size(13, 17)
        Me.sbMain.Text = "  "
        Me.sbMain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmnuURL
        '
        Me.cmnuURL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewLinkToolStripMenuItem, Me.ViewLinkToolStripMenuItem, Me.EditLinkToolStripMenuItem, Me.DeleteLink, Me.ToolStripSeparator4, Me.MoveURLUpToolStripMenuItem, Me.MoveURLDownToolStripMenuItem})
        Me.cmnuURL.Name = "cmnuFiles"
        Me.cmnuURL.Size = New System.Drawing.Size(149, 142)
        '
        'AddNewLinkToolStripMenuItem
        '
        Me.AddNewLinkToolStripMenuItem.Name = "AddNewLinkToolStripMenuItem"
        Me.AddNewLinkToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.AddNewLinkToolStripMenuItem.Text = "Add New Link"
        '
        'ViewLinkToolStripMenuItem
        '
        Me.ViewLinkToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ViewLinkToolStripMenuItem.Name = "ViewLinkToolStripMenuItem"
        Me.ViewLinkToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.ViewLinkToolStripMenuItem.Text = "View Link"
        '
        'EditLinkToolStripMenuItem
        '
        Me.EditLinkToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.EditLinkToolStripMenuItem.Name = "EditLinkToolStripMenuItem"
        Me.EditLinkToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.EditLinkToolStripMenuItem.Text = "Edit Link"
        '
        'DeleteLink
        '
        Me.DeleteLink.Name = "DeleteLink"
        Me.DeleteLink.Size = New System.Drawing.Size(148, 22)
        Me.DeleteLink.Text = "Delete Link"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(145, 6)
        '
        'MoveURLUpToolStripMenuItem
        '
        Me.MoveURLUpToolStripMenuItem.Name = "MoveURLUpToolStripMenuItem"
        Me.MoveURLUpToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.MoveURLUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveURLDownToolStripMenuItem
        '
        Me.MoveURLDownToolStripMenuItem.Name = "MoveURLDownToolStripMenuItem"
        Me.MoveURLDownToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.MoveURLDownToolStripMenuItem.Text = "Move Down"
        '
        'cmnuFiles
        '
        Me.cmnuFiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewDocumentToolStripMenuItem, Me.ViewDocumentToolStripMenuItem, Me.EditNameToolStripMenuItem, Me.UploadReplacementFileToolStripMenuItem, Me.DeleteDocumentToolStripMenuItem, Me.CopyDocument, Me.ToolStripMenuItem4, Me.WebToolStripMenuItem, Me.ResaleToolStripMenuItem, Me.ToolStripMenuItem5, Me.MoveUpToolStripMenuItem1, Me.MoveDownToolStripMenuItem1})
        Me.cmnuFiles.Name = "cmnuFiles"
        Me.cmnuFiles.Size = New System.Drawing.Size(206, 236)
        '
        'AddNewDocumentToolStripMenuItem
        '
        Me.AddNewDocumentToolStripMenuItem.Name = "AddNewDocumentToolStripMenuItem"
        Me.AddNewDocumentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.AddNewDocumentToolStripMenuItem.Text = "Add New Document"
        '
        'ViewDocumentToolStripMenuItem
        '
        Me.ViewDocumentToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewDocumentToolStripMenuItem.Name = "ViewDocumentToolStripMenuItem"
        Me.ViewDocumentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ViewDocumentToolStripMenuItem.Text = "View Document"
        '
        'EditNameToolStripMenuItem
        '
        Me.EditNameToolStripMenuItem.Name = "EditNameToolStripMenuItem"
        Me.EditNameToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.EditNameToolStripMenuItem.Text = "Edit Name"
        '
        'UploadReplacementFileToolStripMenuItem
        '
        Me.UploadReplacementFileToolStripMenuItem.Name = "UploadReplacementFileToolStripMenuItem"
        Me.UploadReplacementFileToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.UploadReplacementFileToolStripMenuItem.Text = "Upload Replacement File"
        '
        'DeleteDocumentToolStripMenuItem
        '
        Me.DeleteDocumentToolStripMenuItem.Name = "DeleteDocumentToolStripMenuItem"
        Me.DeleteDocumentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.DeleteDocumentToolStripMenuItem.Text = "Delete Document"
        '
        'CopyDocument
        '
        Me.CopyDocument.Name = "CopyDocument"
        Me.CopyDocument.Size = New System.Drawing.Size(205, 22)
        Me.CopyDocument.Text = "Copy Document"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(202, 6)
        '
        'WebToolStripMenuItem
        '
        Me.WebToolStripMenuItem.CheckOnClick = True
        Me.WebToolStripMenuItem.Name = "WebToolStripMenuItem"
        Me.WebToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.WebToolStripMenuItem.Text = "Web"
        '
        'ResaleToolStripMenuItem
        '
        Me.ResaleToolStripMenuItem.CheckOnClick = True
        Me.ResaleToolStripMenuItem.Name = "ResaleToolStripMenuItem"
        Me.ResaleToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ResaleToolStripMenuItem.Text = "Resale"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(202, 6)
        '
        'MoveUpToolStripMenuItem1
        '
        Me.MoveUpToolStripMenuItem1.Name = "MoveUpToolStripMenuItem1"
        Me.MoveUpToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.MoveUpToolStripMenuItem1.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem1
        '
        Me.MoveDownToolStripMenuItem1.Name = "MoveDownToolStripMenuItem1"
        Me.MoveDownToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.MoveDownToolStripMenuItem1.Text = "Move Down"
        '
        'ofd1
        '
        Me.ofd1.Filter = "All files (*.*)|*.*"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "page_white_database.png")
        Me.ImageList1.Images.SetKeyName(1, "folder.png")
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 32)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpSettings
        Me.tabMain.Size = New System.Drawing.Size(958, 560)
        Me.tabMain.TabIndex = 5
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpSettings, Me.tpPaymentOptions, Me.tpDocuments, Me.tpLinks, Me.tpDirectoryListing})
        '
        'tpSettings
        '
        Me.tpSettings.Appearance.Header.Options.UseTextOptions = True
        Me.tpSettings.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tpSettings.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.tpSettings.Appearance.PageClient.Options.UseBackColor = True
        Me.tpSettings.Controls.Add(Me.GroupControl1)
        Me.tpSettings.Controls.Add(Me.btnOpenWizard)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

End Class
