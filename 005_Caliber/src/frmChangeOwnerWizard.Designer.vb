Partial Class frmChangeOwnerWizard
	Inherits DevExpress.XtraEditors.XtraForm

	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		components = New System.ComponentModel.Container()
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeOwnerWizard))
		Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		llReview = New ControlsLib.DJLinkLabel()
		Label1 = New System.Windows.Forms.Label()
		llMaintenance = New ControlsLib.DJLinkLabel()
		llCompliance = New ControlsLib.DJLinkLabel()
		llAccounting = New ControlsLib.DJLinkLabel()
		llOwnersOccupants = New ControlsLib.DJLinkLabel()
		pnlBack = New System.Windows.Forms.Panel()
		pnlAccounting = New System.Windows.Forms.Panel()
		dgOldTransactions = New ControlsLib.DJWindowsDataGridView()
		DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colOldAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colOpenAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colOldBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
		cmnuOldAccounting = New System.Windows.Forms.ContextMenuStrip(components)
		ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		sep1 = New System.Windows.Forms.ToolStripSeparator()
		AddNewEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		TransferToNewOwnerToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
		ReverseEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		RefundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		EditEntryOldAccounting = New System.Windows.Forms.ToolStripMenuItem()
		chkLoadAllHistory = New ControlsLib.TGCheckBox()
		chkIsRental = New ControlsLib.TGCheckBox()
		dtpCouponEnd = New ControlsLib.BMDatePicker()
		dtpCouponStart = New ControlsLib.BMDatePicker()
		chkQueueCoupons = New ControlsLib.TGCheckBox()
		chkDeactivateACH = New ControlsLib.TGCheckBox()
		Label12 = New System.Windows.Forms.Label()
		Label11 = New System.Windows.Forms.Label()
		Label10 = New System.Windows.Forms.Label()
		dgNewTransactions = New ControlsLib.DJWindowsDataGridView()
		DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		cmnuNewAccounting = New System.Windows.Forms.ContextMenuStrip(components)
		NewTransactionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		RemoveToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
		EditEntryNewAccounting = New System.Windows.Forms.ToolStripMenuItem()
		Label9 = New System.Windows.Forms.Label()
		cboTransactionAccounts = New ControlsLib.BMComboBox()
		Label8 = New System.Windows.Forms.Label()
		pnlReview = New System.Windows.Forms.Panel()
		PictureBox1 = New System.Windows.Forms.PictureBox()
		Label21 = New System.Windows.Forms.Label()
		txtReview = New System.Windows.Forms.RichTextBox()
		pnlCompliance = New System.Windows.Forms.Panel()
		Label16 = New System.Windows.Forms.Label()
		Label15 = New System.Windows.Forms.Label()
		Label14 = New System.Windows.Forms.Label()
		dgNewViolations = New ControlsLib.DJWindowsDataGridView()
		colNDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colNType = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colNItemName = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colNStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colNNotes = New System.Windows.Forms.DataGridViewTextBoxColumn()
		cmnuNewViolations = New System.Windows.Forms.ContextMenuStrip(components)
		RemoveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
		Label13 = New System.Windows.Forms.Label()
		dgOldViolations = New ControlsLib.DJWindowsDataGridView()
		colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colViolationNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colItemName = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
		cmnuViolations = New System.Windows.Forms.ContextMenuStrip(components)
		ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		TransferToNewOwnerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		pnlMaintenance = New System.Windows.Forms.Panel()
		Label17 = New System.Windows.Forms.Label()
		Label18 = New System.Windows.Forms.Label()
		Label19 = New System.Windows.Forms.Label()
		dgNewMaintenance = New ControlsLib.DJWindowsDataGridView()
		DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colWONumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		cmnuNewProblems = New System.Windows.Forms.ContextMenuStrip(components)
		RemoveToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
		Label20 = New System.Windows.Forms.Label()
		dgOldMaintenance = New ControlsLib.DJWindowsDataGridView()
		DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		colWONum = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		cmnuProblems = New System.Windows.Forms.ContextMenuStrip(components)
		ViewToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
		TransferToNewOwnerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
		pnlContacts = New System.Windows.Forms.Panel()
		Label4 = New System.Windows.Forms.Label()
		Label7 = New System.Windows.Forms.Label()
		Label6 = New System.Windows.Forms.Label()
		Label5 = New System.Windows.Forms.Label()
		dgNewContacts = New ControlsLib.DJWindowsDataGridView()
		DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		cmnuOwnersOccupants = New System.Windows.Forms.ContextMenuStrip(components)
		AddNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		dgOldContacts = New ControlsLib.DJWindowsDataGridView()
		Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Panel1 = New System.Windows.Forms.Panel()
		txtSecurityCode = New ControlsLib.DJTextBox()
		Label22 = New System.Windows.Forms.Label()
		txtOfficialDeedNames = New ControlsLib.DJTextBox()
		Label23 = New System.Windows.Forms.Label()
		txtNewAccountNumber = New ControlsLib.DJTextBox()
		Label2 = New System.Windows.Forms.Label()
		Label3 = New System.Windows.Forms.Label()
		dpDateOfEscrow = New ControlsLib.BMDatePicker()
		btnBack = New ControlsLib.DJButton()
		ImageList1 = New System.Windows.Forms.ImageList(components)
		btnNext = New ControlsLib.DJButton()
		btnFinish = New ControlsLib.DJButton()
		btnCancel = New ControlsLib.DJButton()
		Panel2 = New System.Windows.Forms.Panel()
		Panel3 = New System.Windows.Forms.Panel()
		btnView = New ControlsLib.DJButton()
		BarManager1 = New DevExpress.XtraBars.BarManager(components)
		Bar3 = New DevExpress.XtraBars.Bar()
		sbMain = New DevExpress.XtraBars.BarStaticItem()
		pbMain = New DevExpress.XtraBars.BarEditItem()
		RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
		barDockControlTop = New DevExpress.XtraBars.BarDockControl()
		barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
		barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
		barDockControlRight = New DevExpress.XtraBars.BarDockControl()
		pnlBack.SuspendLayout()
		pnlAccounting.SuspendLayout()
		CType(dgOldTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
		cmnuOldAccounting.SuspendLayout()
		CType(chkLoadAllHistory, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(chkLoadAllHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(chkIsRental, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(chkIsRental.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dtpCouponEnd, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dtpCouponEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dtpCouponEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dtpCouponStart, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dtpCouponStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dtpCouponStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(chkQueueCoupons, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(chkQueueCoupons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(chkDeactivateACH, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(chkDeactivateACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dgNewTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
		cmnuNewAccounting.SuspendLayout()
		CType(cboTransactionAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(cboTransactionAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		pnlReview.SuspendLayout()
		CType(PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		pnlCompliance.SuspendLayout()
		CType(dgNewViolations, System.ComponentModel.ISupportInitialize).BeginInit()
		cmnuNewViolations.SuspendLayout()
		CType(dgOldViolations, System.ComponentModel.ISupportInitialize).BeginInit()
		cmnuViolations.SuspendLayout()
		pnlMaintenance.SuspendLayout()
		CType(dgNewMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
		cmnuNewProblems.SuspendLayout()
		CType(dgOldMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
		cmnuProblems.SuspendLayout()
		pnlContacts.SuspendLayout()
		CType(dgNewContacts, System.ComponentModel.ISupportInitialize).BeginInit()
		cmnuOwnersOccupants.SuspendLayout()
		CType(dgOldContacts, System.ComponentModel.ISupportInitialize).BeginInit()
		Panel1.SuspendLayout()
		CType(txtSecurityCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(txtOfficialDeedNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(txtNewAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dpDateOfEscrow, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dpDateOfEscrow.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(dpDateOfEscrow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(btnBack, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(btnFinish, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
		Panel2.SuspendLayout()
		Panel3.SuspendLayout()
		CType(btnView, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
		SuspendLayout()
		' 
		' llReview
		' 
		llReview.ActiveLinkColor = Color.Empty
		llReview.Appearance.BackColor = Color.Transparent
		llReview.Appearance.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
		llReview.Appearance.Options.UseBackColor = True
		llReview.Appearance.Options.UseFont = True
		llReview.Cursor = Cursors.Hand
		llReview.DisabledLinkColor = Color.Empty
		llReview.LinkBehavior = LinkBehavior.NeverUnderline
		llReview.LinkColor = Color.Empty
		llReview.Location = New Point(21, 147)
		llReview.Name = "llReview"
		llReview.Size = New Size(60, 16)
		llReview.TabIndex = 6
		llReview.TabStop = True
		llReview.Text = "●  Review"
		llReview.VisitedLinkColor = Color.Empty
		' 
		' Label1
		' 
		Label1.AutoSize = True
		Label1.BackColor = Color.Transparent
		Label1.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold Or FontStyle.Underline, GraphicsUnit.Point, CByte(0))
		Label1.Location = New Point(12, 11)
		Label1.Name = "Label1"
		Label1.Size = New Size(52, 16)
		Label1.TabIndex = 5
		Label1.Text = "Steps:"
		' 
		' llMaintenance
		' 
		llMaintenance.ActiveLinkColor = Color.Empty
		llMaintenance.Appearance.BackColor = Color.Transparent
		llMaintenance.Appearance.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
		llMaintenance.Appearance.Options.UseBackColor = True
		llMaintenance.Appearance.Options.UseFont = True
		llMaintenance.Cursor = Cursors.Hand
		llMaintenance.DisabledLinkColor = Color.Empty
		llMaintenance.LinkBehavior = LinkBehavior.NeverUnderline
		llMaintenance.LinkColor = Color.Empty
		llMaintenance.Location = New Point(21, 119)
		llMaintenance.Name = "llMaintenance"
		llMaintenance.Size = New Size(91, 16)
		llMaintenance.TabIndex = 4
		llMaintenance.TabStop = True
		llMaintenance.Text = "●  Maintenance"
		llMaintenance.VisitedLinkColor = Color.Empty
		' 
		' llCompliance
		' 
		llCompliance.ActiveLinkColor = Color.Empty
		llCompliance.Appearance.BackColor = Color.Transparent
		llCompliance.Appearance.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
		llCompliance.Appearance.Options.UseBackColor = True
		llCompliance.Appearance.Options.UseFont = True
		llCompliance.DisabledLinkColor = Color.Empty
		llCompliance.LinkBehavior = LinkBehavior.NeverUnderline
		llCompliance.LinkColor = Color.Empty
		llCompliance.Location = New Point(21, 93)
		llCompliance.Name = "llCompliance"
		llCompliance.Size = New Size(86, 16)
		llCompliance.TabIndex = 3
		llCompliance.TabStop = True
		llCompliance.Text = "●  Compliance"
		llCompliance.VisitedLinkColor = Color.Empty
		' 
		' llAccounting
		' 
		llAccounting.ActiveLinkColor = Color.Empty
		llAccounting.Appearance.BackColor = Color.Transparent
		llAccounting.Appearance.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
		llAccounting.Appearance.Options.UseBackColor = True
		llAccounting.Appearance.Options.UseFont = True
		llAccounting.Cursor = Cursors.Hand
		llAccounting.DisabledLinkColor = Color.Empty
		llAccounting.LinkBehavior = LinkBehavior.NeverUnderline
		llAccounting.LinkColor = Color.Empty
		llAccounting.Location = New Point(21, 65)
		llAccounting.Name = "llAccounting"
		llAccounting.Size = New Size(80, 16)
		llAccounting.TabIndex = 2
		llAccounting.TabStop = True
		llAccounting.Text = "●  Accounting"
		llAccounting.VisitedLinkColor = Color.Empty
		' 
		' llOwnersOccupants
		' 
		llOwnersOccupants.ActiveLinkColor = Color.Empty
		llOwnersOccupants.Appearance.BackColor = Color.Transparent
		llOwnersOccupants.Appearance.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
		llOwnersOccupants.Appearance.Options.UseBackColor = True
		llOwnersOccupants.Appearance.Options.UseFont = True
		llOwnersOccupants.Cursor = Cursors.Hand
		llOwnersOccupants.DisabledLinkColor = Color.Empty
		llOwnersOccupants.LinkBehavior = LinkBehavior.NeverUnderline
		llOwnersOccupants.LinkColor = Color.Empty
		llOwnersOccupants.Location = New Point(21, 38)
		llOwnersOccupants.Name = "llOwnersOccupants"
		llOwnersOccupants.Size = New Size(146, 16)
		llOwnersOccupants.TabIndex = 1
		llOwnersOccupants.TabStop = True
		llOwnersOccupants.Text = "●  Owners/Occupants"
		llOwnersOccupants.VisitedLinkColor = Color.Empty
		' 
		' pnlBack
		' 
		pnlBack.BackColor = Color.Transparent
		pnlBack.Controls.Add(pnlAccounting)
		pnlBack.Controls.Add(pnlReview)
		pnlBack.Controls.Add(pnlCompliance)
		pnlBack.Controls.Add(pnlMaintenance)
		pnlBack.Controls.Add(pnlContacts)
		pnlBack.Dock = DockStyle.Fill
		pnlBack.Location = New Point(190, 53)
		pnlBack.Name = "pnlBack"
		pnlBack.Size = New Size(602, 456)
		pnlBack.TabIndex = 70
		' 
		' pnlAccounting
		' 
		pnlAccounting.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
		pnlAccounting.Controls.Add(dgOldTransactions)
		pnlAccounting.Controls.Add(chkLoadAllHistory)
		pnlAccounting.Controls.Add(chkIsRental)
		pnlAccounting.Controls.Add(dtpCouponEnd)
		pnlAccounting.Controls.Add(dtpCouponStart)
		pnlAccounting.Controls.Add(chkQueueCoupons)
		pnlAccounting.Controls.Add(chkDeactivateACH)
		pnlAccounting.Controls.Add(Label12)
		pnlAccounting.Controls.Add(Label11)
		pnlAccounting.Controls.Add(Label10)
		pnlAccounting.Controls.Add(dgNewTransactions)
		pnlAccounting.Controls.Add(Label9)
		pnlAccounting.Controls.Add(cboTransactionAccounts)
		pnlAccounting.Controls.Add(Label8)
		pnlAccounting.Location = New Point(6, 9)
		pnlAccounting.Name = "pnlAccounting"
		pnlAccounting.Size = New Size(602, 447)
		pnlAccounting.TabIndex = 2
		' 
		' dgOldTransactions
		' 
		dgOldTransactions.AllowUserToAddRows = False
		dgOldTransactions.AllowUserToDeleteRows = False
		dgOldTransactions.AllowUserToResizeRows = False
		DataGridViewCellStyle1.BackColor = Color.FromArgb(CByte(235), CByte(255), CByte(237))
		DataGridViewCellStyle1.WrapMode = DataGridViewTriState.[False]
		dgOldTransactions.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
		dgOldTransactions.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
		dgOldTransactions.BackgroundColor = Color.White
		dgOldTransactions.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
		dgOldTransactions.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = Color.FromArgb(CByte(202), CByte(203), CByte(211))
		DataGridViewCellStyle2.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle2.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = DataGridViewTriState.[False]
		dgOldTransactions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
		dgOldTransactions.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
		dgOldTransactions.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn6, DataGridViewTextBoxColumn7, DataGridViewTextBoxColumn8, DataGridViewTextBoxColumn9, colOldAmount, colOpenAmount, colOldBalance})
		dgOldTransactions.ContextMenuStrip = cmnuOldAccounting
		DataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.BackColor = Color.White
		DataGridViewCellStyle3.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle3.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle3.SelectionBackColor = Color.FromArgb(CByte(226), CByte(234), CByte(253))
		DataGridViewCellStyle3.SelectionForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle3.WrapMode = DataGridViewTriState.[False]
		dgOldTransactions.DefaultCellStyle = DataGridViewCellStyle3
		dgOldTransactions.EditMode = DataGridViewEditMode.EditProgrammatically
		dgOldTransactions.EnableHeadersVisualStyles = False
		dgOldTransactions.GridColor = Color.FromArgb(CByte(217), CByte(218), CByte(224))
		dgOldTransactions.Location = New Point(10, 55)
		dgOldTransactions.MultiSelect = False
		dgOldTransactions.Name = "dgOldTransactions"
		dgOldTransactions.ReadOnly = True
		dgOldTransactions.RowHeadersVisible = False
		dgOldTransactions.RowTemplate.ReadOnly = True
		dgOldTransactions.RowTemplate.Resizable = DataGridViewTriState.[False]
		dgOldTransactions.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		dgOldTransactions.Size = New Size(584, 172)
		dgOldTransactions.TabIndex = 4
		' 
		' DataGridViewTextBoxColumn6
		' 
		DataGridViewTextBoxColumn6.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle4.WrapMode = DataGridViewTriState.[False]
		DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle4
		DataGridViewTextBoxColumn6.HeaderText = "Posting Date"
		DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
		DataGridViewTextBoxColumn6.ReadOnly = True
		DataGridViewTextBoxColumn6.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn6.Width = 85
		' 
		' DataGridViewTextBoxColumn7
		' 
		DataGridViewTextBoxColumn7.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle5.WrapMode = DataGridViewTriState.[False]
		DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle5
		DataGridViewTextBoxColumn7.HeaderText = "Posting Code"
		DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
		DataGridViewTextBoxColumn7.ReadOnly = True
		DataGridViewTextBoxColumn7.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn7.Width = 75
		' 
		' DataGridViewTextBoxColumn8
		' 
		DataGridViewTextBoxColumn8.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
		DataGridViewCellStyle6.WrapMode = DataGridViewTriState.[True]
		DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle6
		DataGridViewTextBoxColumn8.HeaderText = "Description"
		DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
		DataGridViewTextBoxColumn8.ReadOnly = True
		DataGridViewTextBoxColumn8.SortMode = DataGridViewColumnSortMode.NotSortable
		' 
		' DataGridViewTextBoxColumn9
		' 
		DataGridViewTextBoxColumn9.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle7.WrapMode = DataGridViewTriState.[False]
		DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle7
		DataGridViewTextBoxColumn9.HeaderText = "Ref #"
		DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
		DataGridViewTextBoxColumn9.ReadOnly = True
		DataGridViewTextBoxColumn9.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn9.Width = 40
		' 
		' colOldAmount
		' 
		colOldAmount.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle8.Alignment = DataGridViewContentAlignment.MiddleRight
		DataGridViewCellStyle8.WrapMode = DataGridViewTriState.[False]
		colOldAmount.DefaultCellStyle = DataGridViewCellStyle8
		colOldAmount.HeaderText = "Amount"
		colOldAmount.Name = "colOldAmount"
		colOldAmount.ReadOnly = True
		colOldAmount.SortMode = DataGridViewColumnSortMode.NotSortable
		colOldAmount.Width = 49
		' 
		' colOpenAmount
		' 
		DataGridViewCellStyle9.Alignment = DataGridViewContentAlignment.MiddleRight
		colOpenAmount.DefaultCellStyle = DataGridViewCellStyle9
		colOpenAmount.HeaderText = "Open Amount"
		colOpenAmount.Name = "colOpenAmount"
		colOpenAmount.ReadOnly = True
		' 
		' colOldBalance
		' 
		colOldBalance.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle10.Alignment = DataGridViewContentAlignment.MiddleRight
		DataGridViewCellStyle10.WrapMode = DataGridViewTriState.[False]
		colOldBalance.DefaultCellStyle = DataGridViewCellStyle10
		colOldBalance.HeaderText = "Balance"
		colOldBalance.Name = "colOldBalance"
		colOldBalance.ReadOnly = True
		colOldBalance.SortMode = DataGridViewColumnSortMode.NotSortable
		colOldBalance.Width = 49
		' 
		' cmnuOldAccounting
		' 
		cmnuOldAccounting.Font = New Font("Segoe UI", 9F)
		cmnuOldAccounting.Items.AddRange(New ToolStripItem() {ViewDetailsToolStripMenuItem, sep1, AddNewEntryToolStripMenuItem, TransferToNewOwnerToolStripMenuItem2, ReverseEntryToolStripMenuItem, RefundToolStripMenuItem, EditEntryOldAccounting})
		cmnuOldAccounting.Name = "ContextMenuStrip1"
		cmnuOldAccounting.Size = New Size(197, 142)
		' 
		' ViewDetailsToolStripMenuItem
		' 
		ViewDetailsToolStripMenuItem.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
		ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
		ViewDetailsToolStripMenuItem.Size = New Size(196, 22)
		ViewDetailsToolStripMenuItem.Text = "View Details"
		' 
		' sep1
		' 
		sep1.Name = "sep1"
		sep1.Size = New Size(193, 6)
		' 
		' AddNewEntryToolStripMenuItem
		' 
		AddNewEntryToolStripMenuItem.Name = "AddNewEntryToolStripMenuItem"
		AddNewEntryToolStripMenuItem.Size = New Size(196, 22)
		AddNewEntryToolStripMenuItem.Text = "Add New Entry"
		' 
		' TransferToNewOwnerToolStripMenuItem2
		' 
		TransferToNewOwnerToolStripMenuItem2.Name = "TransferToNewOwnerToolStripMenuItem2"
		TransferToNewOwnerToolStripMenuItem2.Size = New Size(196, 22)
		TransferToNewOwnerToolStripMenuItem2.Text = "Transfer to New Owner"
		' 
		' ReverseEntryToolStripMenuItem
		' 
		ReverseEntryToolStripMenuItem.Name = "ReverseEntryToolStripMenuItem"
		ReverseEntryToolStripMenuItem.Size = New Size(196, 22)
		ReverseEntryToolStripMenuItem.Text = "Reverse Entry"
		' 
		' RefundToolStripMenuItem
		' 
		RefundToolStripMenuItem.Name = "RefundToolStripMenuItem"
		RefundToolStripMenuItem.Size = New Size(196, 22)
		RefundToolStripMenuItem.Text = "Refund"
		RefundToolStripMenuItem.Visible = False
		' 
		' EditEntryOldAccounting
		' 
		EditEntryOldAccounting.Name = "EditEntryOldAccounting"
		EditEntryOldAccounting.Size = New Size(196, 22)
		EditEntryOldAccounting.Text = "Edit Entry"
		' 
		' chkLoadAllHistory
		' 
		chkLoadAllHistory.AutoCheck = False
		chkLoadAllHistory.CheckAlign = ContentAlignment.MiddleLeft
		chkLoadAllHistory.Location = New Point(176, 37)
		chkLoadAllHistory.Name = "chkLoadAllHistory"
		chkLoadAllHistory.Properties.Appearance.BackColor = Color.Transparent
		chkLoadAllHistory.Properties.Appearance.Options.UseBackColor = True
		chkLoadAllHistory.Properties.Appearance.Options.UseTextOptions = True
		chkLoadAllHistory.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
		chkLoadAllHistory.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		chkLoadAllHistory.Properties.AutoHeight = False
		chkLoadAllHistory.Properties.Caption = "Load All Account History"
		chkLoadAllHistory.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		chkLoadAllHistory.Size = New Size(151, 19)
		chkLoadAllHistory.TabIndex = 118
		chkLoadAllHistory.TextAlign = ContentAlignment.MiddleLeft
		chkLoadAllHistory.UseVisualStyleBackColor = False
		' 
		' chkIsRental
		' 
		chkIsRental.AutoCheck = False
		chkIsRental.CheckAlign = ContentAlignment.MiddleLeft
		chkIsRental.Location = New Point(430, 30)
		chkIsRental.Name = "chkIsRental"
		chkIsRental.Properties.Appearance.BackColor = Color.Transparent
		chkIsRental.Properties.Appearance.Options.UseBackColor = True
		chkIsRental.Properties.Appearance.Options.UseTextOptions = True
		chkIsRental.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
		chkIsRental.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		chkIsRental.Properties.AutoHeight = False
		chkIsRental.Properties.Caption = "This unit is a rental unit"
		chkIsRental.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		chkIsRental.Size = New Size(147, 19)
		chkIsRental.TabIndex = 117
		chkIsRental.TextAlign = ContentAlignment.MiddleLeft
		chkIsRental.UseVisualStyleBackColor = False
		' 
		' dtpCouponEnd
		' 
		dtpCouponEnd.BorderStyle = BorderStyle.FixedSingle
		dtpCouponEnd.Checked = False
		dtpCouponEnd.CustomFormat = "d"
		dtpCouponEnd.DisplayWhenDisabled = False
		dtpCouponEnd.Format = Nothing
		dtpCouponEnd.Location = New Point(430, 252)
		dtpCouponEnd.Name = "dtpCouponEnd"
		dtpCouponEnd.OverrideParentEnabledCheck = False
		dtpCouponEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		dtpCouponEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		dtpCouponEnd.Properties.NullText = " "
		dtpCouponEnd.ShowCheckBox = False
		dtpCouponEnd.Size = New Size(98, 20)
		dtpCouponEnd.TabIndex = 15
		' 
		' dtpCouponStart
		' 
		dtpCouponStart.BorderStyle = BorderStyle.FixedSingle
		dtpCouponStart.Checked = False
		dtpCouponStart.CustomFormat = "d"
		dtpCouponStart.DisplayWhenDisabled = False
		dtpCouponStart.Format = Nothing
		dtpCouponStart.Location = New Point(312, 253)
		dtpCouponStart.Name = "dtpCouponStart"
		dtpCouponStart.OverrideParentEnabledCheck = False
		dtpCouponStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		dtpCouponStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		dtpCouponStart.Properties.NullText = " "
		dtpCouponStart.ShowCheckBox = False
		dtpCouponStart.Size = New Size(98, 20)
		dtpCouponStart.TabIndex = 14
		' 
		' chkQueueCoupons
		' 
		chkQueueCoupons.Anchor = AnchorStyles.Top Or AnchorStyles.Right
		chkQueueCoupons.AutoCheck = False
		chkQueueCoupons.CheckAlign = ContentAlignment.MiddleLeft
		chkQueueCoupons.EditValue = True
		chkQueueCoupons.Location = New Point(313, 230)
		chkQueueCoupons.Name = "chkQueueCoupons"
		chkQueueCoupons.Properties.Appearance.Options.UseTextOptions = True
		chkQueueCoupons.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
		chkQueueCoupons.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		chkQueueCoupons.Properties.AutoHeight = False
		chkQueueCoupons.Properties.Caption = "Create Queued Coupons for New Owner Account"
		chkQueueCoupons.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		chkQueueCoupons.Size = New Size(280, 19)
		chkQueueCoupons.TabIndex = 13
		chkQueueCoupons.TextAlign = ContentAlignment.MiddleLeft
		chkQueueCoupons.UseVisualStyleBackColor = False
		' 
		' chkDeactivateACH
		' 
		chkDeactivateACH.Anchor = AnchorStyles.Top Or AnchorStyles.Right
		chkDeactivateACH.AutoCheck = False
		chkDeactivateACH.CheckAlign = ContentAlignment.MiddleLeft
		chkDeactivateACH.EditValue = True
		chkDeactivateACH.Location = New Point(430, 11)
		chkDeactivateACH.Name = "chkDeactivateACH"
		chkDeactivateACH.Properties.Appearance.Options.UseTextOptions = True
		chkDeactivateACH.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
		chkDeactivateACH.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
		chkDeactivateACH.Properties.AutoHeight = False
		chkDeactivateACH.Properties.Caption = "Deactivate ACH Definitions"
		chkDeactivateACH.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
		chkDeactivateACH.Size = New Size(164, 19)
		chkDeactivateACH.TabIndex = 12
		chkDeactivateACH.TextAlign = ContentAlignment.MiddleLeft
		chkDeactivateACH.UseVisualStyleBackColor = False
		' 
		' Label12
		' 
		Label12.AutoSize = True
		Label12.Location = New Point(7, 430)
		Label12.Name = "Label12"
		Label12.Size = New Size(174, 13)
		Label12.TabIndex = 11
		Label12.Text = "Right-click above for more options."
		' 
		' Label11
		' 
		Label11.AutoSize = True
		Label11.Location = New Point(7, 231)
		Label11.Name = "Label11"
		Label11.Size = New Size(174, 13)
		Label11.TabIndex = 10
		Label11.Text = "Right-click above for more options."
		' 
		' Label10
		' 
		Label10.AutoSize = True
		Label10.Location = New Point(7, 264)
		Label10.Name = "Label10"
		Label10.Size = New Size(127, 13)
		Label10.TabIndex = 7
		Label10.Text = "New Owners/Occupants:"
		' 
		' dgNewTransactions
		' 
		dgNewTransactions.AllowUserToAddRows = False
		dgNewTransactions.AllowUserToDeleteRows = False
		dgNewTransactions.AllowUserToResizeRows = False
		DataGridViewCellStyle11.BackColor = Color.AliceBlue
		DataGridViewCellStyle11.WrapMode = DataGridViewTriState.[False]
		dgNewTransactions.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
		dgNewTransactions.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
		dgNewTransactions.BackgroundColor = Color.White
		dgNewTransactions.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
		dgNewTransactions.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle12.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle12.BackColor = Color.FromArgb(CByte(202), CByte(203), CByte(211))
		DataGridViewCellStyle12.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle12.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle12.SelectionBackColor = SystemColors.Highlight
		DataGridViewCellStyle12.SelectionForeColor = SystemColors.HighlightText
		DataGridViewCellStyle12.WrapMode = DataGridViewTriState.[False]
		dgNewTransactions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
		dgNewTransactions.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
		dgNewTransactions.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn11, DataGridViewTextBoxColumn12, DataGridViewTextBoxColumn13, DataGridViewTextBoxColumn15})
		dgNewTransactions.ContextMenuStrip = cmnuNewAccounting
		DataGridViewCellStyle13.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle13.BackColor = Color.White
		DataGridViewCellStyle13.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle13.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle13.SelectionBackColor = Color.FromArgb(CByte(226), CByte(234), CByte(253))
		DataGridViewCellStyle13.SelectionForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle13.WrapMode = DataGridViewTriState.[False]
		dgNewTransactions.DefaultCellStyle = DataGridViewCellStyle13
		dgNewTransactions.EditMode = DataGridViewEditMode.EditProgrammatically
		dgNewTransactions.EnableHeadersVisualStyles = False
		dgNewTransactions.GridColor = Color.FromArgb(CByte(217), CByte(218), CByte(224))
		dgNewTransactions.Location = New Point(10, 278)
		dgNewTransactions.MultiSelect = False
		dgNewTransactions.Name = "dgNewTransactions"
		dgNewTransactions.ReadOnly = True
		dgNewTransactions.RowHeadersVisible = False
		dgNewTransactions.RowTemplate.ReadOnly = True
		dgNewTransactions.RowTemplate.Resizable = DataGridViewTriState.[False]
		dgNewTransactions.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		dgNewTransactions.Size = New Size(584, 148)
		dgNewTransactions.TabIndex = 6
		' 
		' DataGridViewTextBoxColumn11
		' 
		DataGridViewTextBoxColumn11.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle14.WrapMode = DataGridViewTriState.[False]
		DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle14
		DataGridViewTextBoxColumn11.HeaderText = "Posting Date"
		DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
		DataGridViewTextBoxColumn11.ReadOnly = True
		DataGridViewTextBoxColumn11.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn11.Width = 85
		' 
		' DataGridViewTextBoxColumn12
		' 
		DataGridViewTextBoxColumn12.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle15.WrapMode = DataGridViewTriState.[False]
		DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle15
		DataGridViewTextBoxColumn12.HeaderText = "Posting Code"
		DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
		DataGridViewTextBoxColumn12.ReadOnly = True
		DataGridViewTextBoxColumn12.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn12.Width = 75
		' 
		' DataGridViewTextBoxColumn13
		' 
		DataGridViewTextBoxColumn13.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
		DataGridViewCellStyle16.WrapMode = DataGridViewTriState.[True]
		DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle16
		DataGridViewTextBoxColumn13.HeaderText = "Description"
		DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
		DataGridViewTextBoxColumn13.ReadOnly = True
		DataGridViewTextBoxColumn13.SortMode = DataGridViewColumnSortMode.NotSortable
		' 
		' DataGridViewTextBoxColumn15
		' 
		DataGridViewTextBoxColumn15.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle17.Alignment = DataGridViewContentAlignment.MiddleRight
		DataGridViewCellStyle17.WrapMode = DataGridViewTriState.[False]
		DataGridViewTextBoxColumn15.DefaultCellStyle = DataGridViewCellStyle17
		DataGridViewTextBoxColumn15.HeaderText = "Amount"
		DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
		DataGridViewTextBoxColumn15.ReadOnly = True
		DataGridViewTextBoxColumn15.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn15.Width = 49
		' 
		' cmnuNewAccounting
		' 
		cmnuNewAccounting.Items.AddRange(New ToolStripItem() {NewTransactionToolStripMenuItem, RemoveToolStripMenuItem3, EditEntryNewAccounting})
		cmnuNewAccounting.Name = "cmnuNewAccounting"
		cmnuNewAccounting.Size = New Size(164, 70)
		' 
		' NewTransactionToolStripMenuItem
		' 
		NewTransactionToolStripMenuItem.Name = "NewTransactionToolStripMenuItem"
		NewTransactionToolStripMenuItem.Size = New Size(163, 22)
		NewTransactionToolStripMenuItem.Text = "New Transaction"
		' 
		' RemoveToolStripMenuItem3
		' 
		RemoveToolStripMenuItem3.Name = "RemoveToolStripMenuItem3"
		RemoveToolStripMenuItem3.Size = New Size(163, 22)
		RemoveToolStripMenuItem3.Text = "Remove"
		' 
		' EditEntryNewAccounting
		' 
		EditEntryNewAccounting.Name = "EditEntryNewAccounting"
		EditEntryNewAccounting.Size = New Size(163, 22)
		EditEntryNewAccounting.Text = "Edit Entry"
		' 
		' Label9
		' 
		Label9.AutoSize = True
		Label9.Location = New Point(7, 41)
		Label9.Name = "Label9"
		Label9.Size = New Size(147, 13)
		Label9.TabIndex = 5
		Label9.Text = "Previous Owners/Occupants:"
		' 
		' cboTransactionAccounts
		' 
		cboTransactionAccounts.AutoCompleteCustomSource = resources.GetObject("cboTransactionAccounts.AutoCompleteCustomSource")
		cboTransactionAccounts.AutoCompleteMode = AutoCompleteMode.None
		cboTransactionAccounts.AutoCompleteSource = AutoCompleteSource.None
		cboTransactionAccounts.DrawMode = DrawMode.Normal
		cboTransactionAccounts.DropDownStyle = ComboBoxStyle.DropDown
		cboTransactionAccounts.DropDownWidth = 0
		cboTransactionAccounts.DroppedDown = False
		cboTransactionAccounts.FormattingEnabled = False
		cboTransactionAccounts.Location = New Point(122, 9)
		cboTransactionAccounts.MaxDropDownItems = 7
		cboTransactionAccounts.Name = "cboTransactionAccounts"
		cboTransactionAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		cboTransactionAccounts.Size = New Size(255, 20)
		cboTransactionAccounts.Sorted = False
		cboTransactionAccounts.TabIndex = 1
		' 
		' Label8
		' 
		Label8.AutoSize = True
		Label8.Location = New Point(7, 12)
		Label8.Name = "Label8"
		Label8.Size = New Size(109, 13)
		Label8.TabIndex = 0
		Label8.Text = "Transaction Account:"
		' 
		' pnlReview
		' 
		pnlReview.Controls.Add(PictureBox1)
		pnlReview.Controls.Add(Label21)
		pnlReview.Controls.Add(txtReview)
		pnlReview.Location = New Point(37, 3)
		pnlReview.Name = "pnlReview"
		pnlReview.Size = New Size(600, 472)
		pnlReview.TabIndex = 5
		' 
		' PictureBox1
		' 
		PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
		PictureBox1.Location = New Point(572, 9)
		PictureBox1.Name = "PictureBox1"
		PictureBox1.Size = New Size(18, 16)
		PictureBox1.TabIndex = 4
		PictureBox1.TabStop = False
		' 
		' Label21
		' 
		Label21.AutoSize = True
		Label21.Location = New Point(7, 12)
		Label21.Name = "Label21"
		Label21.Size = New Size(330, 13)
		Label21.TabIndex = 1
		Label21.Text = "The following actions will be taken when the Finish button is clicked:"
		' 
		' txtReview
		' 
		txtReview.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
		txtReview.Font = New Font("Courier New", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
		txtReview.Location = New Point(10, 27)
		txtReview.Name = "txtReview"
		txtReview.Size = New Size(582, 437)
		txtReview.TabIndex = 0
		txtReview.Text = ""
		txtReview.WordWrap = False
		' 
		' pnlCompliance
		' 
		pnlCompliance.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
		pnlCompliance.Controls.Add(Label16)
		pnlCompliance.Controls.Add(Label15)
		pnlCompliance.Controls.Add(Label14)
		pnlCompliance.Controls.Add(dgNewViolations)
		pnlCompliance.Controls.Add(Label13)
		pnlCompliance.Controls.Add(dgOldViolations)
		pnlCompliance.Location = New Point(167, 6)
		pnlCompliance.Name = "pnlCompliance"
		pnlCompliance.Size = New Size(602, 417)
		pnlCompliance.TabIndex = 3
		' 
		' Label16
		' 
		Label16.AutoSize = True
		Label16.Location = New Point(7, 222)
		Label16.Name = "Label16"
		Label16.Size = New Size(502, 13)
		Label16.TabIndex = 48
		Label16.Text = "Drag and drop previous owners/occupants violations to new owners/occupants window as appropriate."
		' 
		' Label15
		' 
		Label15.AutoSize = True
		Label15.Location = New Point(7, 460)
		Label15.Name = "Label15"
		Label15.Size = New Size(174, 13)
		Label15.TabIndex = 47
		Label15.Text = "Right-click above for more options."
		' 
		' Label14
		' 
		Label14.AutoSize = True
		Label14.Location = New Point(7, 250)
		Label14.Name = "Label14"
		Label14.Size = New Size(127, 13)
		Label14.TabIndex = 46
		Label14.Text = "New Owners/Occupants:"
		' 
		' dgNewViolations
		' 
		dgNewViolations.AllowDrop = True
		dgNewViolations.AllowUserToAddRows = False
		dgNewViolations.AllowUserToDeleteRows = False
		dgNewViolations.AllowUserToResizeRows = False
		DataGridViewCellStyle18.BackColor = Color.FromArgb(CByte(235), CByte(255), CByte(237))
		dgNewViolations.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
		dgNewViolations.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
		dgNewViolations.BackgroundColor = Color.White
		dgNewViolations.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
		dgNewViolations.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle19.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle19.BackColor = Color.FromArgb(CByte(202), CByte(203), CByte(211))
		DataGridViewCellStyle19.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle19.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle19.SelectionBackColor = SystemColors.Highlight
		DataGridViewCellStyle19.SelectionForeColor = SystemColors.HighlightText
		DataGridViewCellStyle19.WrapMode = DataGridViewTriState.[False]
		dgNewViolations.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
		dgNewViolations.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
		dgNewViolations.Columns.AddRange(New DataGridViewColumn() {colNDate, colNType, colNItemName, colNStatus, colNNotes})
		dgNewViolations.ContextMenuStrip = cmnuNewViolations
		DataGridViewCellStyle20.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle20.BackColor = SystemColors.Window
		DataGridViewCellStyle20.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle20.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle20.SelectionBackColor = Color.FromArgb(CByte(226), CByte(234), CByte(253))
		DataGridViewCellStyle20.SelectionForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle20.WrapMode = DataGridViewTriState.[False]
		dgNewViolations.DefaultCellStyle = DataGridViewCellStyle20
		dgNewViolations.EnableHeadersVisualStyles = False
		dgNewViolations.GridColor = Color.FromArgb(CByte(217), CByte(218), CByte(224))
		dgNewViolations.Location = New Point(10, 266)
		dgNewViolations.MultiSelect = False
		dgNewViolations.Name = "dgNewViolations"
		dgNewViolations.RowHeadersVisible = False
		dgNewViolations.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
		dgNewViolations.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		dgNewViolations.Size = New Size(578, 191)
		dgNewViolations.TabIndex = 45
		' 
		' colNDate
		' 
		colNDate.HeaderText = "Date"
		colNDate.Name = "colNDate"
		colNDate.ReadOnly = True
		colNDate.Width = 54
		' 
		' colNType
		' 
		colNType.HeaderText = "Type"
		colNType.Name = "colNType"
		colNType.Width = 55
		' 
		' colNItemName
		' 
		colNItemName.HeaderText = "Violation"
		colNItemName.Name = "colNItemName"
		colNItemName.ReadOnly = True
		colNItemName.Width = 71
		' 
		' colNStatus
		' 
		colNStatus.HeaderText = "Status"
		colNStatus.Name = "colNStatus"
		colNStatus.ReadOnly = True
		colNStatus.Width = 62
		' 
		' colNNotes
		' 
		colNNotes.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
		colNNotes.HeaderText = "Notes"
		colNNotes.Name = "colNNotes"
		colNNotes.ReadOnly = True
		' 
		' cmnuNewViolations
		' 
		cmnuNewViolations.Items.AddRange(New ToolStripItem() {RemoveToolStripMenuItem1})
		cmnuNewViolations.Name = "cmnuNewViolations"
		cmnuNewViolations.Size = New Size(118, 26)
		' 
		' RemoveToolStripMenuItem1
		' 
		RemoveToolStripMenuItem1.Name = "RemoveToolStripMenuItem1"
		RemoveToolStripMenuItem1.Size = New Size(117, 22)
		RemoveToolStripMenuItem1.Text = "Remove"
		' 
		' Label13
		' 
		Label13.AutoSize = True
		Label13.Location = New Point(7, 12)
		Label13.Name = "Label13"
		Label13.Size = New Size(147, 13)
		Label13.TabIndex = 44
		Label13.Text = "Previous Owners/Occupants:"
		' 
		' dgOldViolations
		' 
		dgOldViolations.AllowUserToAddRows = False
		dgOldViolations.AllowUserToDeleteRows = False
		dgOldViolations.AllowUserToResizeRows = False
		DataGridViewCellStyle21.BackColor = Color.FromArgb(CByte(235), CByte(255), CByte(237))
		dgOldViolations.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
		dgOldViolations.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
		dgOldViolations.BackgroundColor = Color.White
		dgOldViolations.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
		dgOldViolations.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle22.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle22.BackColor = Color.FromArgb(CByte(202), CByte(203), CByte(211))
		DataGridViewCellStyle22.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle22.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle22.SelectionBackColor = SystemColors.Highlight
		DataGridViewCellStyle22.SelectionForeColor = SystemColors.HighlightText
		DataGridViewCellStyle22.WrapMode = DataGridViewTriState.[False]
		dgOldViolations.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
		dgOldViolations.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
		dgOldViolations.Columns.AddRange(New DataGridViewColumn() {colDate, colType, colViolationNumber, colItemName, colStatus})
		dgOldViolations.ContextMenuStrip = cmnuViolations
		DataGridViewCellStyle23.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle23.BackColor = SystemColors.Window
		DataGridViewCellStyle23.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle23.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle23.SelectionBackColor = Color.FromArgb(CByte(226), CByte(234), CByte(253))
		DataGridViewCellStyle23.SelectionForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle23.WrapMode = DataGridViewTriState.[False]
		dgOldViolations.DefaultCellStyle = DataGridViewCellStyle23
		dgOldViolations.EnableHeadersVisualStyles = False
		dgOldViolations.GridColor = Color.FromArgb(CByte(217), CByte(218), CByte(224))
		dgOldViolations.Location = New Point(10, 28)
		dgOldViolations.Name = "dgOldViolations"
		dgOldViolations.RowHeadersVisible = False
		dgOldViolations.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
		dgOldViolations.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		dgOldViolations.Size = New Size(578, 191)
		dgOldViolations.TabIndex = 43
		' 
		' colDate
		' 
		colDate.HeaderText = "Date"
		colDate.Name = "colDate"
		colDate.ReadOnly = True
		colDate.Width = 54
		' 
		' colType
		' 
		colType.HeaderText = "Type"
		colType.Name = "colType"
		colType.Width = 55
		' 
		' colViolationNumber
		' 
		colViolationNumber.HeaderText = "Violation #"
		colViolationNumber.Name = "colViolationNumber"
		colViolationNumber.Width = 82
		' 
		' colItemName
		' 
		colItemName.HeaderText = "Violation"
		colItemName.Name = "colItemName"
		colItemName.ReadOnly = True
		colItemName.Width = 71
		' 
		' colStatus
		' 
		colStatus.HeaderText = "Status"
		colStatus.Name = "colStatus"
		colStatus.ReadOnly = True
		colStatus.Width = 62
		' 
		' cmnuViolations
		' 
		cmnuViolations.Items.AddRange(New ToolStripItem() {ViewToolStripMenuItem, TransferToNewOwnerToolStripMenuItem})
		cmnuViolations.Name = "cmnuViolations"
		cmnuViolations.Size = New Size(197, 48)
		' 
		' ViewToolStripMenuItem
		' 
		ViewToolStripMenuItem.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
		ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
		ViewToolStripMenuItem.Size = New Size(196, 22)
		ViewToolStripMenuItem.Text = "View"
		' 
		' TransferToNewOwnerToolStripMenuItem
		' 
		TransferToNewOwnerToolStripMenuItem.Name = "TransferToNewOwnerToolStripMenuItem"
		TransferToNewOwnerToolStripMenuItem.Size = New Size(196, 22)
		TransferToNewOwnerToolStripMenuItem.Text = "Transfer to New Owner"
		' 
		' pnlMaintenance
		' 
		pnlMaintenance.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
		pnlMaintenance.Controls.Add(Label17)
		pnlMaintenance.Controls.Add(Label18)
		pnlMaintenance.Controls.Add(Label19)
		pnlMaintenance.Controls.Add(dgNewMaintenance)
		pnlMaintenance.Controls.Add(Label20)
		pnlMaintenance.Controls.Add(dgOldMaintenance)
		pnlMaintenance.Location = New Point(134, 15)
		pnlMaintenance.Name = "pnlMaintenance"
		pnlMaintenance.Size = New Size(602, 417)
		pnlMaintenance.TabIndex = 4
		' 
		' Label17
		' 
		Label17.AutoSize = True
		Label17.Location = New Point(7, 222)
		Label17.Name = "Label17"
		Label17.Size = New Size(550, 13)
		Label17.TabIndex = 48
		Label17.Text = "Drag and drop previous owners/occupants maintenance issues to new owners/occupants window as appropriate."
		' 
		' Label18
		' 
		Label18.AutoSize = True
		Label18.Location = New Point(7, 460)
		Label18.Name = "Label18"
		Label18.Size = New Size(174, 13)
		Label18.TabIndex = 47
		Label18.Text = "Right-click above for more options."
		' 
		' Label19
		' 
		Label19.AutoSize = True
		Label19.Location = New Point(7, 250)
		Label19.Name = "Label19"
		Label19.Size = New Size(127, 13)
		Label19.TabIndex = 46
		Label19.Text = "New Owners/Occupants:"
		' 
		' dgNewMaintenance
		' 
		dgNewMaintenance.AllowDrop = True
		dgNewMaintenance.AllowUserToAddRows = False
		dgNewMaintenance.AllowUserToDeleteRows = False
		dgNewMaintenance.AllowUserToResizeRows = False
		DataGridViewCellStyle24.BackColor = Color.FromArgb(CByte(235), CByte(255), CByte(237))
		dgNewMaintenance.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle24
		dgNewMaintenance.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
		dgNewMaintenance.BackgroundColor = Color.White
		dgNewMaintenance.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
		dgNewMaintenance.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle25.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle25.BackColor = Color.FromArgb(CByte(202), CByte(203), CByte(211))
		DataGridViewCellStyle25.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle25.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle25.SelectionBackColor = SystemColors.Highlight
		DataGridViewCellStyle25.SelectionForeColor = SystemColors.HighlightText
		DataGridViewCellStyle25.WrapMode = DataGridViewTriState.[False]
		dgNewMaintenance.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
		dgNewMaintenance.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
		dgNewMaintenance.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn17, colWONumber, DataGridViewTextBoxColumn19, DataGridViewTextBoxColumn20, DataGridViewTextBoxColumn21})
		dgNewMaintenance.ContextMenuStrip = cmnuNewProblems
		DataGridViewCellStyle26.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle26.BackColor = SystemColors.Window
		DataGridViewCellStyle26.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle26.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle26.SelectionBackColor = Color.FromArgb(CByte(226), CByte(234), CByte(253))
		DataGridViewCellStyle26.SelectionForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle26.WrapMode = DataGridViewTriState.[False]
		dgNewMaintenance.DefaultCellStyle = DataGridViewCellStyle26
		dgNewMaintenance.EnableHeadersVisualStyles = False
		dgNewMaintenance.GridColor = Color.FromArgb(CByte(217), CByte(218), CByte(224))
		dgNewMaintenance.Location = New Point(10, 266)
		dgNewMaintenance.MultiSelect = False
		dgNewMaintenance.Name = "dgNewMaintenance"
		dgNewMaintenance.RowHeadersVisible = False
		dgNewMaintenance.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
		dgNewMaintenance.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		dgNewMaintenance.Size = New Size(578, 191)
		dgNewMaintenance.TabIndex = 45
		' 
		' DataGridViewTextBoxColumn17
		' 
		DataGridViewTextBoxColumn17.HeaderText = "Date"
		DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
		DataGridViewTextBoxColumn17.ReadOnly = True
		DataGridViewTextBoxColumn17.Width = 54
		' 
		' colWONumber
		' 
		colWONumber.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		colWONumber.HeaderText = "Work Order #"
		colWONumber.Name = "colWONumber"
		colWONumber.Width = 98
		' 
		' DataGridViewTextBoxColumn19
		' 
		DataGridViewTextBoxColumn19.HeaderText = "MaintenanceProblem"
		DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
		DataGridViewTextBoxColumn19.ReadOnly = True
		DataGridViewTextBoxColumn19.Width = 130
		' 
		' DataGridViewTextBoxColumn20
		' 
		DataGridViewTextBoxColumn20.HeaderText = "Status"
		DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
		DataGridViewTextBoxColumn20.ReadOnly = True
		DataGridViewTextBoxColumn20.Width = 62
		' 
		' DataGridViewTextBoxColumn21
		' 
		DataGridViewTextBoxColumn21.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
		DataGridViewTextBoxColumn21.HeaderText = "Notes"
		DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
		DataGridViewTextBoxColumn21.ReadOnly = True
		' 
		' cmnuNewProblems
		' 
		cmnuNewProblems.Items.AddRange(New ToolStripItem() {RemoveToolStripMenuItem2})
		cmnuNewProblems.Name = "cmnuNewProblems"
		cmnuNewProblems.Size = New Size(118, 26)
		' 
		' RemoveToolStripMenuItem2
		' 
		RemoveToolStripMenuItem2.Name = "RemoveToolStripMenuItem2"
		RemoveToolStripMenuItem2.Size = New Size(117, 22)
		RemoveToolStripMenuItem2.Text = "Remove"
		' 
		' Label20
		' 
		Label20.AutoSize = True
		Label20.Location = New Point(7, 12)
		Label20.Name = "Label20"
		Label20.Size = New Size(147, 13)
		Label20.TabIndex = 44
		Label20.Text = "Previous Owners/Occupants:"
		' 
		' dgOldMaintenance
		' 
		dgOldMaintenance.AllowUserToAddRows = False
		dgOldMaintenance.AllowUserToDeleteRows = False
		dgOldMaintenance.AllowUserToResizeRows = False
		DataGridViewCellStyle27.BackColor = Color.FromArgb(CByte(235), CByte(255), CByte(237))
		dgOldMaintenance.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle27
		dgOldMaintenance.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
		dgOldMaintenance.BackgroundColor = Color.White
		dgOldMaintenance.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
		dgOldMaintenance.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle28.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle28.BackColor = Color.FromArgb(CByte(202), CByte(203), CByte(211))
		DataGridViewCellStyle28.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle28.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle28.SelectionBackColor = SystemColors.Highlight
		DataGridViewCellStyle28.SelectionForeColor = SystemColors.HighlightText
		DataGridViewCellStyle28.WrapMode = DataGridViewTriState.[False]
		dgOldMaintenance.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle28
		dgOldMaintenance.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
		dgOldMaintenance.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn22, colWONum, DataGridViewTextBoxColumn24, DataGridViewTextBoxColumn25, DataGridViewTextBoxColumn26})
		dgOldMaintenance.ContextMenuStrip = cmnuProblems
		DataGridViewCellStyle29.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle29.BackColor = SystemColors.Window
		DataGridViewCellStyle29.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle29.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle29.SelectionBackColor = Color.FromArgb(CByte(226), CByte(234), CByte(253))
		DataGridViewCellStyle29.SelectionForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle29.WrapMode = DataGridViewTriState.[False]
		dgOldMaintenance.DefaultCellStyle = DataGridViewCellStyle29
		dgOldMaintenance.EnableHeadersVisualStyles = False
		dgOldMaintenance.GridColor = Color.FromArgb(CByte(217), CByte(218), CByte(224))
		dgOldMaintenance.Location = New Point(10, 28)
		dgOldMaintenance.MultiSelect = False
		dgOldMaintenance.Name = "dgOldMaintenance"
		dgOldMaintenance.RowHeadersVisible = False
		dgOldMaintenance.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
		dgOldMaintenance.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		dgOldMaintenance.Size = New Size(578, 191)
		dgOldMaintenance.TabIndex = 43
		' 
		' DataGridViewTextBoxColumn22
		' 
		DataGridViewTextBoxColumn22.HeaderText = "Date"
		DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
		DataGridViewTextBoxColumn22.ReadOnly = True
		DataGridViewTextBoxColumn22.Width = 54
		' 
		' colWONum
		' 
		colWONum.HeaderText = "Work Order #"
		colWONum.Name = "colWONum"
		colWONum.Width = 98
		' 
		' DataGridViewTextBoxColumn24
		' 
		DataGridViewTextBoxColumn24.HeaderText = "Maintenance Problem"
		DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
		DataGridViewTextBoxColumn24.ReadOnly = True
		DataGridViewTextBoxColumn24.Width = 133
		' 
		' DataGridViewTextBoxColumn25
		' 
		DataGridViewTextBoxColumn25.HeaderText = "Status"
		DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
		DataGridViewTextBoxColumn25.ReadOnly = True
		DataGridViewTextBoxColumn25.Width = 62
		' 
		' DataGridViewTextBoxColumn26
		' 
		DataGridViewTextBoxColumn26.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
		DataGridViewTextBoxColumn26.HeaderText = "Notes"
		DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
		' 
		' cmnuProblems
		' 
		cmnuProblems.Items.AddRange(New ToolStripItem() {ViewToolStripMenuItem1, TransferToNewOwnerToolStripMenuItem1})
		cmnuProblems.Name = "cmnuProblems"
		cmnuProblems.Size = New Size(197, 48)
		' 
		' ViewToolStripMenuItem1
		' 
		ViewToolStripMenuItem1.Font = New Font("Segoe UI", 9F, FontStyle.Bold)
		ViewToolStripMenuItem1.Name = "ViewToolStripMenuItem1"
		ViewToolStripMenuItem1.Size = New Size(196, 22)
		ViewToolStripMenuItem1.Text = "View"
		' 
		' TransferToNewOwnerToolStripMenuItem1
		' 
		TransferToNewOwnerToolStripMenuItem1.Name = "TransferToNewOwnerToolStripMenuItem1"
		TransferToNewOwnerToolStripMenuItem1.Size = New Size(196, 22)
		TransferToNewOwnerToolStripMenuItem1.Text = "Transfer to New Owner"
		' 
		' pnlContacts
		' 
		pnlContacts.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
		pnlContacts.Controls.Add(Label4)
		pnlContacts.Controls.Add(Label7)
		pnlContacts.Controls.Add(Label6)
		pnlContacts.Controls.Add(Label5)
		pnlContacts.Controls.Add(dgNewContacts)
		pnlContacts.Controls.Add(dgOldContacts)
		pnlContacts.Location = New Point(64, 41)
		pnlContacts.Name = "pnlContacts"
		pnlContacts.Size = New Size(602, 417)
		pnlContacts.TabIndex = 1
		' 
		' Label4
		' 
		Label4.AutoSize = True
		Label4.Location = New Point(7, 12)
		Label4.Name = "Label4"
		Label4.Size = New Size(143, 13)
		Label4.TabIndex = 6
		Label4.Text = "Previous Owners/Occupants"
		' 
		' Label7
		' 
		Label7.AutoSize = True
		Label7.Location = New Point(328, 268)
		Label7.Name = "Label7"
		Label7.Size = New Size(174, 13)
		Label7.TabIndex = 9
		Label7.Text = "Right-click above for more options."
		' 
		' Label6
		' 
		Label6.Location = New Point(7, 268)
		Label6.Name = "Label6"
		Label6.Size = New Size(264, 36)
		Label6.TabIndex = 8
		Label6.Text = "Drag and drop previous owners/occupants to new owners/occupants window as appropriate."
		' 
		' Label5
		' 
		Label5.AutoSize = True
		Label5.Location = New Point(328, 12)
		Label5.Name = "Label5"
		Label5.Size = New Size(123, 13)
		Label5.TabIndex = 7
		Label5.Text = "New Owners/Occupants"
		' 
		' dgNewContacts
		' 
		dgNewContacts.AllowDrop = True
		dgNewContacts.AllowUserToAddRows = False
		dgNewContacts.AllowUserToDeleteRows = False
		dgNewContacts.AllowUserToResizeRows = False
		dgNewContacts.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
		dgNewContacts.BackgroundColor = Color.White
		dgNewContacts.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
		dgNewContacts.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle30.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle30.BackColor = Color.FromArgb(CByte(202), CByte(203), CByte(211))
		DataGridViewCellStyle30.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle30.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle30.SelectionBackColor = SystemColors.Highlight
		DataGridViewCellStyle30.SelectionForeColor = SystemColors.HighlightText
		DataGridViewCellStyle30.WrapMode = DataGridViewTriState.[False]
		dgNewContacts.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle30
		dgNewContacts.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
		dgNewContacts.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn1, DataGridViewTextBoxColumn2, DataGridViewTextBoxColumn3, DataGridViewTextBoxColumn4, DataGridViewTextBoxColumn5})
		dgNewContacts.ContextMenuStrip = cmnuOwnersOccupants
		DataGridViewCellStyle31.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle31.BackColor = SystemColors.Window
		DataGridViewCellStyle31.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle31.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle31.SelectionBackColor = Color.FromArgb(CByte(226), CByte(234), CByte(253))
		DataGridViewCellStyle31.SelectionForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle31.WrapMode = DataGridViewTriState.[False]
		dgNewContacts.DefaultCellStyle = DataGridViewCellStyle31
		dgNewContacts.EnableHeadersVisualStyles = False
		dgNewContacts.GridColor = Color.FromArgb(CByte(217), CByte(218), CByte(224))
		dgNewContacts.Location = New Point(330, 28)
		dgNewContacts.MultiSelect = False
		dgNewContacts.Name = "dgNewContacts"
		dgNewContacts.ReadOnly = True
		dgNewContacts.RowHeadersVisible = False
		dgNewContacts.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
		dgNewContacts.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		dgNewContacts.Size = New Size(262, 237)
		dgNewContacts.TabIndex = 5
		' 
		' DataGridViewTextBoxColumn1
		' 
		DataGridViewTextBoxColumn1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle32.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle32.WrapMode = DataGridViewTriState.[False]
		DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle32
		DataGridViewTextBoxColumn1.HeaderText = "Display Name"
		DataGridViewTextBoxColumn1.MinimumWidth = 100
		DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
		DataGridViewTextBoxColumn1.ReadOnly = True
		DataGridViewTextBoxColumn1.SortMode = DataGridViewColumnSortMode.NotSortable
		' 
		' DataGridViewTextBoxColumn2
		' 
		DataGridViewTextBoxColumn2.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle33.Alignment = DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle33.Font = New Font("Wingdings", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(2))
		DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle33
		DataGridViewTextBoxColumn2.HeaderText = "Own"
		DataGridViewTextBoxColumn2.MinimumWidth = 35
		DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
		DataGridViewTextBoxColumn2.ReadOnly = True
		DataGridViewTextBoxColumn2.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn2.Width = 35
		' 
		' DataGridViewTextBoxColumn3
		' 
		DataGridViewTextBoxColumn3.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle34.Alignment = DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle34.Font = New Font("Wingdings", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(2))
		DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle34
		DataGridViewTextBoxColumn3.HeaderText = "Prim"
		DataGridViewTextBoxColumn3.MinimumWidth = 35
		DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
		DataGridViewTextBoxColumn3.ReadOnly = True
		DataGridViewTextBoxColumn3.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn3.Width = 35
		' 
		' DataGridViewTextBoxColumn4
		' 
		DataGridViewTextBoxColumn4.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle35.Alignment = DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle35.Font = New Font("Wingdings", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(2))
		DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle35
		DataGridViewTextBoxColumn4.HeaderText = "Occ"
		DataGridViewTextBoxColumn4.MinimumWidth = 35
		DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
		DataGridViewTextBoxColumn4.ReadOnly = True
		DataGridViewTextBoxColumn4.SortMode = DataGridViewColumnSortMode.NotSortable
		DataGridViewTextBoxColumn4.Width = 35
		' 
		' DataGridViewTextBoxColumn5
		' 
		DataGridViewTextBoxColumn5.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
		DataGridViewTextBoxColumn5.HeaderText = ""
		DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
		DataGridViewTextBoxColumn5.ReadOnly = True
		DataGridViewTextBoxColumn5.SortMode = DataGridViewColumnSortMode.NotSortable
		' 
		' cmnuOwnersOccupants
		' 
		cmnuOwnersOccupants.Font = New Font("Segoe UI", 9F)
		cmnuOwnersOccupants.Items.AddRange(New ToolStripItem() {AddNewToolStripMenuItem, EditToolStripMenuItem, RemoveToolStripMenuItem})
		cmnuOwnersOccupants.Name = "ContextMenuStrip1"
		cmnuOwnersOccupants.Size = New Size(124, 70)
		' 
		' AddNewToolStripMenuItem
		' 
		AddNewToolStripMenuItem.Name = "AddNewToolStripMenuItem"
		AddNewToolStripMenuItem.Size = New Size(123, 22)
		AddNewToolStripMenuItem.Text = "Add New"
		' 
		' EditToolStripMenuItem
		' 
		EditToolStripMenuItem.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
		EditToolStripMenuItem.Name = "EditToolStripMenuItem"
		EditToolStripMenuItem.Size = New Size(123, 22)
		EditToolStripMenuItem.Text = "Edit"
		' 
		' RemoveToolStripMenuItem
		' 
		RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
		RemoveToolStripMenuItem.Size = New Size(123, 22)
		RemoveToolStripMenuItem.Text = "Remove"
		' 
		' dgOldContacts
		' 
		dgOldContacts.AllowUserToAddRows = False
		dgOldContacts.AllowUserToDeleteRows = False
		dgOldContacts.AllowUserToResizeRows = False
		DataGridViewCellStyle36.BackColor = Color.FromArgb(CByte(235), CByte(255), CByte(237))
		dgOldContacts.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle36
		dgOldContacts.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
		dgOldContacts.BackgroundColor = Color.White
		dgOldContacts.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
		dgOldContacts.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle37.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle37.BackColor = Color.FromArgb(CByte(202), CByte(203), CByte(211))
		DataGridViewCellStyle37.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle37.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle37.SelectionBackColor = SystemColors.Highlight
		DataGridViewCellStyle37.SelectionForeColor = SystemColors.HighlightText
		DataGridViewCellStyle37.WrapMode = DataGridViewTriState.[False]
		dgOldContacts.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle37
		dgOldContacts.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
		dgOldContacts.Columns.AddRange(New DataGridViewColumn() {Column1, Column3, Column5, Column2, Column4})
		DataGridViewCellStyle38.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle38.BackColor = SystemColors.Window
		DataGridViewCellStyle38.Font = New Font("Tahoma", 8.25F)
		DataGridViewCellStyle38.ForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle38.SelectionBackColor = Color.FromArgb(CByte(226), CByte(234), CByte(253))
		DataGridViewCellStyle38.SelectionForeColor = Color.FromArgb(CByte(32), CByte(31), CByte(53))
		DataGridViewCellStyle38.WrapMode = DataGridViewTriState.[False]
		dgOldContacts.DefaultCellStyle = DataGridViewCellStyle38
		dgOldContacts.EnableHeadersVisualStyles = False
		dgOldContacts.GridColor = Color.FromArgb(CByte(217), CByte(218), CByte(224))
		dgOldContacts.Location = New Point(9, 28)
		dgOldContacts.MultiSelect = False
		dgOldContacts.Name = "dgOldContacts"
		dgOldContacts.ReadOnly = True
		dgOldContacts.RowHeadersVisible = False
		dgOldContacts.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
		dgOldContacts.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		dgOldContacts.Size = New Size(262, 237)
		dgOldContacts.TabIndex = 4
		' 
		' Column1
		' 
		Column1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle39.Alignment = DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle39.WrapMode = DataGridViewTriState.[False]
		Column1.DefaultCellStyle = DataGridViewCellStyle39
		Column1.HeaderText = "Display Name"
		Column1.MinimumWidth = 100
		Column1.Name = "Column1"
		Column1.ReadOnly = True
		Column1.SortMode = DataGridViewColumnSortMode.NotSortable
		' 
		' Column3
		' 
		Column3.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle40.Alignment = DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle40.Font = New Font("Wingdings", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(2))
		Column3.DefaultCellStyle = DataGridViewCellStyle40
		Column3.HeaderText = "Own"
		Column3.MinimumWidth = 35
		Column3.Name = "Column3"
		Column3.ReadOnly = True
		Column3.SortMode = DataGridViewColumnSortMode.NotSortable
		Column3.Width = 35
		' 
		' Column5
		' 
		Column5.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle41.Alignment = DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle41.Font = New Font("Wingdings", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(2))
		Column5.DefaultCellStyle = DataGridViewCellStyle41
		Column5.HeaderText = "Prim"
		Column5.MinimumWidth = 35
		Column5.Name = "Column5"
		Column5.ReadOnly = True
		Column5.SortMode = DataGridViewColumnSortMode.NotSortable
		Column5.Width = 35
		' 
		' Column2
		' 
		Column2.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
		DataGridViewCellStyle42.Alignment = DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle42.Font = New Font("Wingdings", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(2))
		Column2.DefaultCellStyle = DataGridViewCellStyle42
		Column2.HeaderText = "Occ"
		Column2.MinimumWidth = 35
		Column2.Name = "Column2"
		Column2.ReadOnly = True
		Column2.SortMode = DataGridViewColumnSortMode.NotSortable
		Column2.Width = 35
		' 
		' Column4
		' 
		Column4.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
		Column4.HeaderText = ""
		Column4.Name = "Column4"
		Column4.ReadOnly = True
		Column4.SortMode = DataGridViewColumnSortMode.NotSortable
		' 
		' Panel1
		' 
		Panel1.BackColor = Color.Transparent
		Panel1.Controls.Add(txtSecurityCode)
		Panel1.Controls.Add(Label22)
		Panel1.Controls.Add(txtOfficialDeedNames)
		Panel1.Controls.Add(Label23)
		Panel1.Controls.Add(txtNewAccountNumber)
		Panel1.Controls.Add(Label2)
		Panel1.Controls.Add(Label3)
		Panel1.Controls.Add(dpDateOfEscrow)
		Panel1.Dock = DockStyle.Top
		Panel1.Location = New Point(0, 0)
		Panel1.Name = "Panel1"
		Panel1.Size = New Size(792, 53)
		Panel1.TabIndex = 71
		' 
		' txtSecurityCode
		' 
		txtSecurityCode.AcceptsReturn = False
		txtSecurityCode.AutoCompleteCustomSource = Nothing
		txtSecurityCode.AutoCompleteMode = AutoCompleteMode.None
		txtSecurityCode.AutoCompleteSource = AutoCompleteSource.None
		txtSecurityCode.Location = New Point(614, 23)
		txtSecurityCode.mTextAlign = HorizontalAlignment.Left
		txtSecurityCode.Name = "txtSecurityCode"
		txtSecurityCode.PasswordChar = ""
		txtSecurityCode.ShortCutsEnabled = False
		txtSecurityCode.Size = New Size(73, 20)
		txtSecurityCode.TabIndex = 4
		txtSecurityCode.TextAlign = HorizontalAlignment.Left
		' 
		' Label22
		' 
		Label22.AutoSize = True
		Label22.Location = New Point(611, 7)
		Label22.Name = "Label22"
		Label22.Size = New Size(102, 13)
		Label22.TabIndex = 19
		Label22.Text = "New Security Code:"
		' 
		' txtOfficialDeedNames
		' 
		txtOfficialDeedNames.AcceptsReturn = False
		txtOfficialDeedNames.AutoCompleteCustomSource = Nothing
		txtOfficialDeedNames.AutoCompleteMode = AutoCompleteMode.None
		txtOfficialDeedNames.AutoCompleteSource = AutoCompleteSource.None
		txtOfficialDeedNames.Location = New Point(237, 23)
		txtOfficialDeedNames.mTextAlign = HorizontalAlignment.Left
		txtOfficialDeedNames.Name = "txtOfficialDeedNames"
		txtOfficialDeedNames.PasswordChar = ""
		txtOfficialDeedNames.ShortCutsEnabled = False
		txtOfficialDeedNames.Size = New Size(369, 20)
		txtOfficialDeedNames.TabIndex = 3
		txtOfficialDeedNames.TextAlign = HorizontalAlignment.Left
		' 
		' Label23
		' 
		Label23.AutoSize = True
		Label23.Location = New Point(234, 7)
		Label23.Name = "Label23"
		Label23.Size = New Size(154, 13)
		Label23.TabIndex = 17
		Label23.Text = "Official Name(s) on New Deed:"
		' 
		' txtNewAccountNumber
		' 
		txtNewAccountNumber.AcceptsReturn = False
		txtNewAccountNumber.AutoCompleteCustomSource = Nothing
		txtNewAccountNumber.AutoCompleteMode = AutoCompleteMode.None
		txtNewAccountNumber.AutoCompleteSource = AutoCompleteSource.None
		txtNewAccountNumber.Location = New Point(131, 23)
		txtNewAccountNumber.mTextAlign = HorizontalAlignment.Left
		txtNewAccountNumber.Name = "txtNewAccountNumber"
		txtNewAccountNumber.PasswordChar = ""
		txtNewAccountNumber.ShortCutsEnabled = False
		txtNewAccountNumber.Size = New Size(98, 20)
		txtNewAccountNumber.TabIndex = 2
		txtNewAccountNumber.TextAlign = HorizontalAlignment.Left
		' 
		' Label2
		' 
		Label2.AutoSize = True
		Label2.Location = New Point(8, 7)
		Label2.Name = "Label2"
		Label2.Size = New Size(84, 13)
		Label2.TabIndex = 0
		Label2.Text = "Date of Escrow:"
		' 
		' Label3
		' 
		Label3.AutoSize = True
		Label3.Location = New Point(128, 7)
		Label3.Name = "Label3"
		Label3.Size = New Size(85, 13)
		Label3.TabIndex = 2
		Label3.Text = "New Account #:"
		' 
		' dpDateOfEscrow
		' 
		dpDateOfEscrow.BorderStyle = BorderStyle.FixedSingle
		dpDateOfEscrow.Checked = False
		dpDateOfEscrow.CustomFormat = "d"
		dpDateOfEscrow.DisplayWhenDisabled = False
		dpDateOfEscrow.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
		dpDateOfEscrow.Format = Nothing
		dpDateOfEscrow.Location = New Point(11, 23)
		dpDateOfEscrow.Name = "dpDateOfEscrow"
		dpDateOfEscrow.OverrideParentEnabledCheck = False
		dpDateOfEscrow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		dpDateOfEscrow.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		dpDateOfEscrow.Properties.NullText = " "
		dpDateOfEscrow.ShowCheckBox = False
		dpDateOfEscrow.Size = New Size(98, 20)
		dpDateOfEscrow.TabIndex = 1
		dpDateOfEscrow.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
		' 
		' btnBack
		' 
		btnBack.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
		btnBack.ContentAlignment = ContentAlignment.MiddleLeft
		btnBack.Enabled = False
		btnBack.FlatStyle = FlatStyle.Flat
		btnBack.ImageAlign = ContentAlignment.MiddleLeft
		btnBack.ImageKey = ""
		btnBack.ImageOptions.ImageIndex = 10
		btnBack.ImageOptions.ImageList = ImageList1
		btnBack.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		btnBack.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		btnBack.Location = New Point(281, 6)
		btnBack.Name = "btnBack"
		btnBack.Size = New Size(74, 27)
		btnBack.TabIndex = 69
		btnBack.Text = " Back"
		btnBack.TextAlign = ContentAlignment.MiddleLeft
		btnBack.TextAlignment = ContentAlignment.MiddleLeft
		btnBack.TextImageRelation = TextImageRelation.ImageBeforeText
		btnBack.UseVisualStyleBackColor = False
		' 
		' ImageList1
		' 
		ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), ImageListStreamer)
		ImageList1.TransparentColor = Color.Black
		ImageList1.Images.SetKeyName(0, "Save.bmp")
		ImageList1.Images.SetKeyName(1, "delete.bmp")
		ImageList1.Images.SetKeyName(2, "Search.bmp")
		ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
		ImageList1.Images.SetKeyName(4, "gear_32.bmp")
		ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
		ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
		ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
		ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
		ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
		ImageList1.Images.SetKeyName(10, "LeftArrowHS.png")
		' 
		' btnNext
		' 
		btnNext.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
		btnNext.ContentAlignment = ContentAlignment.MiddleLeft
		btnNext.FlatStyle = FlatStyle.Flat
		btnNext.ImageAlign = ContentAlignment.MiddleLeft
		btnNext.ImageKey = ""
		btnNext.ImageOptions.ImageIndex = 3
		btnNext.ImageOptions.ImageList = ImageList1
		btnNext.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
		btnNext.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		btnNext.Location = New Point(361, 6)
		btnNext.Name = "btnNext"
		btnNext.Size = New Size(74, 27)
		btnNext.TabIndex = 68
		btnNext.Text = "  Next"
		btnNext.TextAlign = ContentAlignment.MiddleLeft
		btnNext.TextAlignment = ContentAlignment.MiddleLeft
		btnNext.TextImageRelation = TextImageRelation.TextBeforeImage
		btnNext.UseVisualStyleBackColor = False
		' 
		' btnFinish
		' 
		btnFinish.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
		btnFinish.ContentAlignment = ContentAlignment.MiddleLeft
		btnFinish.Enabled = False
		btnFinish.FlatStyle = FlatStyle.Flat
		btnFinish.ImageAlign = ContentAlignment.MiddleLeft
		btnFinish.ImageKey = ""
		btnFinish.ImageOptions.ImageIndex = 6
		btnFinish.ImageOptions.ImageList = ImageList1
		btnFinish.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
		btnFinish.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		btnFinish.Location = New Point(441, 6)
		btnFinish.Name = "btnFinish"
		btnFinish.Size = New Size(74, 27)
		btnFinish.TabIndex = 67
		btnFinish.Text = " Finish"
		btnFinish.TextAlign = ContentAlignment.MiddleLeft
		btnFinish.TextAlignment = ContentAlignment.MiddleLeft
		btnFinish.TextImageRelation = TextImageRelation.TextBeforeImage
		btnFinish.UseVisualStyleBackColor = False
		' 
		' btnCancel
		' 
		btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
		btnCancel.ContentAlignment = ContentAlignment.MiddleLeft
		btnCancel.FlatStyle = FlatStyle.Flat
		btnCancel.ImageAlign = ContentAlignment.MiddleLeft
		btnCancel.ImageKey = ""
		btnCancel.ImageOptions.ImageIndex = 1
		btnCancel.ImageOptions.ImageList = ImageList1
		btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		btnCancel.Location = New Point(521, 6)
		btnCancel.Name = "btnCancel"
		btnCancel.Size = New Size(74, 27)
		btnCancel.TabIndex = 66
		btnCancel.Text = " Cancel"
		btnCancel.TextAlign = ContentAlignment.MiddleLeft
		btnCancel.TextAlignment = ContentAlignment.MiddleLeft
		btnCancel.TextImageRelation = TextImageRelation.ImageBeforeText
		btnCancel.UseVisualStyleBackColor = False
		' 
		' Panel2
		' 
		Panel2.BorderStyle = BorderStyle.FixedSingle
		Panel2.Controls.Add(llReview)
		Panel2.Controls.Add(Label1)
		Panel2.Controls.Add(llOwnersOccupants)
		Panel2.Controls.Add(llMaintenance)
		Panel2.Controls.Add(llAccounting)
		Panel2.Controls.Add(llCompliance)
		Panel2.Dock = DockStyle.Left
		Panel2.Location = New Point(0, 53)
		Panel2.Name = "Panel2"
		Panel2.Size = New Size(190, 495)
		Panel2.TabIndex = 2
		' 
		' Panel3
		' 
		Panel3.BackColor = Color.Transparent
		Panel3.Controls.Add(btnView)
		Panel3.Controls.Add(btnCancel)
		Panel3.Controls.Add(btnBack)
		Panel3.Controls.Add(btnFinish)
		Panel3.Controls.Add(btnNext)
		Panel3.Dock = DockStyle.Bottom
		Panel3.Location = New Point(190, 509)
		Panel3.Name = "Panel3"
		Panel3.Size = New Size(602, 39)
		Panel3.TabIndex = 72
		' 
		' btnView
		' 
		btnView.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
		btnView.ContentAlignment = ContentAlignment.MiddleLeft
		btnView.Enabled = False
		btnView.FlatStyle = FlatStyle.Flat
		btnView.ImageAlign = ContentAlignment.MiddleLeft
		btnView.ImageKey = ""
		btnView.ImageOptions.ImageIndex = 2
		btnView.ImageOptions.ImageList = ImageList1
		btnView.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		btnView.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		btnView.Location = New Point(6, 6)
		btnView.Name = "btnView"
		btnView.Size = New Size(186, 27)
		btnView.TabIndex = 70
		btnView.Text = " View Pending Transactions"
		btnView.TextAlign = ContentAlignment.MiddleLeft
		btnView.TextAlignment = ContentAlignment.MiddleLeft
		btnView.TextImageRelation = TextImageRelation.ImageBeforeText
		btnView.UseVisualStyleBackColor = False
		btnView.Visible = False
		' 
		' BarManager1
		' 
		BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Bar3})
		BarManager1.DockControls.Add(barDockControlTop)
		BarManager1.DockControls.Add(barDockControlBottom)
		BarManager1.DockControls.Add(barDockControlLeft)
		BarManager1.DockControls.Add(barDockControlRight)
		BarManager1.Form = Me
		BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {sbMain, pbMain})
		BarManager1.MaxItemId = 2
		BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {RepositoryItemProgressBar1})
		BarManager1.StatusBar = Bar3
		' 
		' Bar3
		' 
		Bar3.BarName = "Status bar"
		Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
		Bar3.DockCol = 0
		Bar3.DockRow = 0
		Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
		Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(sbMain), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, pbMain, "", False, True, True, 202)})
		Bar3.OptionsBar.AllowQuickCustomization = False
		Bar3.OptionsBar.DrawDragBorder = False
		Bar3.OptionsBar.UseWholeRow = True
		Bar3.Text = "Status bar"
		' 
		' sbMain
		' 
		sbMain.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
		sbMain.Id = 0
		sbMain.Name = "sbMain"
		' 
		' pbMain
		' 
		pbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
		pbMain.Caption = "BarEditItem1"
		pbMain.Edit = RepositoryItemProgressBar1
		pbMain.Id = 1
		pbMain.Name = "pbMain"
		pbMain.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		' 
		' RepositoryItemProgressBar1
		' 
		RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
		' 
		' barDockControlTop
		' 
		barDockControlTop.CausesValidation = False
		barDockControlTop.Dock = DockStyle.Top
		barDockControlTop.Location = New Point(0, 0)
		barDockControlTop.Manager = BarManager1
		barDockControlTop.Size = New Size(792, 0)
		' 
		' barDockControlBottom
		' 
		barDockControlBottom.CausesValidation = False
		barDockControlBottom.Dock = DockStyle.Bottom
		barDockControlBottom.Location = New Point(0, 548)
		barDockControlBottom.Manager = BarManager1
		barDockControlBottom.Size = New Size(792, 25)
		' 
		' barDockControlLeft
		' 
		barDockControlLeft.CausesValidation = False
		barDockControlLeft.Dock = DockStyle.Left
		barDockControlLeft.Location = New Point(0, 0)
		barDockControlLeft.Manager = BarManager1
		barDockControlLeft.Size = New Size(0, 548)
		' 
		' barDockControlRight
		' 
		barDockControlRight.CausesValidation = False
		barDockControlRight.Dock = DockStyle.Right
		barDockControlRight.Location = New Point(792, 0)
		barDockControlRight.Manager = BarManager1
		barDockControlRight.Size = New Size(0, 548)
		' 
		' frmChangeOwnerWizard
		' 
		AcceptButton = btnNext
		AutoScaleDimensions = New SizeF(96F, 96F)
		AutoScaleMode = AutoScaleMode.Dpi
		ClientSize = New Size(792, 573)
		Controls.Add(pnlBack)
		Controls.Add(Panel3)
		Controls.Add(Panel2)
		Controls.Add(Panel1)
		Controls.Add(barDockControlLeft)
		Controls.Add(barDockControlRight)
		Controls.Add(barDockControlBottom)
		Controls.Add(barDockControlTop)
		FormBorderStyle = FormBorderStyle.FixedDialog
		Icon = CType(resources.GetObject("$this.Icon"), Icon)
		MaximizeBox = False
		MinimizeBox = False
		Name = "frmChangeOwnerWizard"
		SizeGripStyle = SizeGripStyle.Hide
		StartPosition = FormStartPosition.CenterScreen
		Text = "Change of Ownership Wizard"
		pnlBack.ResumeLayout(False)
		pnlAccounting.ResumeLayout(False)
		pnlAccounting.PerformLayout()
		CType(dgOldTransactions, System.ComponentModel.ISupportInitialize).EndInit()
		cmnuOldAccounting.ResumeLayout(False)
		CType(chkLoadAllHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(chkLoadAllHistory, System.ComponentModel.ISupportInitialize).EndInit()
		CType(chkIsRental.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(chkIsRental, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dtpCouponEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dtpCouponEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dtpCouponEnd, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dtpCouponStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dtpCouponStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dtpCouponStart, System.ComponentModel.ISupportInitialize).EndInit()
		CType(chkQueueCoupons.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(chkQueueCoupons, System.ComponentModel.ISupportInitialize).EndInit()
		CType(chkDeactivateACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(chkDeactivateACH, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dgNewTransactions, System.ComponentModel.ISupportInitialize).EndInit()
		cmnuNewAccounting.ResumeLayout(False)
		CType(cboTransactionAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(cboTransactionAccounts, System.ComponentModel.ISupportInitialize).EndInit()
		pnlReview.ResumeLayout(False)
		pnlReview.PerformLayout()
		CType(PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		pnlCompliance.ResumeLayout(False)
		pnlCompliance.PerformLayout()
		CType(dgNewViolations, System.ComponentModel.ISupportInitialize).EndInit()
		cmnuNewViolations.ResumeLayout(False)
		CType(dgOldViolations, System.ComponentModel.ISupportInitialize).EndInit()
		cmnuViolations.ResumeLayout(False)
		pnlMaintenance.ResumeLayout(False)
		pnlMaintenance.PerformLayout()
		CType(dgNewMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
		cmnuNewProblems.ResumeLayout(False)
		CType(dgOldMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
		cmnuProblems.ResumeLayout(False)
		pnlContacts.ResumeLayout(False)
		pnlContacts.PerformLayout()
		CType(dgNewContacts, System.ComponentModel.ISupportInitialize).EndInit()
		cmnuOwnersOccupants.ResumeLayout(False)
		CType(dgOldContacts, System.ComponentModel.ISupportInitialize).EndInit()
		Panel1.ResumeLayout(False)
		Panel1.PerformLayout()
		CType(txtSecurityCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(txtOfficialDeedNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(txtNewAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dpDateOfEscrow.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dpDateOfEscrow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(dpDateOfEscrow, System.ComponentModel.ISupportInitialize).EndInit()
		CType(btnBack, System.ComponentModel.ISupportInitialize).EndInit()
		CType(btnNext, System.ComponentModel.ISupportInitialize).EndInit()
		CType(btnFinish, System.ComponentModel.ISupportInitialize).EndInit()
		CType(btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
		Panel2.ResumeLayout(False)
		Panel2.PerformLayout()
		Panel3.ResumeLayout(False)
		CType(btnView, System.ComponentModel.ISupportInitialize).EndInit()
		CType(BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
		ResumeLayout(False)
		PerformLayout()
	End Sub

End Class
