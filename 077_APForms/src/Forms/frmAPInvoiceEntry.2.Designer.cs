namespace APForms.Forms
{

	public partial class frmAPInvoiceEntry : DevExpress.XtraEditors.XtraForm
	{
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			var waitForm1 = new DevExpress.XtraSplashScreen.SplashScreenManager((System.Windows.Forms.Form)this, (global::System.Type)null, true, true);
			var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAPInvoiceEntry));
			lcInfo = new DevExpress.XtraLayout.LayoutControl();
			lciComments = new DevExpress.XtraLayout.LayoutControl();
			ucActionsGridView = new Caliber.Desktop.Controls.DX.ActionsGridView();
			btnAddComment = new DevExpress.XtraEditors.SimpleButton();
			Root = new DevExpress.XtraLayout.LayoutControlGroup();
			lciActions = new DevExpress.XtraLayout.LayoutControlItem();
			lciAddCommentButton = new DevExpress.XtraLayout.LayoutControlItem();
			lblComments = new DevExpress.XtraLayout.SimpleLabelItem();
			esi_CommentsHeader = new DevExpress.XtraLayout.EmptySpaceItem();
			ucInvoiceWorkflowContainer = new APForms.UserControls.ucInvoiceWorkflowContainer();
			lcNotesAndDocs = new DevExpress.XtraLayout.LayoutControl();
			ucDocuments = new Caliber.Desktop.Controls.DX.Documents();
			ucNotes = new Caliber.Desktop.Controls.DX.Notes();
			lcgNotesAndDocs = new DevExpress.XtraLayout.LayoutControlGroup();
			lci_ucNotes = new DevExpress.XtraLayout.LayoutControlItem();
			splitter_NotesAndDocs = new DevExpress.XtraLayout.SplitterItem();
			lci_ucDocs = new DevExpress.XtraLayout.LayoutControlItem();
			ucLineItems = new APForms.UserControls.ucInvoiceLineItems();
			ucInfo = new APForms.UserControls.ucInvoiceInfo();
			bbiSaveNewNext = new DevExpress.XtraEditors.SimpleButton();
			bbiNext = new DevExpress.XtraEditors.SimpleButton();
			bbiSave = new DevExpress.XtraEditors.SimpleButton();
			bbiClose = new DevExpress.XtraEditors.SimpleButton();
			lcgMain = new DevExpress.XtraLayout.LayoutControlGroup();
			lcgTabs = new DevExpress.XtraLayout.TabbedControlGroup();
			lcgInfo = new DevExpress.XtraLayout.LayoutControlGroup();
			lci_ucInfo = new DevExpress.XtraLayout.LayoutControlItem();
			lci_ucLineItems = new DevExpress.XtraLayout.LayoutControlItem();
			lcgWorkflowContainer = new DevExpress.XtraLayout.LayoutControlGroup();
			lci_ucWorkflow = new DevExpress.XtraLayout.LayoutControlItem();
			lcgCommentsMemorize = new DevExpress.XtraLayout.LayoutControlGroup();
			lci_Comments = new DevExpress.XtraLayout.LayoutControlItem();
			lcgNotesDocs = new DevExpress.XtraLayout.LayoutControlGroup();
			lci_NotesAndDocs = new DevExpress.XtraLayout.LayoutControlItem();
			lci_SaveNewButton = new DevExpress.XtraLayout.LayoutControlItem();
			lci_closeButton = new DevExpress.XtraLayout.LayoutControlItem();
			lci_SaveButton = new DevExpress.XtraLayout.LayoutControlItem();
			lci_NextButton = new DevExpress.XtraLayout.LayoutControlItem();
			emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
			barMain = new DevExpress.XtraBars.BarManager(components);
			barDockControlTop = new DevExpress.XtraBars.BarDockControl();
			barDockControlBottom = new DevExpress.XtraBars.BarDockControl();
			barDockControlLeft = new DevExpress.XtraBars.BarDockControl();
			barDockControlRight = new DevExpress.XtraBars.BarDockControl();
			barButtonItem2 = new DevExpress.XtraBars.BarButtonItem();
			barButtonItem3 = new DevExpress.XtraBars.BarButtonItem();
			barBtnInvoiceOptions = new DevExpress.XtraBars.BarButtonItem();
			barBtnInvoiceLog = new DevExpress.XtraBars.BarButtonItem();
			barBtnMakeAPayment = new DevExpress.XtraBars.BarButtonItem();
			barBtnPaymentViewer = new DevExpress.XtraBars.BarButtonItem();
			btnTest = new DevExpress.XtraBars.BarButtonItem();
			rcMain = new APForms.Controls.MyRibbonControl();
			rbtnInvoiceLog = new DevExpress.XtraBars.BarButtonItem();
			rbtnMakeAPayment = new DevExpress.XtraBars.BarButtonItem();
			rbtnPaymentViewer = new DevExpress.XtraBars.BarButtonItem();
			rbtnInvoiceOptions = new DevExpress.XtraBars.BarButtonItem();
			barheaderStatus = new DevExpress.XtraBars.BarHeaderItem();
			barlblStatus = new DevExpress.XtraBars.BarStaticItem();
			rBtnSendEmailToVendor = new DevExpress.XtraBars.BarButtonItem();
			barTxtStatus = new DevExpress.XtraBars.BarEditItem();
			txtLabel = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
			rbtnImageViewer = new DevExpress.XtraBars.BarButtonItem();
			barBtnRejectionInfo = new DevExpress.XtraBars.BarButtonItem();
			barBtnBoardApprovalCount = new DevExpress.XtraBars.BarButtonItem();
			rbtnVoidInvoice = new DevExpress.XtraBars.BarButtonItem();
			barMenuApprovalOverrides = new DevExpress.XtraBars.BarSubItem();
			barBtnAPApprovalCountOverride = new DevExpress.XtraBars.BarButtonItem();
			barBtnManagerApprovalCountOverride = new DevExpress.XtraBars.BarButtonItem();
			bbiMemorizeInvoice = new DevExpress.XtraBars.BarButtonItem();
			rbtnNewInvoice = new DevExpress.XtraBars.BarButtonItem();
			ribbonPageMain = new DevExpress.XtraBars.Ribbon.RibbonPage();
			ribbonPageGroup6 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			rpgInfo = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			rpgStatusLabel = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			ribbonPageGroup2 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			ribbonPageGroup4 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			ribbonPageGroup3 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			ribbonPageGroup5 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			ribbonPageGroup1 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
			bgLoadPayeeTypes = new System.ComponentModel.BackgroundWorker();
			bgLoadAccounts = new System.ComponentModel.BackgroundWorker();
			bgLoadCostCenters = new System.ComponentModel.BackgroundWorker();
			bgLoadPaymentTerms = new System.ComponentModel.BackgroundWorker();
			bgLoadClients = new System.ComponentModel.BackgroundWorker();
			bgLoadPayees = new System.ComponentModel.BackgroundWorker();
			bgLoadPaymentTypeInfo = new System.ComponentModel.BackgroundWorker();
			bgLoadNotes = new System.ComponentModel.BackgroundWorker();
			bgLoadDocuments = new System.ComponentModel.BackgroundWorker();
			bgLoadActions = new System.ComponentModel.BackgroundWorker();
			((System.ComponentModel.ISupportInitialize)(lcInfo)).BeginInit();
			lcInfo.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(lciComments)).BeginInit();
			lciComments.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(Root)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lciActions)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lciAddCommentButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lblComments)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(esi_CommentsHeader)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lcNotesAndDocs)).BeginInit();
			lcNotesAndDocs.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(lcgNotesAndDocs)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_ucNotes)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(splitter_NotesAndDocs)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_ucDocs)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lcgMain)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lcgTabs)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lcgInfo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_ucInfo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_ucLineItems)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lcgWorkflowContainer)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_ucWorkflow)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lcgCommentsMemorize)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_Comments)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lcgNotesDocs)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_NotesAndDocs)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_SaveNewButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_closeButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_SaveButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(lci_NextButton)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(emptySpaceItem1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(barMain)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(rcMain)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(txtLabel)).BeginInit();
			this.SuspendLayout();
			waitForm1.ClosingDelay = 500;
			// 
			// lcInfo
			// 
			this.lcInfo.AllowCustomization = false;
			this.lcInfo.Controls.Add(this.lciComments);
			this.lcInfo.Controls.Add(this.ucInvoiceWorkflowContainer);
			this.lcInfo.Controls.Add(this.lcNotesAndDocs);
			this.lcInfo.Controls.Add(this.ucLineItems);
			this.lcInfo.Controls.Add(this.ucInfo);
			this.lcInfo.Controls.Add(this.bbiSaveNewNext);
			this.lcInfo.Controls.Add(this.bbiNext);
			this.lcInfo.Controls.Add(this.bbiSave);
			this.lcInfo.Controls.Add(this.bbiClose);
			this.lcInfo.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lcInfo.Location = new System.Drawing.Point(0, 98);
			this.lcInfo.Name = "lcInfo";
			this.lcInfo.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(426, 176, 650, 400);
			this.lcInfo.OptionsFocus.AllowFocusTabbedGroups = false;
			this.lcInfo.OptionsFocus.EnableAutoTabOrder = false;
			this.lcInfo.OptionsView.UseDefaultDragAndDropRendering = false;
			this.lcInfo.Root = this.lcgMain;
			this.lcInfo.Size = new System.Drawing.Size(1288, 662);
			this.lcInfo.TabIndex = 0;
			this.lcInfo.Text = "layoutControl1";
			// 
			// lciComments
			// 
			this.lciComments.AllowCustomization = false;
			this.lciComments.Controls.Add(this.ucActionsGridView);
			this.lciComments.Controls.Add(this.btnAddComment);
			this.lciComments.Location = new System.Drawing.Point(_progressBarEditInvoiceMax, 39);
			this.lciComments.Name = "lciComments";
			this.lciComments.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(647, 235, 650, 400);
			this.lciComments.Root = this.Root;
			this.lciComments.Size = new System.Drawing.Size(1260, 581);
			this.lciComments.TabIndex = 1;
			this.lciComments.Text = "layoutControl1";
			// 
			// ucActionsGridView
			// 
			this.ucActionsGridView.AllowShowHideReversals = false;
			this.ucActionsGridView.FilterString = null;
			this.ucActionsGridView.HideReversals = true;
			this.ucActionsGridView.Location = new System.Drawing.Point(0, 26);
			this.ucActionsGridView.Name = "ucActionsGridView";
			this.ucActionsGridView.Size = new System.Drawing.Size(1260, 555);
			this.ucActionsGridView.TabIndex = 4;
			// 
			// btnAddComment
			// 
			this.btnAddComment.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
			this.btnAddComment.ImageOptions.ImageUri.Uri = "Add;Size16x16";
			this.btnAddComment.Location = new System.Drawing.Point(1052, 2);
			this.btnAddComment.Name = "btnAddComment";
			this.btnAddComment.Size = new System.Drawing.Size(206, 22);
			this.btnAddComment.StyleController = this.lciComments;
			this.btnAddComment.TabIndex = 5;
			this.btnAddComment.Text = "Add Comment";
			this.btnAddComment.Click += new System.EventHandler(this.btnAddComment_Click);
			// 
			// Root
			// 
			this.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
			this.Root.GroupBordersVisible = false;
			this.Root.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
			this.lciActions,
			this.lciAddCommentButton,
			this.lblComments,
			this.esi_CommentsHeader});
			this.Root.Name = "Root";
			this.Root.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			this.Root.Size = new System.Drawing.Size(1260, 581);
			this.Root.TextVisible = false;
			// 
			// lciActions
			// 
			this.lciActions.Control = this.ucActionsGridView;
			this.lciActions.Location = new System.Drawing.Point(0, 26);
			this.lciActions.Name = "lciActions";
			this.lciActions.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
			this.lciActions.Size = new System.Drawing.Size(1260, 555);
			this.lciActions.TextSize = new System.Drawing.Size(0, 0);
			this.lciActions.TextVisible = false;
			// 
			// lciAddCommentButton
			// 
			this.lciAddCommentButton.Control = this.btnAddComment;
			this.lciAddCommentButton.Location = new System.Drawing.Point(1050, 0);
			this.lciAddCommentButton.Name = "lciAddCommentButton";
			this.lciAddCommentButton.Size = new System.Drawing.Size(210, 26);
			this.lciAddCommentButton.TextSize = new System.Drawing.Size(0, 0);
			this.lciAddCommentButton.TextVisible = false;
			// 
			// lblComments
			// 
			this.lblComments.AllowHotTrack = false;
			this.lblComments.AppearanceItemCaption.Font = new System.Drawing.Font("Tahoma", 11F);
			this.lblComments.AppearanceItemCaption.Options.UseFont = true;
			this.lblComments.Location = new System.Drawing.Point(0, 0);
			this.lblComments.Name = "lblComments";
			this.lblComments.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 2);
			this.lblComments.Size = new System.Drawing.Size(97, 26);
			this.lblComments.Text = "Comments:";
			this.lblComments.TextSize = new System.Drawing.Size(76, 18);
			// 
			// esi_CommentsHeader
			// 
			this.esi_CommentsHeader.AllowHotTrack = false;
			this.esi_CommentsHeader.Location = new System.Drawing.Point(97, 0);
			this.esi_CommentsHeader.Name = "esi_CommentsHeader";
			this.esi_CommentsHeader.Padding = new DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 2);
			this.esi_CommentsHeader.Size = new System.Drawing.Size(953, 26);
			this.esi_CommentsHeader.TextSize = new System.Drawing.Size(0, 0);
			// 
			// ucInvoiceWorkflowContainer
			// 
			this.ucInvoiceWorkflowContainer.EnterAsTabKey = false;
			this.ucInvoiceWorkflowContainer.Location = new System.Drawing.Point(909, 64);
			this.ucInvoiceWorkflowContainer.Name = "ucInvoiceWorkflowContainer";
			this.ucInvoiceWorkflowContainer.Size = new System.Drawing.Size(356, 360);
			this.ucInvoiceWorkflowContainer.TabIndex = 2;
			this.ucInvoiceWorkflowContainer.StageChanged += new System.EventHandler(this.ucInvoiceWorkflowContainer_StageChanged);
			// 
			// lcNotesAndDocs
			// 
			this.lcNotesAndDocs.AllowCustomization = false;
			this.lcNotesAndDocs.AutoScroll = false;
			this.lcNotesAndDocs.Controls.Add(this.ucDocuments);
			this.lcNotesAndDocs.Controls.Add(this.ucNotes);
			this.lcNotesAndDocs.Location = new System.Drawing.Point(_progressBarEditInvoiceMax, 39);
			this.lcNotesAndDocs.Name = "lcNotesAndDocs";
			this.lcNotesAndDocs.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new System.Drawing.Rectangle(1149, 274, 650, 400);
			this.lcNotesAndDocs.Root = this.lcgNotesAndDocs;
			this.lcNotesAndDocs.Size = new System.Drawing.Size(1260, 581);
			this.lcNotesAndDocs.TabIndex = 1;
			this.lcNotesAndDocs.Text = "layoutControl1";
			// 
			// ucDocuments
			// 
			this.ucDocuments.AllowDrop = true;
			this.ucDocuments.Location = new System.Drawing.Point(0, 291);
			this.ucDocuments.Name = "ucDocuments";
			this.ucDocuments.Size = new System.Drawing.Size(1260, 290);
			this.ucDocuments.TabIndex = 13;
            // 
            // ucNotes
            // 
            this.ucNotes.IsRental = false;
            this.ucNotes.Location = new System.Drawing.Point(0, 0);
            this.ucNotes.Margin = new System.Windows.Forms.Padding(0);
            this.ucNotes.Name = "ucNotes";
            this.ucNotes.Size = new System.Drawing.Size(1260, 286);
            this.ucNotes.TabIndex = _progressBarEditInvoiceMax;
            this.ucNotes.DocumentsAdded += new System.EventHandler<Caliber.Desktop.Controls.Classes.DocumentsAddedEventArgs>(this.ucNotes_DocumentsAdded);
            // 
            // lcgNotesAndDocs
            // 
            this.lcgNotesAndDocs.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgNotesAndDocs.GroupBordersVisible = false;
            this.lcgNotesAndDocs.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_ucNotes,
            this.splitter_NotesAndDocs,
            this.lci_ucDocs});
            this.lcgNotesAndDocs.Name = "Root";
            this.lcgNotesAndDocs.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgNotesAndDocs.Size = new System.Drawing.Size(1260, 581);
            this.lcgNotesAndDocs.TextVisible = false;
            // 
            // lci_ucNotes
            // 
            this.lci_ucNotes.Control = this.ucNotes;
            this.lci_ucNotes.Location = new System.Drawing.Point(0, 0);
            this.lci_ucNotes.Name = "lci_ucNotes";
            this.lci_ucNotes.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lci_ucNotes.Size = new System.Drawing.Size(1260, 286);
            this.lci_ucNotes.TextSize = new System.Drawing.Size(0, 0);
            this.lci_ucNotes.TextVisible = false;
            // 
            // splitter_NotesAndDocs
            // 
            this.splitter_NotesAndDocs.AllowHotTrack = true;
            this.splitter_NotesAndDocs.Location = new System.Drawing.Point(0, 286);
            this.splitter_NotesAndDocs.Name = "splitter_NotesAndDocs";
            this.splitter_NotesAndDocs.Size = new System.Drawing.Size(1260, 5);
            // 
            // lci_ucDocs
            // 
            this.lci_ucDocs.Control = this.ucDocuments;
            this.lci_ucDocs.Location = new System.Drawing.Point(0, 291);
            this.lci_ucDocs.Name = "lci_ucDocs";
            this.lci_ucDocs.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lci_ucDocs.Size = new System.Drawing.Size(1260, 290);
            this.lci_ucDocs.TextSize = new System.Drawing.Size(0, 0);
            this.lci_ucDocs.TextVisible = false;
            // 
            // ucLineItems
            // 
            this.ucLineItems.ClientID = 0;
            this.ucLineItems.EnterAsTabKey = false;
            this.ucLineItems.LoadAllGLAccounts = false;
            this.ucLineItems.Loading = true;
            this.ucLineItems.Location = new System.Drawing.Point(14, 433);
            this.ucLineItems.MinimumSize = new System.Drawing.Size(0, 180);
            this.ucLineItems.Name = "ucLineItems";
            this.ucLineItems.ReadOnly = false;
            this.ucLineItems.SelectedVendorID = 0;
            this.ucLineItems.Size = new System.Drawing.Size(1256, 185);
            this.ucLineItems.SomethingChanged = false;
            this.ucLineItems.TabIndex = 1;
            this.ucLineItems.TabStop = false;
            this.ucLineItems.UserID = 0;
            this.ucLineItems.TabRaisedEvent += new System.EventHandler(this.ucLineItems_TabRaisedEvent);
            this.ucLineItems.LineItemAdded += new System.EventHandler(this.ucLineItems_LineItemAdded);
            // 
            // ucInfo
            // 
            this.ucInfo.APInvoiceDetails = null;
            this.ucInfo.ClientControlsDefaultSetting = true;
            this.ucInfo.HideClientCodes = false;
            this.ucInfo.HideVendorCodes = false;
            this.ucInfo.Location = new System.Drawing.Point(14, 41);
            this.ucInfo.MinimumSize = new System.Drawing.Size(798, 350);
            this.ucInfo.Name = "ucInfo";
            this.ucInfo.ReadOnly = false;
            this.ucInfo.RejectedByType = APStatic.Enums.APEnums.RejectedBy.SoftwareSystem;
            this.ucInfo.RejectionReason = "";
            this.ucInfo.Size = new System.Drawing.Size(886, 388);
            this.ucInfo.TabIndex = 0;
            this.ucInfo.UserID = 0;
            this.ucInfo.VendorControlsDefaultSetting = true;
            // 
            // bbiSaveNewNext
            // 
            this.bbiSaveNewNext.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("bbiSaveNewNext.ImageOptions.Image")));
            this.bbiSaveNewNext.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.bbiSaveNewNext.Location = new System.Drawing.Point(890, 638);
            this.bbiSaveNewNext.Name = "bbiSaveNewNext";
            this.bbiSaveNewNext.Size = new System.Drawing.Size(100, 22);
            this.bbiSaveNewNext.StyleController = this.lcInfo;
            this.bbiSaveNewNext.TabIndex = 4;
            this.bbiSaveNewNext.Text = "Save && &New";
            this.bbiSaveNewNext.Click += new System.EventHandler(this.bbiSaveNewNext_Click);
            // 
            // bbiNext
            // 
            this.bbiNext.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("bbiNext.ImageOptions.Image")));
            this.bbiNext.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.bbiNext.Location = new System.Drawing.Point(994, 638);
            this.bbiNext.Name = "bbiNext";
            this.bbiNext.Size = new System.Drawing.Size(95, 22);
            this.bbiNext.StyleController = this.lcInfo;
            this.bbiNext.TabIndex = 5;
            this.bbiNext.Text = "Ne&xt";
            this.bbiNext.Visible = false;
            this.bbiNext.Click += new System.EventHandler(this.bbiNext_Click);
            // 
            // bbiSave
            // 
            this.bbiSave.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("bbiSave.ImageOptions.Image")));
            this.bbiSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.bbiSave.Location = new System.Drawing.Point(1093, 638);
            this.bbiSave.Name = "bbiSave";
            this.bbiSave.Size = new System.Drawing.Size(98, 22);
            this.bbiSave.StyleController = this.lcInfo;
            this.bbiSave.TabIndex = 6;
            this.bbiSave.Text = "&Save";
            this.bbiSave.Click += new System.EventHandler(this.bbiSave_Click);
            // 
            // bbiClose
            // 
            this.bbiClose.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("bbiClose.ImageOptions.Image")));
            this.bbiClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.bbiClose.Location = new System.Drawing.Point(1195, 638);
            this.bbiClose.Name = "bbiClose";
            this.bbiClose.Size = new System.Drawing.Size(91, 22);
            this.bbiClose.StyleController = this.lcInfo;
            this.bbiClose.TabIndex = 7;
            this.bbiClose.Text = "Close";
            this.bbiClose.Click += new System.EventHandler(this.bbiClose_Click);
            // 
            // lcgMain
            // 
            this.lcgMain.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.lcgMain.GroupBordersVisible = false;
            this.lcgMain.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lcgTabs,
            this.lci_SaveNewButton,
            this.lci_closeButton,
            this.lci_SaveButton,
            this.lci_NextButton,
            this.emptySpaceItem1});
            this.lcgMain.Name = "Root";
            this.lcgMain.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgMain.Size = new System.Drawing.Size(1288, 662);
            this.lcgMain.TextVisible = false;
            // 
            // lcgTabs
            // 
            this.lcgTabs.AppearanceTabPage.Header.Font = new System.Drawing.Font("Tahoma", 11F);
            this.lcgTabs.AppearanceTabPage.Header.Options.UseFont = true;
            this.lcgTabs.AppearanceTabPage.HeaderActive.Font = new System.Drawing.Font("Tahoma", 11F);
            this.lcgTabs.AppearanceTabPage.HeaderActive.Options.UseFont = true;
            this.lcgTabs.AppearanceTabPage.HeaderHotTracked.Font = new System.Drawing.Font("Tahoma", 11F);
            this.lcgTabs.AppearanceTabPage.HeaderHotTracked.Options.UseFont = true;
            this.lcgTabs.Location = new System.Drawing.Point(0, 0);
            this.lcgTabs.Name = "lcgTabs";
            this.lcgTabs.SelectedTabPage = this.lcgInfo;
            this.lcgTabs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True;
            this.lcgTabs.Size = new System.Drawing.Size(1288, 636);
            this.lcgTabs.Spacing = new DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2);
            this.lcgTabs.TabPages.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lcgInfo,
            this.lcgCommentsMemorize,
            this.lcgNotesDocs});
            this.lcgTabs.SelectedPageChanging += new DevExpress.XtraLayout.LayoutTabPageChangingEventHandler(this.lcgTabs_SelectedPageChanging);
            // 
            // lcgInfo
            // 
            this.lcgInfo.CustomizationFormText = "Invoice Info (F2)";
            this.lcgInfo.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_ucInfo,
            this.lci_ucLineItems,
            this.lcgWorkflowContainer});
            this.lcgInfo.Location = new System.Drawing.Point(0, 0);
            this.lcgInfo.Name = "lcgInfo";
            this.lcgInfo.Size = new System.Drawing.Size(1260, 581);
            this.lcgInfo.Text = " Invoice Info (F2) ";
            // 
            // lci_ucInfo
            // 
            this.lci_ucInfo.Control = this.ucInfo;
            this.lci_ucInfo.Location = new System.Drawing.Point(0, 0);
            this.lci_ucInfo.MaxSize = new System.Drawing.Size(0, 392);
            this.lci_ucInfo.MinSize = new System.Drawing.Size(890, 392);
            this.lci_ucInfo.Name = "lci_ucInfo";
            this.lci_ucInfo.Size = new System.Drawing.Size(890, 392);
            this.lci_ucInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_ucInfo.TextSize = new System.Drawing.Size(0, 0);
            this.lci_ucInfo.TextVisible = false;
            // 
            // lci_ucLineItems
            // 
            this.lci_ucLineItems.Control = this.ucLineItems;
            this.lci_ucLineItems.Location = new System.Drawing.Point(0, 392);
            this.lci_ucLineItems.Name = "lci_ucLineItems";
            this.lci_ucLineItems.Size = new System.Drawing.Size(1260, 189);
            this.lci_ucLineItems.TextSize = new System.Drawing.Size(0, 0);
            this.lci_ucLineItems.TextVisible = false;
            // 
            // lcgWorkflowContainer
            // 
            this.lcgWorkflowContainer.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_ucWorkflow});
            this.lcgWorkflowContainer.Location = new System.Drawing.Point(890, 0);
            this.lcgWorkflowContainer.Name = "lcgWorkflowContainer";
            this.lcgWorkflowContainer.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgWorkflowContainer.Size = new System.Drawing.Size(370, 392);
            this.lcgWorkflowContainer.Spacing = new DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4);
            this.lcgWorkflowContainer.Text = "Workflow";
            // 
            // lci_ucWorkflow
            // 
            this.lci_ucWorkflow.Control = this.ucInvoiceWorkflowContainer;
            this.lci_ucWorkflow.Location = new System.Drawing.Point(0, 0);
            this.lci_ucWorkflow.MaxSize = new System.Drawing.Size(360, 364);
            this.lci_ucWorkflow.MinSize = new System.Drawing.Size(360, 364);
            this.lci_ucWorkflow.Name = "lci_ucWorkflow";
            this.lci_ucWorkflow.Size = new System.Drawing.Size(360, 364);
            this.lci_ucWorkflow.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_ucWorkflow.TextSize = new System.Drawing.Size(0, 0);
            this.lci_ucWorkflow.TextVisible = false;
            // 
            // lcgCommentsMemorize
            // 
            this.lcgCommentsMemorize.CustomizationFormText = "\\Comments/Memorize (F3)";
            this.lcgCommentsMemorize.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_Comments});
            this.lcgCommentsMemorize.Location = new System.Drawing.Point(0, 0);
            this.lcgCommentsMemorize.Name = "lcgCommentsMemorize";
            this.lcgCommentsMemorize.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgCommentsMemorize.Size = new System.Drawing.Size(1260, 581);
            this.lcgCommentsMemorize.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgCommentsMemorize.Text = " Comments (F3)";
            // 
            // lci_Comments
            // 
            this.lci_Comments.Control = this.lciComments;
            this.lci_Comments.Location = new System.Drawing.Point(0, 0);
            this.lci_Comments.Name = "lci_Comments";
            this.lci_Comments.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lci_Comments.Size = new System.Drawing.Size(1260, 581);
            this.lci_Comments.TextSize = new System.Drawing.Size(0, 0);
            this.lci_Comments.TextVisible = false;
            // 
            // lcgNotesDocs
            // 
            this.lcgNotesDocs.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.lci_NotesAndDocs});
            this.lcgNotesDocs.Location = new System.Drawing.Point(0, 0);
            this.lcgNotesDocs.Name = "lcgNotesDocs";
            this.lcgNotesDocs.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgNotesDocs.Size = new System.Drawing.Size(1260, 581);
            this.lcgNotesDocs.Spacing = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lcgNotesDocs.Text = " Notes && Documents (F4) ";
            // 
            // lci_NotesAndDocs
            // 
            this.lci_NotesAndDocs.Control = this.lcNotesAndDocs;
            this.lci_NotesAndDocs.Location = new System.Drawing.Point(0, 0);
            this.lci_NotesAndDocs.Name = "lci_NotesAndDocs";
            this.lci_NotesAndDocs.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
            this.lci_NotesAndDocs.Size = new System.Drawing.Size(1260, 581);
            this.lci_NotesAndDocs.TextSize = new System.Drawing.Size(0, 0);
            this.lci_NotesAndDocs.TextVisible = false;
            // 
            // lci_SaveNewButton
            // 
            this.lci_SaveNewButton.Control = this.bbiSaveNewNext;
            this.lci_SaveNewButton.Location = new System.Drawing.Point(888, 636);
            this.lci_SaveNewButton.MinSize = new System.Drawing.Size(80, 26);
            this.lci_SaveNewButton.Name = "lci_SaveNewButton";
            this.lci_SaveNewButton.Size = new System.Drawing.Size(104, 26);
            this.lci_SaveNewButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_SaveNewButton.TextSize = new System.Drawing.Size(0, 0);
            this.lci_SaveNewButton.TextVisible = false;
            // 
            // lci_closeButton
            // 
            this.lci_closeButton.Control = this.bbiClose;
            this.lci_closeButton.Location = new System.Drawing.Point(1193, 636);
            this.lci_closeButton.MinSize = new System.Drawing.Size(80, 26);
            this.lci_closeButton.Name = "lci_closeButton";
            this.lci_closeButton.Size = new System.Drawing.Size(95, 26);
            this.lci_closeButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_closeButton.TextSize = new System.Drawing.Size(0, 0);
            this.lci_closeButton.TextVisible = false;
            // 
            // lci_SaveButton
            // 
            this.lci_SaveButton.Control = this.bbiSave;
            this.lci_SaveButton.Location = new System.Drawing.Point(1091, 636);
            this.lci_SaveButton.MinSize = new System.Drawing.Size(80, 26);
            this.lci_SaveButton.Name = "lci_SaveButton";
            this.lci_SaveButton.Size = new System.Drawing.Size(102, 26);
            this.lci_SaveButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_SaveButton.TextSize = new System.Drawing.Size(0, 0);
            this.lci_SaveButton.TextVisible = false;
            // 
            // lci_NextButton
            // 
            this.lci_NextButton.Control = this.bbiNext;
            this.lci_NextButton.Location = new System.Drawing.Point(992, 636);
            this.lci_NextButton.MinSize = new System.Drawing.Size(80, 26);
            this.lci_NextButton.Name = "lci_NextButton";
            this.lci_NextButton.Size = new System.Drawing.Size(99, 26);
            this.lci_NextButton.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom;
            this.lci_NextButton.TextSize = new System.Drawing.Size(0, 0);
            this.lci_NextButton.TextVisible = false;
            this.lci_NextButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            // 
            // emptySpaceItem1
            // 
            this.emptySpaceItem1.AllowHotTrack = false;
            this.emptySpaceItem1.Location = new System.Drawing.Point(0, 636);
            this.emptySpaceItem1.Name = "emptySpaceItem1";
            this.emptySpaceItem1.Size = new System.Drawing.Size(888, 26);
            this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
            // 
            // barMain
            // 
            this.barMain.DockControls.Add(this.barDockControlTop);
            this.barMain.DockControls.Add(this.barDockControlBottom);
            this.barMain.DockControls.Add(this.barDockControlLeft);
            this.barMain.DockControls.Add(this.barDockControlRight);
            this.barMain.Form = this;
            this.barMain.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.barButtonItem2,
            this.barButtonItem3,
            this.barBtnInvoiceOptions,
            this.barBtnInvoiceLog,
            this.barBtnMakeAPayment,
            this.barBtnPaymentViewer,
            this.btnTest});
            this.barMain.MaxItemId = 14;
            // 
            // barDockControlTop
            // 
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.barDockControlTop.Location = new System.Drawing.Point(0, 0);
            this.barDockControlTop.Manager = this.barMain;
            this.barDockControlTop.Size = new System.Drawing.Size(1288, 0);
            // 
            // barDockControlBottom
            // 
            this.barDockControlBottom.CausesValidation = false;
            this.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.barDockControlBottom.Location = new System.Drawing.Point(0, 760);
            this.barDockControlBottom.Manager = this.barMain;
            this.barDockControlBottom.Size = new System.Drawing.Size(1288, 0);
            // 
            // barDockControlLeft
            // 
            this.barDockControlLeft.CausesValidation = false;
            this.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.barDockControlLeft.Location = new System.Drawing.Point(0, 0);
            this.barDockControlLeft.Manager = this.barMain;
            this.barDockControlLeft.Size = new System.Drawing.Size(0, 760);
            // 
            // barDockControlRight
            // 
            this.barDockControlRight.CausesValidation = false;
            this.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right;
            this.barDockControlRight.Location = new System.Drawing.Point(1288, 0);
            this.barDockControlRight.Manager = this.barMain;
            this.barDockControlRight.Size = new System.Drawing.Size(0, 760);
            // 
            // barButtonItem2
            // 
            this.barButtonItem2.Caption = "barButtonItem2";
            this.barButtonItem2.Id = 2;
            this.barButtonItem2.Name = "barButtonItem2";
            // 
            // barButtonItem3
            // 
            this.barButtonItem3.Caption = "barButtonItem3";
            this.barButtonItem3.Id = 3;
            this.barButtonItem3.Name = "barButtonItem3";
            // 
            // barBtnInvoiceOptions
            // 
            this.barBtnInvoiceOptions.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
            this.barBtnInvoiceOptions.Caption = "Options";
            this.barBtnInvoiceOptions.Id = 5;
            this.barBtnInvoiceOptions.ImageOptions.ImageUri.Uri = "Customization;Size16x16";
            this.barBtnInvoiceOptions.Name = "barBtnInvoiceOptions";
            this.barBtnInvoiceOptions.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph;
            this.barBtnInvoiceOptions.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnInvoiceOptions_ItemClick);
            // 
            // barBtnInvoiceLog
            // 
            this.barBtnInvoiceLog.Caption = "Invoice Log";
            this.barBtnInvoiceLog.Id = 6;
            this.barBtnInvoiceLog.ImageOptions.ImageUri.Uri = "Open;Size16x16";
            this.barBtnInvoiceLog.Name = "barBtnInvoiceLog";
            this.barBtnInvoiceLog.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph;
            this.barBtnInvoiceLog.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnInvoiceLog_ItemClick);
            // 
            // barBtnMakeAPayment
            // 
            this.barBtnMakeAPayment.Caption = "Make A Payment";
            this.barBtnMakeAPayment.Id = 7;
            this.barBtnMakeAPayment.Name = "barBtnMakeAPayment";
            this.barBtnMakeAPayment.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnMakeAPayment_ItemClick);
            // 
            // barBtnPaymentViewer
            // 
            this.barBtnPaymentViewer.Caption = "Payment Viewer";
            this.barBtnPaymentViewer.Id = 8;
            this.barBtnPaymentViewer.Name = "barBtnPaymentViewer";
            // 
            // btnTest
            // 
            this.btnTest.Caption = "Test Payment";
            this.btnTest.Id = 9;
            this.btnTest.Name = "btnTest";
            // 
            // rcMain
            // 
            this.rcMain.ApplicationButtonAnimationLength = 0;
            this.rcMain.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.False;
            this.rcMain.ExpandCollapseItem.Id = 0;
            this.rcMain.GalleryAnimationLength = 0;
            this.rcMain.GroupAnimationLength = 0;
            this.rcMain.ItemAnimationLength = 0;
            this.rcMain.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.rcMain.ExpandCollapseItem,
            this.rbtnInvoiceLog,
            this.rbtnMakeAPayment,
            this.rbtnPaymentViewer,
            this.rbtnInvoiceOptions,
            this.barheaderStatus,
            this.barlblStatus,
            this.rBtnSendEmailToVendor,
            this.barTxtStatus,
            this.rbtnImageViewer,
            this.barBtnRejectionInfo,
            this.barBtnBoardApprovalCount,
            this.rbtnVoidInvoice,
            this.barMenuApprovalOverrides,
            this.barBtnAPApprovalCountOverride,
            this.barBtnManagerApprovalCountOverride,
            this.bbiMemorizeInvoice,
            this.rbtnNewInvoice});
            this.rcMain.Location = new System.Drawing.Point(0, 0);
            this.rcMain.MaxItemId = 22;
            this.rcMain.Name = "rcMain";
            this.rcMain.OptionsAnimation.PageCategoryShowAnimation = DevExpress.Utils.DefaultBoolean.False;
            this.rcMain.PageAnimationLength = 0;
            this.rcMain.Pages.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPage[] {
            this.ribbonPageMain});
            this.rcMain.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.txtLabel});
            this.rcMain.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.False;
            this.rcMain.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.False;
            this.rcMain.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.ShowOnMultiplePages;
            this.rcMain.ShowToolbarCustomizeItem = false;
            this.rcMain.Size = new System.Drawing.Size(1288, 98);
            this.rcMain.Toolbar.ShowCustomizeItem = false;
            this.rcMain.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden;
            // 
            // rbtnInvoiceLog
            // 
            this.rbtnInvoiceLog.Caption = "Invoice log";
            this.rbtnInvoiceLog.Id = 1;
            this.rbtnInvoiceLog.ImageOptions.ImageUri.Uri = "Open";
            this.rbtnInvoiceLog.Name = "rbtnInvoiceLog";
            this.rbtnInvoiceLog.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.rbtnInvoiceLog_ItemClick);
            // 
            // rbtnMakeAPayment
            // 
            this.rbtnMakeAPayment.Caption = "Make A Payment";
            this.rbtnMakeAPayment.Id = 2;
            this.rbtnMakeAPayment.ImageOptions.ImageUri.Uri = "Currency";
            this.rbtnMakeAPayment.Name = "rbtnMakeAPayment";
            this.rbtnMakeAPayment.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.rbtnMakeAPayment_ItemClick);
            // 
            // rbtnPaymentViewer
            // 
            this.rbtnPaymentViewer.Caption = "View Payments";
            this.rbtnPaymentViewer.Enabled = false;
            this.rbtnPaymentViewer.Id = 3;
            this.rbtnPaymentViewer.ImageOptions.ImageUri.Uri = "Zoom100";
            this.rbtnPaymentViewer.Name = "rbtnPaymentViewer";
            this.rbtnPaymentViewer.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.rbtnPaymentViewer_ItemClick);
            // 
            // rbtnInvoiceOptions
            // 
            this.rbtnInvoiceOptions.Caption = "Form Settings";
            this.rbtnInvoiceOptions.Id = 4;
            this.rbtnInvoiceOptions.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("rbtnInvoiceOptions.ImageOptions.Image")));
            this.rbtnInvoiceOptions.ImageOptions.LargeImage = ((System.Drawing.Image)(resources.GetObject("rbtnInvoiceOptions.ImageOptions.LargeImage")));
            this.rbtnInvoiceOptions.Name = "rbtnInvoiceOptions";
            this.rbtnInvoiceOptions.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.rbtnInvoiceOptions_ItemClick);
            // 
            // barheaderStatus
            // 
            this.barheaderStatus.Appearance.Font = new System.Drawing.Font("Tahoma", 16F);
            this.barheaderStatus.Appearance.Options.UseFont = true;
            this.barheaderStatus.Appearance.Options.UseTextOptions = true;
            this.barheaderStatus.Caption = "Status:";
            this.barheaderStatus.Id = 6;
            this.barheaderStatus.Name = "barheaderStatus";
            // 
            // barlblStatus
            // 
            this.barlblStatus.Caption = "Status:";
            this.barlblStatus.Id = 7;
            this.barlblStatus.ItemAppearance.Normal.Font = new System.Drawing.Font("Tahoma", 14F);
            this.barlblStatus.ItemAppearance.Normal.Options.UseFont = true;
            this.barlblStatus.Name = "barlblStatus";
            // 
            // rBtnSendEmailToVendor
            // 
            this.rBtnSendEmailToVendor.Caption = "Email Vendor";
            this.rBtnSendEmailToVendor.Enabled = false;
            this.rBtnSendEmailToVendor.Id = 8;
            this.rBtnSendEmailToVendor.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("rBtnSendEmailToVendor.ImageOptions.Image")));
            this.rBtnSendEmailToVendor.ImageOptions.LargeImage = ((System.Drawing.Image)(resources.GetObject("rBtnSendEmailToVendor.ImageOptions.LargeImage")));
            this.rBtnSendEmailToVendor.Name = "rBtnSendEmailToVendor";
            this.rBtnSendEmailToVendor.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.rBtnSendEmailToVendor_ItemClick);
            // 
            // barTxtStatus
            // 
            this.barTxtStatus.CanOpenEdit = false;
            this.barTxtStatus.Edit = this.txtLabel;
            this.barTxtStatus.EditHeight = 60;
            this.barTxtStatus.EditValue = "STATUS: NONE";
            this.barTxtStatus.EditWidth = 230;
            this.barTxtStatus.Id = 9;
            this.barTxtStatus.ItemAppearance.Normal.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.barTxtStatus.ItemAppearance.Normal.Options.UseFont = true;
            this.barTxtStatus.Name = "barTxtStatus";
            // 
            // txtLabel
            // 
            this.txtLabel.Appearance.Font = new System.Drawing.Font("Tahoma", 15.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtLabel.Appearance.Options.UseFont = true;
            this.txtLabel.AutoHeight = false;
            this.txtLabel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.txtLabel.Name = "txtLabel";
            // 
            // rbtnImageViewer
            // 
            this.rbtnImageViewer.Caption = "Image Viewer";
            this.rbtnImageViewer.Id = 11;
            this.rbtnImageViewer.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("rbtnImageViewer.ImageOptions.Image")));
            this.rbtnImageViewer.ImageOptions.LargeImage = ((System.Drawing.Image)(resources.GetObject("rbtnImageViewer.ImageOptions.LargeImage")));
            this.rbtnImageViewer.Name = "rbtnImageViewer";
            this.rbtnImageViewer.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.rbtnImageViewer_ItemClick);
            // 
            // barBtnRejectionInfo
            // 
            this.barBtnRejectionInfo.Caption = "Rejection Info";
            this.barBtnRejectionInfo.Id = 13;
            this.barBtnRejectionInfo.ImageOptions.AllowStubGlyph = DevExpress.Utils.DefaultBoolean.True;
            this.barBtnRejectionInfo.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("barBtnRejectionInfo.ImageOptions.Image")));
            this.barBtnRejectionInfo.Name = "barBtnRejectionInfo";
            // 
            // barBtnBoardApprovalCount
            // 
            this.barBtnBoardApprovalCount.Caption = "Board Approval Count Override";
            this.barBtnBoardApprovalCount.Id = 14;
            this.barBtnBoardApprovalCount.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("barBtnBoardApprovalCount.ImageOptions.Image")));
            this.barBtnBoardApprovalCount.Name = "barBtnBoardApprovalCount";
            this.barBtnBoardApprovalCount.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
            this.barBtnBoardApprovalCount.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            this.barBtnBoardApprovalCount.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnBoardApprovalCount_ItemClick);
            // 
            // rbtnVoidInvoice
            // 
            this.rbtnVoidInvoice.Caption = "Void Invoice";
            this.rbtnVoidInvoice.Enabled = false;
            this.rbtnVoidInvoice.Id = 15;
            this.rbtnVoidInvoice.ImageOptions.ImageUri.Uri = "Clear;Colored";
            this.rbtnVoidInvoice.Name = "rbtnVoidInvoice";
            this.rbtnVoidInvoice.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.rbtnVoidInvoice_ItemClick);
            // 
            // barMenuApprovalOverrides
            // 
            this.barMenuApprovalOverrides.Caption = "Approval Overrides";
            this.barMenuApprovalOverrides.Id = 17;
            this.barMenuApprovalOverrides.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("barMenuApprovalOverrides.ImageOptions.Image")));
            this.barMenuApprovalOverrides.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.barBtnBoardApprovalCount),
            new DevExpress.XtraBars.LinkPersistInfo(this.barBtnAPApprovalCountOverride),
            new DevExpress.XtraBars.LinkPersistInfo(this.barBtnManagerApprovalCountOverride)});
            this.barMenuApprovalOverrides.Name = "barMenuApprovalOverrides";
            this.barMenuApprovalOverrides.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large;
            this.barMenuApprovalOverrides.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            // 
            // barBtnAPApprovalCountOverride
            // 
            this.barBtnAPApprovalCountOverride.Caption = "AP Approval Count Override";
            this.barBtnAPApprovalCountOverride.Id = 18;
            this.barBtnAPApprovalCountOverride.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("barBtnAPApprovalCountOverride.ImageOptions.Image")));
            this.barBtnAPApprovalCountOverride.Name = "barBtnAPApprovalCountOverride";
            this.barBtnAPApprovalCountOverride.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            this.barBtnAPApprovalCountOverride.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnAPApprovalCountOverride_ItemClick);
            // 
            // barBtnManagerApprovalCountOverride
            // 
            this.barBtnManagerApprovalCountOverride.Caption = "Manager Approval Count Override";
            this.barBtnManagerApprovalCountOverride.Id = 19;
            this.barBtnManagerApprovalCountOverride.ImageOptions.Image = ((System.Drawing.Image)(resources.GetObject("barBtnManagerApprovalCountOverride.ImageOptions.Image")));
            this.barBtnManagerApprovalCountOverride.Name = "barBtnManagerApprovalCountOverride";
            this.barBtnManagerApprovalCountOverride.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            this.barBtnManagerApprovalCountOverride.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barBtnManagerApprovalCountOverride_ItemClick);
            // 
            // bbiMemorizeInvoice
            // 
            this.bbiMemorizeInvoice.Caption = "Memorize";
            this.bbiMemorizeInvoice.Id = 20;
            this.bbiMemorizeInvoice.ImageOptions.ImageUri.Uri = "ExportFile;Colored";
            this.bbiMemorizeInvoice.Name = "bbiMemorizeInvoice";
            this.bbiMemorizeInvoice.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.bbiMemorizeInvoice_ItemClick);
            // 
            // rbtnNewInvoice
            // 
            this.rbtnNewInvoice.Caption = "New Invoice";
            this.rbtnNewInvoice.Id = 21;
            this.rbtnNewInvoice.ImageOptions.ImageUri.Uri = "AddItem";
            this.rbtnNewInvoice.Name = "rbtnNewInvoice";
            this.rbtnNewInvoice.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.rbtnNewInvoice_ItemClick);
            // 
            // ribbonPageMain
            // 
            this.ribbonPageMain.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.ribbonPageGroup6,
            this.rpgInfo,
            this.rpgStatusLabel,
            this.ribbonPageGroup2,
            this.ribbonPageGroup4,
            this.ribbonPageGroup3,
            this.ribbonPageGroup5,
            this.ribbonPageGroup1});
            this.ribbonPageMain.Name = "ribbonPageMain";
            this.ribbonPageMain.Text = "Invoice";
            // 
            // ribbonPageGroup6
            // 
            this.ribbonPageGroup6.ItemLinks.Add(this.rbtnNewInvoice);
            this.ribbonPageGroup6.Name = "ribbonPageGroup6";
            this.ribbonPageGroup6.Text = "ribbonPageGroup6";
            // 
            // rpgInfo
            // 
            this.rpgInfo.ItemLinks.Add(this.rbtnInvoiceLog);
            this.rpgInfo.ItemLinks.Add(this.rBtnSendEmailToVendor);
            this.rpgInfo.ItemLinks.Add(this.barMenuApprovalOverrides);
            this.rpgInfo.Name = "rpgInfo";
            this.rpgInfo.Text = "Info";
            // 
            // rpgStatusLabel
            // 
            this.rpgStatusLabel.ItemLinks.Add(this.barTxtStatus);
            this.rpgStatusLabel.Name = "rpgStatusLabel";
            this.rpgStatusLabel.Tag = "AlignRight";
            this.rpgStatusLabel.Text = "Status";
            // 
            // ribbonPageGroup2
            // 
            this.ribbonPageGroup2.ItemLinks.Add(this.rbtnMakeAPayment);
            this.ribbonPageGroup2.ItemLinks.Add(this.rbtnPaymentViewer);
            this.ribbonPageGroup2.Name = "ribbonPageGroup2";
            this.ribbonPageGroup2.Text = "ribbonPageGroup2";
            // 
            // ribbonPageGroup4
            // 
            this.ribbonPageGroup4.ItemLinks.Add(this.rbtnVoidInvoice);
            this.ribbonPageGroup4.Name = "ribbonPageGroup4";
            this.ribbonPageGroup4.Text = "ribbonPageGroup4";
            // 
            // ribbonPageGroup3
            // 
            this.ribbonPageGroup3.ItemLinks.Add(this.rbtnImageViewer);
            this.ribbonPageGroup3.Name = "ribbonPageGroup3";
            this.ribbonPageGroup3.Text = "ribbonPageGroup3";
            // 
            // ribbonPageGroup5
            // 
            this.ribbonPageGroup5.ItemLinks.Add(this.rbtnInvoiceOptions);
            this.ribbonPageGroup5.Name = "ribbonPageGroup5";
            this.ribbonPageGroup5.Text = "ribbonPageGroup5";
            // 
            // ribbonPageGroup1
            // 
            this.ribbonPageGroup1.ItemLinks.Add(this.bbiMemorizeInvoice);
            this.ribbonPageGroup1.Name = "ribbonPageGroup1";
            this.ribbonPageGroup1.Text = "ribbonPageGroup1";
            // 
            // bgLoadAccounts
            // 
            this.bgLoadAccounts.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadAccounts_DoWork);
            this.bgLoadAccounts.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadAccounts_RunWorkerCompleted);
            // 
            // bgLoadCostCenters
            // 
            this.bgLoadCostCenters.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadCostCenters_DoWork);
            this.bgLoadCostCenters.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadCostCenters_RunWorkerCompleted);
            // 
            // bgLoadPaymentTerms
            // 
            this.bgLoadPaymentTerms.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadPaymentTerms_DoWork);
            this.bgLoadPaymentTerms.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadPaymentTerms_RunWorkerCompleted);
            // 
            // bgLoadClients
            // 
            this.bgLoadClients.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadClients_DoWork);
            this.bgLoadClients.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadClients_RunWorkerCompleted);
            // 
            // bgLoadPayees
            // 
            this.bgLoadPayees.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadPayees_DoWork);
            this.bgLoadPayees.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadPayees_RunWorkerCompleted);
            // 
            // bgLoadPaymentTypeInfo
            // 
            this.bgLoadPaymentTypeInfo.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadPaymentTypeInfo_DoWork);
            this.bgLoadPaymentTypeInfo.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadPaymentTypeInfo_RunWorkerCompleted);
            // 
            // bgLoadNotes
            // 
            this.bgLoadNotes.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadNotes_DoWork);
            this.bgLoadNotes.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadNotes_RunWorkerCompleted);
            // 
            // bgLoadDocuments
            // 
            this.bgLoadDocuments.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadDocuments_DoWork);
            this.bgLoadDocuments.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadDocuments_RunWorkerCompleted);
            // 
            // bgLoadActions
            // 
            this.bgLoadActions.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgLoadActions_DoWork);
            this.bgLoadActions.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgLoadActions_RunWorkerCompleted);
            // 
            // frmAPInvoiceEntry
            // 
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6.0F, 13.0F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange;
            this.ClientSize = new System.Drawing.Size(1288, 760);
            this.Controls.Add(this.lcInfo);
            this.Controls.Add(this.rcMain);
            this.Controls.Add(this.barDockControlLeft);
            this.Controls.Add(this.barDockControlRight);
            this.Controls.Add(this.barDockControlBottom);
            this.Controls.Add(this.barDockControlTop);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(800, 600);
            this.Name = "frmAPInvoiceEntry";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "AP Invoice Entry";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmAPInvoiceEntry_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmAPInvoiceEntry_FormClosed);
            this.Load += new System.EventHandler(this.frmAPInvoiceEntry_Load);
            this.ResizeEnd += new System.EventHandler(this.frmAPInvoiceEntry_ResizeEnd);
            this.LocationChanged += new System.EventHandler(this.frmAPInvoiceEntry_LocationChanged);
            this.DragDrop += new System.Windows.Forms.DragEventHandler(this.frmAPInvoiceEntry_DragDrop);
            this.DragEnter += new System.Windows.Forms.DragEventHandler(this.frmAPInvoiceEntry_DragEnter);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmAPInvoiceEntry_KeyDown);
            this.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.frmAPInvoiceEntry_KeyPress);
            ((System.ComponentModel.ISupportInitialize)(lcInfo)).EndInit();
            lcInfo.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(lciComments)).EndInit();
            lciComments.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(Root)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lciActions)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lciAddCommentButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lblComments)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(esi_CommentsHeader)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lcNotesAndDocs)).EndInit();
            lcNotesAndDocs.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(lcgNotesAndDocs)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_ucNotes)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(splitter_NotesAndDocs)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_ucDocs)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lcgMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lcgTabs)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lcgInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_ucInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_ucLineItems)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lcgWorkflowContainer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_ucWorkflow)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lcgCommentsMemorize)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_Comments)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lcgNotesDocs)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_NotesAndDocs)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_SaveNewButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_closeButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_SaveButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(lci_NextButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(emptySpaceItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(barMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(rcMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(txtLabel)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }

}
