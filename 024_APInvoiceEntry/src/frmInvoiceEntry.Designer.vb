Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvoiceEntry))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.chkReceived = New ControlsLib.TGCheckBox()
        Me.chkValidated = New ControlsLib.TGCheckBox()
        Me.chkAPApproved = New ControlsLib.TGCheckBox()
        Me.chkMgrApproved = New ControlsLib.TGCheckBox()
        Me.chkBoardApproved = New ControlsLib.TGCheckBox()
        Me.chkOnHold = New ControlsLib.TGCheckBox()
        Me.chkRejected = New ControlsLib.TGCheckBox()
        Me.cboRejectedBy = New ControlsLib.BMComboBox()
        Me.pnlApproved = New System.Windows.Forms.Panel()
        Me.pbBoardOverride = New System.Windows.Forms.PictureBox()
        Me.btnBoardApproved = New ControlsLib.DJButton()
        Me.btnMgrApproved = New ControlsLib.DJButton()
        Me.btnAPApproved = New ControlsLib.DJButton()
        Me.dtpReadyToPay = New ControlsLib.BMDatePickerInvoice()
        Me.dtpBoardApproved = New ControlsLib.BMDatePickerInvoice()
        Me.dtpMgrApproved = New ControlsLib.BMDatePickerInvoice()
        Me.dtpAPApproved = New ControlsLib.BMDatePickerInvoice()
        Me.chkReadyToPay = New ControlsLib.TGCheckBox()
        Me.txtActionComments = New ControlsLib.BMMultiLineTextBox()
        Me.pnlRejected = New System.Windows.Forms.Panel()
        Me.lblRejectedBy = New DevExpress.XtraEditors.LabelControl()
        Me.dtpRejected = New ControlsLib.BMDatePickerInvoice()
        Me.Label7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtInvoiceNumber = New ControlsLib.DJTextBox()
        Me.cboPaymentTerms = New ControlsLib.BMComboBox()
        Me.Label8 = New DevExpress.XtraEditors.LabelControl()
        Me.cboPaymentMethods = New ControlsLib.BMComboBox()
        Me.Label9 = New DevExpress.XtraEditors.LabelControl()
        Me.Label10 = New DevExpress.XtraEditors.LabelControl()
        Me.Label12 = New DevExpress.XtraEditors.LabelControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.btnSaveNew = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.Label13 = New DevExpress.XtraEditors.LabelControl()
        Me.lblTotal = New DevExpress.XtraEditors.LabelControl()
        Me.Label15 = New DevExpress.XtraEditors.LabelControl()
        Me.chkCombine = New ControlsLib.TGCheckBox()
        Me.txtPONumber = New ControlsLib.DJTextBox()
        Me.Label16 = New DevExpress.XtraEditors.LabelControl()
        Me.cmnuLineItems = New System.Windows.Forms.ContextMenuStrip()
        Me.ShowLineItemDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteLineItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepReclass = New System.Windows.Forms.ToolStripSeparator()
        Me.ReclassExpenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbViewVendor = New System.Windows.Forms.PictureBox()
        Me.pbClient = New System.Windows.Forms.PictureBox()
        Me.pnlCode = New System.Windows.Forms.Panel()
        Me.cboCodes = New InvoiceEntryGridLookup()
        Me.pnlClient = New System.Windows.Forms.Panel()
        Me.cboClients = New InvoiceEntryGridLookup()
        Me.ImageList2 = New System.Windows.Forms.ImageList()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblTotalLabel = New DevExpress.XtraEditors.LabelControl()
        Me.chkPostToGL = New ControlsLib.TGCheckBox()
        Me.chkRecurring = New ControlsLib.TGCheckBox()
        Me.chkUsePreviousAmounts = New ControlsLib.TGCheckBox()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.rVendor = New System.Windows.Forms.RadioButton()
        Me.rEmployee = New System.Windows.Forms.RadioButton()
        Me.pbViewEmployee = New System.Windows.Forms.PictureBox()
        Me.pbViewOtherPayee = New System.Windows.Forms.PictureBox()
        Me.rdoOtherPayee = New System.Windows.Forms.RadioButton()
        Me.dgNotes = New ControlsLib.DJDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlVEOP = New System.Windows.Forms.Panel()
        Me.pbViewOwner = New System.Windows.Forms.PictureBox()
        Me.rdoHomeowner = New System.Windows.Forms.RadioButton()
        Me.pbVendorSwitch = New System.Windows.Forms.PictureBox()
        Me.cboVendorCode = New InvoiceEntryGridLookup()
        Me.cboEmployees = New InvoiceEntryComboBox()
        Me.cboVendors = New InvoiceEntryGridLookup()
        Me.cboOtherPayees = New InvoiceEntryComboBox()
        Me.cboOwners = New InvoiceEntryComboBox()
        Me.pnlOwner = New System.Windows.Forms.Panel()
        Me.txtHomeowner = New ControlsLib.DJTextBox()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.chkAllAccountTypes = New ControlsLib.TGCheckBox()
        Me.lblCheckNumber = New DevExpress.XtraEditors.LabelControl()
        Me.lblPaymentDate = New DevExpress.XtraEditors.LabelControl()
        Me.txtCheckNumber = New ControlsLib.DJTextBox()
        Me.lblCategory = New DevExpress.XtraEditors.LabelControl()
        Me.cboRecurringCategory = New ControlsLib.BMComboBox()
        Me.pnlRecurring = New System.Windows.Forms.Panel()
        Me.btnSchedule = New ControlsLib.DJButton()
        Me.tmrCredits = New System.Windows.Forms.Timer()
        Me.cmbCostCenter = New ControlsLib.BMComboBox()
        Me.Label4 = New DevExpress.XtraEditors.LabelControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip()
        Me.bwInvoiceSave = New System.ComponentModel.BackgroundWorker()
        Me.bwEventRaiser = New System.ComponentModel.BackgroundWorker()
        Me.lbl1099Required = New DevExpress.XtraEditors.LabelControl()
        Me.lblInsuranceExpired = New DevExpress.XtraEditors.LabelControl()
        Me.btnSaveNext = New ControlsLib.DJButton()
        Me.btnNext = New ControlsLib.DJButton()
        Me.cboBankGLAccounts = New InvoiceEntryComboBox()
        Me.Label6 = New DevExpress.XtraEditors.LabelControl()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dtpPaymentDate = New ControlsLib.BMDatePickerInvoice()
        Me.dtpPostingDate = New ControlsLib.BMDatePickerInvoice()
        Me.dtpOnHold = New ControlsLib.BMDatePickerInvoice()
        Me.dtpValidated = New ControlsLib.BMDatePickerInvoice()
        Me.dtpDueDate = New ControlsLib.BMDatePickerInvoice()
        Me.dtpReceived = New ControlsLib.BMDatePickerInvoice()
        Me.dtpInvoiceDate = New ControlsLib.BMDatePickerInvoice()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgILIS = New ControlsLib.BMDataGridView()
        Me.gvILIS = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.bbiAddNewInvoice = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiTiffViewer = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiVoidInvoice = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiMAkePayment = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPaymentHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiInvoiceLog = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiConfigure = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEmailVendor = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiNewNote = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEditNote = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiViewNote = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrintNotes = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.bbiNewInvoice = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiShowTiffViewer = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem15 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem16 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem17 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem18 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem19 = New DevExpress.XtraBars.BarButtonItem()
        Me.pnlNotes = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.colDocName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDocType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDocSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDocDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDocUploadBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuDocuments = New System.Windows.Forms.ContextMenuStrip()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.uDocs = New CaliberDocuments.ucDocuments()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.lblComments = New DevExpress.XtraEditors.LabelControl()
        Me.PictureEdit2 = New DevExpress.XtraEditors.PictureEdit()
        Me.lblVendorNotes = New DevExpress.XtraEditors.LabelControl()
        Me.txtVendorNotes = New ControlsLib.BMMultiLineTextBox()
        Me.lnkPaymentDetails = New System.Windows.Forms.LinkLabel()
        CType(Me.chkReceived, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReceived.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidated.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAPApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAPApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMgrApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMgrApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoardApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBoardApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOnHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRejected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRejectedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRejectedBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlApproved.SuspendLayout()
        CType(Me.pbBoardOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBoardApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMgrApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAPApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReadyToPay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReadyToPay.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReadyToPay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBoardApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBoardApproved.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBoardApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpMgrApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpMgrApproved.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpMgrApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAPApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAPApproved.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAPApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadyToPay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadyToPay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActionComments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRejected.SuspendLayout()
        CType(Me.dtpRejected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRejected.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRejected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPaymentTerms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPaymentTerms.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPaymentMethods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPaymentMethods.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPONumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuLineItems.SuspendLayout()
        CType(Me.pbViewVendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbClient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCode.SuspendLayout()
        CType(Me.cboCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClient.SuspendLayout()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPostToGL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPostToGL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUsePreviousAmounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUsePreviousAmounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbViewEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbViewOtherPayee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVEOP.SuspendLayout()
        CType(Me.pbViewOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbVendorSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendorCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEmployees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOtherPayees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOtherPayees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOwner.SuspendLayout()
        CType(Me.txtHomeowner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllAccountTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllAccountTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecurringCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRecurringCategory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecurring.SuspendLayout()
        CType(Me.btnSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSaveNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBankGLAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBankGLAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPaymentDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPaymentDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPaymentDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpOnHold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpOnHold.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpOnHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpValidated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpValidated.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpValidated.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReceived, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReceived.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReceived.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpInvoiceDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpInvoiceDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpInvoiceDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgILIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvILIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNotes.SuspendLayout()
        Me.cmnuDocuments.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Client:"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(686, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Invoice Date:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Appearance.Options.UseBackColor = True
        Me.Label5.Location = New System.Drawing.Point(701, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Due Date:"
        '
        'chkReceived
        '
        Me.chkReceived.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkReceived.AutoCheck = False
        Me.chkReceived.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkReceived.Location = New System.Drawing.Point(684, 87)
        Me.chkReceived.Name = "chkReceived"
        Me.chkReceived.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReceived.Properties.Appearance.Options.UseBackColor = True
        Me.chkReceived.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReceived.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReceived.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkReceived.Properties.AutoHeight = False
        Me.chkReceived.Properties.Caption = "Received"
        Me.chkReceived.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkReceived.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReceived.Size = New System.Drawing.Size(70, 19)
        Me.chkReceived.TabIndex = 16
        Me.chkReceived.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkReceived.UseVisualStyleBackColor = False
        '
        'chkValidated
        '
        Me.chkValidated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkValidated.AutoCheck = False
        Me.chkValidated.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkValidated.Location = New System.Drawing.Point(684, 112)
        Me.chkValidated.Name = "chkValidated"
        Me.chkValidated.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkValidated.Properties.Appearance.Options.UseBackColor = True
        Me.chkValidated.Properties.Appearance.Options.UseTextOptions = True
        Me.chkValidated.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkValidated.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkValidated.Properties.AutoHeight = False
        Me.chkValidated.Properties.Caption = "Validated"
        Me.chkValidated.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkValidated.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkValidated.Size = New System.Drawing.Size(70, 19)
        Me.chkValidated.TabIndex = 18
        Me.chkValidated.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkValidated.UseVisualStyleBackColor = False
        '
        'chkAPApproved
        '
        Me.chkAPApproved.AutoCheck = False
        Me.chkAPApproved.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkAPApproved.Location = New System.Drawing.Point(72, 5)
        Me.chkAPApproved.Name = "chkAPApproved"
        Me.chkAPApproved.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAPApproved.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAPApproved.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAPApproved.Properties.AutoHeight = False
        Me.chkAPApproved.Properties.Caption = "AP"
        Me.chkAPApproved.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkAPApproved.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAPApproved.Size = New System.Drawing.Size(39, 19)
        Me.chkAPApproved.TabIndex = 22
        Me.chkAPApproved.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAPApproved.UseVisualStyleBackColor = False
        '
        'chkMgrApproved
        '
        Me.chkMgrApproved.AutoCheck = False
        Me.chkMgrApproved.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkMgrApproved.Location = New System.Drawing.Point(67, 30)
        Me.chkMgrApproved.Name = "chkMgrApproved"
        Me.chkMgrApproved.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMgrApproved.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMgrApproved.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkMgrApproved.Properties.AutoHeight = False
        Me.chkMgrApproved.Properties.Caption = "Mgr"
        Me.chkMgrApproved.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkMgrApproved.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMgrApproved.Size = New System.Drawing.Size(44, 19)
        Me.chkMgrApproved.TabIndex = 24
        Me.chkMgrApproved.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkMgrApproved.UseVisualStyleBackColor = False
        '
        'chkBoardApproved
        '
        Me.chkBoardApproved.AutoCheck = False
        Me.chkBoardApproved.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkBoardApproved.Location = New System.Drawing.Point(57, 57)
        Me.chkBoardApproved.Name = "chkBoardApproved"
        Me.chkBoardApproved.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBoardApproved.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBoardApproved.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkBoardApproved.Properties.AutoHeight = False
        Me.chkBoardApproved.Properties.Caption = "Board"
        Me.chkBoardApproved.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkBoardApproved.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBoardApproved.Size = New System.Drawing.Size(54, 19)
        Me.chkBoardApproved.TabIndex = 26
        Me.chkBoardApproved.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBoardApproved.UseVisualStyleBackColor = False
        '
        'chkOnHold
        '
        Me.chkOnHold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOnHold.AutoCheck = False
        Me.chkOnHold.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkOnHold.Location = New System.Drawing.Point(690, 137)
        Me.chkOnHold.Name = "chkOnHold"
        Me.chkOnHold.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOnHold.Properties.Appearance.Options.UseBackColor = True
        Me.chkOnHold.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOnHold.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOnHold.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOnHold.Properties.AutoHeight = False
        Me.chkOnHold.Properties.Caption = "On Hold"
        Me.chkOnHold.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkOnHold.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOnHold.Size = New System.Drawing.Size(64, 19)
        Me.chkOnHold.TabIndex = 20
        Me.chkOnHold.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOnHold.UseVisualStyleBackColor = False
        '
        'chkRejected
        '
        Me.chkRejected.AutoCheck = False
        Me.chkRejected.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkRejected.Location = New System.Drawing.Point(41, 6)
        Me.chkRejected.Name = "chkRejected"
        Me.chkRejected.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRejected.Properties.Appearance.Options.UseBackColor = True
        Me.chkRejected.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRejected.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRejected.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRejected.Properties.AutoHeight = False
        Me.chkRejected.Properties.Caption = "Rejected"
        Me.chkRejected.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkRejected.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRejected.Size = New System.Drawing.Size(69, 19)
        Me.chkRejected.TabIndex = _fsThemeGvHeight
        Me.chkRejected.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRejected.UseVisualStyleBackColor = False
        '
        'cboRejectedBy
        '
        Me.cboRejectedBy.AutoCompleteCustomSource = resources.GetObject("cboRejectedBy.AutoCompleteCustomSource")
        Me.cboRejectedBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRejectedBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRejectedBy.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRejectedBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboRejectedBy.DropDownWidth = 0
        Me.cboRejectedBy.DroppedDown = False
        Me.cboRejectedBy.Enabled = False
        Me.cboRejectedBy.FormattingEnabled = False
        Me.cboRejectedBy.Items.Add("AP")
        Me.cboRejectedBy.Items.Add("Manager")
        Me.cboRejectedBy.Items.Add("Board")
        Me.cboRejectedBy.Items.Add("Other")
        Me.cboRejectedBy.Location = New System.Drawing.Point(114, 29)
        Me.cboRejectedBy.MaxDropDownItems = 7
        Me.cboRejectedBy.Name = "cboRejectedBy"
        Me.cboRejectedBy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRejectedBy.Size = New System.Drawing.Size(98, 20)
        Me.cboRejectedBy.Sorted = False
        Me.cboRejectedBy.TabIndex = 34
        '
        'pnlApproved
        '
        Me.pnlApproved.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlApproved.BackColor = System.Drawing.Color.Transparent
        Me.pnlApproved.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlApproved.Controls.Add(Me.pbBoardOverride)
        Me.pnlApproved.Controls.Add(Me.btnBoardApproved)
        Me.pnlApproved.Controls.Add(Me.chkBoardApproved)
        Me.pnlApproved.Controls.Add(Me.btnMgrApproved)
        Me.pnlApproved.Controls.Add(Me.btnAPApproved)
        Me.pnlApproved.Controls.Add(Me.dtpReadyToPay)
        Me.pnlApproved.Controls.Add(Me.dtpBoardApproved)
        Me.pnlApproved.Controls.Add(Me.dtpMgrApproved)
        Me.pnlApproved.Controls.Add(Me.chkAPApproved)
        Me.pnlApproved.Controls.Add(Me.dtpAPApproved)
        Me.pnlApproved.Controls.Add(Me.chkMgrApproved)
        Me.pnlApproved.Controls.Add(Me.chkReadyToPay)
        Me.pnlApproved.Location = New System.Drawing.Point(643, 200)
        Me.pnlApproved.Name = "pnlApproved"
        Me.pnlApproved.Size = New System.Drawing.Size(218, 109)
        Me.pnlApproved.TabIndex = 26
        '
        'pbBoardOverride
        '
        Me.pbBoardOverride.BackColor = System.Drawing.Color.Transparent
        Me.pbBoardOverride.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbBoardOverride.Location = New System.Drawing.Point(10, 59)
        Me.pbBoardOverride.Name = "pbBoardOverride"
        Me.pbBoardOverride.Size = New System.Drawing.Size(16, 16)
        Me.pbBoardOverride.TabIndex = 66
        Me.pbBoardOverride.TabStop = False
        Me.pbBoardOverride.Visible = False
        '
        'btnBoardApproved
        '
        Me.btnBoardApproved.Appearance.Options.UseTextOptions = True
        Me.btnBoardApproved.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.btnBoardApproved.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBoardApproved.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBoardApproved.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBoardApproved.ImageKey = ""
        Me.btnBoardApproved.ImageOptions.Location = CType(3, DevExpress.XtraEditors.ImageLocation)
        Me.btnBoardApproved.Location = New System.Drawing.Point(_fsThemeGvHeight, 54)
        Me.btnBoardApproved.Name = "btnBoardApproved"
        Me.btnBoardApproved.Size = New System.Drawing.Size(61, 23)
        Me.btnBoardApproved.TabIndex = _fsThemeGvHeight
        Me.btnBoardApproved.Text = "Board"
        Me.btnBoardApproved.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBoardApproved.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBoardApproved.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnBoardApproved.UseVisualStyleBackColor = False
        Me.btnBoardApproved.Visible = False
        '
        'btnMgrApproved
        '
        Me.btnMgrApproved.Appearance.Options.UseTextOptions = True
        Me.btnMgrApproved.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.btnMgrApproved.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMgrApproved.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMgrApproved.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMgrApproved.ImageKey = ""
        Me.btnMgrApproved.ImageOptions.Location = CType(3, DevExpress.XtraEditors.ImageLocation)
        Me.btnMgrApproved.Location = New System.Drawing.Point(_fsThemeGvHeight, 28)
        Me.btnMgrApproved.Name = "btnMgrApproved"
        Me.btnMgrApproved.Size = New System.Drawing.Size(61, 23)
        Me.btnMgrApproved.TabIndex = 31
        Me.btnMgrApproved.Text = "Mgr"
        Me.btnMgrApproved.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMgrApproved.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMgrApproved.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnMgrApproved.UseVisualStyleBackColor = False
        Me.btnMgrApproved.Visible = False
        '
        'btnAPApproved
        '
        Me.btnAPApproved.Appearance.Options.UseTextOptions = True
        Me.btnAPApproved.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.btnAPApproved.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPApproved.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAPApproved.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAPApproved.ImageKey = ""
        Me.btnAPApproved.ImageOptions.Location = CType(3, DevExpress.XtraEditors.ImageLocation)
        Me.btnAPApproved.Location = New System.Drawing.Point(_fsThemeGvHeight, 2)
        Me.btnAPApproved.Name = "btnAPApproved"
        Me.btnAPApproved.Size = New System.Drawing.Size(61, 23)
        Me.btnAPApproved.TabIndex = 30
        Me.btnAPApproved.Text = "AP"
        Me.btnAPApproved.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAPApproved.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAPApproved.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnAPApproved.UseVisualStyleBackColor = False
        Me.btnAPApproved.Visible = False
        '
        'dtpReadyToPay
        '
        Me.dtpReadyToPay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpReadyToPay.Checked = False
        Me.dtpReadyToPay.CustomFormat = "d"
        Me.dtpReadyToPay.DisplayWhenDisabled = False
        Me.dtpReadyToPay.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpReadyToPay.Enabled = False
        Me.dtpReadyToPay.Format = Nothing
        Me.dtpReadyToPay.Location = New System.Drawing.Point(114, 81)
        Me.dtpReadyToPay.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpReadyToPay.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpReadyToPay.Name = "dtpReadyToPay"
        Me.dtpReadyToPay.OverrideParentEnabledCheck = False
        Me.dtpReadyToPay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpReadyToPay.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpReadyToPay.Properties.NullText = " "
        Me.dtpReadyToPay.ShowCheckBox = False
        Me.dtpReadyToPay.Size = New System.Drawing.Size(98, 20)
        Me.dtpReadyToPay.TabIndex = 29
        Me.dtpReadyToPay.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpBoardApproved
        '
        Me.dtpBoardApproved.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpBoardApproved.Checked = False
        Me.dtpBoardApproved.CustomFormat = "d"
        Me.dtpBoardApproved.DisplayWhenDisabled = False
        Me.dtpBoardApproved.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpBoardApproved.Enabled = False
        Me.dtpBoardApproved.Format = Nothing
        Me.dtpBoardApproved.Location = New System.Drawing.Point(114, 55)
        Me.dtpBoardApproved.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpBoardApproved.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpBoardApproved.Name = "dtpBoardApproved"
        Me.dtpBoardApproved.OverrideParentEnabledCheck = False
        Me.dtpBoardApproved.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpBoardApproved.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpBoardApproved.Properties.NullText = " "
        Me.dtpBoardApproved.ShowCheckBox = False
        Me.dtpBoardApproved.Size = New System.Drawing.Size(98, 20)
        Me.dtpBoardApproved.TabIndex = 27
        Me.dtpBoardApproved.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpMgrApproved
        '
        Me.dtpMgrApproved.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpMgrApproved.Checked = False
        Me.dtpMgrApproved.CustomFormat = "d"
        Me.dtpMgrApproved.DisplayWhenDisabled = False
        Me.dtpMgrApproved.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpMgrApproved.Enabled = False
        Me.dtpMgrApproved.Format = Nothing
        Me.dtpMgrApproved.Location = New System.Drawing.Point(114, 29)
        Me.dtpMgrApproved.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpMgrApproved.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpMgrApproved.Name = "dtpMgrApproved"
        Me.dtpMgrApproved.OverrideParentEnabledCheck = False
        Me.dtpMgrApproved.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpMgrApproved.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpMgrApproved.Properties.NullText = " "
        Me.dtpMgrApproved.ShowCheckBox = False
        Me.dtpMgrApproved.Size = New System.Drawing.Size(98, 20)
        Me.dtpMgrApproved.TabIndex = 25
        Me.dtpMgrApproved.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpAPApproved
        '
        Me.dtpAPApproved.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpAPApproved.Checked = False
        Me.dtpAPApproved.CustomFormat = "d"
        Me.dtpAPApproved.DisplayWhenDisabled = False
        Me.dtpAPApproved.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpAPApproved.Enabled = False
        Me.dtpAPApproved.Format = Nothing
        Me.dtpAPApproved.Location = New System.Drawing.Point(114, 3)
        Me.dtpAPApproved.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpAPApproved.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpAPApproved.Name = "dtpAPApproved"
        Me.dtpAPApproved.OverrideParentEnabledCheck = False
        Me.dtpAPApproved.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpAPApproved.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpAPApproved.Properties.NullText = " "
        Me.dtpAPApproved.ShowCheckBox = False
        Me.dtpAPApproved.Size = New System.Drawing.Size(98, 20)
        Me.dtpAPApproved.TabIndex = 23
        Me.dtpAPApproved.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'chkReadyToPay
        '
        Me.chkReadyToPay.AutoCheck = False
        Me.chkReadyToPay.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkReadyToPay.Location = New System.Drawing.Point(20, 83)
        Me.chkReadyToPay.Name = "chkReadyToPay"
        Me.chkReadyToPay.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReadyToPay.Properties.Appearance.Options.UseBackColor = True
        Me.chkReadyToPay.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReadyToPay.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReadyToPay.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkReadyToPay.Properties.AutoHeight = False
        Me.chkReadyToPay.Properties.Caption = "Ready to Pay"
        Me.chkReadyToPay.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkReadyToPay.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReadyToPay.Size = New System.Drawing.Size(91, 19)
        Me.chkReadyToPay.TabIndex = 28
        Me.chkReadyToPay.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkReadyToPay.UseVisualStyleBackColor = False
        '
        'txtActionComments
        '
        Me.txtActionComments.AcceptsReturn = True
        Me.txtActionComments.AcceptsTab = False
        Me.txtActionComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtActionComments.EditValue = "Previous comments can be viewed in the Invoice Log."
        Me.txtActionComments.Enabled = False
        Me.txtActionComments.Location = New System.Drawing.Point(643, 385)
        Me.txtActionComments.MultiLine = True
        Me.txtActionComments.Name = "txtActionComments"
        Me.txtActionComments.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtActionComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtActionComments.Size = New System.Drawing.Size(218, 48)
        Me.txtActionComments.TabIndex = 35
        Me.txtActionComments.WordWrap = False
        '
        'pnlRejected
        '
        Me.pnlRejected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRejected.BackColor = System.Drawing.Color.Transparent
        Me.pnlRejected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRejected.Controls.Add(Me.lblRejectedBy)
        Me.pnlRejected.Controls.Add(Me.cboRejectedBy)
        Me.pnlRejected.Controls.Add(Me.chkRejected)
        Me.pnlRejected.Controls.Add(Me.dtpRejected)
        Me.pnlRejected.Location = New System.Drawing.Point(643, 308)
        Me.pnlRejected.Name = "pnlRejected"
        Me.pnlRejected.Size = New System.Drawing.Size(218, 55)
        Me.pnlRejected.TabIndex = 29
        '
        'lblRejectedBy
        '
        Me.lblRejectedBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRejectedBy.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRejectedBy.Appearance.Options.UseBackColor = True
        Me.lblRejectedBy.Location = New System.Drawing.Point(43, 30)
        Me.lblRejectedBy.Name = "lblRejectedBy"
        Me.lblRejectedBy.Size = New System.Drawing.Size(62, 13)
        Me.lblRejectedBy.TabIndex = 151
        Me.lblRejectedBy.Text = "Rejected by:"
        '
        'dtpRejected
        '
        Me.dtpRejected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpRejected.Checked = False
        Me.dtpRejected.CustomFormat = "d"
        Me.dtpRejected.DisplayWhenDisabled = False
        Me.dtpRejected.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpRejected.Enabled = False
        Me.dtpRejected.Format = Nothing
        Me.dtpRejected.Location = New System.Drawing.Point(114, 3)
        Me.dtpRejected.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpRejected.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpRejected.Name = "dtpRejected"
        Me.dtpRejected.OverrideParentEnabledCheck = False
        Me.dtpRejected.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpRejected.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpRejected.Properties.NullText = " "
        Me.dtpRejected.ShowCheckBox = False
        Me.dtpRejected.Size = New System.Drawing.Size(98, 20)
        Me.dtpRejected.TabIndex = 33
        Me.dtpRejected.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Appearance.Options.UseBackColor = True
        Me.Label7.Location = New System.Drawing.Point(431, 33)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Invoice Number:"
        '
        'txtInvoiceNumber
        '
        Me.txtInvoiceNumber.AcceptsReturn = False
        Me.txtInvoiceNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInvoiceNumber.AutoCompleteCustomSource = Nothing
        Me.txtInvoiceNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtInvoiceNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtInvoiceNumber.Location = New System.Drawing.Point(431, 47)
        Me.txtInvoiceNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
        Me.txtInvoiceNumber.PasswordChar = ""
        Me.txtInvoiceNumber.ShortCutsEnabled = False
        Me.txtInvoiceNumber.Size = New System.Drawing.Size(119, 20)
        Me.txtInvoiceNumber.TabIndex = 5
        Me.txtInvoiceNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboPaymentTerms
        '
        Me.cboPaymentTerms.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPaymentTerms.AutoCompleteCustomSource = resources.GetObject("cboPaymentTerms.AutoCompleteCustomSource")
        Me.cboPaymentTerms.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPaymentTerms.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPaymentTerms.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPaymentTerms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboPaymentTerms.DropDownWidth = 0
        Me.cboPaymentTerms.DroppedDown = False
        Me.cboPaymentTerms.FormattingEnabled = False
        Me.cboPaymentTerms.Location = New System.Drawing.Point(556, 90)
        Me.cboPaymentTerms.MaxDropDownItems = 7
        Me.cboPaymentTerms.Name = "cboPaymentTerms"
        Me.cboPaymentTerms.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPaymentTerms.Size = New System.Drawing.Size(105, 20)
        Me.cboPaymentTerms.Sorted = False
        Me.cboPaymentTerms.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Appearance.Options.UseBackColor = True
        Me.Label8.Location = New System.Drawing.Point(556, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = _fsThemeGvHeight
        Me.Label8.Text = "Payment Terms:"
        '
        'cboPaymentMethods
        '
        Me.cboPaymentMethods.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPaymentMethods.AutoCompleteCustomSource = resources.GetObject("cboPaymentMethods.AutoCompleteCustomSource")
        Me.cboPaymentMethods.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPaymentMethods.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPaymentMethods.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPaymentMethods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboPaymentMethods.DropDownWidth = 0
        Me.cboPaymentMethods.DroppedDown = False
        Me.cboPaymentMethods.FormattingEnabled = False
        Me.cboPaymentMethods.Location = New System.Drawing.Point(431, 90)
        Me.cboPaymentMethods.MaxDropDownItems = 7
        Me.cboPaymentMethods.Name = "cboPaymentMethods"
        Me.cboPaymentMethods.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPaymentMethods.Size = New System.Drawing.Size(119, 20)
        Me.cboPaymentMethods.Sorted = False
        Me.cboPaymentMethods.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Appearance.Options.UseBackColor = True
        Me.Label9.Location = New System.Drawing.Point(431, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Payment Method:"
        '
        'Label10
        '
        Me.Label10.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Appearance.Options.UseBackColor = True
        Me.Label10.Location = New System.Drawing.Point(7, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 13)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "Payment GL Account:"
        '
        'Label12
        '
        Me.Label12.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Appearance.Options.UseBackColor = True
        Me.Label12.Location = New System.Drawing.Point(7, 208)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 13)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "Line Items:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "find.png")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear.png")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "dollar_sign.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Search.png")
        '
        'btnSaveNew
        '
        Me.btnSaveNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNew.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.ImageKey = ""
        Me.btnSaveNew.ImageOptions.ImageIndex = 0
        Me.btnSaveNew.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveNew.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveNew.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSaveNew.Location = New System.Drawing.Point(597, 565)
        Me.btnSaveNew.Name = "btnSaveNew"
        Me.btnSaveNew.Size = New System.Drawing.Size(104, 27)
        Me.btnSaveNew.TabIndex = 36
        Me.btnSaveNew.Text = " Save && New"
        Me.btnSaveNew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveNew.UseVisualStyleBackColor = False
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
        Me.btnSave.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.Location = New System.Drawing.Point(707, 565)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 37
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
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnClose.Location = New System.Drawing.Point(787, 565)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 38
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Appearance.Options.UseBackColor = True
        Me.Label13.Location = New System.Drawing.Point(7, 489)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(57, 13)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "Documents:"
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Appearance.Options.UseBackColor = True
        Me.lblTotal.Appearance.Options.UseFont = True
        Me.lblTotal.Location = New System.Drawing.Point(591, 366)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(33, 13)
        Me.lblTotal.TabIndex = 56
        Me.lblTotal.Text = "$0.00"
        '
        'Label15
        '
        Me.Label15.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Appearance.Options.UseBackColor = True
        Me.Label15.Location = New System.Drawing.Point(3, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 13)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "Code:"
        '
        'chkCombine
        '
        Me.chkCombine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCombine.AutoCheck = False
        Me.chkCombine.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCombine.EditValue = True
        Me.chkCombine.Location = New System.Drawing.Point(658, 439)
        Me.chkCombine.Name = "chkCombine"
        Me.chkCombine.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCombine.Properties.Appearance.Options.UseBackColor = True
        Me.chkCombine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCombine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCombine.Properties.AutoHeight = False
        Me.chkCombine.Properties.Caption = "Combine with other payments"
        Me.chkCombine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombine.Size = New System.Drawing.Size(169, 21)
        Me.chkCombine.TabIndex = 30
        Me.chkCombine.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCombine.UseVisualStyleBackColor = False
        '
        'txtPONumber
        '
        Me.txtPONumber.AcceptsReturn = False
        Me.txtPONumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPONumber.AutoCompleteCustomSource = Nothing
        Me.txtPONumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPONumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPONumber.Location = New System.Drawing.Point(556, 47)
        Me.txtPONumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPONumber.Name = "txtPONumber"
        Me.txtPONumber.PasswordChar = ""
        Me.txtPONumber.ShortCutsEnabled = False
        Me.txtPONumber.Size = New System.Drawing.Size(105, 20)
        Me.txtPONumber.TabIndex = 6
        Me.txtPONumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Appearance.Options.UseBackColor = True
        Me.Label16.Location = New System.Drawing.Point(556, 33)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(66, 13)
        Me.Label16.TabIndex = 61
        Me.Label16.Text = "P.O. Number:"
        '
        'cmnuLineItems
        '
        Me.cmnuLineItems.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowLineItemDetailsToolStripMenuItem, Me.ToolStripMenuItem1, Me.DeleteLineItemToolStripMenuItem, Me.sepReclass, Me.ReclassExpenseToolStripMenuItem})
        Me.cmnuLineItems.Name = "cmnuLineItems"
        Me.cmnuLineItems.Size = New System.Drawing.Size(194, 82)
        '
        'ShowLineItemDetailsToolStripMenuItem
        '
        Me.ShowLineItemDetailsToolStripMenuItem.Name = "ShowLineItemDetailsToolStripMenuItem"
        Me.ShowLineItemDetailsToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ShowLineItemDetailsToolStripMenuItem.Text = "Show Line Item Details"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(190, 6)
        '
        'DeleteLineItemToolStripMenuItem
        '
        Me.DeleteLineItemToolStripMenuItem.Name = "DeleteLineItemToolStripMenuItem"
        Me.DeleteLineItemToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.DeleteLineItemToolStripMenuItem.Text = "Delete Line Item"
        '
        'sepReclass
        '
        Me.sepReclass.Name = "sepReclass"
        Me.sepReclass.Size = New System.Drawing.Size(190, 6)
        '
        'ReclassExpenseToolStripMenuItem
        '
        Me.ReclassExpenseToolStripMenuItem.Name = "ReclassExpenseToolStripMenuItem"
        Me.ReclassExpenseToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ReclassExpenseToolStripMenuItem.Text = "Reclass Expense"
        '
        'pbViewVendor
        '
        Me.pbViewVendor.Location = New System.Drawing.Point(69, 5)
        Me.pbViewVendor.Name = "pbViewVendor"
        Me.pbViewVendor.Size = New System.Drawing.Size(16, 16)
        Me.pbViewVendor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbViewVendor.TabIndex = 66
        Me.pbViewVendor.TabStop = False
        Me.pbViewVendor.Visible = False
        '
        'pbClient
        '
        Me.pbClient.BackColor = System.Drawing.Color.Transparent
        Me.pbClient.Location = New System.Drawing.Point(45, 30)
        Me.pbClient.Name = "pbClient"
        Me.pbClient.Size = New System.Drawing.Size(16, 16)
        Me.pbClient.TabIndex = 67
        Me.pbClient.TabStop = False
        '
        'pnlCode
        '
        Me.pnlCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCode.BackColor = System.Drawing.Color.Transparent
        Me.pnlCode.Controls.Add(Me.cboCodes)
        Me.pnlCode.Controls.Add(Me.Label15)
        Me.pnlCode.Location = New System.Drawing.Point(339, 31)
        Me.pnlCode.Name = "pnlCode"
        Me.pnlCode.Size = New System.Drawing.Size(83, 40)
        Me.pnlCode.TabIndex = 1
        '
        'cboCodes
        '
        Me.cboCodes.Items = Nothing
        Me.cboCodes.Location = New System.Drawing.Point(3, 16)
        Me.cboCodes.Name = "cboCodes"
        Me.cboCodes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboCodes.Selectedindex = 0
        Me.cboCodes.SelectedItem = Nothing
        Me.cboCodes.Size = New System.Drawing.Size(77, 20)
        Me.cboCodes.TabIndex = 1
        Me.cboCodes.TabStop = False
        '
        'pnlClient
        '
        Me.pnlClient.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlClient.BackColor = System.Drawing.Color.Transparent
        Me.pnlClient.Controls.Add(Me.cboClients)
        Me.pnlClient.Controls.Add(Me.Label1)
        Me.pnlClient.Location = New System.Drawing.Point(4, 31)
        Me.pnlClient.Name = "pnlClient"
        Me.pnlClient.Size = New System.Drawing.Size(329, 40)
        Me.pnlClient.TabIndex = 1
        '
        'cboClients
        '
        Me.cboClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboClients.Items = Nothing
        Me.cboClients.Location = New System.Drawing.Point(3, 16)
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboClients.Selectedindex = 0
        Me.cboClients.SelectedItem = Nothing
        Me.cboClients.Size = New System.Drawing.Size(324, 20)
        Me.cboClients.TabIndex = 1
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Webcontrol_ConnectionsZone.bmp")
        '
        'lblTotalLabel
        '
        Me.lblTotalLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalLabel.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalLabel.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalLabel.Appearance.Options.UseBackColor = True
        Me.lblTotalLabel.Appearance.Options.UseFont = True
        Me.lblTotalLabel.Location = New System.Drawing.Point(546, 366)
        Me.lblTotalLabel.Name = "lblTotalLabel"
        Me.lblTotalLabel.Size = New System.Drawing.Size(41, 13)
        Me.lblTotalLabel.TabIndex = 71
        Me.lblTotalLabel.Text = "Total:  "
        '
        'chkPostToGL
        '
        Me.chkPostToGL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPostToGL.AutoCheck = False
        Me.chkPostToGL.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkPostToGL.Location = New System.Drawing.Point(679, 162)
        Me.chkPostToGL.Name = "chkPostToGL"
        Me.chkPostToGL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPostToGL.Properties.Appearance.Options.UseBackColor = True
        Me.chkPostToGL.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPostToGL.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPostToGL.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPostToGL.Properties.AutoHeight = False
        Me.chkPostToGL.Properties.Caption = "Post to GL"
        Me.chkPostToGL.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkPostToGL.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPostToGL.Size = New System.Drawing.Size(75, 19)
        Me.chkPostToGL.TabIndex = 22
        Me.chkPostToGL.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPostToGL.UseVisualStyleBackColor = False
        '
        'chkRecurring
        '
        Me.chkRecurring.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkRecurring.AutoCheck = False
        Me.chkRecurring.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.Location = New System.Drawing.Point(4, 2)
        Me.chkRecurring.Name = "chkRecurring"
        Me.chkRecurring.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRecurring.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkRecurring.Properties.AutoHeight = False
        Me.chkRecurring.Properties.Caption = "Memorized"
        Me.chkRecurring.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkRecurring.Size = New System.Drawing.Size(72, 19)
        Me.chkRecurring.TabIndex = _fsThemeGvHeight
        Me.chkRecurring.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecurring.UseVisualStyleBackColor = False
        '
        'chkUsePreviousAmounts
        '
        Me.chkUsePreviousAmounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUsePreviousAmounts.AutoCheck = False
        Me.chkUsePreviousAmounts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUsePreviousAmounts.Enabled = False
        Me.chkUsePreviousAmounts.Location = New System.Drawing.Point(84, 2)
        Me.chkUsePreviousAmounts.Name = "chkUsePreviousAmounts"
        Me.chkUsePreviousAmounts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUsePreviousAmounts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUsePreviousAmounts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUsePreviousAmounts.Properties.AutoHeight = False
        Me.chkUsePreviousAmounts.Properties.Caption = "Use previous amounts"
        Me.chkUsePreviousAmounts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUsePreviousAmounts.Size = New System.Drawing.Size(132, 19)
        Me.chkUsePreviousAmounts.TabIndex = 75
        Me.chkUsePreviousAmounts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUsePreviousAmounts.UseVisualStyleBackColor = False
        '
        'pnlStatus
        '
        Me.pnlStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStatus.BackColor = System.Drawing.Color.Transparent
        Me.pnlStatus.Location = New System.Drawing.Point(574, 517)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(287, 44)
        Me.pnlStatus.TabIndex = 76
        '
        'rVendor
        '
        Me.rVendor.AutoSize = True
        Me.rVendor.BackColor = System.Drawing.Color.Transparent
        Me.rVendor.Checked = True
        Me.rVendor.Location = New System.Drawing.Point(3, 4)
        Me.rVendor.Name = "rVendor"
        Me.rVendor.Size = New System.Drawing.Size(63, 17)
        Me.rVendor.TabIndex = 77
        Me.rVendor.TabStop = True
        Me.rVendor.Text = "Vendor:"
        Me.rVendor.UseVisualStyleBackColor = False
        '
        'rEmployee
        '
        Me.rEmployee.AutoSize = True
        Me.rEmployee.BackColor = System.Drawing.Color.Transparent
        Me.rEmployee.Location = New System.Drawing.Point(110, 4)
        Me.rEmployee.Name = "rEmployee"
        Me.rEmployee.Size = New System.Drawing.Size(75, 17)
        Me.rEmployee.TabIndex = 78
        Me.rEmployee.Text = "Employee:"
        Me.rEmployee.UseVisualStyleBackColor = False
        '
        'pbViewEmployee
        '
        Me.pbViewEmployee.Location = New System.Drawing.Point(188, 5)
        Me.pbViewEmployee.Name = "pbViewEmployee"
        Me.pbViewEmployee.Size = New System.Drawing.Size(16, 16)
        Me.pbViewEmployee.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbViewEmployee.TabIndex = 79
        Me.pbViewEmployee.TabStop = False
        Me.pbViewEmployee.Visible = False
        '
        'pbViewOtherPayee
        '
        Me.pbViewOtherPayee.Location = New System.Drawing.Point(307, 5)
        Me.pbViewOtherPayee.Name = "pbViewOtherPayee"
        Me.pbViewOtherPayee.Size = New System.Drawing.Size(16, 16)
        Me.pbViewOtherPayee.TabIndex = 81
        Me.pbViewOtherPayee.TabStop = False
        Me.pbViewOtherPayee.Visible = False
        '
        'rdoOtherPayee
        '
        Me.rdoOtherPayee.AutoSize = True
        Me.rdoOtherPayee.BackColor = System.Drawing.Color.Transparent
        Me.rdoOtherPayee.Location = New System.Drawing.Point(216, 4)
        Me.rdoOtherPayee.Name = "rdoOtherPayee"
        Me.rdoOtherPayee.Size = New System.Drawing.Size(90, 17)
        Me.rdoOtherPayee.TabIndex = 80
        Me.rdoOtherPayee.Text = "Other Payee:"
        Me.rdoOtherPayee.UseVisualStyleBackColor = False
        '
        'dgNotes
        '
        Me.dgNotes.AllowGridPopupMenu = True
        Me.dgNotes.AllowUserToAddRows = False
        Me.dgNotes.AllowUserToDeleteRows = False
        Me.dgNotes.AllowUserToEditRows = False
        Me.dgNotes.AllowUserToOrderColumns = False
        Me.dgNotes.AllowUserToResizeColumns = False
        Me.dgNotes.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgNotes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgNotes.AutoSelectFirstRow = True
        Me.dgNotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNotes.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgNotes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgNotes.ColumnHeadersHeightSizeMode = 0
        Me.dgNotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colNote, Me.DataGridViewTextBoxColumn8, Me.colCategory})
        Me.dgNotes.CurrentCell = Nothing
        Me.dgNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNotes.CustomDraw = False
        Me.dgNotes.CustomSort = False
        Me.dgNotes.DisableColumnChanging = False
        Me.dgNotes.DisableReorder = False
        Me.dgNotes.ExtraViewSettingsString = ""
        Me.dgNotes.Location = New System.Drawing.Point(0, _fsThemeGvHeight)
        Me.dgNotes.MultiSelect = False
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.ReadOnly = True
        Me.dgNotes.RowHeadersVisible = False
        Me.dgNotes.RowHeadersWidthSizeMode = 0
        Me.dgNotes.Rows = CType(resources.GetObject("dgNotes.Rows"), System.Collections.ArrayList)
        Me.dgNotes.RowsDefaultCellStyle = Nothing
        Me.dgNotes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNotes.SelectionMode = True
        Me.dgNotes.ShowEditingIcon = False
        Me.dgNotes.Size = New System.Drawing.Size(622, 62)
        Me.dgNotes.TabIndex = 83
        Me.dgNotes.ViewSettingsFolderName = "Caliber"
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        '
        'colNote
        '
        Me.colNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNote.HeaderText = "Note"
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn8.HeaderText = "Author"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colCategory
        '
        Me.colCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCategory.HeaderText = "Type"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        '
        'pnlVEOP
        '
        Me.pnlVEOP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlVEOP.BackColor = System.Drawing.Color.Transparent
        Me.pnlVEOP.Controls.Add(Me.pbViewEmployee)
        Me.pnlVEOP.Controls.Add(Me.pbViewOwner)
        Me.pnlVEOP.Controls.Add(Me.pbViewOtherPayee)
        Me.pnlVEOP.Controls.Add(Me.rdoHomeowner)
        Me.pnlVEOP.Controls.Add(Me.pbVendorSwitch)
        Me.pnlVEOP.Controls.Add(Me.cboVendorCode)
        Me.pnlVEOP.Controls.Add(Me.rdoOtherPayee)
        Me.pnlVEOP.Controls.Add(Me.rEmployee)
        Me.pnlVEOP.Controls.Add(Me.pbViewVendor)
        Me.pnlVEOP.Controls.Add(Me.rVendor)
        Me.pnlVEOP.Controls.Add(Me.cboEmployees)
        Me.pnlVEOP.Controls.Add(Me.cboVendors)
        Me.pnlVEOP.Controls.Add(Me.cboOtherPayees)
        Me.pnlVEOP.Controls.Add(Me.cboOwners)
        Me.pnlVEOP.Location = New System.Drawing.Point(4, 70)
        Me.pnlVEOP.Name = "pnlVEOP"
        Me.pnlVEOP.Size = New System.Drawing.Size(418, 46)
        Me.pnlVEOP.TabIndex = 86
        '
        'pbViewOwner
        '
        Me.pbViewOwner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbViewOwner.Location = New System.Drawing.Point(399, 5)
        Me.pbViewOwner.Name = "pbViewOwner"
        Me.pbViewOwner.Size = New System.Drawing.Size(16, 16)
        Me.pbViewOwner.TabIndex = 84
        Me.pbViewOwner.TabStop = False
        Me.pbViewOwner.Visible = False
        '
        'rdoHomeowner
        '
        Me.rdoHomeowner.AutoSize = True
        Me.rdoHomeowner.BackColor = System.Drawing.Color.Transparent
        Me.rdoHomeowner.Location = New System.Drawing.Point(335, 4)
        Me.rdoHomeowner.Name = "rdoHomeowner"
        Me.rdoHomeowner.Size = New System.Drawing.Size(61, 17)
        Me.rdoHomeowner.TabIndex = 83
        Me.rdoHomeowner.TabStop = True
        Me.rdoHomeowner.Text = "Owner:"
        Me.rdoHomeowner.UseVisualStyleBackColor = False
        '
        'pbVendorSwitch
        '
        Me.pbVendorSwitch.Location = New System.Drawing.Point(85, 5)
        Me.pbVendorSwitch.Name = "pbVendorSwitch"
        Me.pbVendorSwitch.Size = New System.Drawing.Size(16, 16)
        Me.pbVendorSwitch.TabIndex = 82
        Me.pbVendorSwitch.TabStop = False
        '
        'cboVendorCode
        '
        Me.cboVendorCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVendorCode.Enabled = False
        Me.cboVendorCode.Items = Nothing
        Me.cboVendorCode.Location = New System.Drawing.Point(339, 22)
        Me.cboVendorCode.Name = "cboVendorCode"
        Me.cboVendorCode.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.cboVendorCode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboVendorCode.Properties.NullText = ""
        Me.cboVendorCode.Selectedindex = 0
        Me.cboVendorCode.SelectedItem = Nothing
        Me.cboVendorCode.Size = New System.Drawing.Size(77, 20)
        Me.cboVendorCode.TabIndex = 59
        Me.cboVendorCode.TabStop = False
        '
        'cboEmployees
        '
        Me.cboEmployees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEmployees.AutoCompleteCustomSource = resources.GetObject("cboEmployees.AutoCompleteCustomSource")
        Me.cboEmployees.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboEmployees.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboEmployees.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboEmployees.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboEmployees.DropDownWidth = 0
        Me.cboEmployees.DroppedDown = False
        Me.cboEmployees.FormattingEnabled = False
        Me.cboEmployees.Location = New System.Drawing.Point(3, 22)
        Me.cboEmployees.MaxDropDownItems = 7
        Me.cboEmployees.MustMatch = True
        Me.cboEmployees.Name = "cboEmployees"
        Me.cboEmployees.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEmployees.Size = New System.Drawing.Size(412, 20)
        Me.cboEmployees.Sorted = False
        Me.cboEmployees.TabIndex = 3
        Me.cboEmployees.Visible = False
        '
        'cboVendors
        '
        Me.cboVendors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVendors.Enabled = False
        Me.cboVendors.Items = Nothing
        Me.cboVendors.Location = New System.Drawing.Point(3, 22)
        Me.cboVendors.Name = "cboVendors"
        Me.cboVendors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboVendors.Properties.NullText = ""
        Me.cboVendors.Selectedindex = 0
        Me.cboVendors.SelectedItem = Nothing
        Me.cboVendors.Size = New System.Drawing.Size(324, 20)
        Me.cboVendors.TabIndex = 3
        '
        'cboOtherPayees
        '
        Me.cboOtherPayees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOtherPayees.AutoCompleteCustomSource = resources.GetObject("cboOtherPayees.AutoCompleteCustomSource")
        Me.cboOtherPayees.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboOtherPayees.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboOtherPayees.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboOtherPayees.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboOtherPayees.DropDownWidth = 0
        Me.cboOtherPayees.DroppedDown = False
        Me.cboOtherPayees.Enabled = False
        Me.cboOtherPayees.FormattingEnabled = False
        Me.cboOtherPayees.Location = New System.Drawing.Point(3, 22)
        Me.cboOtherPayees.MaxDropDownItems = 7
        Me.cboOtherPayees.MustMatch = True
        Me.cboOtherPayees.Name = "cboOtherPayees"
        Me.cboOtherPayees.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboOtherPayees.Size = New System.Drawing.Size(412, 20)
        Me.cboOtherPayees.Sorted = False
        Me.cboOtherPayees.TabIndex = 3
        Me.cboOtherPayees.Visible = False
        '
        'cboOwners
        '
        Me.cboOwners.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOwners.AutoCompleteCustomSource = resources.GetObject("cboOwners.AutoCompleteCustomSource")
        Me.cboOwners.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboOwners.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboOwners.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboOwners.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboOwners.DropDownWidth = 0
        Me.cboOwners.DroppedDown = False
        Me.cboOwners.Enabled = False
        Me.cboOwners.FormattingEnabled = False
        Me.cboOwners.Location = New System.Drawing.Point(3, 22)
        Me.cboOwners.MaxDropDownItems = 7
        Me.cboOwners.MustMatch = True
        Me.cboOwners.Name = "cboOwners"
        Me.cboOwners.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboOwners.Size = New System.Drawing.Size(412, 20)
        Me.cboOwners.Sorted = False
        Me.cboOwners.TabIndex = 3
        Me.cboOwners.Visible = False
        '
        'pnlOwner
        '
        Me.pnlOwner.Controls.Add(Me.txtHomeowner)
        Me.pnlOwner.Controls.Add(Me.Label2)
        Me.pnlOwner.Location = New System.Drawing.Point(4, 70)
        Me.pnlOwner.Name = "pnlOwner"
        Me.pnlOwner.Size = New System.Drawing.Size(359, 46)
        Me.pnlOwner.TabIndex = 87
        Me.pnlOwner.Visible = False
        '
        'txtHomeowner
        '
        Me.txtHomeowner.AcceptsReturn = False
        Me.txtHomeowner.AutoCompleteCustomSource = Nothing
        Me.txtHomeowner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHomeowner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHomeowner.Location = New System.Drawing.Point(3, 22)
        Me.txtHomeowner.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHomeowner.Name = "txtHomeowner"
        Me.txtHomeowner.PasswordChar = ""
        Me.txtHomeowner.Properties.ReadOnly = True
        Me.txtHomeowner.ShortCutsEnabled = False
        Me.txtHomeowner.Size = New System.Drawing.Size(353, 20)
        Me.txtHomeowner.TabIndex = 31
        Me.txtHomeowner.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = _fsThemeGvHeight
        Me.Label2.Text = "Homeowner:"
        '
        'chkAllAccountTypes
        '
        Me.chkAllAccountTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllAccountTypes.AutoCheck = False
        Me.chkAllAccountTypes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllAccountTypes.Location = New System.Drawing.Point(459, 204)
        Me.chkAllAccountTypes.Name = "chkAllAccountTypes"
        Me.chkAllAccountTypes.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllAccountTypes.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllAccountTypes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllAccountTypes.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllAccountTypes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAllAccountTypes.Properties.AutoHeight = False
        Me.chkAllAccountTypes.Properties.Caption = "Display All GL Accounts"
        Me.chkAllAccountTypes.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllAccountTypes.Size = New System.Drawing.Size(145, 19)
        Me.chkAllAccountTypes.TabIndex = 88
        Me.chkAllAccountTypes.TabStop = False
        Me.chkAllAccountTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllAccountTypes.UseVisualStyleBackColor = False
        '
        'lblCheckNumber
        '
        Me.lblCheckNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCheckNumber.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckNumber.Appearance.Options.UseBackColor = True
        Me.lblCheckNumber.Location = New System.Drawing.Point(556, 122)
        Me.lblCheckNumber.Name = "lblCheckNumber"
        Me.lblCheckNumber.Size = New System.Drawing.Size(73, 13)
        Me.lblCheckNumber.TabIndex = 7
        Me.lblCheckNumber.Text = "Check Number:"
        '
        'lblPaymentDate
        '
        Me.lblPaymentDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPaymentDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblPaymentDate.Appearance.Options.UseBackColor = True
        Me.lblPaymentDate.Location = New System.Drawing.Point(431, 122)
        Me.lblPaymentDate.Name = "lblPaymentDate"
        Me.lblPaymentDate.Size = New System.Drawing.Size(72, 13)
        Me.lblPaymentDate.TabIndex = 6
        Me.lblPaymentDate.Text = "Payment Date:"
        '
        'txtCheckNumber
        '
        Me.txtCheckNumber.AcceptsReturn = False
        Me.txtCheckNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCheckNumber.AutoCompleteCustomSource = Nothing
        Me.txtCheckNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCheckNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCheckNumber.Location = New System.Drawing.Point(556, 136)
        Me.txtCheckNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCheckNumber.Name = "txtCheckNumber"
        Me.txtCheckNumber.PasswordChar = ""
        Me.txtCheckNumber.ShortCutsEnabled = False
        Me.txtCheckNumber.Size = New System.Drawing.Size(105, 20)
        Me.txtCheckNumber.TabIndex = 10
        Me.txtCheckNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblCategory
        '
        Me.lblCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCategory.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Appearance.Options.UseBackColor = True
        Me.lblCategory.Enabled = False
        Me.lblCategory.Location = New System.Drawing.Point(6, 25)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(49, 13)
        Me.lblCategory.TabIndex = 89
        Me.lblCategory.Text = "Category:"
        '
        'cboRecurringCategory
        '
        Me.cboRecurringCategory.AutoCompleteCustomSource = resources.GetObject("cboRecurringCategory.AutoCompleteCustomSource")
        Me.cboRecurringCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRecurringCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRecurringCategory.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRecurringCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecurringCategory.DropDownWidth = 0
        Me.cboRecurringCategory.DroppedDown = False
        Me.cboRecurringCategory.Enabled = False
        Me.cboRecurringCategory.FormattingEnabled = False
        Me.cboRecurringCategory.Location = New System.Drawing.Point(60, 22)
        Me.cboRecurringCategory.MaxDropDownItems = 7
        Me.cboRecurringCategory.Name = "cboRecurringCategory"
        Me.cboRecurringCategory.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRecurringCategory.Size = New System.Drawing.Size(105, 20)
        Me.cboRecurringCategory.Sorted = False
        Me.cboRecurringCategory.TabIndex = 90
        '
        'pnlRecurring
        '
        Me.pnlRecurring.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRecurring.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRecurring.Controls.Add(Me.btnSchedule)
        Me.pnlRecurring.Controls.Add(Me.cboRecurringCategory)
        Me.pnlRecurring.Controls.Add(Me.lblCategory)
        Me.pnlRecurring.Controls.Add(Me.chkUsePreviousAmounts)
        Me.pnlRecurring.Controls.Add(Me.chkRecurring)
        Me.pnlRecurring.Location = New System.Drawing.Point(643, 464)
        Me.pnlRecurring.Name = "pnlRecurring"
        Me.pnlRecurring.Size = New System.Drawing.Size(219, 49)
        Me.pnlRecurring.TabIndex = 91
        '
        'btnSchedule
        '
        Me.btnSchedule.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchedule.Appearance.Options.UseFont = True
        Me.btnSchedule.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.Enabled = False
        Me.btnSchedule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSchedule.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.ImageKey = ""
        Me.btnSchedule.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSchedule.Location = New System.Drawing.Point(169, 22)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(41, 21)
        Me.btnSchedule.TabIndex = 91
        Me.btnSchedule.Text = "SCHED"
        Me.btnSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'cmbCostCenter
        '
        Me.cmbCostCenter.AutoCompleteCustomSource = resources.GetObject("cmbCostCenter.AutoCompleteCustomSource")
        Me.cmbCostCenter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCostCenter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCostCenter.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCostCenter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCostCenter.DropDownWidth = 0
        Me.cmbCostCenter.DroppedDown = False
        Me.cmbCostCenter.FormattingEnabled = False
        Me.cmbCostCenter.Location = New System.Drawing.Point(7, 177)
        Me.cmbCostCenter.MaxDropDownItems = 7
        Me.cmbCostCenter.Name = "cmbCostCenter"
        Me.cmbCostCenter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCostCenter.Size = New System.Drawing.Size(204, 20)
        Me.cmbCostCenter.Sorted = False
        Me.cmbCostCenter.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.Options.UseBackColor = True
        Me.Label4.Location = New System.Drawing.Point(7, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "Cost Center:"
        '
        'lbl1099Required
        '
        Me.lbl1099Required.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl1099Required.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lbl1099Required.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lbl1099Required.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.lbl1099Required.Appearance.Options.UseBackColor = True
        Me.lbl1099Required.Appearance.Options.UseFont = True
        Me.lbl1099Required.Appearance.Options.UseForeColor = True
        Me.lbl1099Required.Location = New System.Drawing.Point(428, 162)
        Me.lbl1099Required.Name = "lbl1099Required"
        Me.lbl1099Required.Size = New System.Drawing.Size(80, 13)
        Me.lbl1099Required.TabIndex = 99
        Me.lbl1099Required.Text = "1099 REQUIRED"
        Me.lbl1099Required.Visible = False
        '
        'lblInsuranceExpired
        '
        Me.lblInsuranceExpired.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInsuranceExpired.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblInsuranceExpired.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblInsuranceExpired.Appearance.ForeColor = System.Drawing.Color.DarkRed
        Me.lblInsuranceExpired.Appearance.Options.UseBackColor = True
        Me.lblInsuranceExpired.Appearance.Options.UseFont = True
        Me.lblInsuranceExpired.Appearance.Options.UseForeColor = True
        Me.lblInsuranceExpired.Location = New System.Drawing.Point(428, 178)
        Me.lblInsuranceExpired.Name = "lblInsuranceExpired"
        Me.lblInsuranceExpired.Size = New System.Drawing.Size(176, 13)
        Me.lblInsuranceExpired.TabIndex = 100
        Me.lblInsuranceExpired.Text = "INSURANCE MISSING OR EXPIRED"
        Me.lblInsuranceExpired.Visible = False
        '
        'btnSaveNext
        '
        Me.btnSaveNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNext.ImageKey = ""
        Me.btnSaveNext.ImageOptions.ImageIndex = 6
        Me.btnSaveNext.ImageOptions.ImageList = Me.ImageList1
        Me.btnSaveNext.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveNext.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSaveNext.Location = New System.Drawing.Point(597, 534)
        Me.btnSaveNext.Name = "btnSaveNext"
        Me.btnSaveNext.Size = New System.Drawing.Size(104, 27)
        Me.btnSaveNext.TabIndex = 101
        Me.btnSaveNext.Text = " Save && Next"
        Me.btnSaveNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveNext.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.ImageKey = ""
        Me.btnNext.ImageOptions.ImageIndex = 3
        Me.btnNext.ImageOptions.ImageList = Me.ImageList1
        Me.btnNext.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNext.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnNext.Location = New System.Drawing.Point(707, 534)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 27)
        Me.btnNext.TabIndex = 102
        Me.btnNext.Text = "Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'cboBankGLAccounts
        '
        Me.cboBankGLAccounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBankGLAccounts.AutoCompleteCustomSource = resources.GetObject("cboBankGLAccounts.AutoCompleteCustomSource")
        Me.cboBankGLAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboBankGLAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBankGLAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboBankGLAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboBankGLAccounts.DropDownWidth = 0
        Me.cboBankGLAccounts.DroppedDown = False
        Me.cboBankGLAccounts.FormattingEnabled = False
        Me.cboBankGLAccounts.Location = New System.Drawing.Point(7, 136)
        Me.cboBankGLAccounts.MaxDropDownItems = 7
        Me.cboBankGLAccounts.MustMatch = True
        Me.cboBankGLAccounts.Name = "cboBankGLAccounts"
        Me.cboBankGLAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboBankGLAccounts.Size = New System.Drawing.Size(205, 20)
        Me.cboBankGLAccounts.Sorted = False
        Me.cboBankGLAccounts.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(643, 186)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 103
        Me.Label6.Text = "Approvals:"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Code"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 150
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn3.HeaderText = "Amount"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn4.HeaderText = "Quantity"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn5.HeaderText = "Unit of Measure"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn6.HeaderText = "Unit Price"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewCheckBoxColumn1.HeaderText = "1099 Item"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn7.HeaderText = "Long Description"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 150
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Visible = False
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.HeaderText = "Work Order #"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn10.HeaderText = "Posting Date"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn10.Visible = False
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Vendor Credit"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Visible = False
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Vendor Credit"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        '
        'dtpPaymentDate
        '
        Me.dtpPaymentDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpPaymentDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpPaymentDate.Checked = False
        Me.dtpPaymentDate.CustomFormat = "d"
        Me.dtpPaymentDate.DisplayWhenDisabled = False
        Me.dtpPaymentDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpPaymentDate.Format = Nothing
        Me.dtpPaymentDate.Location = New System.Drawing.Point(431, 136)
        Me.dtpPaymentDate.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpPaymentDate.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpPaymentDate.Name = "dtpPaymentDate"
        Me.dtpPaymentDate.OverrideParentEnabledCheck = False
        Me.dtpPaymentDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPaymentDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPaymentDate.Properties.NullText = " "
        Me.dtpPaymentDate.ShowCheckBox = False
        Me.dtpPaymentDate.Size = New System.Drawing.Size(119, 20)
        Me.dtpPaymentDate.TabIndex = 9
        Me.dtpPaymentDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpPostingDate
        '
        Me.dtpPostingDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpPostingDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpPostingDate.Checked = False
        Me.dtpPostingDate.CustomFormat = "d"
        Me.dtpPostingDate.DisplayWhenDisabled = False
        Me.dtpPostingDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpPostingDate.Enabled = False
        Me.dtpPostingDate.Format = Nothing
        Me.dtpPostingDate.Location = New System.Drawing.Point(758, 160)
        Me.dtpPostingDate.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpPostingDate.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpPostingDate.Name = "dtpPostingDate"
        Me.dtpPostingDate.OverrideParentEnabledCheck = False
        Me.dtpPostingDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPostingDate.Properties.NullText = " "
        Me.dtpPostingDate.ShowCheckBox = False
        Me.dtpPostingDate.Size = New System.Drawing.Size(98, 20)
        Me.dtpPostingDate.TabIndex = 23
        Me.dtpPostingDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpPostingDate.Visible = False
        '
        'dtpOnHold
        '
        Me.dtpOnHold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpOnHold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpOnHold.Checked = False
        Me.dtpOnHold.CustomFormat = "d"
        Me.dtpOnHold.DisplayWhenDisabled = False
        Me.dtpOnHold.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpOnHold.Enabled = False
        Me.dtpOnHold.Format = Nothing
        Me.dtpOnHold.Location = New System.Drawing.Point(758, 135)
        Me.dtpOnHold.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpOnHold.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpOnHold.Name = "dtpOnHold"
        Me.dtpOnHold.OverrideParentEnabledCheck = False
        Me.dtpOnHold.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpOnHold.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpOnHold.Properties.NullText = " "
        Me.dtpOnHold.ShowCheckBox = False
        Me.dtpOnHold.Size = New System.Drawing.Size(98, 20)
        Me.dtpOnHold.TabIndex = 21
        Me.dtpOnHold.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpValidated
        '
        Me.dtpValidated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpValidated.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpValidated.Checked = False
        Me.dtpValidated.CustomFormat = "d"
        Me.dtpValidated.DisplayWhenDisabled = False
        Me.dtpValidated.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpValidated.Enabled = False
        Me.dtpValidated.Format = Nothing
        Me.dtpValidated.Location = New System.Drawing.Point(758, 110)
        Me.dtpValidated.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpValidated.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpValidated.Name = "dtpValidated"
        Me.dtpValidated.OverrideParentEnabledCheck = False
        Me.dtpValidated.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpValidated.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpValidated.Properties.NullText = " "
        Me.dtpValidated.ShowCheckBox = False
        Me.dtpValidated.Size = New System.Drawing.Size(98, 20)
        Me.dtpValidated.TabIndex = 19
        Me.dtpValidated.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpDueDate
        '
        Me.dtpDueDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpDueDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpDueDate.Checked = False
        Me.dtpDueDate.CustomFormat = "d"
        Me.dtpDueDate.DisplayWhenDisabled = False
        Me.dtpDueDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpDueDate.Format = Nothing
        Me.dtpDueDate.Location = New System.Drawing.Point(758, 60)
        Me.dtpDueDate.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpDueDate.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpDueDate.Name = "dtpDueDate"
        Me.dtpDueDate.OverrideParentEnabledCheck = False
        Me.dtpDueDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDueDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDueDate.Properties.NullText = " "
        Me.dtpDueDate.ShowCheckBox = False
        Me.dtpDueDate.Size = New System.Drawing.Size(98, 20)
        Me.dtpDueDate.TabIndex = 12
        Me.dtpDueDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpReceived
        '
        Me.dtpReceived.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpReceived.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpReceived.Checked = False
        Me.dtpReceived.CustomFormat = "d"
        Me.dtpReceived.DisplayWhenDisabled = False
        Me.dtpReceived.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpReceived.Enabled = False
        Me.dtpReceived.Format = Nothing
        Me.dtpReceived.Location = New System.Drawing.Point(758, 85)
        Me.dtpReceived.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpReceived.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpReceived.Name = "dtpReceived"
        Me.dtpReceived.OverrideParentEnabledCheck = False
        Me.dtpReceived.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpReceived.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpReceived.Properties.NullText = " "
        Me.dtpReceived.ShowCheckBox = False
        Me.dtpReceived.Size = New System.Drawing.Size(98, 20)
        Me.dtpReceived.TabIndex = 17
        Me.dtpReceived.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpInvoiceDate
        '
        Me.dtpInvoiceDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpInvoiceDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpInvoiceDate.Checked = False
        Me.dtpInvoiceDate.CustomFormat = "d"
        Me.dtpInvoiceDate.DisplayWhenDisabled = False
        Me.dtpInvoiceDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpInvoiceDate.Format = Nothing
        Me.dtpInvoiceDate.Location = New System.Drawing.Point(758, 34)
        Me.dtpInvoiceDate.MaximumSize = New System.Drawing.Size(1000, 20)
        Me.dtpInvoiceDate.MinimumSize = New System.Drawing.Size(75, 20)
        Me.dtpInvoiceDate.Name = "dtpInvoiceDate"
        Me.dtpInvoiceDate.OverrideParentEnabledCheck = False
        Me.dtpInvoiceDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpInvoiceDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpInvoiceDate.Properties.NullText = " "
        Me.dtpInvoiceDate.ShowCheckBox = False
        Me.dtpInvoiceDate.Size = New System.Drawing.Size(98, 20)
        Me.dtpInvoiceDate.TabIndex = 11
        Me.dtpInvoiceDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.HeaderText = "Note"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn13.HeaderText = "Author"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn14.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'dgILIS
        '
        Me.dgILIS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgILIS.ContextMenuStrip = Me.cmnuLineItems
        Me.dgILIS.ExtraViewSettingsString = ""
        Me.dgILIS.Location = New System.Drawing.Point(7, 223)
        Me.dgILIS.MainView = Me.gvILIS
        Me.dgILIS.ManualLoading = False
        Me.dgILIS.Name = "dgILIS"
        Me.dgILIS.Size = New System.Drawing.Size(623, 140)
        Me.dgILIS.TabIndex = 13
        Me.dgILIS.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvILIS})
        Me.dgILIS.ViewSettingsFolderName = "Caliber"
        '
        'gvILIS
        '
        Me.gvILIS.GridControl = Me.dgILIS
        Me.gvILIS.Name = "gvILIS"
        Me.gvILIS.OptionsBehavior.AlignGroupSummaryInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvILIS.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvILIS.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvILIS.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvILIS.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.Inplace
        Me.gvILIS.OptionsEditForm.ActionOnModifiedRowChange = CType(1, DevExpress.XtraGrid.Views.Grid.EditFormModifiedAction)
        Me.gvILIS.OptionsFilter.AllowFilterEditor = False
        Me.gvILIS.OptionsFind.AllowFindPanel = False
        Me.gvILIS.OptionsFind.ShowClearButton = False
        Me.gvILIS.OptionsFind.ShowCloseButton = False
        Me.gvILIS.OptionsFind.ShowFindButton = False
        Me.gvILIS.OptionsNavigation.AutoFocusNewRow = True
        Me.gvILIS.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvILIS.OptionsView.EnableAppearanceOddRow = True
        Me.gvILIS.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.gvILIS.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.gvILIS.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvILIS.OptionsView.ShowGroupPanel = False
        Me.gvILIS.RowHeight = 22
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiNewInvoice, Me.bbiShowTiffViewer, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarButtonItem13, Me.bbiAddNewInvoice, Me.bbiTiffViewer, Me.bbiVoidInvoice, Me.bbiMAkePayment, Me.bbiPaymentHistory, Me.bbiInvoiceLog, Me.bbiConfigure, Me.bbiEmailVendor, Me.BarButtonItem9, Me.BarButtonItem10, Me.BarButtonItem14, Me.BarButtonItem15, Me.BarButtonItem16, Me.BarButtonItem17, Me.BarButtonItem18, Me.BarButtonItem19, Me.bbiNewNote, Me.bbiEditNote, Me.bbiDelete, Me.bbiViewNote, Me.bbiPrintNotes})
        Me.BarManager1.MaxItemId = 40
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.FloatLocation = New System.Drawing.Point(236, 139)
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAddNewInvoice), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiTiffViewer), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiVoidInvoice), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiMAkePayment), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPaymentHistory), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiInvoiceLog), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiConfigure), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEmailVendor)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Custom 3"
        '
        'bbiAddNewInvoice
        '
        Me.bbiAddNewInvoice.AccessibleName = "ToolStripButton1"
        Me.bbiAddNewInvoice.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiAddNewInvoice.Caption = "New Invoice"
        Me.bbiAddNewInvoice.Hint = "New Invoice"
        Me.bbiAddNewInvoice.Id = 15
        Me.bbiAddNewInvoice.ImageOptions.Image = CType(resources.GetObject("bbiAddNewInvoice.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiAddNewInvoice.ImageOptions.LargeImage = CType(resources.GetObject("bbiAddNewInvoice.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiAddNewInvoice.Name = "bbiAddNewInvoice"
        Me.bbiAddNewInvoice.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'bbiTiffViewer
        '
        Me.bbiTiffViewer.AccessibleName = "ToolStripButton2"
        Me.bbiTiffViewer.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiTiffViewer.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiTiffViewer.Caption = "Show/Hide Invoice Image Viewer"
        Me.bbiTiffViewer.Hint = "Show/Hide Invoice Image Viewer"
        Me.bbiTiffViewer.Id = 16
        Me.bbiTiffViewer.ImageOptions.Image = CType(resources.GetObject("bbiTiffViewer.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiTiffViewer.Name = "bbiTiffViewer"
        Me.bbiTiffViewer.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'bbiVoidInvoice
        '
        Me.bbiVoidInvoice.AccessibleName = "ToolStripButton3"
        Me.bbiVoidInvoice.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiVoidInvoice.Caption = "Void Invoice"
        Me.bbiVoidInvoice.Hint = "Void Invoice"
        Me.bbiVoidInvoice.Id = 17
        Me.bbiVoidInvoice.ImageOptions.Image = CType(resources.GetObject("bbiVoidInvoice.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiVoidInvoice.Name = "bbiVoidInvoice"
        Me.bbiVoidInvoice.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'bbiMAkePayment
        '
        Me.bbiMAkePayment.AccessibleName = "ToolStripButton4"
        Me.bbiMAkePayment.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiMAkePayment.Caption = "Make Payment"
        Me.bbiMAkePayment.Hint = "Make Payment"
        Me.bbiMAkePayment.Id = 18
        Me.bbiMAkePayment.ImageOptions.Image = CType(resources.GetObject("bbiMAkePayment.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiMAkePayment.Name = "bbiMAkePayment"
        Me.bbiMAkePayment.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'bbiPaymentHistory
        '
        Me.bbiPaymentHistory.AccessibleName = "ToolStripButton5"
        Me.bbiPaymentHistory.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiPaymentHistory.Caption = "View Payment History"
        Me.bbiPaymentHistory.Hint = "View Payment History"
        Me.bbiPaymentHistory.Id = 19
        Me.bbiPaymentHistory.ImageOptions.Image = CType(resources.GetObject("bbiPaymentHistory.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiPaymentHistory.Name = "bbiPaymentHistory"
        Me.bbiPaymentHistory.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'bbiInvoiceLog
        '
        Me.bbiInvoiceLog.AccessibleName = "ToolStripButton6"
        Me.bbiInvoiceLog.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiInvoiceLog.Caption = "View Invoice Log"
        Me.bbiInvoiceLog.Hint = "View Invoice Log"
        Me.bbiInvoiceLog.Id = 20
        Me.bbiInvoiceLog.ImageOptions.Image = CType(resources.GetObject("bbiInvoiceLog.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiInvoiceLog.Name = "bbiInvoiceLog"
        Me.bbiInvoiceLog.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'bbiConfigure
        '
        Me.bbiConfigure.AccessibleName = "ToolStripButton7"
        Me.bbiConfigure.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiConfigure.Caption = "Options"
        Me.bbiConfigure.Hint = "Options"
        Me.bbiConfigure.Id = 21
        Me.bbiConfigure.ImageOptions.Image = CType(resources.GetObject("bbiConfigure.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiConfigure.ImageOptions.LargeImage = CType(resources.GetObject("bbiConfigure.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiConfigure.Name = "bbiConfigure"
        Me.bbiConfigure.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'bbiEmailVendor
        '
        Me.bbiEmailVendor.AccessibleName = "ToolStripButton8"
        Me.bbiEmailVendor.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiEmailVendor.Caption = "Send email to vendor"
        Me.bbiEmailVendor.Hint = "Send email to vendor"
        Me.bbiEmailVendor.Id = 22
        Me.bbiEmailVendor.ImageOptions.Image = CType(resources.GetObject("bbiEmailVendor.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiEmailVendor.Name = "bbiEmailVendor"
        Me.bbiEmailVendor.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 4"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.FloatSize = New System.Drawing.Size(158, 31)
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNewNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEditNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiViewNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrintNotes)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "Custom 4"
        '
        'bbiNewNote
        '
        Me.bbiNewNote.Caption = "Add Note"
        Me.bbiNewNote.Id = 31
        Me.bbiNewNote.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiNewNote.Name = "bbiNewNote"
        '
        'bbiEditNote
        '
        Me.bbiEditNote.Caption = "Edit Note"
        Me.bbiEditNote.Id = _fsThemeGvHeight
        Me.bbiEditNote.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEditNote.Name = "bbiEditNote"
        '
        'bbiDelete
        '
        Me.bbiDelete.Caption = "Delete Note"
        Me.bbiDelete.Id = 33
        Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        '
        'bbiViewNote
        '
        Me.bbiViewNote.Caption = "View Note"
        Me.bbiViewNote.Id = 34
        Me.bbiViewNote.ImageOptions.ImageUri.Uri = "Find"
        Me.bbiViewNote.Name = "bbiViewNote"
        '
        'bbiPrintNotes
        '
        Me.bbiPrintNotes.Caption = "Print"
        Me.bbiPrintNotes.Id = 35
        Me.bbiPrintNotes.ImageOptions.ImageUri.Uri = "Print"
        Me.bbiPrintNotes.Name = "bbiPrintNotes"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(2, 2)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(620, 28)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(867, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 597)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(867, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 566)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(867, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 566)
        '
        'bbiNewInvoice
        '
        Me.bbiNewInvoice.Caption = "New Invoice"
        Me.bbiNewInvoice.Id = 10
        Me.bbiNewInvoice.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiNewInvoice.Name = "bbiNewInvoice"
        '
        'bbiShowTiffViewer
        '
        Me.bbiShowTiffViewer.Caption = "Show/Hide Invoice Image Viewer"
        Me.bbiShowTiffViewer.Id = 11
        Me.bbiShowTiffViewer.ImageOptions.ImageUri.Uri = "InLineWithText"
        Me.bbiShowTiffViewer.Name = "bbiShowTiffViewer"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "BarButtonItem11"
        Me.BarButtonItem11.Id = 12
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "BarButtonItem12"
        Me.BarButtonItem12.Id = 13
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "BarButtonItem13"
        Me.BarButtonItem13.Id = 14
        Me.BarButtonItem13.Name = "BarButtonItem13"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.AccessibleName = "tsbNewInvoice"
        Me.BarButtonItem9.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem9.Caption = "New Invoice"
        Me.BarButtonItem9.Hint = "New Invoice"
        Me.BarButtonItem9.Id = 23
        Me.BarButtonItem9.Name = "BarButtonItem9"
        Me.BarButtonItem9.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.AccessibleName = "tsbShowTiffViewer"
        Me.BarButtonItem10.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem10.Caption = "Show/Hide Invoice Image Viewer"
        Me.BarButtonItem10.Hint = "Show/Hide Invoice Image Viewer"
        Me.BarButtonItem10.Id = 24
        Me.BarButtonItem10.Name = "BarButtonItem10"
        Me.BarButtonItem10.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.AccessibleName = "tsbVoidInvoice"
        Me.BarButtonItem14.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem14.Caption = "Void Invoice"
        Me.BarButtonItem14.Hint = "Void Invoice"
        Me.BarButtonItem14.Id = 25
        Me.BarButtonItem14.Name = "BarButtonItem14"
        Me.BarButtonItem14.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarButtonItem15
        '
        Me.BarButtonItem15.AccessibleName = "tsbPrintCheck"
        Me.BarButtonItem15.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem15.Caption = "Make Payment"
        Me.BarButtonItem15.Hint = "Make Payment"
        Me.BarButtonItem15.Id = 26
        Me.BarButtonItem15.Name = "BarButtonItem15"
        Me.BarButtonItem15.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarButtonItem16
        '
        Me.BarButtonItem16.AccessibleName = "tsbViewPaymentHistory"
        Me.BarButtonItem16.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem16.Caption = "View Payment History"
        Me.BarButtonItem16.Hint = "View Payment History"
        Me.BarButtonItem16.Id = 27
        Me.BarButtonItem16.Name = "BarButtonItem16"
        Me.BarButtonItem16.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarButtonItem17
        '
        Me.BarButtonItem17.AccessibleName = "tsbInvoiceLog"
        Me.BarButtonItem17.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem17.Caption = "View Invoice Log"
        Me.BarButtonItem17.Hint = "View Invoice Log"
        Me.BarButtonItem17.Id = 28
        Me.BarButtonItem17.Name = "BarButtonItem17"
        Me.BarButtonItem17.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarButtonItem18
        '
        Me.BarButtonItem18.AccessibleName = "tsbAPOptions"
        Me.BarButtonItem18.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarButtonItem18.Caption = "Options"
        Me.BarButtonItem18.Hint = "Options"
        Me.BarButtonItem18.Id = 29
        Me.BarButtonItem18.Name = "BarButtonItem18"
        Me.BarButtonItem18.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'BarButtonItem19
        '
        Me.BarButtonItem19.AccessibleName = "tsbEmail"
        Me.BarButtonItem19.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarButtonItem19.Caption = "Send email to vendor"
        Me.BarButtonItem19.Hint = "Send email to vendor"
        Me.BarButtonItem19.Id = 30
        Me.BarButtonItem19.Name = "BarButtonItem19"
        Me.BarButtonItem19.PaintStyle = CType(2, DevExpress.XtraBars.BarItemPaintStyle)
        '
        'pnlNotes
        '
        Me.pnlNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNotes.Controls.Add(Me.StandaloneBarDockControl1)
        Me.pnlNotes.Controls.Add(Me.dgNotes)
        Me.pnlNotes.Location = New System.Drawing.Point(7, 386)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Size = New System.Drawing.Size(624, 96)
        Me.pnlNotes.TabIndex = 110
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(7, 371)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(_fsThemeGvHeight, 13)
        Me.LabelControl1.TabIndex = 115
        Me.LabelControl1.Text = "Notes:"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Custom 4"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar3.FloatSize = New System.Drawing.Size(158, 31)
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNewNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEditNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiViewNote), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrintNotes)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DisableClose = True
        Me.Bar3.OptionsBar.DisableCustomization = True
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar3.Text = "Custom 4"
        '
        'colDocName
        '
        Me.colDocName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDocName.HeaderText = "Document Name"
        Me.colDocName.Name = "colDocName"
        Me.colDocName.ReadOnly = True
        '
        'colDocType
        '
        Me.colDocType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDocType.HeaderText = "Type"
        Me.colDocType.Name = "colDocType"
        Me.colDocType.ReadOnly = True
        '
        'colDocSize
        '
        Me.colDocSize.HeaderText = "Size"
        Me.colDocSize.Name = "colDocSize"
        Me.colDocSize.ReadOnly = True
        Me.colDocSize.Width = 52
        '
        'colDocDate
        '
        Me.colDocDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDocDate.HeaderText = "Upload Date"
        Me.colDocDate.Name = "colDocDate"
        Me.colDocDate.ReadOnly = True
        '
        'colDocUploadBy
        '
        Me.colDocUploadBy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDocUploadBy.HeaderText = "Uploaded By"
        Me.colDocUploadBy.Name = "colDocUploadBy"
        Me.colDocUploadBy.ReadOnly = True
        '
        'cmnuDocuments
        '
        Me.cmnuDocuments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewToolStripMenuItem, Me.NewToolStripMenuItem, Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripMenuItem2, Me.PasteToolStripMenuItem})
        Me.cmnuDocuments.Name = "cmnuDocuments"
        Me.cmnuDocuments.Size = New System.Drawing.Size(108, 120)
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(104, 6)
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Enabled = False
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'uDocs
        '
        Me.uDocs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uDocs.Location = New System.Drawing.Point(7, 503)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(561, 89)
        Me.uDocs.TabIndex = 136
        Me.uDocs.ToolbarLocation = CaliberDocuments.ucDocuments.Locations.Top
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Search_16x16.png")
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureEdit1.EditValue = resources.GetObject("PictureEdit1.EditValue")
        Me.PictureEdit1.Location = New System.Drawing.Point(289, 164)
        Me.PictureEdit1.MenuManager = Me.BarManager1
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Size = New System.Drawing.Size(41, 41)
        Me.PictureEdit1.TabIndex = 141
        Me.PictureEdit1.Visible = False
        '
        'lblComments
        '
        Me.lblComments.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblComments.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblComments.Appearance.Options.UseBackColor = True
        Me.lblComments.Location = New System.Drawing.Point(643, 371)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(54, 13)
        Me.lblComments.TabIndex = 146
        Me.lblComments.Text = "Comments:"
        '
        'PictureEdit2
        '
        Me.PictureEdit2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureEdit2.EditValue = resources.GetObject("PictureEdit2.EditValue")
        Me.PictureEdit2.Location = New System.Drawing.Point(342, 164)
        Me.PictureEdit2.MenuManager = Me.BarManager1
        Me.PictureEdit2.Name = "PictureEdit2"
        Me.PictureEdit2.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit2.Size = New System.Drawing.Size(41, 41)
        Me.PictureEdit2.TabIndex = 151
        Me.PictureEdit2.Visible = False
        '
        'lblVendorNotes
        '
        Me.lblVendorNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVendorNotes.Location = New System.Drawing.Point(230, 122)
        Me.lblVendorNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.lblVendorNotes.Name = "lblVendorNotes"
        Me.lblVendorNotes.Size = New System.Drawing.Size(66, 16)
        Me.lblVendorNotes.TabIndex = 157
        Me.lblVendorNotes.Text = "Payment Notes:"
        Me.lblVendorNotes.Visible = False
        '
        'txtVendorNotes
        '
        Me.txtVendorNotes.AcceptsReturn = True
        Me.txtVendorNotes.AcceptsTab = False
        Me.txtVendorNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVendorNotes.EditValue = ""
        Me.txtVendorNotes.Location = New System.Drawing.Point(230, 136)
        Me.txtVendorNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtVendorNotes.MultiLine = True
        Me.txtVendorNotes.Name = "txtVendorNotes"
        Me.txtVendorNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVendorNotes.Size = New System.Drawing.Size(190, 61)
        Me.txtVendorNotes.TabIndex = 156
        Me.txtVendorNotes.WordWrap = False
        Me.txtVendorNotes.Visible = False
        Me.txtVendorNotes.Properties.MaxLength = 150
        Me.txtVendorNotes.ToolTip = "Payment Notes is for critical to pay information that will be submitted as part o" &
    "f the payment request to Avid Pay"
        '
        'lnkPaymentDetails
        '
        Me.lnkPaymentDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkPaymentDetails.AutoSize = True
        Me.lnkPaymentDetails.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPaymentDetails.Location = New System.Drawing.Point(518, 76)
        Me.lnkPaymentDetails.Name = "lnkPaymentDetails"
        Me.lnkPaymentDetails.Size = New System.Drawing.Size(89, 13)
        Me.lnkPaymentDetails.TabIndex = 158
        Me.lnkPaymentDetails.TabStop = True
        Me.lnkPaymentDetails.Text = "Details"
        Me.lnkPaymentDetails.Visible = False
        '
        'frmInvoiceEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(867, 597)
        Me.Controls.Add(Me.lnkPaymentDetails)
        Me.Controls.Add(Me.lblVendorNotes)
        Me.Controls.Add(Me.txtVendorNotes)
        Me.Controls.Add(Me.PictureEdit2)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.txtActionComments)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.uDocs)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.pnlNotes)
        Me.Controls.Add(Me.dgILIS)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnSaveNext)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblInsuranceExpired)
        Me.Controls.Add(Me.lbl1099Required)
        Me.Controls.Add(Me.cmbCostCenter)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.pnlRecurring)
        Me.Controls.Add(Me.lblCheckNumber)
        Me.Controls.Add(Me.lblPaymentDate)
        Me.Controls.Add(Me.pnlVEOP)
        Me.Controls.Add(Me.chkAllAccountTypes)
        Me.Controls.Add(Me.txtCheckNumber)
        Me.Controls.Add(Me.dtpPaymentDate)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.chkPostToGL)
        Me.Controls.Add(Me.dtpPostingDate)
        Me.Controls.Add(Me.pbClient)
        Me.Controls.Add(Me.pnlCode)
        Me.Controls.Add(Me.lblTotalLabel)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnSaveNew)
        Me.Controls.Add(Me.txtPONumber)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.chkCombine)
        Me.Controls.Add(Me.cboBankGLAccounts)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.chkOnHold)
        Me.Controls.Add(Me.dtpOnHold)
        Me.Controls.Add(Me.pnlApproved)
        Me.Controls.Add(Me.cboPaymentMethods)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cboPaymentTerms)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkValidated)
        Me.Controls.Add(Me.pnlRejected)
        Me.Controls.Add(Me.txtInvoiceNumber)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dtpValidated)
        Me.Controls.Add(Me.chkReceived)
        Me.Controls.Add(Me.dtpDueDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dtpReceived)
        Me.Controls.Add(Me.dtpInvoiceDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pnlClient)
        Me.Controls.Add(Me.pnlOwner)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(877, 629)
        Me.Name = "frmInvoiceEntry"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Invoice Entry"
        CType(Me.chkReceived.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReceived, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidated.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAPApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAPApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMgrApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMgrApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoardApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBoardApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOnHold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRejected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRejectedBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRejectedBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlApproved.ResumeLayout(False)
        CType(Me.pbBoardOverride, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBoardApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMgrApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAPApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReadyToPay.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReadyToPay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReadyToPay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBoardApproved.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBoardApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBoardApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpMgrApproved.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpMgrApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpMgrApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAPApproved.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAPApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAPApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadyToPay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadyToPay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActionComments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRejected.ResumeLayout(False)
        Me.pnlRejected.PerformLayout()
        CType(Me.dtpRejected.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRejected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRejected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPaymentTerms.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPaymentTerms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPaymentMethods.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPaymentMethods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPONumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLineItems.ResumeLayout(False)
        CType(Me.pbViewVendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCode.ResumeLayout(False)
        Me.pnlCode.PerformLayout()
        CType(Me.cboCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClient.ResumeLayout(False)
        Me.pnlClient.PerformLayout()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPostToGL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPostToGL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecurring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUsePreviousAmounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUsePreviousAmounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbViewEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbViewOtherPayee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVEOP.ResumeLayout(False)
        Me.pnlVEOP.PerformLayout()
        CType(Me.pbViewOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbVendorSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendorCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEmployees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOtherPayees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOtherPayees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOwners, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOwner.ResumeLayout(False)
        Me.pnlOwner.PerformLayout()
        CType(Me.txtHomeowner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllAccountTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllAccountTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRecurringCategory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRecurringCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecurring.ResumeLayout(False)
        Me.pnlRecurring.PerformLayout()
        CType(Me.btnSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSaveNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBankGLAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBankGLAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPaymentDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPaymentDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPaymentDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpOnHold.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpOnHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpOnHold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpValidated.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpValidated.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpValidated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReceived.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReceived.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReceived, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpInvoiceDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpInvoiceDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpInvoiceDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgILIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvILIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNotes.ResumeLayout(False)
        Me.cmnuDocuments.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
