Partial Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucVendorInfo))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.cmnuInsurance = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddPolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditPolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeletePolicyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.txtPhone = New DevExpress.XtraEditors.TextEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit()
        Me.pbEmail = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFax = New DevExpress.XtraEditors.TextEdit()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.pbWebsite = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtWebsite = New DevExpress.XtraEditors.TextEdit()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.pbLinkedIn = New System.Windows.Forms.PictureBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.pbTwitter = New System.Windows.Forms.PictureBox()
        Me.txtFacebook = New DevExpress.XtraEditors.TextEdit()
        Me.pbFacebook = New System.Windows.Forms.PictureBox()
        Me.txtTwitter = New DevExpress.XtraEditors.TextEdit()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtLinkedIn = New DevExpress.XtraEditors.TextEdit()
        Me.pnlRating = New DevExpress.XtraEditors.PanelControl()
        Me.pbA5 = New DevExpress.XtraEditors.PictureEdit()
        Me.cmnuEMPTY = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pbA4 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbA3 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbA2 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbA1 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbJ5 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbJ4 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbJ3 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbJ2 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbJ1 = New DevExpress.XtraEditors.PictureEdit()
        Me.pbO5 = New DevExpress.XtraEditors.PictureEdit()
        Me.chkAllRatings = New ControlsLib.TGCheckBox()
        Me.pbO4 = New DevExpress.XtraEditors.PictureEdit()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pbO3 = New DevExpress.XtraEditors.PictureEdit()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pbO2 = New DevExpress.XtraEditors.PictureEdit()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pbO1 = New DevExpress.XtraEditors.PictureEdit()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnViewPrimaryContact = New ControlsLib.DJButton()
        Me.lblPrimaryContact = New DevExpress.XtraEditors.LabelControl()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.XtraTabControl2 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage4 = New DevExpress.XtraTab.XtraTabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtState = New DevExpress.XtraEditors.TextEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCounty = New DevExpress.XtraEditors.TextEdit()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtAddress1 = New DevExpress.XtraEditors.TextEdit()
        Me.txtCity = New DevExpress.XtraEditors.TextEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtZip = New DevExpress.XtraEditors.TextEdit()
        Me.txtCountry = New DevExpress.XtraEditors.TextEdit()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAddress2 = New DevExpress.XtraEditors.TextEdit()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.XtraTabPage5 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlRemitAddress = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtRemitState = New DevExpress.XtraEditors.TextEdit()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtRemitCity = New DevExpress.XtraEditors.TextEdit()
        Me.txtRemitZip = New DevExpress.XtraEditors.TextEdit()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtRemitAddress2 = New DevExpress.XtraEditors.TextEdit()
        Me.txtRemitCountry = New DevExpress.XtraEditors.TextEdit()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtRemitAddress1 = New DevExpress.XtraEditors.TextEdit()
        Me.chkSameAsLocation = New ControlsLib.TGCheckBox()
        Me.clstActivityTypes = New ControlsLib.TGCheckedListBox()
        Me.cmnuActivityTypes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewActivityTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditActivityTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteActivityTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.gcContacts = New ControlsLib.BMDataGridView()
        Me.gvContacts = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmnuContacts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewContactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditContactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteContactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.pbStateTaxID = New System.Windows.Forms.PictureBox()
        Me.pbEIN = New System.Windows.Forms.PictureBox()
        Me.btnStateTaxID = New ControlsLib.DJButton()
        Me.btnEditEIN = New ControlsLib.DJButton()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.chkCorporateAccPayee = New ControlsLib.TGCheckBox()
        Me.chkCombinePayments = New ControlsLib.TGCheckBox()
        Me.chkActive = New ControlsLib.TGCheckBox()
        Me.clstPaymentTypes = New ControlsLib.TGCheckedListBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnl1099 = New System.Windows.Forms.Panel()
        Me.cboForm1099Types = New ControlsLib.BMComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.pnlSoleProprietor = New System.Windows.Forms.Panel()
        Me.pbSSN = New System.Windows.Forms.PictureBox()
        Me.btnEditSSN = New ControlsLib.DJButton()
        Me.txtSoleProprietorSSN = New DevExpress.XtraEditors.TextEdit()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtSoleProprietorName = New DevExpress.XtraEditors.TextEdit()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.chkEDDReported = New ControlsLib.TGCheckBox()
        Me.chkEDDRequired = New ControlsLib.TGCheckBox()
        Me.txtContractorLicense = New DevExpress.XtraEditors.TextEdit()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtBusinessLicense = New DevExpress.XtraEditors.TextEdit()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtStateTaxIDNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.chkSoleProprietor = New ControlsLib.TGCheckBox()
        Me.chk1099Required = New ControlsLib.TGCheckBox()
        Me.txtCheckDisplayName = New DevExpress.XtraEditors.TextEdit()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtCreditLimit = New DevExpress.XtraEditors.TextEdit()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cboPaymentTerms = New ControlsLib.BMComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboAccountTypes = New ControlsLib.BMComboBox()
        Me.txtAccountNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEIN = New DevExpress.XtraEditors.TextEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gcInsurance = New ControlsLib.BMDataGridView()
        Me.gvInsurance = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcInvoices = New ControlsLib.BMDataGridView()
        Me.cmnuInvoices = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnterNewInvoiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePaymentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewClearedCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvInvoices = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.uDocs = New CaliberDocuments.ucDocuments()
        Me.tvAssignments = New DevExpress.XtraTreeList.TreeList()
        Me.colAssignment = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cmnuNotes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtACHBankName = New DevExpress.XtraEditors.TextEdit()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.chkACHActive = New ControlsLib.TGCheckBox()
        Me.txtACHAccountingNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtACHRoutingNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.imgCheckboxes = New System.Windows.Forms.ImageList(Me.components)
        Me.cmnuAssign = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AssignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnAssignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DoNotAllowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtVendorName = New DevExpress.XtraEditors.TextEdit()
        Me.lblVendorName = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpInfo = New DevExpress.XtraTab.XtraTabPage()
        Me.tpActivityTypes = New DevExpress.XtraTab.XtraTabPage()
        Me.tpContacts = New DevExpress.XtraTab.XtraTabPage()
        Me.standaloneContacts = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbNew1099Item = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEdit1099Item = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete1099Item = New DevExpress.XtraBars.BarButtonItem()
        Me.standalone1099 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.tsbAssignmentsExpandAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbAssignmentsCollapseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbCopyAssignments = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPasteAssignments = New DevExpress.XtraBars.BarButtonItem()
        Me.standaloneAssignments = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.cboInvoiceDateRange = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.tsbReloadInvoices = New DevExpress.XtraBars.BarButtonItem()
        Me.sbInvoices = New DevExpress.XtraBars.BarStaticItem()
        Me.tsbPrintInvoiceList = New DevExpress.XtraBars.BarButtonItem()
        Me.standaloneInvoices = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.Bar4 = New DevExpress.XtraBars.Bar()
        Me.tsbNewVendorContact = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditVendorContact = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteVendorContact = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar5 = New DevExpress.XtraBars.Bar()
        Me.tsbNewInsurance = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditInsurance = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteInsurance = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbInsuranceExempt = New DevExpress.XtraBars.BarEditItem()
        Me.chkInsuranceExempt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.tsbInsuranceExemptText = New DevExpress.XtraBars.BarStaticItem()
        Me.standaloneInsurance = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.tpAccounting = New DevExpress.XtraTab.XtraTabPage()
        Me.tpInsurance = New DevExpress.XtraTab.XtraTabPage()
        Me.tpInvoices = New DevExpress.XtraTab.XtraTabPage()
        Me.tpDocuments = New DevExpress.XtraTab.XtraTabPage()
        Me.tpAssignments = New DevExpress.XtraTab.XtraTabPage()
        Me.tpNotes = New DevExpress.XtraTab.XtraTabPage()
        Me.uNotes = New AP___Vendor_Management.ucVendorNotes()
        Me.tp1099Info = New DevExpress.XtraTab.XtraTabPage()
        Me.gc1099 = New ControlsLib.BMDataGridView()
        Me.gv1099 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpMailingMatrix = New DevExpress.XtraTab.XtraTabPage()
        Me.gcMailMatrix = New ControlsLib.BMDataGridView()
        Me.gvMailMatrix = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpACH = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.txtVendorCode = New DevExpress.XtraEditors.TextEdit()
        Me.lblVendorID = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtVendorDBA = New DevExpress.XtraEditors.TextEdit()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtLocation = New DevExpress.XtraEditors.TextEdit()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cd1 = New System.Windows.Forms.ColorDialog()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.imgStarImages = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuInsurance.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.pbWebsite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebsite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage3.SuspendLayout()
        CType(Me.pbLinkedIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTwitter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFacebook.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbFacebook, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTwitter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLinkedIn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlRating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRating.SuspendLayout()
        CType(Me.pbA5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbA1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbJ5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbJ4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbJ3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbJ2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbJ1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbO5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllRatings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllRatings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbO4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbO3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbO2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbO1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnViewPrimaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl2.SuspendLayout()
        Me.XtraTabPage4.SuspendLayout()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCounty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage5.SuspendLayout()
        Me.pnlRemitAddress.SuspendLayout()
        CType(Me.txtRemitState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemitAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSameAsLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSameAsLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstActivityTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuActivityTypes.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.gcContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuContacts.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.pbStateTaxID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnStateTaxID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEditEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.chkCorporateAccPayee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCorporateAccPayee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombinePayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombinePayments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstPaymentTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl1099.SuspendLayout()
        CType(Me.cboForm1099Types, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboForm1099Types.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSoleProprietor.SuspendLayout()
        CType(Me.pbSSN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEditSSN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoleProprietorSSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoleProprietorName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEDDReported, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEDDReported.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEDDRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEDDRequired.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContractorLicense.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusinessLicense.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStateTaxIDNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSoleProprietor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSoleProprietor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk1099Required, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk1099Required.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckDisplayName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCreditLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPaymentTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPaymentTerms.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccountTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccountTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEIN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcInsurance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvInsurance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuInvoices.SuspendLayout()
        CType(Me.gvInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvAssignments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuNotes.SuspendLayout()
        CType(Me.txtACHBankName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACHActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtACHAccountingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtACHRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuAssign.SuspendLayout()
        CType(Me.txtVendorName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpInfo.SuspendLayout()
        Me.tpActivityTypes.SuspendLayout()
        Me.tpContacts.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInsuranceExempt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAccounting.SuspendLayout()
        Me.tpInsurance.SuspendLayout()
        Me.tpInvoices.SuspendLayout()
        Me.tpDocuments.SuspendLayout()
        Me.tpAssignments.SuspendLayout()
        Me.tpNotes.SuspendLayout()
        Me.tp1099Info.SuspendLayout()
        CType(Me.gc1099, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gv1099, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMailingMatrix.SuspendLayout()
        CType(Me.gcMailMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMailMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpACH.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.txtVendorCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVendorDBA.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStarImages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(384, 5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 41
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
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(464, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 42
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'cmnuInsurance
        '
        Me.cmnuInsurance.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddPolicyToolStripMenuItem, Me.EditPolicyToolStripMenuItem, Me.DeletePolicyToolStripMenuItem})
        Me.cmnuInsurance.Name = "cmnuInsurance"
        Me.cmnuInsurance.Size = New System.Drawing.Size(143, 70)
        '
        'AddPolicyToolStripMenuItem
        '
        Me.AddPolicyToolStripMenuItem.Name = "AddPolicyToolStripMenuItem"
        Me.AddPolicyToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.AddPolicyToolStripMenuItem.Text = "Add Policy"
        '
        'EditPolicyToolStripMenuItem
        '
        Me.EditPolicyToolStripMenuItem.Name = "EditPolicyToolStripMenuItem"
        Me.EditPolicyToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.EditPolicyToolStripMenuItem.Text = "Edit Policy"
        '
        'DeletePolicyToolStripMenuItem
        '
        Me.DeletePolicyToolStripMenuItem.Name = "DeletePolicyToolStripMenuItem"
        Me.DeletePolicyToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.DeletePolicyToolStripMenuItem.Text = "Delete Policy"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.XtraTabControl1)
        Me.Panel2.Controls.Add(Me.pnlRating)
        Me.Panel2.Controls.Add(Me.btnViewPrimaryContact)
        Me.Panel2.Controls.Add(Me.lblPrimaryContact)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.XtraTabControl2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(537, 379)
        Me.Panel2.TabIndex = 56
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl1.Location = New System.Drawing.Point(7, 36)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(347, 118)
        Me.XtraTabControl1.TabIndex = 58
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.XtraTabPage3})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.txtPhone)
        Me.XtraTabPage1.Controls.Add(Me.Label3)
        Me.XtraTabPage1.Controls.Add(Me.txtEmail)
        Me.XtraTabPage1.Controls.Add(Me.pbEmail)
        Me.XtraTabPage1.Controls.Add(Me.Label5)
        Me.XtraTabPage1.Controls.Add(Me.Label4)
        Me.XtraTabPage1.Controls.Add(Me.txtFax)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(341, 90)
        Me.XtraTabPage1.Text = "Phone / Email"
        '
        'txtPhone
        '
        Me.txtPhone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhone.Location = New System.Drawing.Point(76, 8)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(257, 20)
        Me.txtPhone.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Main Phone:"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(76, 62)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(237, 20)
        Me.txtEmail.TabIndex = 11
        '
        'pbEmail
        '
        Me.pbEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbEmail.Enabled = False
        Me.pbEmail.Image = CType(resources.GetObject("pbEmail.Image"), System.Drawing.Image)
        Me.pbEmail.Location = New System.Drawing.Point(318, 65)
        Me.pbEmail.Name = "pbEmail"
        Me.pbEmail.Size = New System.Drawing.Size(16, 16)
        Me.pbEmail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbEmail.TabIndex = 56
        Me.pbEmail.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbEmail, "Send email to vendor")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Main Email:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Main Fax:"
        '
        'txtFax
        '
        Me.txtFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFax.Location = New System.Drawing.Point(76, 35)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(257, 20)
        Me.txtFax.TabIndex = 7
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.pbWebsite)
        Me.XtraTabPage2.Controls.Add(Me.Label6)
        Me.XtraTabPage2.Controls.Add(Me.txtWebsite)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(341, 90)
        Me.XtraTabPage2.Text = "Web"
        '
        'pbWebsite
        '
        Me.pbWebsite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbWebsite.Image = CType(resources.GetObject("pbWebsite.Image"), System.Drawing.Image)
        Me.pbWebsite.Location = New System.Drawing.Point(318, 11)
        Me.pbWebsite.Name = "pbWebsite"
        Me.pbWebsite.Size = New System.Drawing.Size(16, 16)
        Me.pbWebsite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbWebsite.TabIndex = 58
        Me.pbWebsite.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbWebsite, "Open website in browser")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Website:"
        '
        'txtWebsite
        '
        Me.txtWebsite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWebsite.Location = New System.Drawing.Point(76, 8)
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.Size = New System.Drawing.Size(235, 20)
        Me.txtWebsite.TabIndex = 12
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Controls.Add(Me.pbLinkedIn)
        Me.XtraTabPage3.Controls.Add(Me.Label45)
        Me.XtraTabPage3.Controls.Add(Me.pbTwitter)
        Me.XtraTabPage3.Controls.Add(Me.txtFacebook)
        Me.XtraTabPage3.Controls.Add(Me.pbFacebook)
        Me.XtraTabPage3.Controls.Add(Me.txtTwitter)
        Me.XtraTabPage3.Controls.Add(Me.Label47)
        Me.XtraTabPage3.Controls.Add(Me.Label46)
        Me.XtraTabPage3.Controls.Add(Me.txtLinkedIn)
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(341, 90)
        Me.XtraTabPage3.Text = "Social Media"
        '
        'pbLinkedIn
        '
        Me.pbLinkedIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbLinkedIn.BackColor = System.Drawing.Color.Transparent
        Me.pbLinkedIn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbLinkedIn.Image = CType(resources.GetObject("pbLinkedIn.Image"), System.Drawing.Image)
        Me.pbLinkedIn.Location = New System.Drawing.Point(318, 62)
        Me.pbLinkedIn.Name = "pbLinkedIn"
        Me.pbLinkedIn.Size = New System.Drawing.Size(16, 16)
        Me.pbLinkedIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbLinkedIn.TabIndex = 59
        Me.pbLinkedIn.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbLinkedIn, "Open LinkedIn in browser")
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(6, 11)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(57, 13)
        Me.Label45.TabIndex = 44
        Me.Label45.Text = "Facebook:"
        '
        'pbTwitter
        '
        Me.pbTwitter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbTwitter.BackColor = System.Drawing.Color.Transparent
        Me.pbTwitter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbTwitter.Image = CType(resources.GetObject("pbTwitter.Image"), System.Drawing.Image)
        Me.pbTwitter.Location = New System.Drawing.Point(316, 35)
        Me.pbTwitter.Name = "pbTwitter"
        Me.pbTwitter.Size = New System.Drawing.Size(18, 17)
        Me.pbTwitter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbTwitter.TabIndex = 58
        Me.pbTwitter.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbTwitter, "Open Twitter in browser")
        '
        'txtFacebook
        '
        Me.txtFacebook.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFacebook.Location = New System.Drawing.Point(76, 8)
        Me.txtFacebook.Name = "txtFacebook"
        Me.txtFacebook.Size = New System.Drawing.Size(236, 20)
        Me.txtFacebook.TabIndex = 43
        '
        'pbFacebook
        '
        Me.pbFacebook.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbFacebook.BackColor = System.Drawing.Color.Transparent
        Me.pbFacebook.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbFacebook.Image = CType(resources.GetObject("pbFacebook.Image"), System.Drawing.Image)
        Me.pbFacebook.Location = New System.Drawing.Point(318, 8)
        Me.pbFacebook.Name = "pbFacebook"
        Me.pbFacebook.Size = New System.Drawing.Size(16, 16)
        Me.pbFacebook.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbFacebook.TabIndex = 57
        Me.pbFacebook.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbFacebook, "Open Facebook in browser")
        '
        'txtTwitter
        '
        Me.txtTwitter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTwitter.Location = New System.Drawing.Point(76, 35)
        Me.txtTwitter.Name = "txtTwitter"
        Me.txtTwitter.Size = New System.Drawing.Size(236, 20)
        Me.txtTwitter.TabIndex = 45
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 65)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(54, 13)
        Me.Label47.TabIndex = 48
        Me.Label47.Text = "Linked In:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(6, 38)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(45, 13)
        Me.Label46.TabIndex = 46
        Me.Label46.Text = "Twitter:"
        '
        'txtLinkedIn
        '
        Me.txtLinkedIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLinkedIn.Location = New System.Drawing.Point(76, 62)
        Me.txtLinkedIn.Name = "txtLinkedIn"
        Me.txtLinkedIn.Size = New System.Drawing.Size(236, 20)
        Me.txtLinkedIn.TabIndex = 47
        '
        'pnlRating
        '
        Me.pnlRating.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRating.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnlRating.Controls.Add(Me.pbA5)
        Me.pnlRating.Controls.Add(Me.pbA4)
        Me.pnlRating.Controls.Add(Me.pbA3)
        Me.pnlRating.Controls.Add(Me.pbA2)
        Me.pnlRating.Controls.Add(Me.pbA1)
        Me.pnlRating.Controls.Add(Me.pbJ5)
        Me.pnlRating.Controls.Add(Me.pbJ4)
        Me.pnlRating.Controls.Add(Me.pbJ3)
        Me.pnlRating.Controls.Add(Me.pbJ2)
        Me.pnlRating.Controls.Add(Me.pbJ1)
        Me.pnlRating.Controls.Add(Me.pbO5)
        Me.pnlRating.Controls.Add(Me.chkAllRatings)
        Me.pnlRating.Controls.Add(Me.pbO4)
        Me.pnlRating.Controls.Add(Me.Label22)
        Me.pnlRating.Controls.Add(Me.pbO3)
        Me.pnlRating.Controls.Add(Me.Label19)
        Me.pnlRating.Controls.Add(Me.pbO2)
        Me.pnlRating.Controls.Add(Me.Label17)
        Me.pnlRating.Controls.Add(Me.pbO1)
        Me.pnlRating.Controls.Add(Me.Label18)
        Me.pnlRating.Location = New System.Drawing.Point(363, 44)
        Me.pnlRating.Name = "pnlRating"
        Me.pnlRating.Size = New System.Drawing.Size(169, 102)
        Me.pnlRating.TabIndex = 53
        '
        'pbA5
        '
        Me.pbA5.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbA5.EditValue = CType(resources.GetObject("pbA5.EditValue"), Object)
        Me.pbA5.Location = New System.Drawing.Point(139, 75)
        Me.pbA5.Name = "pbA5"
        Me.pbA5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbA5.Properties.Appearance.Options.UseBackColor = True
        Me.pbA5.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbA5.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbA5.Properties.NullText = " "
        Me.pbA5.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbA5.Size = New System.Drawing.Size(20, 20)
        Me.pbA5.TabIndex = 73
        '
        'cmnuEMPTY
        '
        Me.cmnuEMPTY.Name = "cmnuEMPTY"
        Me.cmnuEMPTY.Size = New System.Drawing.Size(61, 4)
        '
        'pbA4
        '
        Me.pbA4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbA4.EditValue = CType(resources.GetObject("pbA4.EditValue"), Object)
        Me.pbA4.Location = New System.Drawing.Point(119, 75)
        Me.pbA4.Name = "pbA4"
        Me.pbA4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbA4.Properties.Appearance.Options.UseBackColor = True
        Me.pbA4.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbA4.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbA4.Properties.NullText = " "
        Me.pbA4.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbA4.Size = New System.Drawing.Size(20, 20)
        Me.pbA4.TabIndex = 72
        '
        'pbA3
        '
        Me.pbA3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbA3.EditValue = CType(resources.GetObject("pbA3.EditValue"), Object)
        Me.pbA3.Location = New System.Drawing.Point(99, 75)
        Me.pbA3.Name = "pbA3"
        Me.pbA3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbA3.Properties.Appearance.Options.UseBackColor = True
        Me.pbA3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbA3.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbA3.Properties.NullText = " "
        Me.pbA3.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbA3.Size = New System.Drawing.Size(20, 20)
        Me.pbA3.TabIndex = 71
        '
        'pbA2
        '
        Me.pbA2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbA2.EditValue = CType(resources.GetObject("pbA2.EditValue"), Object)
        Me.pbA2.Location = New System.Drawing.Point(79, 75)
        Me.pbA2.Name = "pbA2"
        Me.pbA2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbA2.Properties.Appearance.Options.UseBackColor = True
        Me.pbA2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbA2.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbA2.Properties.NullText = " "
        Me.pbA2.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbA2.Size = New System.Drawing.Size(20, 20)
        Me.pbA2.TabIndex = 70
        '
        'pbA1
        '
        Me.pbA1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbA1.EditValue = CType(resources.GetObject("pbA1.EditValue"), Object)
        Me.pbA1.Location = New System.Drawing.Point(59, 75)
        Me.pbA1.Name = "pbA1"
        Me.pbA1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbA1.Properties.Appearance.Options.UseBackColor = True
        Me.pbA1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbA1.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbA1.Properties.NullText = " "
        Me.pbA1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbA1.Size = New System.Drawing.Size(20, 20)
        Me.pbA1.TabIndex = 69
        '
        'pbJ5
        '
        Me.pbJ5.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbJ5.EditValue = CType(resources.GetObject("pbJ5.EditValue"), Object)
        Me.pbJ5.Location = New System.Drawing.Point(139, 49)
        Me.pbJ5.Name = "pbJ5"
        Me.pbJ5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbJ5.Properties.Appearance.Options.UseBackColor = True
        Me.pbJ5.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbJ5.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbJ5.Properties.NullText = " "
        Me.pbJ5.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbJ5.Size = New System.Drawing.Size(20, 20)
        Me.pbJ5.TabIndex = 68
        '
        'pbJ4
        '
        Me.pbJ4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbJ4.EditValue = CType(resources.GetObject("pbJ4.EditValue"), Object)
        Me.pbJ4.Location = New System.Drawing.Point(119, 49)
        Me.pbJ4.Name = "pbJ4"
        Me.pbJ4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbJ4.Properties.Appearance.Options.UseBackColor = True
        Me.pbJ4.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbJ4.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbJ4.Properties.NullText = " "
        Me.pbJ4.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbJ4.Size = New System.Drawing.Size(20, 20)
        Me.pbJ4.TabIndex = 67
        '
        'pbJ3
        '
        Me.pbJ3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbJ3.EditValue = CType(resources.GetObject("pbJ3.EditValue"), Object)
        Me.pbJ3.Location = New System.Drawing.Point(99, 49)
        Me.pbJ3.Name = "pbJ3"
        Me.pbJ3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbJ3.Properties.Appearance.Options.UseBackColor = True
        Me.pbJ3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbJ3.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbJ3.Properties.NullText = " "
        Me.pbJ3.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbJ3.Size = New System.Drawing.Size(20, 20)
        Me.pbJ3.TabIndex = 66
        '
        'pbJ2
        '
        Me.pbJ2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbJ2.EditValue = CType(resources.GetObject("pbJ2.EditValue"), Object)
        Me.pbJ2.Location = New System.Drawing.Point(79, 49)
        Me.pbJ2.Name = "pbJ2"
        Me.pbJ2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbJ2.Properties.Appearance.Options.UseBackColor = True
        Me.pbJ2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbJ2.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbJ2.Properties.NullText = " "
        Me.pbJ2.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbJ2.Size = New System.Drawing.Size(20, 20)
        Me.pbJ2.TabIndex = 65
        '
        'pbJ1
        '
        Me.pbJ1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbJ1.EditValue = CType(resources.GetObject("pbJ1.EditValue"), Object)
        Me.pbJ1.Location = New System.Drawing.Point(59, 49)
        Me.pbJ1.Name = "pbJ1"
        Me.pbJ1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbJ1.Properties.Appearance.Options.UseBackColor = True
        Me.pbJ1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbJ1.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbJ1.Properties.NullText = " "
        Me.pbJ1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbJ1.Size = New System.Drawing.Size(20, 20)
        Me.pbJ1.TabIndex = 64
        '
        'pbO5
        '
        Me.pbO5.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbO5.Location = New System.Drawing.Point(139, 23)
        Me.pbO5.Name = "pbO5"
        Me.pbO5.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbO5.Properties.Appearance.Options.UseBackColor = True
        Me.pbO5.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbO5.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbO5.Properties.NullText = " "
        Me.pbO5.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbO5.Size = New System.Drawing.Size(20, 20)
        Me.pbO5.TabIndex = 63
        '
        'chkAllRatings
        '
        Me.chkAllRatings.AutoCheck = False
        Me.chkAllRatings.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllRatings.EditValue = True
        Me.chkAllRatings.Location = New System.Drawing.Point(129, 2)
        Me.chkAllRatings.Name = "chkAllRatings"
        Me.chkAllRatings.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllRatings.Properties.Appearance.Options.UseFont = True
        Me.chkAllRatings.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllRatings.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllRatings.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkAllRatings.Properties.AutoHeight = False
        Me.chkAllRatings.Properties.Caption = "ALL"
        Me.chkAllRatings.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllRatings.Size = New System.Drawing.Size(37, 19)
        Me.chkAllRatings.TabIndex = 55
        Me.chkAllRatings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllRatings.UseVisualStyleBackColor = False
        Me.chkAllRatings.Visible = False
        '
        'pbO4
        '
        Me.pbO4.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbO4.EditValue = CType(resources.GetObject("pbO4.EditValue"), Object)
        Me.pbO4.Location = New System.Drawing.Point(119, 23)
        Me.pbO4.Name = "pbO4"
        Me.pbO4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbO4.Properties.Appearance.Options.UseBackColor = True
        Me.pbO4.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbO4.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbO4.Properties.NullText = " "
        Me.pbO4.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbO4.Size = New System.Drawing.Size(20, 20)
        Me.pbO4.TabIndex = 62
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(1, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 16)
        Me.Label22.TabIndex = 54
        Me.Label22.Text = "Ratings"
        Me.ToolTip1.SetToolTip(Me.Label22, "Right-click to change star color")
        '
        'pbO3
        '
        Me.pbO3.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbO3.EditValue = CType(resources.GetObject("pbO3.EditValue"), Object)
        Me.pbO3.Location = New System.Drawing.Point(99, 23)
        Me.pbO3.Name = "pbO3"
        Me.pbO3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbO3.Properties.Appearance.Options.UseBackColor = True
        Me.pbO3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbO3.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbO3.Properties.NullText = " "
        Me.pbO3.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbO3.Size = New System.Drawing.Size(20, 20)
        Me.pbO3.TabIndex = 61
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(15, 79)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 13)
        Me.Label19.TabIndex = 51
        Me.Label19.Text = "Admin:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pbO2
        '
        Me.pbO2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbO2.EditValue = CType(resources.GetObject("pbO2.EditValue"), Object)
        Me.pbO2.Location = New System.Drawing.Point(79, 23)
        Me.pbO2.Name = "pbO2"
        Me.pbO2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbO2.Properties.Appearance.Options.UseBackColor = True
        Me.pbO2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbO2.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbO2.Properties.NullText = " "
        Me.pbO2.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbO2.Size = New System.Drawing.Size(20, 20)
        Me.pbO2.TabIndex = 60
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 27)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 13)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = "Overall:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pbO1
        '
        Me.pbO1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbO1.EditValue = CType(resources.GetObject("pbO1.EditValue"), Object)
        Me.pbO1.Location = New System.Drawing.Point(59, 23)
        Me.pbO1.Name = "pbO1"
        Me.pbO1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbO1.Properties.Appearance.Options.UseBackColor = True
        Me.pbO1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbO1.Properties.ContextMenuStrip = Me.cmnuEMPTY
        Me.pbO1.Properties.NullText = " "
        Me.pbO1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbO1.Size = New System.Drawing.Size(20, 20)
        Me.pbO1.TabIndex = 56
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(27, 53)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(28, 13)
        Me.Label18.TabIndex = 49
        Me.Label18.Text = "Job:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnViewPrimaryContact
        '
        Me.btnViewPrimaryContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnViewPrimaryContact.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewPrimaryContact.Appearance.ForeColor = System.Drawing.Color.White
        Me.btnViewPrimaryContact.Appearance.Options.UseFont = True
        Me.btnViewPrimaryContact.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewPrimaryContact.Enabled = False
        Me.btnViewPrimaryContact.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewPrimaryContact.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewPrimaryContact.ImageKey = ""
        Me.btnViewPrimaryContact.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewPrimaryContact.Location = New System.Drawing.Point(499, 10)
        Me.btnViewPrimaryContact.Name = "btnViewPrimaryContact"
        Me.btnViewPrimaryContact.Size = New System.Drawing.Size(34, 17)
        Me.btnViewPrimaryContact.TabIndex = 5
        Me.btnViewPrimaryContact.Text = "VIEW"
        Me.btnViewPrimaryContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewPrimaryContact.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewPrimaryContact.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnViewPrimaryContact.UseVisualStyleBackColor = False
        '
        'lblPrimaryContact
        '
        Me.lblPrimaryContact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrimaryContact.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrimaryContact.Appearance.Options.UseFont = True
        Me.lblPrimaryContact.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblPrimaryContact.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblPrimaryContact.Location = New System.Drawing.Point(104, 10)
        Me.lblPrimaryContact.Name = "lblPrimaryContact"
        Me.lblPrimaryContact.Size = New System.Drawing.Size(389, 17)
        Me.lblPrimaryContact.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(88, 13)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "Primary Contact:"
        '
        'XtraTabControl2
        '
        Me.XtraTabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl2.Location = New System.Drawing.Point(6, 160)
        Me.XtraTabControl2.Name = "XtraTabControl2"
        Me.XtraTabControl2.SelectedTabPage = Me.XtraTabPage4
        Me.XtraTabControl2.Size = New System.Drawing.Size(529, 218)
        Me.XtraTabControl2.TabIndex = 59
        Me.XtraTabControl2.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage4, Me.XtraTabPage5})
        '
        'XtraTabPage4
        '
        Me.XtraTabPage4.Controls.Add(Me.Label8)
        Me.XtraTabPage4.Controls.Add(Me.txtState)
        Me.XtraTabPage4.Controls.Add(Me.Label2)
        Me.XtraTabPage4.Controls.Add(Me.Label11)
        Me.XtraTabPage4.Controls.Add(Me.txtCounty)
        Me.XtraTabPage4.Controls.Add(Me.Label12)
        Me.XtraTabPage4.Controls.Add(Me.txtAddress1)
        Me.XtraTabPage4.Controls.Add(Me.txtCity)
        Me.XtraTabPage4.Controls.Add(Me.Label9)
        Me.XtraTabPage4.Controls.Add(Me.txtZip)
        Me.XtraTabPage4.Controls.Add(Me.txtCountry)
        Me.XtraTabPage4.Controls.Add(Me.Label10)
        Me.XtraTabPage4.Controls.Add(Me.txtAddress2)
        Me.XtraTabPage4.Controls.Add(Me.Label13)
        Me.XtraTabPage4.Name = "XtraTabPage4"
        Me.XtraTabPage4.Size = New System.Drawing.Size(523, 190)
        Me.XtraTabPage4.Text = "Location Address"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(6, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Address 1:"
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(79, 110)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(134, 20)
        Me.txtState.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "County:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(6, 113)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "State:"
        '
        'txtCounty
        '
        Me.txtCounty.Location = New System.Drawing.Point(79, 84)
        Me.txtCounty.Name = "txtCounty"
        Me.txtCounty.Size = New System.Drawing.Size(134, 20)
        Me.txtCounty.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(6, 139)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 13)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Zip Code:"
        '
        'txtAddress1
        '
        Me.txtAddress1.Location = New System.Drawing.Point(79, 6)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(287, 20)
        Me.txtAddress1.TabIndex = 4
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(79, 58)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(287, 20)
        Me.txtCity.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(6, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Address 2:"
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(79, 136)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(134, 20)
        Me.txtZip.TabIndex = 9
        '
        'txtCountry
        '
        Me.txtCountry.Location = New System.Drawing.Point(79, 162)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(134, 20)
        Me.txtCountry.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(6, 61)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 13)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "City:"
        '
        'txtAddress2
        '
        Me.txtAddress2.Location = New System.Drawing.Point(79, 32)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(287, 20)
        Me.txtAddress2.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(6, 165)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Country:"
        '
        'XtraTabPage5
        '
        Me.XtraTabPage5.Controls.Add(Me.pnlRemitAddress)
        Me.XtraTabPage5.Controls.Add(Me.chkSameAsLocation)
        Me.XtraTabPage5.Name = "XtraTabPage5"
        Me.XtraTabPage5.Size = New System.Drawing.Size(523, 190)
        Me.XtraTabPage5.Text = "Remittance Address"
        '
        'pnlRemitAddress
        '
        Me.pnlRemitAddress.Controls.Add(Me.Label38)
        Me.pnlRemitAddress.Controls.Add(Me.Label39)
        Me.pnlRemitAddress.Controls.Add(Me.Label21)
        Me.pnlRemitAddress.Controls.Add(Me.txtRemitState)
        Me.pnlRemitAddress.Controls.Add(Me.Label34)
        Me.pnlRemitAddress.Controls.Add(Me.txtRemitCity)
        Me.pnlRemitAddress.Controls.Add(Me.txtRemitZip)
        Me.pnlRemitAddress.Controls.Add(Me.Label35)
        Me.pnlRemitAddress.Controls.Add(Me.txtRemitAddress2)
        Me.pnlRemitAddress.Controls.Add(Me.txtRemitCountry)
        Me.pnlRemitAddress.Controls.Add(Me.Label36)
        Me.pnlRemitAddress.Controls.Add(Me.txtRemitAddress1)
        Me.pnlRemitAddress.Location = New System.Drawing.Point(3, 25)
        Me.pnlRemitAddress.Name = "pnlRemitAddress"
        Me.pnlRemitAddress.Size = New System.Drawing.Size(373, 162)
        Me.pnlRemitAddress.TabIndex = 50
        Me.pnlRemitAddress.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(3, 87)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(37, 13)
        Me.Label38.TabIndex = 48
        Me.Label38.Text = "State:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(3, 60)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(30, 13)
        Me.Label39.TabIndex = 47
        Me.Label39.Text = "City:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(59, 13)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "Address 1:"
        '
        'txtRemitState
        '
        Me.txtRemitState.Location = New System.Drawing.Point(76, 84)
        Me.txtRemitState.Name = "txtRemitState"
        Me.txtRemitState.Size = New System.Drawing.Size(134, 20)
        Me.txtRemitState.TabIndex = 39
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(3, 113)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(53, 13)
        Me.Label34.TabIndex = 44
        Me.Label34.Text = "Zip Code:"
        '
        'txtRemitCity
        '
        Me.txtRemitCity.Location = New System.Drawing.Point(76, 57)
        Me.txtRemitCity.Name = "txtRemitCity"
        Me.txtRemitCity.Size = New System.Drawing.Size(287, 20)
        Me.txtRemitCity.TabIndex = 37
        '
        'txtRemitZip
        '
        Me.txtRemitZip.Location = New System.Drawing.Point(76, 110)
        Me.txtRemitZip.Name = "txtRemitZip"
        Me.txtRemitZip.Size = New System.Drawing.Size(134, 20)
        Me.txtRemitZip.TabIndex = 40
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(3, 139)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(50, 13)
        Me.Label35.TabIndex = 45
        Me.Label35.Text = "Country:"
        '
        'txtRemitAddress2
        '
        Me.txtRemitAddress2.Location = New System.Drawing.Point(76, 31)
        Me.txtRemitAddress2.Name = "txtRemitAddress2"
        Me.txtRemitAddress2.Size = New System.Drawing.Size(287, 20)
        Me.txtRemitAddress2.TabIndex = 36
        '
        'txtRemitCountry
        '
        Me.txtRemitCountry.Location = New System.Drawing.Point(76, 136)
        Me.txtRemitCountry.Name = "txtRemitCountry"
        Me.txtRemitCountry.Size = New System.Drawing.Size(134, 20)
        Me.txtRemitCountry.TabIndex = 41
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(3, 34)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(59, 13)
        Me.Label36.TabIndex = 43
        Me.Label36.Text = "Address 2:"
        '
        'txtRemitAddress1
        '
        Me.txtRemitAddress1.Location = New System.Drawing.Point(76, 5)
        Me.txtRemitAddress1.Name = "txtRemitAddress1"
        Me.txtRemitAddress1.Size = New System.Drawing.Size(287, 20)
        Me.txtRemitAddress1.TabIndex = 35
        '
        'chkSameAsLocation
        '
        Me.chkSameAsLocation.AutoCheck = False
        Me.chkSameAsLocation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSameAsLocation.EditValue = True
        Me.chkSameAsLocation.Location = New System.Drawing.Point(7, 5)
        Me.chkSameAsLocation.Name = "chkSameAsLocation"
        Me.chkSameAsLocation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSameAsLocation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSameAsLocation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkSameAsLocation.Properties.AutoHeight = False
        Me.chkSameAsLocation.Properties.Caption = "Same As Location Address"
        Me.chkSameAsLocation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSameAsLocation.Size = New System.Drawing.Size(153, 19)
        Me.chkSameAsLocation.TabIndex = 49
        Me.chkSameAsLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSameAsLocation.UseVisualStyleBackColor = False
        '
        'clstActivityTypes
        '
        Me.clstActivityTypes.CheckOnClick = True
        Me.clstActivityTypes.ContextMenuStrip = Me.cmnuActivityTypes
        Me.clstActivityTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstActivityTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clstActivityTypes.FormattingEnabled = False
        Me.clstActivityTypes.IntegralHeight = False
        Me.clstActivityTypes.Location = New System.Drawing.Point(0, 0)
        Me.clstActivityTypes.Name = "clstActivityTypes"
        Me.clstActivityTypes.Size = New System.Drawing.Size(537, 379)
        Me.clstActivityTypes.Sorted = True
        Me.clstActivityTypes.TabIndex = 37
        Me.clstActivityTypes.ThreeDCheckBoxes = False
        '
        'cmnuActivityTypes
        '
        Me.cmnuActivityTypes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmnuActivityTypes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewActivityTypeToolStripMenuItem, Me.EditActivityTypeToolStripMenuItem, Me.DeleteActivityTypeToolStripMenuItem})
        Me.cmnuActivityTypes.Name = "cmnuActivityTypes"
        Me.cmnuActivityTypes.Size = New System.Drawing.Size(195, 70)
        '
        'AddNewActivityTypeToolStripMenuItem
        '
        Me.AddNewActivityTypeToolStripMenuItem.Name = "AddNewActivityTypeToolStripMenuItem"
        Me.AddNewActivityTypeToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.AddNewActivityTypeToolStripMenuItem.Text = "Add New Activity Type"
        '
        'EditActivityTypeToolStripMenuItem
        '
        Me.EditActivityTypeToolStripMenuItem.Name = "EditActivityTypeToolStripMenuItem"
        Me.EditActivityTypeToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.EditActivityTypeToolStripMenuItem.Text = "Edit Activity Type"
        '
        'DeleteActivityTypeToolStripMenuItem
        '
        Me.DeleteActivityTypeToolStripMenuItem.Name = "DeleteActivityTypeToolStripMenuItem"
        Me.DeleteActivityTypeToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.DeleteActivityTypeToolStripMenuItem.Text = "Delete Activity Type"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.Label14)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 357)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(537, 22)
        Me.PanelControl1.TabIndex = 55
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(5, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 13)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "* - Primary Contact"
        '
        'gcContacts
        '
        Me.gcContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcContacts.ExtraViewSettingsString = ""
        Me.gcContacts.Location = New System.Drawing.Point(0, 28)
        Me.gcContacts.MainView = Me.gvContacts
        Me.gcContacts.ManualLoading = False
        Me.gcContacts.Name = "gcContacts"
        Me.gcContacts.Size = New System.Drawing.Size(537, 329)
        Me.gcContacts.TabIndex = 54
        Me.gcContacts.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvContacts})
        Me.gcContacts.ViewSettingsFolderName = "Caliber"
        '
        'gvContacts
        '
        Me.gvContacts.GridControl = Me.gcContacts
        Me.gvContacts.Name = "gvContacts"
        Me.gvContacts.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvContacts.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvContacts.OptionsBehavior.Editable = False
        Me.gvContacts.OptionsBehavior.ReadOnly = True
        Me.gvContacts.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvContacts.OptionsView.EnableAppearanceOddRow = True
        Me.gvContacts.OptionsView.ShowGroupPanel = False
        Me.gvContacts.OptionsView.ShowIndicator = False
        Me.gvContacts.RowHeight = 22
        '
        'cmnuContacts
        '
        Me.cmnuContacts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewContactToolStripMenuItem, Me.EditContactToolStripMenuItem, Me.DeleteContactToolStripMenuItem})
        Me.cmnuContacts.Name = "cmnuContacts"
        Me.cmnuContacts.Size = New System.Drawing.Size(169, 70)
        '
        'AddNewContactToolStripMenuItem
        '
        Me.AddNewContactToolStripMenuItem.Name = "AddNewContactToolStripMenuItem"
        Me.AddNewContactToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AddNewContactToolStripMenuItem.Text = "Add New Contact"
        '
        'EditContactToolStripMenuItem
        '
        Me.EditContactToolStripMenuItem.Name = "EditContactToolStripMenuItem"
        Me.EditContactToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.EditContactToolStripMenuItem.Text = "Edit Contact"
        '
        'DeleteContactToolStripMenuItem
        '
        Me.DeleteContactToolStripMenuItem.Name = "DeleteContactToolStripMenuItem"
        Me.DeleteContactToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.DeleteContactToolStripMenuItem.Text = "Delete Contact"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.pbStateTaxID)
        Me.Panel5.Controls.Add(Me.pbEIN)
        Me.Panel5.Controls.Add(Me.btnStateTaxID)
        Me.Panel5.Controls.Add(Me.btnEditEIN)
        Me.Panel5.Controls.Add(Me.Panel7)
        Me.Panel5.Controls.Add(Me.clstPaymentTypes)
        Me.Panel5.Controls.Add(Me.Label33)
        Me.Panel5.Controls.Add(Me.pnl1099)
        Me.Panel5.Controls.Add(Me.pnlSoleProprietor)
        Me.Panel5.Controls.Add(Me.chkEDDReported)
        Me.Panel5.Controls.Add(Me.chkEDDRequired)
        Me.Panel5.Controls.Add(Me.txtContractorLicense)
        Me.Panel5.Controls.Add(Me.Label31)
        Me.Panel5.Controls.Add(Me.txtBusinessLicense)
        Me.Panel5.Controls.Add(Me.Label32)
        Me.Panel5.Controls.Add(Me.txtStateTaxIDNumber)
        Me.Panel5.Controls.Add(Me.Label29)
        Me.Panel5.Controls.Add(Me.chkSoleProprietor)
        Me.Panel5.Controls.Add(Me.chk1099Required)
        Me.Panel5.Controls.Add(Me.txtCheckDisplayName)
        Me.Panel5.Controls.Add(Me.Label26)
        Me.Panel5.Controls.Add(Me.txtCreditLimit)
        Me.Panel5.Controls.Add(Me.Label25)
        Me.Panel5.Controls.Add(Me.Label24)
        Me.Panel5.Controls.Add(Me.cboPaymentTerms)
        Me.Panel5.Controls.Add(Me.Label23)
        Me.Panel5.Controls.Add(Me.cboAccountTypes)
        Me.Panel5.Controls.Add(Me.txtAccountNumber)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.txtEIN)
        Me.Panel5.Controls.Add(Me.Label7)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(537, 379)
        Me.Panel5.TabIndex = 71
        '
        'pbStateTaxID
        '
        Me.pbStateTaxID.Image = CType(resources.GetObject("pbStateTaxID.Image"), System.Drawing.Image)
        Me.pbStateTaxID.Location = New System.Drawing.Point(252, 65)
        Me.pbStateTaxID.Name = "pbStateTaxID"
        Me.pbStateTaxID.Size = New System.Drawing.Size(16, 16)
        Me.pbStateTaxID.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbStateTaxID.TabIndex = 102
        Me.pbStateTaxID.TabStop = False
        '
        'pbEIN
        '
        Me.pbEIN.Image = CType(resources.GetObject("pbEIN.Image"), System.Drawing.Image)
        Me.pbEIN.Location = New System.Drawing.Point(252, 38)
        Me.pbEIN.Name = "pbEIN"
        Me.pbEIN.Size = New System.Drawing.Size(16, 16)
        Me.pbEIN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbEIN.TabIndex = 101
        Me.pbEIN.TabStop = False
        '
        'btnStateTaxID
        '
        Me.btnStateTaxID.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStateTaxID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStateTaxID.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStateTaxID.ImageKey = ""
        Me.btnStateTaxID.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnStateTaxID.Location = New System.Drawing.Point(270, 63)
        Me.btnStateTaxID.Name = "btnStateTaxID"
        Me.btnStateTaxID.Size = New System.Drawing.Size(42, 20)
        Me.btnStateTaxID.TabIndex = 75
        Me.btnStateTaxID.Text = "Edit"
        Me.btnStateTaxID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStateTaxID.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStateTaxID.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnStateTaxID.UseVisualStyleBackColor = False
        '
        'btnEditEIN
        '
        Me.btnEditEIN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditEIN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditEIN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditEIN.ImageKey = ""
        Me.btnEditEIN.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEditEIN.Location = New System.Drawing.Point(270, 37)
        Me.btnEditEIN.Name = "btnEditEIN"
        Me.btnEditEIN.Size = New System.Drawing.Size(42, 20)
        Me.btnEditEIN.TabIndex = 74
        Me.btnEditEIN.Text = "Edit"
        Me.btnEditEIN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditEIN.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditEIN.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEditEIN.UseVisualStyleBackColor = False
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.Controls.Add(Me.chkCorporateAccPayee)
        Me.Panel7.Controls.Add(Me.chkCombinePayments)
        Me.Panel7.Controls.Add(Me.chkActive)
        Me.Panel7.Location = New System.Drawing.Point(365, 14)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(175, 65)
        Me.Panel7.TabIndex = 72
        '
        'chkCorporateAccPayee
        '
        Me.chkCorporateAccPayee.AutoCheck = False
        Me.chkCorporateAccPayee.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCorporateAccPayee.EditValue = True
        Me.chkCorporateAccPayee.Location = New System.Drawing.Point(10, 39)
        Me.chkCorporateAccPayee.Name = "chkCorporateAccPayee"
        Me.chkCorporateAccPayee.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCorporateAccPayee.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCorporateAccPayee.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkCorporateAccPayee.Properties.AutoHeight = False
        Me.chkCorporateAccPayee.Properties.Caption = "Corporate Accounting Payee"
        Me.chkCorporateAccPayee.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCorporateAccPayee.Size = New System.Drawing.Size(162, 23)
        Me.chkCorporateAccPayee.TabIndex = 72
        Me.chkCorporateAccPayee.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCorporateAccPayee.UseVisualStyleBackColor = False
        '
        'chkCombinePayments
        '
        Me.chkCombinePayments.AutoCheck = False
        Me.chkCombinePayments.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCombinePayments.EditValue = True
        Me.chkCombinePayments.Location = New System.Drawing.Point(10, 21)
        Me.chkCombinePayments.Name = "chkCombinePayments"
        Me.chkCombinePayments.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCombinePayments.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombinePayments.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkCombinePayments.Properties.AutoHeight = False
        Me.chkCombinePayments.Properties.Caption = "Combine Payments"
        Me.chkCombinePayments.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombinePayments.Size = New System.Drawing.Size(116, 19)
        Me.chkCombinePayments.TabIndex = 71
        Me.chkCombinePayments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCombinePayments.UseVisualStyleBackColor = False
        '
        'chkActive
        '
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(10, 4)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 58
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'clstPaymentTypes
        '
        Me.clstPaymentTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstPaymentTypes.CheckOnClick = True
        Me.clstPaymentTypes.FormattingEnabled = False
        Me.clstPaymentTypes.IntegralHeight = False
        Me.clstPaymentTypes.Location = New System.Drawing.Point(361, 217)
        Me.clstPaymentTypes.Name = "clstPaymentTypes"
        Me.clstPaymentTypes.Size = New System.Drawing.Size(166, 52)
        Me.clstPaymentTypes.Sorted = False
        Me.clstPaymentTypes.TabIndex = 56
        Me.clstPaymentTypes.ThreeDCheckBoxes = False
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(358, 201)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(133, 13)
        Me.Label33.TabIndex = 70
        Me.Label33.Text = "Payment Types Accepted:"
        '
        'pnl1099
        '
        Me.pnl1099.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl1099.Controls.Add(Me.cboForm1099Types)
        Me.pnl1099.Controls.Add(Me.Label30)
        Me.pnl1099.Enabled = False
        Me.pnl1099.Location = New System.Drawing.Point(114, 123)
        Me.pnl1099.Name = "pnl1099"
        Me.pnl1099.Size = New System.Drawing.Size(290, 35)
        Me.pnl1099.TabIndex = 69
        '
        'cboForm1099Types
        '
        Me.cboForm1099Types.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboForm1099Types.AutoCompleteCustomSource = CType(resources.GetObject("cboForm1099Types.AutoCompleteCustomSource"), Object)
        Me.cboForm1099Types.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboForm1099Types.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboForm1099Types.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboForm1099Types.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboForm1099Types.DropDownWidth = 0
        Me.cboForm1099Types.DroppedDown = False
        Me.cboForm1099Types.FormattingEnabled = False
        Me.cboForm1099Types.Location = New System.Drawing.Point(52, 7)
        Me.cboForm1099Types.MaxDropDownItems = 7
        Me.cboForm1099Types.Name = "cboForm1099Types"
        Me.cboForm1099Types.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboForm1099Types.Size = New System.Drawing.Size(228, 20)
        Me.cboForm1099Types.Sorted = False
        Me.cboForm1099Types.TabIndex = 48
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(17, 11)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(29, 13)
        Me.Label30.TabIndex = 59
        Me.Label30.Text = "Box:"
        '
        'pnlSoleProprietor
        '
        Me.pnlSoleProprietor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSoleProprietor.Controls.Add(Me.pbSSN)
        Me.pnlSoleProprietor.Controls.Add(Me.btnEditSSN)
        Me.pnlSoleProprietor.Controls.Add(Me.txtSoleProprietorSSN)
        Me.pnlSoleProprietor.Controls.Add(Me.Label28)
        Me.pnlSoleProprietor.Controls.Add(Me.txtSoleProprietorName)
        Me.pnlSoleProprietor.Controls.Add(Me.Label27)
        Me.pnlSoleProprietor.Enabled = False
        Me.pnlSoleProprietor.Location = New System.Drawing.Point(114, 89)
        Me.pnlSoleProprietor.Name = "pnlSoleProprietor"
        Me.pnlSoleProprietor.Size = New System.Drawing.Size(423, 35)
        Me.pnlSoleProprietor.TabIndex = 68
        '
        'pbSSN
        '
        Me.pbSSN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbSSN.Image = CType(resources.GetObject("pbSSN.Image"), System.Drawing.Image)
        Me.pbSSN.Location = New System.Drawing.Point(360, 9)
        Me.pbSSN.Name = "pbSSN"
        Me.pbSSN.Size = New System.Drawing.Size(16, 16)
        Me.pbSSN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSSN.TabIndex = 103
        Me.pbSSN.TabStop = False
        '
        'btnEditSSN
        '
        Me.btnEditSSN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditSSN.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditSSN.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditSSN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditSSN.ImageKey = ""
        Me.btnEditSSN.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEditSSN.Location = New System.Drawing.Point(378, 7)
        Me.btnEditSSN.Name = "btnEditSSN"
        Me.btnEditSSN.Size = New System.Drawing.Size(42, 20)
        Me.btnEditSSN.TabIndex = 76
        Me.btnEditSSN.Text = "Edit"
        Me.btnEditSSN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditSSN.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditSSN.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEditSSN.UseVisualStyleBackColor = False
        '
        'txtSoleProprietorSSN
        '
        Me.txtSoleProprietorSSN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSoleProprietorSSN.Enabled = False
        Me.txtSoleProprietorSSN.Location = New System.Drawing.Point(262, 7)
        Me.txtSoleProprietorSSN.Name = "txtSoleProprietorSSN"
        Me.txtSoleProprietorSSN.Properties.UseSystemPasswordChar = True
        Me.txtSoleProprietorSSN.Size = New System.Drawing.Size(95, 20)
        Me.txtSoleProprietorSSN.TabIndex = 46
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(231, 10)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(30, 13)
        Me.Label28.TabIndex = 55
        Me.Label28.Text = "SSN:"
        '
        'txtSoleProprietorName
        '
        Me.txtSoleProprietorName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSoleProprietorName.Location = New System.Drawing.Point(52, 7)
        Me.txtSoleProprietorName.Name = "txtSoleProprietorName"
        Me.txtSoleProprietorName.Size = New System.Drawing.Size(178, 20)
        Me.txtSoleProprietorName.TabIndex = 45
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(8, 10)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(38, 13)
        Me.Label27.TabIndex = 53
        Me.Label27.Text = "Name:"
        '
        'chkEDDReported
        '
        Me.chkEDDReported.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEDDReported.AutoCheck = False
        Me.chkEDDReported.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEDDReported.Location = New System.Drawing.Point(432, 319)
        Me.chkEDDReported.Name = "chkEDDReported"
        Me.chkEDDReported.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEDDReported.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEDDReported.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkEDDReported.Properties.AutoHeight = False
        Me.chkEDDReported.Properties.Caption = "EDD Reported"
        Me.chkEDDReported.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEDDReported.Size = New System.Drawing.Size(96, 19)
        Me.chkEDDReported.TabIndex = 52
        Me.chkEDDReported.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEDDReported.UseVisualStyleBackColor = False
        '
        'chkEDDRequired
        '
        Me.chkEDDRequired.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEDDRequired.AutoCheck = False
        Me.chkEDDRequired.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEDDRequired.Location = New System.Drawing.Point(432, 299)
        Me.chkEDDRequired.Name = "chkEDDRequired"
        Me.chkEDDRequired.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEDDRequired.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEDDRequired.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkEDDRequired.Properties.AutoHeight = False
        Me.chkEDDRequired.Properties.Caption = "EDD Required"
        Me.chkEDDRequired.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEDDRequired.Size = New System.Drawing.Size(95, 19)
        Me.chkEDDRequired.TabIndex = 51
        Me.chkEDDRequired.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEDDRequired.UseVisualStyleBackColor = False
        '
        'txtContractorLicense
        '
        Me.txtContractorLicense.Location = New System.Drawing.Point(116, 225)
        Me.txtContractorLicense.Name = "txtContractorLicense"
        Me.txtContractorLicense.Size = New System.Drawing.Size(134, 20)
        Me.txtContractorLicense.TabIndex = 50
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(9, 228)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(101, 13)
        Me.Label31.TabIndex = 63
        Me.Label31.Text = "Contractor License:"
        '
        'txtBusinessLicense
        '
        Me.txtBusinessLicense.Location = New System.Drawing.Point(116, 199)
        Me.txtBusinessLicense.Name = "txtBusinessLicense"
        Me.txtBusinessLicense.Size = New System.Drawing.Size(134, 20)
        Me.txtBusinessLicense.TabIndex = 49
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(9, 202)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(90, 13)
        Me.Label32.TabIndex = 61
        Me.Label32.Text = "Business License:"
        '
        'txtStateTaxIDNumber
        '
        Me.txtStateTaxIDNumber.Enabled = False
        Me.txtStateTaxIDNumber.Location = New System.Drawing.Point(116, 63)
        Me.txtStateTaxIDNumber.Name = "txtStateTaxIDNumber"
        Me.txtStateTaxIDNumber.Properties.ReadOnly = True
        Me.txtStateTaxIDNumber.Properties.UseSystemPasswordChar = True
        Me.txtStateTaxIDNumber.Size = New System.Drawing.Size(134, 20)
        Me.txtStateTaxIDNumber.TabIndex = 43
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(9, 66)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(83, 13)
        Me.Label29.TabIndex = 57
        Me.Label29.Text = "State Tax ID #:"
        '
        'chkSoleProprietor
        '
        Me.chkSoleProprietor.AutoCheck = False
        Me.chkSoleProprietor.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSoleProprietor.Location = New System.Drawing.Point(12, 98)
        Me.chkSoleProprietor.Name = "chkSoleProprietor"
        Me.chkSoleProprietor.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSoleProprietor.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSoleProprietor.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkSoleProprietor.Properties.AutoHeight = False
        Me.chkSoleProprietor.Properties.Caption = "Sole Proprietor"
        Me.chkSoleProprietor.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSoleProprietor.Size = New System.Drawing.Size(95, 19)
        Me.chkSoleProprietor.TabIndex = 44
        Me.chkSoleProprietor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSoleProprietor.UseVisualStyleBackColor = False
        '
        'chk1099Required
        '
        Me.chk1099Required.AutoCheck = False
        Me.chk1099Required.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chk1099Required.Location = New System.Drawing.Point(11, 132)
        Me.chk1099Required.Name = "chk1099Required"
        Me.chk1099Required.Properties.Appearance.Options.UseTextOptions = True
        Me.chk1099Required.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chk1099Required.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chk1099Required.Properties.AutoHeight = False
        Me.chk1099Required.Properties.Caption = "1099 Required"
        Me.chk1099Required.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chk1099Required.Size = New System.Drawing.Size(96, 19)
        Me.chk1099Required.TabIndex = 47
        Me.chk1099Required.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chk1099Required.UseVisualStyleBackColor = False
        '
        'txtCheckDisplayName
        '
        Me.txtCheckDisplayName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCheckDisplayName.Location = New System.Drawing.Point(12, 350)
        Me.txtCheckDisplayName.Name = "txtCheckDisplayName"
        Me.txtCheckDisplayName.Size = New System.Drawing.Size(515, 20)
        Me.txtCheckDisplayName.TabIndex = 57
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(9, 334)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(321, 13)
        Me.Label26.TabIndex = 49
        Me.Label26.Text = "Display name on checks as (leave blank if same as 'Name' above):"
        '
        'txtCreditLimit
        '
        Me.txtCreditLimit.Location = New System.Drawing.Point(116, 288)
        Me.txtCreditLimit.Name = "txtCreditLimit"
        Me.txtCreditLimit.Size = New System.Drawing.Size(134, 20)
        Me.txtCreditLimit.TabIndex = 55
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(9, 291)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(64, 13)
        Me.Label25.TabIndex = 47
        Me.Label25.Text = "Credit Limit:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(9, 266)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(85, 13)
        Me.Label24.TabIndex = 46
        Me.Label24.Text = "Payment Terms:"
        '
        'cboPaymentTerms
        '
        Me.cboPaymentTerms.AutoCompleteCustomSource = CType(resources.GetObject("cboPaymentTerms.AutoCompleteCustomSource"), Object)
        Me.cboPaymentTerms.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPaymentTerms.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPaymentTerms.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPaymentTerms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaymentTerms.DropDownWidth = 0
        Me.cboPaymentTerms.DroppedDown = False
        Me.cboPaymentTerms.FormattingEnabled = False
        Me.cboPaymentTerms.Location = New System.Drawing.Point(116, 262)
        Me.cboPaymentTerms.MaxDropDownItems = 7
        Me.cboPaymentTerms.Name = "cboPaymentTerms"
        Me.cboPaymentTerms.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPaymentTerms.Size = New System.Drawing.Size(134, 20)
        Me.cboPaymentTerms.Sorted = False
        Me.cboPaymentTerms.TabIndex = 54
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(9, 171)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 13)
        Me.Label23.TabIndex = 44
        Me.Label23.Text = "Account Type:"
        '
        'cboAccountTypes
        '
        Me.cboAccountTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAccountTypes.AutoCompleteCustomSource = CType(resources.GetObject("cboAccountTypes.AutoCompleteCustomSource"), Object)
        Me.cboAccountTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAccountTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAccountTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAccountTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAccountTypes.DropDownWidth = 0
        Me.cboAccountTypes.DroppedDown = False
        Me.cboAccountTypes.FormattingEnabled = False
        Me.cboAccountTypes.Location = New System.Drawing.Point(116, 167)
        Me.cboAccountTypes.MaxDropDownItems = 7
        Me.cboAccountTypes.Name = "cboAccountTypes"
        Me.cboAccountTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAccountTypes.Size = New System.Drawing.Size(411, 20)
        Me.cboAccountTypes.Sorted = False
        Me.cboAccountTypes.TabIndex = 43
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.Location = New System.Drawing.Point(116, 11)
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.Size = New System.Drawing.Size(134, 20)
        Me.txtAccountNumber.TabIndex = 41
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "1099 Acct Number:"
        '
        'txtEIN
        '
        Me.txtEIN.Enabled = False
        Me.txtEIN.Location = New System.Drawing.Point(116, 37)
        Me.txtEIN.Name = "txtEIN"
        Me.txtEIN.Properties.ReadOnly = True
        Me.txtEIN.Properties.UseSystemPasswordChar = True
        Me.txtEIN.Size = New System.Drawing.Size(134, 20)
        Me.txtEIN.TabIndex = 42
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Federal Tax ID #:"
        '
        'gcInsurance
        '
        Me.gcInsurance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcInsurance.ExtraViewSettingsString = ""
        Me.gcInsurance.Location = New System.Drawing.Point(0, 28)
        Me.gcInsurance.MainView = Me.gvInsurance
        Me.gcInsurance.ManualLoading = False
        Me.gcInsurance.Name = "gcInsurance"
        Me.gcInsurance.Size = New System.Drawing.Size(537, 351)
        Me.gcInsurance.TabIndex = 55
        Me.gcInsurance.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvInsurance})
        Me.gcInsurance.ViewSettingsFolderName = "Caliber"
        '
        'gvInsurance
        '
        Me.gvInsurance.GridControl = Me.gcInsurance
        Me.gvInsurance.Name = "gvInsurance"
        Me.gvInsurance.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvInsurance.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvInsurance.OptionsBehavior.Editable = False
        Me.gvInsurance.OptionsBehavior.ReadOnly = True
        Me.gvInsurance.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvInsurance.OptionsView.EnableAppearanceOddRow = True
        Me.gvInsurance.OptionsView.ShowGroupPanel = False
        Me.gvInsurance.OptionsView.ShowIndicator = False
        Me.gvInsurance.RowHeight = 22
        '
        'gcInvoices
        '
        Me.gcInvoices.ContextMenuStrip = Me.cmnuInvoices
        Me.gcInvoices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcInvoices.ExtraViewSettingsString = ""
        Me.gcInvoices.Location = New System.Drawing.Point(0, 0)
        Me.gcInvoices.MainView = Me.gvInvoices
        Me.gcInvoices.ManualLoading = False
        Me.gcInvoices.Name = "gcInvoices"
        Me.gcInvoices.Size = New System.Drawing.Size(537, 351)
        Me.gcInvoices.TabIndex = 56
        Me.gcInvoices.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvInvoices})
        Me.gcInvoices.ViewSettingsFolderName = "Caliber"
        '
        'cmnuInvoices
        '
        Me.cmnuInvoices.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmnuInvoices.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ToolStripMenuItem8, Me.EnterNewInvoiceToolStripMenuItem, Me.MakePaymentToolStripMenuItem, Me.ViewClearedCheckToolStripMenuItem})
        Me.cmnuInvoices.Name = "cmnuInvoices"
        Me.cmnuInvoices.Size = New System.Drawing.Size(179, 98)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(175, 6)
        '
        'EnterNewInvoiceToolStripMenuItem
        '
        Me.EnterNewInvoiceToolStripMenuItem.Name = "EnterNewInvoiceToolStripMenuItem"
        Me.EnterNewInvoiceToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.EnterNewInvoiceToolStripMenuItem.Text = "Enter New Invoice"
        '
        'MakePaymentToolStripMenuItem
        '
        Me.MakePaymentToolStripMenuItem.Name = "MakePaymentToolStripMenuItem"
        Me.MakePaymentToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.MakePaymentToolStripMenuItem.Text = "Make Payment"
        Me.MakePaymentToolStripMenuItem.Visible = False
        '
        'ViewClearedCheckToolStripMenuItem
        '
        Me.ViewClearedCheckToolStripMenuItem.Name = "ViewClearedCheckToolStripMenuItem"
        Me.ViewClearedCheckToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.ViewClearedCheckToolStripMenuItem.Text = "View Cleared Check"
        Me.ViewClearedCheckToolStripMenuItem.Visible = False
        '
        'gvInvoices
        '
        Me.gvInvoices.GridControl = Me.gcInvoices
        Me.gvInvoices.Name = "gvInvoices"
        Me.gvInvoices.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvInvoices.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvInvoices.OptionsBehavior.Editable = False
        Me.gvInvoices.OptionsBehavior.ReadOnly = True
        Me.gvInvoices.OptionsDetail.EnableMasterViewMode = False
        Me.gvInvoices.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvInvoices.OptionsView.EnableAppearanceOddRow = True
        Me.gvInvoices.OptionsView.ShowGroupPanel = False
        Me.gvInvoices.OptionsView.ShowIndicator = False
        Me.gvInvoices.RowHeight = 22
        '
        'uDocs
        '
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.Location = New System.Drawing.Point(0, 0)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(537, 379)
        Me.uDocs.TabIndex = 1
        Me.uDocs.ToolbarLocation = CaliberDocuments.ucDocuments.Locations.Top
        '
        'tvAssignments
        '
        Me.tvAssignments.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colAssignment})
        Me.tvAssignments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAssignments.Location = New System.Drawing.Point(0, 28)
        Me.tvAssignments.Name = "tvAssignments"
        Me.tvAssignments.OptionsBehavior.AllowBoundCheckBoxesInVirtualMode = True
        Me.tvAssignments.OptionsBehavior.AllowIndeterminateCheckState = True
        Me.tvAssignments.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.tvAssignments.OptionsMenu.ShowExpandCollapseItems = False
        Me.tvAssignments.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.tvAssignments.OptionsView.EnableAppearanceOddRow = True
        Me.tvAssignments.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvAssignments.OptionsView.ShowColumns = False
        Me.tvAssignments.OptionsView.ShowIndicator = False
        Me.tvAssignments.Size = New System.Drawing.Size(537, 351)
        Me.tvAssignments.TabIndex = 2
        '
        'colAssignment
        '
        Me.colAssignment.Caption = "Assignment"
        Me.colAssignment.FieldName = "Assignment"
        Me.colAssignment.MinWidth = 34
        Me.colAssignment.Name = "colAssignment"
        Me.colAssignment.OptionsColumn.AllowEdit = False
        Me.colAssignment.OptionsColumn.AllowMove = False
        Me.colAssignment.OptionsColumn.AllowSize = False
        Me.colAssignment.OptionsColumn.ReadOnly = True
        Me.colAssignment.Visible = True
        Me.colAssignment.VisibleIndex = 0
        '
        'cmnuNotes
        '
        Me.cmnuNotes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewNoteToolStripMenuItem, Me.EditNoteToolStripMenuItem, Me.DeleteNoteToolStripMenuItem})
        Me.cmnuNotes.Name = "cmnuNotes"
        Me.cmnuNotes.Size = New System.Drawing.Size(153, 70)
        '
        'AddNewNoteToolStripMenuItem
        '
        Me.AddNewNoteToolStripMenuItem.Name = "AddNewNoteToolStripMenuItem"
        Me.AddNewNoteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AddNewNoteToolStripMenuItem.Text = "Add New Note"
        '
        'EditNoteToolStripMenuItem
        '
        Me.EditNoteToolStripMenuItem.Name = "EditNoteToolStripMenuItem"
        Me.EditNoteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EditNoteToolStripMenuItem.Text = "Edit Note"
        '
        'DeleteNoteToolStripMenuItem
        '
        Me.DeleteNoteToolStripMenuItem.Name = "DeleteNoteToolStripMenuItem"
        Me.DeleteNoteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DeleteNoteToolStripMenuItem.Text = "Delete Note"
        '
        'txtACHBankName
        '
        Me.txtACHBankName.Location = New System.Drawing.Point(86, 12)
        Me.txtACHBankName.Name = "txtACHBankName"
        Me.txtACHBankName.Size = New System.Drawing.Size(308, 20)
        Me.txtACHBankName.TabIndex = 16
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(14, 15)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(64, 13)
        Me.Label42.TabIndex = 22
        Me.Label42.Text = "Bank Name:"
        '
        'chkACHActive
        '
        Me.chkACHActive.AutoCheck = False
        Me.chkACHActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHActive.Location = New System.Drawing.Point(400, 13)
        Me.chkACHActive.Name = "chkACHActive"
        Me.chkACHActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkACHActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkACHActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACHActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACHActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[Wrap]
        Me.chkACHActive.Properties.AutoHeight = False
        Me.chkACHActive.Properties.Caption = "Active"
        Me.chkACHActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACHActive.Size = New System.Drawing.Size(59, 19)
        Me.chkACHActive.TabIndex = 21
        Me.chkACHActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHActive.UseVisualStyleBackColor = False
        '
        'txtACHAccountingNumber
        '
        Me.txtACHAccountingNumber.Location = New System.Drawing.Point(86, 39)
        Me.txtACHAccountingNumber.Name = "txtACHAccountingNumber"
        Me.txtACHAccountingNumber.Properties.UseSystemPasswordChar = True
        Me.txtACHAccountingNumber.Size = New System.Drawing.Size(167, 20)
        Me.txtACHAccountingNumber.TabIndex = 17
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(15, 42)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(61, 13)
        Me.Label43.TabIndex = 20
        Me.Label43.Text = "Account #:"
        '
        'txtACHRoutingNumber
        '
        Me.txtACHRoutingNumber.Location = New System.Drawing.Point(86, 66)
        Me.txtACHRoutingNumber.Name = "txtACHRoutingNumber"
        Me.txtACHRoutingNumber.Properties.UseSystemPasswordChar = True
        Me.txtACHRoutingNumber.Size = New System.Drawing.Size(167, 20)
        Me.txtACHRoutingNumber.TabIndex = 18
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(15, 69)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(59, 13)
        Me.Label44.TabIndex = 18
        Me.Label44.Text = "Routing #:"
        '
        'imgCheckboxes
        '
        Me.imgCheckboxes.ImageStream = CType(resources.GetObject("imgCheckboxes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgCheckboxes.TransparentColor = System.Drawing.Color.Transparent
        Me.imgCheckboxes.Images.SetKeyName(0, "sunch.jpg")
        Me.imgCheckboxes.Images.SetKeyName(1, "schecked.jpg")
        Me.imgCheckboxes.Images.SetKeyName(2, "sindet.jpg")
        Me.imgCheckboxes.Images.SetKeyName(3, "unch.jpg")
        Me.imgCheckboxes.Images.SetKeyName(4, "checked.jpg")
        Me.imgCheckboxes.Images.SetKeyName(5, "indet.jpg")
        Me.imgCheckboxes.Images.SetKeyName(6, "ind.jpg")
        Me.imgCheckboxes.Images.SetKeyName(7, "unchecked.jpg")
        '
        'cmnuAssign
        '
        Me.cmnuAssign.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AssignToolStripMenuItem, Me.UnAssignToolStripMenuItem, Me.DoNotAllowToolStripMenuItem})
        Me.cmnuAssign.Name = "cmnuAssign"
        Me.cmnuAssign.Size = New System.Drawing.Size(146, 70)
        '
        'AssignToolStripMenuItem
        '
        Me.AssignToolStripMenuItem.Name = "AssignToolStripMenuItem"
        Me.AssignToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.AssignToolStripMenuItem.Text = "Assign"
        '
        'UnAssignToolStripMenuItem
        '
        Me.UnAssignToolStripMenuItem.Name = "UnAssignToolStripMenuItem"
        Me.UnAssignToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.UnAssignToolStripMenuItem.Text = "UnAssign"
        '
        'DoNotAllowToolStripMenuItem
        '
        Me.DoNotAllowToolStripMenuItem.Name = "DoNotAllowToolStripMenuItem"
        Me.DoNotAllowToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.DoNotAllowToolStripMenuItem.Text = "Do Not Allow"
        '
        'txtVendorName
        '
        Me.txtVendorName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVendorName.Location = New System.Drawing.Point(41, 5)
        Me.txtVendorName.Name = "txtVendorName"
        Me.txtVendorName.Size = New System.Drawing.Size(214, 20)
        Me.txtVendorName.TabIndex = 1
        '
        'lblVendorName
        '
        Me.lblVendorName.AutoSize = True
        Me.lblVendorName.Location = New System.Drawing.Point(2, 9)
        Me.lblVendorName.Name = "lblVendorName"
        Me.lblVendorName.Size = New System.Drawing.Size(38, 13)
        Me.lblVendorName.TabIndex = 38
        Me.lblVendorName.Text = "Name:"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.tabMain)
        Me.pnlMain.Controls.Add(Me.PanelControl3)
        Me.pnlMain.Controls.Add(Me.PanelControl2)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(543, 521)
        Me.pnlMain.TabIndex = 44
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 56)
        Me.tabMain.MultiLine = DevExpress.Utils.DefaultBoolean.[True]
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpInfo
        Me.tabMain.Size = New System.Drawing.Size(543, 429)
        Me.tabMain.TabIndex = 57
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpInfo, Me.tpActivityTypes, Me.tpContacts, Me.tpAccounting, Me.tpInsurance, Me.tpInvoices, Me.tpDocuments, Me.tpAssignments, Me.tpNotes, Me.tp1099Info, Me.tpMailingMatrix, Me.tpACH})
        '
        'tpInfo
        '
        Me.tpInfo.Controls.Add(Me.Panel2)
        Me.tpInfo.Name = "tpInfo"
        Me.tpInfo.Size = New System.Drawing.Size(537, 379)
        Me.tpInfo.Text = "General Information"
        '
        'tpActivityTypes
        '
        Me.tpActivityTypes.Controls.Add(Me.clstActivityTypes)
        Me.tpActivityTypes.Name = "tpActivityTypes"
        Me.tpActivityTypes.Size = New System.Drawing.Size(537, 379)
        Me.tpActivityTypes.Text = "Activity Types"
        '
        'tpContacts
        '
        Me.tpContacts.Controls.Add(Me.gcContacts)
        Me.tpContacts.Controls.Add(Me.standaloneContacts)
        Me.tpContacts.Controls.Add(Me.PanelControl1)
        Me.tpContacts.Name = "tpContacts"
        Me.tpContacts.Size = New System.Drawing.Size(537, 379)
        Me.tpContacts.Text = "Contacts"
        '
        'standaloneContacts
        '
        Me.standaloneContacts.CausesValidation = False
        Me.standaloneContacts.Dock = System.Windows.Forms.DockStyle.Top
        Me.standaloneContacts.Location = New System.Drawing.Point(0, 0)
        Me.standaloneContacts.Manager = Me.BarManager1
        Me.standaloneContacts.Name = "standaloneContacts"
        Me.standaloneContacts.Size = New System.Drawing.Size(537, 28)
        Me.standaloneContacts.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3, Me.Bar4, Me.Bar5})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.standalone1099)
        Me.BarManager1.DockControls.Add(Me.standaloneAssignments)
        Me.BarManager1.DockControls.Add(Me.standaloneInvoices)
        Me.BarManager1.DockControls.Add(Me.standaloneContacts)
        Me.BarManager1.DockControls.Add(Me.standaloneInsurance)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNew1099Item, Me.tsbEdit1099Item, Me.tsbDelete1099Item, Me.tsbAssignmentsExpandAll, Me.tsbAssignmentsCollapseAll, Me.tsbCopyAssignments, Me.tsbPasteAssignments, Me.BarStaticItem1, Me.cboInvoiceDateRange, Me.tsbReloadInvoices, Me.tsbPrintInvoiceList, Me.sbInvoices, Me.tsbNewVendorContact, Me.tsbEditVendorContact, Me.tsbDeleteVendorContact, Me.tsbNewInsurance, Me.tsbEditInsurance, Me.tsbDeleteInsurance, Me.BarEditItem1, Me.tsbInsuranceExempt, Me.tsbInsuranceExemptText})
        Me.BarManager1.MaxItemId = 21
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemComboBox1, Me.RepositoryItemCheckEdit1, Me.chkInsuranceExempt})
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew1099Item), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEdit1099Item), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete1099Item)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.standalone1099
        Me.Bar1.Text = "Tools"
        '
        'tsbNew1099Item
        '
        Me.tsbNew1099Item.Caption = "Add New 1099 Item"
        Me.tsbNew1099Item.Id = 0
        Me.tsbNew1099Item.ImageOptions.Image = CType(resources.GetObject("tsbNew1099Item.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbNew1099Item.ImageOptions.LargeImage = CType(resources.GetObject("tsbNew1099Item.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbNew1099Item.Name = "tsbNew1099Item"
        '
        'tsbEdit1099Item
        '
        Me.tsbEdit1099Item.Caption = "Edit 1099 Item"
        Me.tsbEdit1099Item.Enabled = False
        Me.tsbEdit1099Item.Id = 1
        Me.tsbEdit1099Item.ImageOptions.Image = CType(resources.GetObject("tsbEdit1099Item.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEdit1099Item.ImageOptions.LargeImage = CType(resources.GetObject("tsbEdit1099Item.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEdit1099Item.Name = "tsbEdit1099Item"
        '
        'tsbDelete1099Item
        '
        Me.tsbDelete1099Item.Caption = "Delete 1099 Item"
        Me.tsbDelete1099Item.Enabled = False
        Me.tsbDelete1099Item.Id = 2
        Me.tsbDelete1099Item.ImageOptions.Image = CType(resources.GetObject("tsbDelete1099Item.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDelete1099Item.ImageOptions.LargeImage = CType(resources.GetObject("tsbDelete1099Item.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDelete1099Item.Name = "tsbDelete1099Item"
        '
        'standalone1099
        '
        Me.standalone1099.CausesValidation = False
        Me.standalone1099.Dock = System.Windows.Forms.DockStyle.Top
        Me.standalone1099.Location = New System.Drawing.Point(0, 0)
        Me.standalone1099.Manager = Me.BarManager1
        Me.standalone1099.Name = "standalone1099"
        Me.standalone1099.Size = New System.Drawing.Size(537, 28)
        Me.standalone1099.Text = "StandaloneBarDockControl1"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAssignmentsExpandAll), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbAssignmentsCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCopyAssignments, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPasteAssignments)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawBorder = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.StandaloneBarDockControl = Me.standaloneAssignments
        Me.Bar2.Text = "Custom 3"
        '
        'tsbAssignmentsExpandAll
        '
        Me.tsbAssignmentsExpandAll.Caption = "Expand All"
        Me.tsbAssignmentsExpandAll.Id = 3
        Me.tsbAssignmentsExpandAll.ImageOptions.Image = CType(resources.GetObject("tsbAssignmentsExpandAll.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbAssignmentsExpandAll.ImageOptions.LargeImage = CType(resources.GetObject("tsbAssignmentsExpandAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbAssignmentsExpandAll.Name = "tsbAssignmentsExpandAll"
        '
        'tsbAssignmentsCollapseAll
        '
        Me.tsbAssignmentsCollapseAll.Caption = "Collapse All"
        Me.tsbAssignmentsCollapseAll.Id = 4
        Me.tsbAssignmentsCollapseAll.ImageOptions.Image = CType(resources.GetObject("tsbAssignmentsCollapseAll.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbAssignmentsCollapseAll.ImageOptions.LargeImage = CType(resources.GetObject("tsbAssignmentsCollapseAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbAssignmentsCollapseAll.Name = "tsbAssignmentsCollapseAll"
        '
        'tsbCopyAssignments
        '
        Me.tsbCopyAssignments.Caption = "Copy Assignments"
        Me.tsbCopyAssignments.Id = 5
        Me.tsbCopyAssignments.ImageOptions.Image = CType(resources.GetObject("tsbCopyAssignments.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbCopyAssignments.ImageOptions.LargeImage = CType(resources.GetObject("tsbCopyAssignments.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbCopyAssignments.Name = "tsbCopyAssignments"
        '
        'tsbPasteAssignments
        '
        Me.tsbPasteAssignments.Caption = "Paste Assignments"
        Me.tsbPasteAssignments.Id = 6
        Me.tsbPasteAssignments.ImageOptions.Image = CType(resources.GetObject("tsbPasteAssignments.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPasteAssignments.ImageOptions.LargeImage = CType(resources.GetObject("tsbPasteAssignments.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbPasteAssignments.Name = "tsbPasteAssignments"
        '
        'standaloneAssignments
        '
        Me.standaloneAssignments.CausesValidation = False
        Me.standaloneAssignments.Dock = System.Windows.Forms.DockStyle.Top
        Me.standaloneAssignments.Location = New System.Drawing.Point(0, 0)
        Me.standaloneAssignments.Manager = Me.BarManager1
        Me.standaloneAssignments.Name = "standaloneAssignments"
        Me.standaloneAssignments.Size = New System.Drawing.Size(537, 28)
        Me.standaloneAssignments.Text = "StandaloneBarDockControl2"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Custom 4"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.cboInvoiceDateRange, "", False, True, True, 135), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbReloadInvoices, True), New DevExpress.XtraBars.LinkPersistInfo(Me.sbInvoices), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintInvoiceList)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawBorder = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.StandaloneBarDockControl = Me.standaloneInvoices
        Me.Bar3.Text = "Custom 4"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Caption = "Show:"
        Me.BarStaticItem1.Id = 7
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'cboInvoiceDateRange
        '
        Me.cboInvoiceDateRange.Caption = "Invoice Date Ranges"
        Me.cboInvoiceDateRange.Edit = Me.RepositoryItemComboBox1
        Me.cboInvoiceDateRange.Id = 8
        Me.cboInvoiceDateRange.Name = "cboInvoiceDateRange"
        Me.cboInvoiceDateRange.Size = New System.Drawing.Size(130, 0)
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Items.AddRange(New Object() {"Past 3 months", "Past 6 months", "Past 9 months", "Past 12 months", "Current year", "All Invoices"})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'tsbReloadInvoices
        '
        Me.tsbReloadInvoices.Caption = "Reload Invoices"
        Me.tsbReloadInvoices.Id = 9
        Me.tsbReloadInvoices.ImageOptions.Image = CType(resources.GetObject("tsbReloadInvoices.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbReloadInvoices.ImageOptions.LargeImage = CType(resources.GetObject("tsbReloadInvoices.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbReloadInvoices.Name = "tsbReloadInvoices"
        '
        'sbInvoices
        '
        Me.sbInvoices.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.sbInvoices.Id = 11
        Me.sbInvoices.Name = "sbInvoices"
        '
        'tsbPrintInvoiceList
        '
        Me.tsbPrintInvoiceList.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintInvoiceList.Caption = "Print Payment Report"
        Me.tsbPrintInvoiceList.Id = 10
        Me.tsbPrintInvoiceList.ImageOptions.Image = CType(resources.GetObject("tsbPrintInvoiceList.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPrintInvoiceList.ImageOptions.LargeImage = CType(resources.GetObject("tsbPrintInvoiceList.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbPrintInvoiceList.Name = "tsbPrintInvoiceList"
        '
        'standaloneInvoices
        '
        Me.standaloneInvoices.CausesValidation = False
        Me.standaloneInvoices.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.standaloneInvoices.Location = New System.Drawing.Point(0, 351)
        Me.standaloneInvoices.Manager = Me.BarManager1
        Me.standaloneInvoices.Name = "standaloneInvoices"
        Me.standaloneInvoices.Size = New System.Drawing.Size(537, 28)
        Me.standaloneInvoices.Text = "StandaloneBarDockControl1"
        '
        'Bar4
        '
        Me.Bar4.BarName = "Custom 5"
        Me.Bar4.DockCol = 0
        Me.Bar4.DockRow = 0
        Me.Bar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewVendorContact), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditVendorContact), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteVendorContact)})
        Me.Bar4.OptionsBar.AllowQuickCustomization = False
        Me.Bar4.OptionsBar.DrawBorder = False
        Me.Bar4.OptionsBar.DrawDragBorder = False
        Me.Bar4.OptionsBar.UseWholeRow = True
        Me.Bar4.StandaloneBarDockControl = Me.standaloneContacts
        Me.Bar4.Text = "Custom 5"
        '
        'tsbNewVendorContact
        '
        Me.tsbNewVendorContact.Caption = "Add New Vendor Contact"
        Me.tsbNewVendorContact.Id = 12
        Me.tsbNewVendorContact.ImageOptions.Image = CType(resources.GetObject("tsbNewVendorContact.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbNewVendorContact.ImageOptions.LargeImage = CType(resources.GetObject("tsbNewVendorContact.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbNewVendorContact.Name = "tsbNewVendorContact"
        '
        'tsbEditVendorContact
        '
        Me.tsbEditVendorContact.Caption = "Edit Vendor Contact"
        Me.tsbEditVendorContact.Id = 13
        Me.tsbEditVendorContact.ImageOptions.Image = CType(resources.GetObject("tsbEditVendorContact.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEditVendorContact.ImageOptions.LargeImage = CType(resources.GetObject("tsbEditVendorContact.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEditVendorContact.Name = "tsbEditVendorContact"
        '
        'tsbDeleteVendorContact
        '
        Me.tsbDeleteVendorContact.Caption = "Delete Vendor Contact"
        Me.tsbDeleteVendorContact.Id = 14
        Me.tsbDeleteVendorContact.ImageOptions.Image = CType(resources.GetObject("tsbDeleteVendorContact.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDeleteVendorContact.ImageOptions.LargeImage = CType(resources.GetObject("tsbDeleteVendorContact.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDeleteVendorContact.Name = "tsbDeleteVendorContact"
        '
        'Bar5
        '
        Me.Bar5.BarName = "Custom 6"
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 0
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewInsurance), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditInsurance), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteInsurance), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbInsuranceExempt), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbInsuranceExemptText)})
        Me.Bar5.OptionsBar.AllowQuickCustomization = False
        Me.Bar5.OptionsBar.DrawBorder = False
        Me.Bar5.OptionsBar.DrawDragBorder = False
        Me.Bar5.OptionsBar.UseWholeRow = True
        Me.Bar5.StandaloneBarDockControl = Me.standaloneInsurance
        Me.Bar5.Text = "Custom 6"
        '
        'tsbNewInsurance
        '
        Me.tsbNewInsurance.Caption = "Add New Insurance Policy"
        Me.tsbNewInsurance.Id = 15
        Me.tsbNewInsurance.ImageOptions.Image = CType(resources.GetObject("tsbNewInsurance.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbNewInsurance.ImageOptions.LargeImage = CType(resources.GetObject("tsbNewInsurance.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbNewInsurance.Name = "tsbNewInsurance"
        '
        'tsbEditInsurance
        '
        Me.tsbEditInsurance.Caption = "Edit Insurance Policy"
        Me.tsbEditInsurance.Id = 16
        Me.tsbEditInsurance.ImageOptions.Image = CType(resources.GetObject("tsbEditInsurance.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbEditInsurance.ImageOptions.LargeImage = CType(resources.GetObject("tsbEditInsurance.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbEditInsurance.Name = "tsbEditInsurance"
        '
        'tsbDeleteInsurance
        '
        Me.tsbDeleteInsurance.Caption = "Delete Insurance Policy"
        Me.tsbDeleteInsurance.Id = 17
        Me.tsbDeleteInsurance.ImageOptions.Image = CType(resources.GetObject("tsbDeleteInsurance.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDeleteInsurance.ImageOptions.LargeImage = CType(resources.GetObject("tsbDeleteInsurance.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDeleteInsurance.Name = "tsbDeleteInsurance"
        '
        'tsbInsuranceExempt
        '
        Me.tsbInsuranceExempt.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbInsuranceExempt.Edit = Me.chkInsuranceExempt
        Me.tsbInsuranceExempt.EditorShowMode = DevExpress.Utils.EditorShowMode.Click
        Me.tsbInsuranceExempt.Id = 19
        Me.tsbInsuranceExempt.Name = "tsbInsuranceExempt"
        Me.tsbInsuranceExempt.Size = New System.Drawing.Size(20, 0)
        '
        'chkInsuranceExempt
        '
        Me.chkInsuranceExempt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkInsuranceExempt.Appearance.Options.UseBackColor = True
        Me.chkInsuranceExempt.AppearanceDisabled.BackColor = System.Drawing.Color.Transparent
        Me.chkInsuranceExempt.AppearanceDisabled.Options.UseBackColor = True
        Me.chkInsuranceExempt.AppearanceFocused.BackColor = System.Drawing.Color.Transparent
        Me.chkInsuranceExempt.AppearanceFocused.Options.UseBackColor = True
        Me.chkInsuranceExempt.AppearanceReadOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkInsuranceExempt.AppearanceReadOnly.Options.UseBackColor = True
        Me.chkInsuranceExempt.AutoHeight = False
        Me.chkInsuranceExempt.Caption = ""
        Me.chkInsuranceExempt.Name = "chkInsuranceExempt"
        '
        'tsbInsuranceExemptText
        '
        Me.tsbInsuranceExemptText.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbInsuranceExemptText.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tsbInsuranceExemptText.Caption = "This vendor is exempt from insurance requirements"
        Me.tsbInsuranceExemptText.Id = 20
        Me.tsbInsuranceExemptText.Name = "tsbInsuranceExemptText"
        '
        'standaloneInsurance
        '
        Me.standaloneInsurance.CausesValidation = False
        Me.standaloneInsurance.Dock = System.Windows.Forms.DockStyle.Top
        Me.standaloneInsurance.Location = New System.Drawing.Point(0, 0)
        Me.standaloneInsurance.Manager = Me.BarManager1
        Me.standaloneInsurance.Name = "standaloneInsurance"
        Me.standaloneInsurance.Size = New System.Drawing.Size(537, 28)
        Me.standaloneInsurance.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(543, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 521)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(543, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 521)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(543, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 521)
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarEditItem1.Caption = "This vendor is exempt from insurance requirements"
        Me.BarEditItem1.Edit = Me.RepositoryItemCheckEdit1
        Me.BarEditItem1.Id = 18
        Me.BarEditItem1.Name = "BarEditItem1"
        Me.BarEditItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Caption = "This vendor is exempt from insurance requirements"
        Me.RepositoryItemCheckEdit1.GlyphAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'tpAccounting
        '
        Me.tpAccounting.Controls.Add(Me.Panel5)
        Me.tpAccounting.Name = "tpAccounting"
        Me.tpAccounting.Size = New System.Drawing.Size(537, 379)
        Me.tpAccounting.Text = "Accounting"
        '
        'tpInsurance
        '
        Me.tpInsurance.Controls.Add(Me.gcInsurance)
        Me.tpInsurance.Controls.Add(Me.standaloneInsurance)
        Me.tpInsurance.Name = "tpInsurance"
        Me.tpInsurance.Size = New System.Drawing.Size(537, 379)
        Me.tpInsurance.Text = "Insurance"
        '
        'tpInvoices
        '
        Me.tpInvoices.Controls.Add(Me.gcInvoices)
        Me.tpInvoices.Controls.Add(Me.standaloneInvoices)
        Me.tpInvoices.Name = "tpInvoices"
        Me.tpInvoices.Size = New System.Drawing.Size(537, 379)
        Me.tpInvoices.Text = "Invoices"
        '
        'tpDocuments
        '
        Me.tpDocuments.Controls.Add(Me.uDocs)
        Me.tpDocuments.Name = "tpDocuments"
        Me.tpDocuments.Size = New System.Drawing.Size(537, 379)
        Me.tpDocuments.Text = "Documents"
        '
        'tpAssignments
        '
        Me.tpAssignments.Controls.Add(Me.tvAssignments)
        Me.tpAssignments.Controls.Add(Me.standaloneAssignments)
        Me.tpAssignments.Name = "tpAssignments"
        Me.tpAssignments.Size = New System.Drawing.Size(537, 379)
        Me.tpAssignments.Text = "Assignments"
        '
        'tpNotes
        '
        Me.tpNotes.Controls.Add(Me.uNotes)
        Me.tpNotes.Name = "tpNotes"
        Me.tpNotes.Size = New System.Drawing.Size(537, 379)
        Me.tpNotes.Text = "Notes/Ratings"
        '
        'uNotes
        '
        Me.uNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uNotes.Location = New System.Drawing.Point(0, 0)
        Me.uNotes.Name = "uNotes"
        Me.uNotes.Size = New System.Drawing.Size(537, 379)
        Me.uNotes.TabIndex = 0
        '
        'tp1099Info
        '
        Me.tp1099Info.Controls.Add(Me.gc1099)
        Me.tp1099Info.Controls.Add(Me.standalone1099)
        Me.tp1099Info.Name = "tp1099Info"
        Me.tp1099Info.Size = New System.Drawing.Size(537, 379)
        Me.tp1099Info.Text = "1099 Info"
        '
        'gc1099
        '
        Me.gc1099.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gc1099.ExtraViewSettingsString = ""
        Me.gc1099.Location = New System.Drawing.Point(0, 28)
        Me.gc1099.MainView = Me.gv1099
        Me.gc1099.ManualLoading = False
        Me.gc1099.Name = "gc1099"
        Me.gc1099.Size = New System.Drawing.Size(537, 351)
        Me.gc1099.TabIndex = 88
        Me.gc1099.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gv1099})
        Me.gc1099.ViewSettingsFolderName = "Caliber"
        '
        'gv1099
        '
        Me.gv1099.GridControl = Me.gc1099
        Me.gv1099.Name = "gv1099"
        Me.gv1099.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gv1099.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gv1099.OptionsBehavior.Editable = False
        Me.gv1099.OptionsBehavior.ReadOnly = True
        Me.gv1099.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gv1099.OptionsView.EnableAppearanceOddRow = True
        Me.gv1099.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gv1099.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gv1099.OptionsView.ShowGroupPanel = False
        Me.gv1099.OptionsView.ShowIndicator = False
        Me.gv1099.RowHeight = 22
        '
        'tpMailingMatrix
        '
        Me.tpMailingMatrix.Controls.Add(Me.gcMailMatrix)
        Me.tpMailingMatrix.Name = "tpMailingMatrix"
        Me.tpMailingMatrix.Size = New System.Drawing.Size(537, 379)
        Me.tpMailingMatrix.Text = "Mailing Matrix"
        '
        'gcMailMatrix
        '
        Me.gcMailMatrix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMailMatrix.ExtraViewSettingsString = ""
        Me.gcMailMatrix.Location = New System.Drawing.Point(0, 0)
        Me.gcMailMatrix.MainView = Me.gvMailMatrix
        Me.gcMailMatrix.ManualLoading = False
        Me.gcMailMatrix.Name = "gcMailMatrix"
        Me.gcMailMatrix.Size = New System.Drawing.Size(537, 379)
        Me.gcMailMatrix.TabIndex = 10
        Me.gcMailMatrix.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMailMatrix})
        Me.gcMailMatrix.ViewSettingsFolderName = "Caliber"
        '
        'gvMailMatrix
        '
        Me.gvMailMatrix.GridControl = Me.gcMailMatrix
        Me.gvMailMatrix.Name = "gvMailMatrix"
        Me.gvMailMatrix.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMailMatrix.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMailMatrix.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvMailMatrix.OptionsView.EnableAppearanceOddRow = True
        Me.gvMailMatrix.OptionsView.ShowGroupPanel = False
        Me.gvMailMatrix.OptionsView.ShowIndicator = False
        '
        'tpACH
        '
        Me.tpACH.Controls.Add(Me.txtACHBankName)
        Me.tpACH.Controls.Add(Me.Label42)
        Me.tpACH.Controls.Add(Me.Label44)
        Me.tpACH.Controls.Add(Me.chkACHActive)
        Me.tpACH.Controls.Add(Me.txtACHRoutingNumber)
        Me.tpACH.Controls.Add(Me.txtACHAccountingNumber)
        Me.tpACH.Controls.Add(Me.Label43)
        Me.tpACH.Name = "tpACH"
        Me.tpACH.Size = New System.Drawing.Size(537, 379)
        Me.tpACH.Text = "ACH"
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.btnClose)
        Me.PanelControl3.Controls.Add(Me.btnSave)
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl3.Location = New System.Drawing.Point(0, 485)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(543, 36)
        Me.PanelControl3.TabIndex = 50
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.txtVendorCode)
        Me.PanelControl2.Controls.Add(Me.lblVendorName)
        Me.PanelControl2.Controls.Add(Me.lblVendorID)
        Me.PanelControl2.Controls.Add(Me.Label20)
        Me.PanelControl2.Controls.Add(Me.txtVendorDBA)
        Me.PanelControl2.Controls.Add(Me.Label40)
        Me.PanelControl2.Controls.Add(Me.Label41)
        Me.PanelControl2.Controls.Add(Me.txtLocation)
        Me.PanelControl2.Controls.Add(Me.txtVendorName)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(543, 56)
        Me.PanelControl2.TabIndex = 49
        '
        'txtVendorCode
        '
        Me.txtVendorCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVendorCode.Location = New System.Drawing.Point(295, 5)
        Me.txtVendorCode.Name = "txtVendorCode"
        Me.txtVendorCode.Size = New System.Drawing.Size(46, 20)
        Me.txtVendorCode.TabIndex = 2
        '
        'lblVendorID
        '
        Me.lblVendorID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVendorID.AutoSize = True
        Me.lblVendorID.Location = New System.Drawing.Point(259, 31)
        Me.lblVendorID.Name = "lblVendorID"
        Me.lblVendorID.Size = New System.Drawing.Size(59, 13)
        Me.lblVendorID.TabIndex = 48
        Me.lblVendorID.Text = "VendorID: "
        Me.lblVendorID.Visible = False
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(344, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 43
        Me.Label20.Text = "Location:"
        '
        'txtVendorDBA
        '
        Me.txtVendorDBA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVendorDBA.Location = New System.Drawing.Point(41, 27)
        Me.txtVendorDBA.Name = "txtVendorDBA"
        Me.txtVendorDBA.Size = New System.Drawing.Size(214, 20)
        Me.txtVendorDBA.TabIndex = 46
        '
        'Label40
        '
        Me.Label40.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(259, 9)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(36, 13)
        Me.Label40.TabIndex = 45
        Me.Label40.Text = "Code:"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(12, 31)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(29, 13)
        Me.Label41.TabIndex = 47
        Me.Label41.Text = "dba:"
        '
        'txtLocation
        '
        Me.txtLocation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocation.Location = New System.Drawing.Point(395, 5)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(144, 20)
        Me.txtLocation.TabIndex = 3
        '
        'cd1
        '
        Me.cd1.Color = System.Drawing.Color.Red
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle1.NullValue = False
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Mail"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle2.NullValue = False
        Me.DataGridViewCheckBoxColumn2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Email"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'imgStarImages
        '
        Me.imgStarImages.ImageStream = CType(resources.GetObject("imgStarImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgStarImages.InsertGalleryImage("feature_16x16.png", "images/support/feature_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/support/feature_16x16.png"), 0)
        Me.imgStarImages.Images.SetKeyName(0, "feature_16x16.png")
        Me.imgStarImages.InsertGalleryImage("fraction_16x16.png", "images/number%20formats/fraction_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/number%20formats/fraction_16x16.png"), 1)
        Me.imgStarImages.Images.SetKeyName(1, "fraction_16x16.png")
        '
        'ucVendorInfo
        '
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "ucVendorInfo"
        Me.Size = New System.Drawing.Size(543, 521)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuInsurance.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage1.PerformLayout()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        Me.XtraTabPage2.PerformLayout()
        CType(Me.pbWebsite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebsite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage3.ResumeLayout(False)
        Me.XtraTabPage3.PerformLayout()
        CType(Me.pbLinkedIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTwitter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFacebook.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbFacebook, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTwitter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLinkedIn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlRating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRating.ResumeLayout(False)
        Me.pnlRating.PerformLayout()
        CType(Me.pbA5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbA1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbJ5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbJ4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbJ3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbJ2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbJ1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbO5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllRatings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllRatings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbO4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbO3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbO2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbO1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnViewPrimaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl2.ResumeLayout(False)
        Me.XtraTabPage4.ResumeLayout(False)
        Me.XtraTabPage4.PerformLayout()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCounty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage5.ResumeLayout(False)
        Me.pnlRemitAddress.ResumeLayout(False)
        Me.pnlRemitAddress.PerformLayout()
        CType(Me.txtRemitState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemitAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSameAsLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSameAsLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstActivityTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuActivityTypes.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.gcContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuContacts.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.pbStateTaxID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnStateTaxID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEditEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        CType(Me.chkCorporateAccPayee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCorporateAccPayee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombinePayments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombinePayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstPaymentTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl1099.ResumeLayout(False)
        Me.pnl1099.PerformLayout()
        CType(Me.cboForm1099Types.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboForm1099Types, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSoleProprietor.ResumeLayout(False)
        Me.pnlSoleProprietor.PerformLayout()
        CType(Me.pbSSN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEditSSN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoleProprietorSSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoleProprietorName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEDDReported.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEDDReported, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEDDRequired.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEDDRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContractorLicense.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBusinessLicense.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStateTaxIDNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSoleProprietor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSoleProprietor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk1099Required.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk1099Required, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckDisplayName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCreditLimit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPaymentTerms.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPaymentTerms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccountTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccountTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcInsurance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvInsurance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuInvoices.ResumeLayout(False)
        CType(Me.gvInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvAssignments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuNotes.ResumeLayout(False)
        CType(Me.txtACHBankName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtACHAccountingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtACHRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuAssign.ResumeLayout(False)
        CType(Me.txtVendorName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpInfo.ResumeLayout(False)
        Me.tpActivityTypes.ResumeLayout(False)
        Me.tpContacts.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInsuranceExempt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAccounting.ResumeLayout(False)
        Me.tpInsurance.ResumeLayout(False)
        Me.tpInvoices.ResumeLayout(False)
        Me.tpDocuments.ResumeLayout(False)
        Me.tpAssignments.ResumeLayout(False)
        Me.tpNotes.ResumeLayout(False)
        Me.tp1099Info.ResumeLayout(False)
        CType(Me.gc1099, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gv1099, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMailingMatrix.ResumeLayout(False)
        CType(Me.gcMailMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMailMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpACH.ResumeLayout(False)
        Me.tpACH.PerformLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.txtVendorCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVendorDBA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStarImages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
