namespace APForms.Forms
{
    partial class frmAPHelp
    {

        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAPHelp));
            this.layoutControl1 = new DevExpress.XtraLayout.LayoutControl();
            this.btnClose = new DevExpress.XtraEditors.SimpleButton();
            this.peScreenshot = new DevExpress.XtraEditors.PictureEdit();
            this.acMain = new DevExpress.XtraBars.Navigation.AccordionControl();
            this.acegInvoiceInfo = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceClient = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acePayee = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceVendorNotifications = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acePaymentInfo = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegLineItems = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceDisplayAllGLAccounts = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceExpenseGLAccounts = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceBudgetInfoTool = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceLineItemDetailsForm = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegWorkflowSteps = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceApprovals = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceApprovalForm = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegCommentsMemorize = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceComments = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceMemorized = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegNotesAndDocs = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegNotes = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegDocs = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegInvoiceOptions = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceInvoiceOptions = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegPayments = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceMakingAPayment = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acePaymentViewer = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.acegVoiding = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceVoidingInvoice = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.aceVoidingPayment = new DevExpress.XtraBars.Navigation.AccordionControlElement();
            this.layoutControlGroup1 = new DevExpress.XtraLayout.LayoutControlGroup();
            this.layoutControlItem1 = new DevExpress.XtraLayout.LayoutControlItem();
            this.lci_peScreenshot = new DevExpress.XtraLayout.LayoutControlItem();
            this.layoutControlItem2 = new DevExpress.XtraLayout.LayoutControlItem();
            this.emptySpaceItem1 = new DevExpress.XtraLayout.EmptySpaceItem();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).BeginInit();
            this.layoutControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.peScreenshot.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.acMain)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_peScreenshot)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).BeginInit();
            this.SuspendLayout();
            // 
            // layoutControl1
            // 
            this.layoutControl1.Controls.Add(this.btnClose);
            this.layoutControl1.Controls.Add(this.peScreenshot);
            this.layoutControl1.Controls.Add(this.acMain);
            this.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.layoutControl1.Location = new System.Drawing.Point(0, 0);
            this.layoutControl1.Name = "layoutControl1";
            this.layoutControl1.Root = this.layoutControlGroup1;
            this.layoutControl1.Size = new System.Drawing.Size(1316, 682);
            this.layoutControl1.TabIndex = 0;
            this.layoutControl1.Text = "layoutControl1";
            // 
            // btnClose
            // 
            this.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnClose.ImageOptions.ImageUri.Uri = "Close;Size16x16";
            this.btnClose.Location = new System.Drawing.Point(1005, 648);
            this.btnClose.Name = "btnClose";
            this.btnClose.Size = new System.Drawing.Size(299, 22);
            this.btnClose.StyleController = this.layoutControl1;
            this.btnClose.TabIndex = 7;
            this.btnClose.Text = "Close";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // peScreenshot
            // 
            this.peScreenshot.Location = new System.Drawing.Point(335, 28);
            this.peScreenshot.Name = "peScreenshot";
            this.peScreenshot.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto;
            this.peScreenshot.Size = new System.Drawing.Size(969, 616);
            this.peScreenshot.StyleController = this.layoutControl1;
            this.peScreenshot.TabIndex = 6;
            // 
            // acMain
            // 
            this.acMain.AllowItemSelection = true;
            this.acMain.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.acegInvoiceInfo,
            this.acegCommentsMemorize,
            this.acegNotesAndDocs,
            this.acegInvoiceOptions,
            this.acegPayments,
            this.acegVoiding});
            this.acMain.Location = new System.Drawing.Point(12, 12);
            this.acMain.Name = "acMain";
            this.acMain.Size = new System.Drawing.Size(319, 632);
            this.acMain.StyleController = this.layoutControl1;
            this.acMain.TabIndex = 4;
            this.acMain.Text = "accordionControl1";
            this.acMain.SelectedElementChanged += new DevExpress.XtraBars.Navigation.SelectedElementChangedEventHandler(this.acMain_SelectedElementChanged);
            // 
            // acegInvoiceInfo
            // 
            this.acegInvoiceInfo.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.aceClient,
            this.acePayee,
            this.aceVendorNotifications,
            this.acePaymentInfo,
            this.acegLineItems,
            this.acegWorkflowSteps});
            this.acegInvoiceInfo.Name = "acegInvoiceInfo";
            this.acegInvoiceInfo.Text = "Invoice Info";
            // 
            // aceClient
            // 
            this.aceClient.Name = "aceClient";
            this.aceClient.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceClient.Text = "Selecting a Client";
            // 
            // acePayee
            // 
            this.acePayee.Name = "acePayee";
            this.acePayee.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.acePayee.Text = "Selecting a Payee";
            // 
            // aceVendorNotifications
            // 
            this.aceVendorNotifications.Name = "aceVendorNotifications";
            this.aceVendorNotifications.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceVendorNotifications.Text = "Vendor Notifications";
            // 
            // acePaymentInfo
            // 
            this.acePaymentInfo.Name = "acePaymentInfo";
            this.acePaymentInfo.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.acePaymentInfo.Text = "Payment Information";
            // 
            // acegLineItems
            // 
            this.acegLineItems.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.aceDisplayAllGLAccounts,
            this.aceExpenseGLAccounts,
            this.aceBudgetInfoTool,
            this.aceLineItemDetailsForm});
            this.acegLineItems.Name = "acegLineItems";
            this.acegLineItems.Text = "LineItems";
            // 
            // aceDisplayAllGLAccounts
            // 
            this.aceDisplayAllGLAccounts.Name = "aceDisplayAllGLAccounts";
            this.aceDisplayAllGLAccounts.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceDisplayAllGLAccounts.Text = "DisplayAllGLAccounts";
            // 
            // aceExpenseGLAccounts
            // 
            this.aceExpenseGLAccounts.Name = "aceExpenseGLAccounts";
            this.aceExpenseGLAccounts.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceExpenseGLAccounts.Text = "Expense GL Accounts";
            // 
            // aceBudgetInfoTool
            // 
            this.aceBudgetInfoTool.Name = "aceBudgetInfoTool";
            this.aceBudgetInfoTool.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceBudgetInfoTool.Text = "Budget Info Tool";
            // 
            // aceLineItemDetailsForm
            // 
            this.aceLineItemDetailsForm.Name = "aceLineItemDetailsForm";
            this.aceLineItemDetailsForm.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceLineItemDetailsForm.Text = "Line Item Details Form";
            // 
            // acegWorkflowSteps
            // 
            this.acegWorkflowSteps.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.aceApprovals,
            this.aceApprovalForm});
            this.acegWorkflowSteps.Name = "acegWorkflowSteps";
            this.acegWorkflowSteps.Text = "Workflow Steps";
            // 
            // aceApprovals
            // 
            this.aceApprovals.Name = "aceApprovals";
            this.aceApprovals.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceApprovals.Text = "Approvals";
            // 
            // aceApprovalForm
            // 
            this.aceApprovalForm.Name = "aceApprovalForm";
            this.aceApprovalForm.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceApprovalForm.Text = "Approval Form";
            // 
            // acegCommentsMemorize
            // 
            this.acegCommentsMemorize.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.aceComments,
            this.aceMemorized});
            this.acegCommentsMemorize.Name = "acegCommentsMemorize";
            this.acegCommentsMemorize.Text = "Comments & Memorized";
            // 
            // aceComments
            // 
            this.aceComments.Name = "aceComments";
            this.aceComments.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceComments.Text = "Comments";
            // 
            // aceMemorized
            // 
            this.aceMemorized.Name = "aceMemorized";
            this.aceMemorized.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceMemorized.Text = "Memorized Invoices";
            // 
            // acegNotesAndDocs
            // 
            this.acegNotesAndDocs.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.acegNotes,
            this.acegDocs});
            this.acegNotesAndDocs.Name = "acegNotesAndDocs";
            this.acegNotesAndDocs.Text = "Notes & Documents";
            // 
            // acegNotes
            // 
            this.acegNotes.Name = "acegNotes";
            this.acegNotes.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.acegNotes.Text = "Notes";
            // 
            // acegDocs
            // 
            this.acegDocs.Name = "acegDocs";
            this.acegDocs.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.acegDocs.Text = "Documents";
            // 
            // acegInvoiceOptions
            // 
            this.acegInvoiceOptions.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.aceInvoiceOptions});
            this.acegInvoiceOptions.Name = "acegInvoiceOptions";
            this.acegInvoiceOptions.Text = "Invoice Options";
            // 
            // aceInvoiceOptions
            // 
            this.aceInvoiceOptions.Name = "aceInvoiceOptions";
            this.aceInvoiceOptions.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceInvoiceOptions.Text = "Invoice Options";
            // 
            // acegPayments
            // 
            this.acegPayments.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.aceMakingAPayment,
            this.acePaymentViewer});
            this.acegPayments.Name = "acegPayments";
            this.acegPayments.Text = "Payments";
            // 
            // aceMakingAPayment
            // 
            this.aceMakingAPayment.Name = "aceMakingAPayment";
            this.aceMakingAPayment.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceMakingAPayment.Text = "Making a Payment";
            // 
            // acePaymentViewer
            // 
            this.acePaymentViewer.Name = "acePaymentViewer";
            this.acePaymentViewer.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.acePaymentViewer.Text = "Payment Viewer";
            // 
            // acegVoiding
            // 
            this.acegVoiding.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            this.aceVoidingInvoice,
            this.aceVoidingPayment});
            this.acegVoiding.Name = "acegVoiding";
            this.acegVoiding.Text = "Voiding";
            // 
            // aceVoidingInvoice
            // 
            this.aceVoidingInvoice.Name = "aceVoidingInvoice";
            this.aceVoidingInvoice.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceVoidingInvoice.Text = "Voiding an Invoice";
            // 
            // aceVoidingPayment
            // 
            this.aceVoidingPayment.Name = "aceVoidingPayment";
            this.aceVoidingPayment.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
            this.aceVoidingPayment.Text = "Voiding a Payment";
            // 
            // layoutControlGroup1
            // 
            this.layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True;
            this.layoutControlGroup1.GroupBordersVisible = false;
            this.layoutControlGroup1.Items.AddRange(new DevExpress.XtraLayout.BaseLayoutItem[] {
            this.layoutControlItem1,
            this.lci_peScreenshot,
            this.layoutControlItem2,
            this.emptySpaceItem1});
            this.layoutControlGroup1.Name = "layoutControlGroup1";
            this.layoutControlGroup1.Size = new System.Drawing.Size(1316, 682);
            this.layoutControlGroup1.TextVisible = false;
            // 
            // layoutControlItem1
            // 
            this.layoutControlItem1.Control = this.acMain;
            this.layoutControlItem1.Location = new System.Drawing.Point(0, 0);
            this.layoutControlItem1.Name = "layoutControlItem1";
            this.layoutControlItem1.Size = new System.Drawing.Size(323, 636);
            this.layoutControlItem1.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem1.TextVisible = false;
            // 
            // lci_peScreenshot
            // 
            this.lci_peScreenshot.Control = this.peScreenshot;
            this.lci_peScreenshot.Location = new System.Drawing.Point(323, 0);
            this.lci_peScreenshot.Name = "lci_peScreenshot";
            this.lci_peScreenshot.Size = new System.Drawing.Size(973, 636);
            this.lci_peScreenshot.Text = "Screenshot Caption";
            this.lci_peScreenshot.TextLocation = DevExpress.Utils.Locations.Top;
            this.lci_peScreenshot.TextSize = new System.Drawing.Size(94, 13);
            // 
            // layoutControlItem2
            // 
            this.layoutControlItem2.Control = this.btnClose;
            this.layoutControlItem2.Location = new System.Drawing.Point(993, 636);
            this.layoutControlItem2.Name = "layoutControlItem2";
            this.layoutControlItem2.Size = new System.Drawing.Size(303, 26);
            this.layoutControlItem2.TextSize = new System.Drawing.Size(0, 0);
            this.layoutControlItem2.TextVisible = false;
            // 
            // emptySpaceItem1
            // 
            this.emptySpaceItem1.AllowHotTrack = false;
            this.emptySpaceItem1.Location = new System.Drawing.Point(0, 636);
            this.emptySpaceItem1.Name = "emptySpaceItem1";
            this.emptySpaceItem1.Size = new System.Drawing.Size(993, 26);
            this.emptySpaceItem1.TextSize = new System.Drawing.Size(0, 0);
            // 
            // frmAPHelp
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1316, 682);
            this.Controls.Add(this.layoutControl1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmAPHelp";
            this.Text = "Invoice Entry Help";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmAPHelp_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.layoutControl1)).EndInit();
            this.layoutControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.peScreenshot.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.acMain)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlGroup1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lci_peScreenshot)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.layoutControlItem2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.emptySpaceItem1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraLayout.LayoutControl layoutControl1;
        private DevExpress.XtraBars.Navigation.AccordionControl acMain;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegInvoiceInfo;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceClient;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acePayee;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceVendorNotifications;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acePaymentInfo;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegLineItems;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceDisplayAllGLAccounts;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceExpenseGLAccounts;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceBudgetInfoTool;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceLineItemDetailsForm;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegWorkflowSteps;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceApprovals;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceApprovalForm;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegCommentsMemorize;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceComments;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceMemorized;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegNotesAndDocs;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegNotes;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegDocs;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegInvoiceOptions;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceInvoiceOptions;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegPayments;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceMakingAPayment;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acePaymentViewer;
        private DevExpress.XtraBars.Navigation.AccordionControlElement acegVoiding;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceVoidingInvoice;
        private DevExpress.XtraBars.Navigation.AccordionControlElement aceVoidingPayment;
        private DevExpress.XtraLayout.LayoutControlGroup layoutControlGroup1;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem1;
        private DevExpress.XtraEditors.PictureEdit peScreenshot;
        private DevExpress.XtraLayout.LayoutControlItem lci_peScreenshot;
        private DevExpress.XtraEditors.SimpleButton btnClose;
        private DevExpress.XtraLayout.LayoutControlItem layoutControlItem2;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
    }
}
