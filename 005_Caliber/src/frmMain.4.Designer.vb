Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'ShowSpecificationToolStripMenuItem
        '
        Me.ShowSpecificationToolStripMenuItem.Text = "Show Specification"
        Me.ShowSpecificationToolStripMenuItem.Visible = True
        '
        'XSDToolStripMenuItem
        '
        Me.XSDToolStripMenuItem.AccessibleName = "XSDToolStripMenuItem"
        Me.XSDToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.XSDToolStripMenuItem.Caption = "XSD"
        Me.XSDToolStripMenuItem.Checked = False
        Me.XSDToolStripMenuItem.DropDownItems = CType(resources.GetObject("XSDToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.XSDToolStripMenuItem.Hint = Nothing
        Me.XSDToolStripMenuItem.Id = 161
        Me.XSDToolStripMenuItem.Name = "XSDToolStripMenuItem"
        Me.XSDToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.XSDToolStripMenuItem.Text = "XSD"
        Me.XSDToolStripMenuItem.Visible = True
        '
        'XMLToolStripMenuItem
        '
        Me.XMLToolStripMenuItem.AccessibleName = "XMLToolStripMenuItem"
        Me.XMLToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.XMLToolStripMenuItem.Caption = "XML Sample"
        Me.XMLToolStripMenuItem.Checked = False
        Me.XMLToolStripMenuItem.DropDownItems = CType(resources.GetObject("XMLToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.XMLToolStripMenuItem.Hint = Nothing
        Me.XMLToolStripMenuItem.Id = 162
        Me.XMLToolStripMenuItem.Name = "XMLToolStripMenuItem"
        Me.XMLToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.XMLToolStripMenuItem.Text = "XML Sample"
        Me.XMLToolStripMenuItem.Visible = True
        '
        'tsbCentralDisbursing
        '
        Me.tsbCentralDisbursing.AccessibleName = "tsbCentralDisbursing"
        Me.tsbCentralDisbursing.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbCentralDisbursing.Caption = "Central Disbursing"
        Me.tsbCentralDisbursing.Checked = False
        Me.tsbCentralDisbursing.DropDownItems = CType(resources.GetObject("tsbCentralDisbursing.DropDownItems"), System.Collections.ArrayList)
        Me.tsbCentralDisbursing.Hint = Nothing
        Me.tsbCentralDisbursing.Id = 163
        Me.tsbCentralDisbursing.Name = "tsbCentralDisbursing"
        Me.tsbCentralDisbursing.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tsbCentralDisbursing.Text = "Central Disbursing"
        Me.tsbCentralDisbursing.Visible = True
        '
        'PositivePayToolStripMenuItem
        '
        Me.PositivePayToolStripMenuItem.AccessibleName = "PositivePayToolStripMenuItem"
        Me.PositivePayToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.PositivePayToolStripMenuItem.Caption = "Positive Pay"
        Me.PositivePayToolStripMenuItem.Checked = False
        Me.PositivePayToolStripMenuItem.DropDown = Nothing
        Me.PositivePayToolStripMenuItem.DropDownItems = CType(resources.GetObject("PositivePayToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.PositivePayToolStripMenuItem.Hint = Nothing
        Me.PositivePayToolStripMenuItem.Id = 164
        Me.PositivePayToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CreatePositivePayFileToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ViewPastPositivePayOperationsToolStripMenuItem)})
        Me.PositivePayToolStripMenuItem.Name = "PositivePayToolStripMenuItem"
        Me.PositivePayToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.PositivePayToolStripMenuItem.Text = "Positive Pay"
        Me.PositivePayToolStripMenuItem.Visible = True
        '
        'CreatePositivePayFileToolStripMenuItem
        '
        Me.CreatePositivePayFileToolStripMenuItem.AccessibleName = "CreatePositivePayFileToolStripMenuItem"
        Me.CreatePositivePayFileToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.CreatePositivePayFileToolStripMenuItem.Caption = "Create Positive Pay File"
        Me.CreatePositivePayFileToolStripMenuItem.Checked = False
        Me.CreatePositivePayFileToolStripMenuItem.DropDown = Nothing
        Me.CreatePositivePayFileToolStripMenuItem.DropDownItems = CType(resources.GetObject("CreatePositivePayFileToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.CreatePositivePayFileToolStripMenuItem.Hint = Nothing
        Me.CreatePositivePayFileToolStripMenuItem.Id = 165
        Me.CreatePositivePayFileToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem3)})
        Me.CreatePositivePayFileToolStripMenuItem.Name = "CreatePositivePayFileToolStripMenuItem"
        Me.CreatePositivePayFileToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.CreatePositivePayFileToolStripMenuItem.Text = "Create Positive Pay File"
        Me.CreatePositivePayFileToolStripMenuItem.Visible = True
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Remove"
        Me.BarButtonItem3.Id = 328
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'ViewPastPositivePayOperationsToolStripMenuItem
        '
        Me.ViewPastPositivePayOperationsToolStripMenuItem.AccessibleName = "ViewPastPositivePayOperationsToolStripMenuItem"
        Me.ViewPastPositivePayOperationsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ViewPastPositivePayOperationsToolStripMenuItem.Caption = "View Past Positive Pay Operations"
        Me.ViewPastPositivePayOperationsToolStripMenuItem.Checked = False
        Me.ViewPastPositivePayOperationsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ViewPastPositivePayOperationsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ViewPastPositivePayOperationsToolStripMenuItem.Hint = Nothing
        Me.ViewPastPositivePayOperationsToolStripMenuItem.Id = 166
        Me.ViewPastPositivePayOperationsToolStripMenuItem.Name = "ViewPastPositivePayOperationsToolStripMenuItem"
        Me.ViewPastPositivePayOperationsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ViewPastPositivePayOperationsToolStripMenuItem.Text = "View Past Positive Pay Operations"
        Me.ViewPastPositivePayOperationsToolStripMenuItem.Visible = True
        '
        'mniRemitFundsToRental
        '
        Me.mniRemitFundsToRental.AccessibleName = "mniRemitFundsToRental"
        Me.mniRemitFundsToRental.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniRemitFundsToRental.Caption = "Remit Funds to Rental Owners"
        Me.mniRemitFundsToRental.Checked = False
        Me.mniRemitFundsToRental.DropDownItems = CType(resources.GetObject("mniRemitFundsToRental.DropDownItems"), System.Collections.ArrayList)
        Me.mniRemitFundsToRental.Hint = Nothing
        Me.mniRemitFundsToRental.Id = 167
        Me.mniRemitFundsToRental.Name = "mniRemitFundsToRental"
        Me.mniRemitFundsToRental.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniRemitFundsToRental.Text = "Remit Funds to Rental Owners"
        Me.mniRemitFundsToRental.Visible = True
        '
        'NewNewInvoiceEntry
        '
        Me.NewNewInvoiceEntry.Caption = "New New Invoice Entry"
        Me.NewNewInvoiceEntry.Id = 440
        Me.NewNewInvoiceEntry.Name = "NewNewInvoiceEntry"
        Me.NewNewInvoiceEntry.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbiNewAPTestViewer
        '
        Me.bbiNewAPTestViewer.Caption = "New AP Testing Viewer"
        Me.bbiNewAPTestViewer.Id = 440
        Me.bbiNewAPTestViewer.Name = "bbiNewAPTestViewer"
        Me.bbiNewAPTestViewer.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbiNewCentralDispersing
        '
        Me.bbiNewCentralDispersing.Caption = "New Central Dispersing"
        Me.bbiNewCentralDispersing.Id = 453
        Me.bbiNewCentralDispersing.Name = "bbiNewCentralDispersing"
        Me.bbiNewCentralDispersing.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'APAutomationBarButtonItem
        '
        Me.APAutomationBarButtonItem.Caption = "AP Automation"
        Me.APAutomationBarButtonItem.Id = 476
        Me.APAutomationBarButtonItem.Name = "APAutomationBarButtonItem"
        Me.APAutomationBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ARToolStripMenuItem
        '
        Me.ARToolStripMenuItem.AccessibleName = "ARToolStripMenuItem"
        Me.ARToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ARToolStripMenuItem.Caption = "AR"
        Me.ARToolStripMenuItem.Checked = False
        Me.ARToolStripMenuItem.DropDown = Nothing
        Me.ARToolStripMenuItem.DropDownItems = CType(resources.GetObject("ARToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ARToolStripMenuItem.Hint = Nothing
        Me.ARToolStripMenuItem.Id = 168
        Me.ARToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BillingEntryPreviewToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.BillingEntryToolstripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.LockboxToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCreateValidation), New DevExpress.XtraBars.LinkPersistInfo(Me.StatementsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.RunCouponsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbOutputQueuedCoupons), New DevExpress.XtraBars.LinkPersistInfo(Me.RunApplicationOfPaymentsProcessToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ViewPastLockboxReportsToolStripMenuItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.OutputOwnerLedgersToolStripMenuItem)})
        Me.ARToolStripMenuItem.Name = "ARToolStripMenuItem"
        Me.ARToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ARToolStripMenuItem.Text = "AR"
        Me.ARToolStripMenuItem.Visible = True
        '
        'BillingEntryPreviewToolStripMenuItem
        '
        Me.BillingEntryPreviewToolStripMenuItem.AccessibleName = "BillingEntryPreviewToolStripMenuItem"
        Me.BillingEntryPreviewToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BillingEntryPreviewToolStripMenuItem.Caption = "Billing Preview"
        Me.BillingEntryPreviewToolStripMenuItem.Checked = False
        Me.BillingEntryPreviewToolStripMenuItem.DropDownItems = CType(resources.GetObject("BillingEntryPreviewToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.BillingEntryPreviewToolStripMenuItem.Hint = Nothing
        Me.BillingEntryPreviewToolStripMenuItem.Id = 169
        Me.BillingEntryPreviewToolStripMenuItem.Name = "BillingEntryPreviewToolStripMenuItem"
        Me.BillingEntryPreviewToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BillingEntryPreviewToolStripMenuItem.Text = "Billing Preview"
        Me.BillingEntryPreviewToolStripMenuItem.Visible = True
        '
        'BillingEntryToolstripMenuItem
        '
        Me.BillingEntryToolstripMenuItem.AccessibleName = "BillingEntryToolstripMenuItem"
        Me.BillingEntryToolstripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BillingEntryToolstripMenuItem.Caption = "Billing Entry"
        Me.BillingEntryToolstripMenuItem.Checked = False
        Me.BillingEntryToolstripMenuItem.DropDownItems = CType(resources.GetObject("BillingEntryToolstripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.BillingEntryToolstripMenuItem.Hint = Nothing
        Me.BillingEntryToolstripMenuItem.Id = 170
        Me.BillingEntryToolstripMenuItem.Name = "BillingEntryToolstripMenuItem"
        Me.BillingEntryToolstripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BillingEntryToolstripMenuItem.Text = "Billing Entry"
        Me.BillingEntryToolstripMenuItem.Visible = True
        '
        'LockboxToolStripMenuItem
        '
        Me.LockboxToolStripMenuItem.AccessibleName = "LockboxToolStripMenuItem"
        Me.LockboxToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.LockboxToolStripMenuItem.Caption = "Import Lockbox File"
        Me.LockboxToolStripMenuItem.Checked = False
        Me.LockboxToolStripMenuItem.DropDown = Nothing
        Me.LockboxToolStripMenuItem.DropDownItems = CType(resources.GetObject("LockboxToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.LockboxToolStripMenuItem.Hint = Nothing
        Me.LockboxToolStripMenuItem.Id = 171
        Me.LockboxToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbLBRemove)})
        Me.LockboxToolStripMenuItem.Name = "LockboxToolStripMenuItem"
        Me.LockboxToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.LockboxToolStripMenuItem.Text = "Import Lockbox File"
        Me.LockboxToolStripMenuItem.Visible = True
        '
        'bbLBRemove
        '
        Me.bbLBRemove.Caption = "Remove"
        Me.bbLBRemove.Id = 324
        Me.bbLBRemove.Name = "bbLBRemove"
        '
        'tsbCreateValidation
        '
        Me.tsbCreateValidation.AccessibleName = "tsbCreateValidation"
        Me.tsbCreateValidation.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbCreateValidation.Caption = "Create Validation File"
        Me.tsbCreateValidation.Checked = False
        Me.tsbCreateValidation.DropDown = Nothing
        Me.tsbCreateValidation.DropDownItems = CType(resources.GetObject("tsbCreateValidation.DropDownItems"), System.Collections.ArrayList)
        Me.tsbCreateValidation.Hint = Nothing
        Me.tsbCreateValidation.Id = 172
        Me.tsbCreateValidation.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2)})
        Me.tsbCreateValidation.Name = "tsbCreateValidation"
        Me.tsbCreateValidation.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.tsbCreateValidation.ShowItemShortcut = DevExpress.Utils.DefaultBoolean.[True]
        Me.tsbCreateValidation.Text = "Create Validation File"
        Me.tsbCreateValidation.Visible = True
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Remove"
        Me.BarButtonItem2.Id = 326
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'StatementsToolStripMenuItem
        '
        Me.StatementsToolStripMenuItem.AccessibleName = "StatementsToolStripMenuItem"
        Me.StatementsToolStripMenuItem.Caption = "Statements"
        Me.StatementsToolStripMenuItem.Id = 385
        Me.StatementsToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RunStatementsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ViewStatementEmailReports)})
        Me.StatementsToolStripMenuItem.Name = "StatementsToolStripMenuItem"
        '
        'RunStatementsToolStripMenuItem
        '
        Me.RunStatementsToolStripMenuItem.AccessibleName = "RunStatementsToolStripMenuItem"
        Me.RunStatementsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RunStatementsToolStripMenuItem.Caption = "Create Statements"
        Me.RunStatementsToolStripMenuItem.Checked = False
        Me.RunStatementsToolStripMenuItem.DropDownItems = CType(resources.GetObject("RunStatementsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.RunStatementsToolStripMenuItem.Hint = Nothing
        Me.RunStatementsToolStripMenuItem.Id = 173
        Me.RunStatementsToolStripMenuItem.Name = "RunStatementsToolStripMenuItem"
        Me.RunStatementsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.RunStatementsToolStripMenuItem.Text = "Create Statements"
        Me.RunStatementsToolStripMenuItem.Visible = True
        '
        'ViewStatementEmailReports
        '
        Me.ViewStatementEmailReports.AccessibleName = "ViewStatementEmailReports"
        Me.ViewStatementEmailReports.Caption = "View Statement Email Reports"
        Me.ViewStatementEmailReports.Id = 387
        Me.ViewStatementEmailReports.Name = "ViewStatementEmailReports"
        '
        'RunCouponsToolStripMenuItem
        '
        Me.RunCouponsToolStripMenuItem.AccessibleName = "RunCouponsToolStripMenuItem"
        Me.RunCouponsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RunCouponsToolStripMenuItem.Caption = "Create Coupons"
        Me.RunCouponsToolStripMenuItem.Checked = False
        Me.RunCouponsToolStripMenuItem.DropDownItems = CType(resources.GetObject("RunCouponsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.RunCouponsToolStripMenuItem.Hint = Nothing
        Me.RunCouponsToolStripMenuItem.Id = 174
        Me.RunCouponsToolStripMenuItem.Name = "RunCouponsToolStripMenuItem"
        Me.RunCouponsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.RunCouponsToolStripMenuItem.Text = "Create Coupons"
        Me.RunCouponsToolStripMenuItem.Visible = True
        '
        'tsbOutputQueuedCoupons
        '
        Me.tsbOutputQueuedCoupons.AccessibleName = "tsbOutputQueuedCoupons"
        Me.tsbOutputQueuedCoupons.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.tsbOutputQueuedCoupons.Caption = "Coupon Queue"
        Me.tsbOutputQueuedCoupons.Checked = False
        Me.tsbOutputQueuedCoupons.DropDown = Nothing
        Me.tsbOutputQueuedCoupons.DropDownItems = CType(resources.GetObject("tsbOutputQueuedCoupons.DropDownItems"), System.Collections.ArrayList)
        Me.tsbOutputQueuedCoupons.Hint = Nothing
        Me.tsbOutputQueuedCoupons.Id = 175
        Me.tsbOutputQueuedCoupons.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mniOutputPendingQueuedCoupons), New DevExpress.XtraBars.LinkPersistInfo(Me.mniViewPendingQueuedCoupons)})
        Me.tsbOutputQueuedCoupons.Name = "tsbOutputQueuedCoupons"
        Me.tsbOutputQueuedCoupons.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tsbOutputQueuedCoupons.Text = "Coupon Queue"
        Me.tsbOutputQueuedCoupons.Visible = True
        '
        'mniOutputPendingQueuedCoupons
        '
        Me.mniOutputPendingQueuedCoupons.AccessibleName = "mniOutputPendingQueuedCoupons"
        Me.mniOutputPendingQueuedCoupons.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniOutputPendingQueuedCoupons.Caption = "Output Queued Coupons"
        Me.mniOutputPendingQueuedCoupons.Checked = False
        Me.mniOutputPendingQueuedCoupons.DropDownItems = CType(resources.GetObject("mniOutputPendingQueuedCoupons.DropDownItems"), System.Collections.ArrayList)
        Me.mniOutputPendingQueuedCoupons.Hint = Nothing
        Me.mniOutputPendingQueuedCoupons.Id = 176
        Me.mniOutputPendingQueuedCoupons.Name = "mniOutputPendingQueuedCoupons"
        Me.mniOutputPendingQueuedCoupons.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniOutputPendingQueuedCoupons.Text = "Output Queued Coupons"
        Me.mniOutputPendingQueuedCoupons.Visible = True
        '
        'mniViewPendingQueuedCoupons
        '
        Me.mniViewPendingQueuedCoupons.AccessibleName = "mniViewPendingQueuedCoupons"
        Me.mniViewPendingQueuedCoupons.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniViewPendingQueuedCoupons.Caption = "View Pending Queued Coupons"
        Me.mniViewPendingQueuedCoupons.Checked = False
        Me.mniViewPendingQueuedCoupons.DropDownItems = CType(resources.GetObject("mniViewPendingQueuedCoupons.DropDownItems"), System.Collections.ArrayList)
        Me.mniViewPendingQueuedCoupons.Hint = Nothing
        Me.mniViewPendingQueuedCoupons.Id = 177
        Me.mniViewPendingQueuedCoupons.Name = "mniViewPendingQueuedCoupons"
        Me.mniViewPendingQueuedCoupons.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniViewPendingQueuedCoupons.Text = "View Pending Queued Coupons"
        Me.mniViewPendingQueuedCoupons.Visible = True
        '
        'RunApplicationOfPaymentsProcessToolStripMenuItem
        '
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.AccessibleName = "RunApplicationOfPaymentsProcessToolStripMenuItem"
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.Caption = "Run Application of Payments Process"
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.Checked = False
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.DropDownItems = CType(resources.GetObject("RunApplicationOfPaymentsProcessToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.Hint = Nothing
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.Id = 178
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.Name = "RunApplicationOfPaymentsProcessToolStripMenuItem"
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.Text = "Run Application of Payments Process"
        Me.RunApplicationOfPaymentsProcessToolStripMenuItem.Visible = True
        '
        'ViewPastLockboxReportsToolStripMenuItem
        '
        Me.ViewPastLockboxReportsToolStripMenuItem.AccessibleName = "ViewPastLockboxReportsToolStripMenuItem"
        Me.ViewPastLockboxReportsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ViewPastLockboxReportsToolStripMenuItem.Caption = "View Past Lockbox Reports"
        Me.ViewPastLockboxReportsToolStripMenuItem.Checked = False
        Me.ViewPastLockboxReportsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ViewPastLockboxReportsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ViewPastLockboxReportsToolStripMenuItem.Hint = Nothing
        Me.ViewPastLockboxReportsToolStripMenuItem.Id = 179
        Me.ViewPastLockboxReportsToolStripMenuItem.Name = "ViewPastLockboxReportsToolStripMenuItem"
        Me.ViewPastLockboxReportsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ViewPastLockboxReportsToolStripMenuItem.Text = "View Past Lockbox Reports"
        Me.ViewPastLockboxReportsToolStripMenuItem.Visible = True
        '
        'OutputOwnerLedgersToolStripMenuItem
        '
        Me.OutputOwnerLedgersToolStripMenuItem.AccessibleName = "OutputOwnerLedgersToolStripMenuItem"
        Me.OutputOwnerLedgersToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.OutputOwnerLedgersToolStripMenuItem.Caption = "Output Owner Ledgers"
        Me.OutputOwnerLedgersToolStripMenuItem.Checked = False
        Me.OutputOwnerLedgersToolStripMenuItem.DropDownItems = CType(resources.GetObject("OutputOwnerLedgersToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.OutputOwnerLedgersToolStripMenuItem.Hint = Nothing
        Me.OutputOwnerLedgersToolStripMenuItem.Id = 180
        Me.OutputOwnerLedgersToolStripMenuItem.Name = "OutputOwnerLedgersToolStripMenuItem"
        Me.OutputOwnerLedgersToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.OutputOwnerLedgersToolStripMenuItem.Text = "Output Owner Ledgers"
        Me.OutputOwnerLedgersToolStripMenuItem.Visible = True
        '
        'ACHToolStripMenuItem
        '
        Me.ACHToolStripMenuItem.AccessibleName = "ACHToolStripMenuItem"
        Me.ACHToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ACHToolStripMenuItem.Caption = "ACH"
        Me.ACHToolStripMenuItem.Checked = False
        Me.ACHToolStripMenuItem.DropDown = Nothing
        Me.ACHToolStripMenuItem.DropDownItems = CType(resources.GetObject("ACHToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ACHToolStripMenuItem.Hint = Nothing
        Me.ACHToolStripMenuItem.Id = 181
        Me.ACHToolStripMenuItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ViewPendingACHTransactionsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.GenerateACHFileToolStripMenuItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.mniGenerateOneTimeACHFile), New DevExpress.XtraBars.LinkPersistInfo(Me.ViewOnetimeACHItemsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.mniOutgoingACH, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mniViewUnpostedOutgoingACH), New DevExpress.XtraBars.LinkPersistInfo(Me.ImportACHDefinitionsToolStripMenuItem, True)})
        Me.ACHToolStripMenuItem.Name = "ACHToolStripMenuItem"
        Me.ACHToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ACHToolStripMenuItem.Text = "ACH"
        Me.ACHToolStripMenuItem.Visible = True
        '
        'ViewPendingACHTransactionsToolStripMenuItem
        '
        Me.ViewPendingACHTransactionsToolStripMenuItem.AccessibleName = "ViewPendingACHTransactionsToolStripMenuItem"
        Me.ViewPendingACHTransactionsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ViewPendingACHTransactionsToolStripMenuItem.Caption = "View Un-Posted ACH Transactions"
        Me.ViewPendingACHTransactionsToolStripMenuItem.Checked = False
        Me.ViewPendingACHTransactionsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ViewPendingACHTransactionsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ViewPendingACHTransactionsToolStripMenuItem.Hint = Nothing
        Me.ViewPendingACHTransactionsToolStripMenuItem.Id = 182
        Me.ViewPendingACHTransactionsToolStripMenuItem.Name = "ViewPendingACHTransactionsToolStripMenuItem"
        Me.ViewPendingACHTransactionsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ViewPendingACHTransactionsToolStripMenuItem.Text = "View Un-Posted ACH Transactions"
        Me.ViewPendingACHTransactionsToolStripMenuItem.Visible = True
        '
        'GenerateACHFileToolStripMenuItem1
        '
        Me.GenerateACHFileToolStripMenuItem1.AccessibleName = "GenerateACHFileToolStripMenuItem1"
        Me.GenerateACHFileToolStripMenuItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.GenerateACHFileToolStripMenuItem1.Caption = "Generate ACH File - For Recurring ACH Items"
        Me.GenerateACHFileToolStripMenuItem1.Checked = False
        Me.GenerateACHFileToolStripMenuItem1.DropDownItems = CType(resources.GetObject("GenerateACHFileToolStripMenuItem1.DropDownItems"), System.Collections.ArrayList)
        Me.GenerateACHFileToolStripMenuItem1.Hint = Nothing
        Me.GenerateACHFileToolStripMenuItem1.Id = 183
        Me.GenerateACHFileToolStripMenuItem1.Name = "GenerateACHFileToolStripMenuItem1"
        Me.GenerateACHFileToolStripMenuItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.GenerateACHFileToolStripMenuItem1.Text = "Generate ACH File - For Recurring ACH Items"
        Me.GenerateACHFileToolStripMenuItem1.Visible = True
        '
        'mniGenerateOneTimeACHFile
        '
        Me.mniGenerateOneTimeACHFile.AccessibleName = "mniGenerateOneTimeACHFile"
        Me.mniGenerateOneTimeACHFile.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniGenerateOneTimeACHFile.Caption = "Generate ACH File - For One-time ACH Items"
        Me.mniGenerateOneTimeACHFile.Checked = False
        Me.mniGenerateOneTimeACHFile.DropDownItems = CType(resources.GetObject("mniGenerateOneTimeACHFile.DropDownItems"), System.Collections.ArrayList)
        Me.mniGenerateOneTimeACHFile.Hint = Nothing
        Me.mniGenerateOneTimeACHFile.Id = 184
        Me.mniGenerateOneTimeACHFile.Name = "mniGenerateOneTimeACHFile"
        Me.mniGenerateOneTimeACHFile.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniGenerateOneTimeACHFile.Text = "Generate ACH File - For One-time ACH Items"
        Me.mniGenerateOneTimeACHFile.Visible = True
        '
        'ViewOnetimeACHItemsToolStripMenuItem
        '
        Me.ViewOnetimeACHItemsToolStripMenuItem.AccessibleName = "ViewOnetimeACHItemsToolStripMenuItem"
        Me.ViewOnetimeACHItemsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ViewOnetimeACHItemsToolStripMenuItem.Caption = "View Pending One-time ACH items"
        Me.ViewOnetimeACHItemsToolStripMenuItem.Checked = False
        Me.ViewOnetimeACHItemsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ViewOnetimeACHItemsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ViewOnetimeACHItemsToolStripMenuItem.Hint = Nothing
        Me.ViewOnetimeACHItemsToolStripMenuItem.Id = 185
        Me.ViewOnetimeACHItemsToolStripMenuItem.Name = "ViewOnetimeACHItemsToolStripMenuItem"
        Me.ViewOnetimeACHItemsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ViewOnetimeACHItemsToolStripMenuItem.Text = "View Pending One-time ACH items"
        Me.ViewOnetimeACHItemsToolStripMenuItem.Visible = True
        '
        'mniOutgoingACH
        '
        Me.mniOutgoingACH.AccessibleName = "mniOutgoingACH"
        Me.mniOutgoingACH.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniOutgoingACH.Caption = "Generate Outgoing (Vendor Payment and/or Homeowner Refund) ACH File"
        Me.mniOutgoingACH.Checked = False
        Me.mniOutgoingACH.DropDownItems = CType(resources.GetObject("mniOutgoingACH.DropDownItems"), System.Collections.ArrayList)
        Me.mniOutgoingACH.Hint = Nothing
        Me.mniOutgoingACH.Id = 187
        Me.mniOutgoingACH.Name = "mniOutgoingACH"
        Me.mniOutgoingACH.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniOutgoingACH.Text = "Generate Outgoing (Vendor Payment and/or Homeowner Refund) ACH File"
        Me.mniOutgoingACH.Visible = True
        '
        'mniViewUnpostedOutgoingACH
        '
        Me.mniViewUnpostedOutgoingACH.AccessibleName = "mniViewUnpostedOutgoingACH"
        Me.mniViewUnpostedOutgoingACH.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniViewUnpostedOutgoingACH.Caption = "View Unposted Outgoing ACH Payments"
        Me.mniViewUnpostedOutgoingACH.Checked = False
        Me.mniViewUnpostedOutgoingACH.DropDownItems = CType(resources.GetObject("mniViewUnpostedOutgoingACH.DropDownItems"), System.Collections.ArrayList)
        Me.mniViewUnpostedOutgoingACH.Hint = Nothing
        Me.mniViewUnpostedOutgoingACH.Id = 188
        Me.mniViewUnpostedOutgoingACH.Name = "mniViewUnpostedOutgoingACH"
        Me.mniViewUnpostedOutgoingACH.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniViewUnpostedOutgoingACH.Text = "View Unposted Outgoing ACH Payments"
        Me.mniViewUnpostedOutgoingACH.Visible = True
        '
        'ImportACHDefinitionsToolStripMenuItem
        '
        Me.ImportACHDefinitionsToolStripMenuItem.AccessibleName = "ImportACHDefinitionsToolStripMenuItem"
        Me.ImportACHDefinitionsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ImportACHDefinitionsToolStripMenuItem.Caption = "Import ACH Definitions"
        Me.ImportACHDefinitionsToolStripMenuItem.Checked = False
        Me.ImportACHDefinitionsToolStripMenuItem.DropDownItems = CType(resources.GetObject("ImportACHDefinitionsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ImportACHDefinitionsToolStripMenuItem.Hint = Nothing
        Me.ImportACHDefinitionsToolStripMenuItem.Id = 189
        Me.ImportACHDefinitionsToolStripMenuItem.Name = "ImportACHDefinitionsToolStripMenuItem"
        Me.ImportACHDefinitionsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ImportACHDefinitionsToolStripMenuItem.Text = "Import ACH Definitions"
        Me.ImportACHDefinitionsToolStripMenuItem.Visible = True
        '
        'mniDelinquency
        '
        Me.mniDelinquency.AccessibleName = "mniDelinquency"
        Me.mniDelinquency.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniDelinquency.Caption = "Delinquency"
        Me.mniDelinquency.Checked = False
        Me.mniDelinquency.DropDown = Nothing
        Me.mniDelinquency.DropDownItems = CType(resources.GetObject("mniDelinquency.DropDownItems"), System.Collections.ArrayList)
        Me.mniDelinquency.Hint = Nothing
        Me.mniDelinquency.Id = 190
        Me.mniDelinquency.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RunDelinquencyProcessToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ConfigureDelinquencyFeeTypesToolStripMenuItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.MasterDelinquencyProcessesToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ConfigureDelinquencyStageToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.mniEnterAccountDelinquencies), New DevExpress.XtraBars.LinkPersistInfo(Me.mniDelinquencyReprint), New DevExpress.XtraBars.LinkPersistInfo(Me.mniTechCollect, True)})
        Me.mniDelinquency.Name = "mniDelinquency"
        Me.mniDelinquency.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniDelinquency.Text = "Delinquency"
        Me.mniDelinquency.Visible = True
        '
        'RunDelinquencyProcessToolStripMenuItem
        '
        Me.RunDelinquencyProcessToolStripMenuItem.AccessibleName = "RunDelinquencyProcessToolStripMenuItem"
        Me.RunDelinquencyProcessToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RunDelinquencyProcessToolStripMenuItem.Caption = "Run Delinquency Process"
        Me.RunDelinquencyProcessToolStripMenuItem.Checked = False
        Me.RunDelinquencyProcessToolStripMenuItem.DropDownItems = CType(resources.GetObject("RunDelinquencyProcessToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.RunDelinquencyProcessToolStripMenuItem.Hint = Nothing
        Me.RunDelinquencyProcessToolStripMenuItem.Id = 191
        Me.RunDelinquencyProcessToolStripMenuItem.Name = "RunDelinquencyProcessToolStripMenuItem"
        Me.RunDelinquencyProcessToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.RunDelinquencyProcessToolStripMenuItem.Text = "Run Delinquency Process"
        Me.RunDelinquencyProcessToolStripMenuItem.Visible = True
        '
        'ConfigureDelinquencyFeeTypesToolStripMenuItem
        '
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.AccessibleName = "ConfigureDelinquencyFeeTypesToolStripMenuItem"
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.Caption = "Configure Delinquency Fee Types"
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.Checked = False
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.DropDownItems = CType(resources.GetObject("ConfigureDelinquencyFeeTypesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.Hint = Nothing
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.Id = 193
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.Name = "ConfigureDelinquencyFeeTypesToolStripMenuItem"
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.Text = "Configure Delinquency Fee Types"
        Me.ConfigureDelinquencyFeeTypesToolStripMenuItem.Visible = True
        '
        'MasterDelinquencyProcessesToolStripMenuItem
        '
        Me.MasterDelinquencyProcessesToolStripMenuItem.AccessibleName = "MasterDelinquencyProcessesToolStripMenuItem"
        Me.MasterDelinquencyProcessesToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.MasterDelinquencyProcessesToolStripMenuItem.Caption = "Master Delinquency Processes"
        Me.MasterDelinquencyProcessesToolStripMenuItem.Checked = False
        Me.MasterDelinquencyProcessesToolStripMenuItem.DropDownItems = CType(resources.GetObject("MasterDelinquencyProcessesToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.MasterDelinquencyProcessesToolStripMenuItem.Hint = Nothing
        Me.MasterDelinquencyProcessesToolStripMenuItem.Id = 194
        Me.MasterDelinquencyProcessesToolStripMenuItem.Name = "MasterDelinquencyProcessesToolStripMenuItem"
        Me.MasterDelinquencyProcessesToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.MasterDelinquencyProcessesToolStripMenuItem.Text = "Master Delinquency Processes"
        Me.MasterDelinquencyProcessesToolStripMenuItem.Visible = True
        '
        'ConfigureDelinquencyStageToolStripMenuItem
        '
        Me.ConfigureDelinquencyStageToolStripMenuItem.AccessibleName = "ConfigureDelinquencyStageToolStripMenuItem"
        Me.ConfigureDelinquencyStageToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ConfigureDelinquencyStageToolStripMenuItem.Caption = "Configure Delinquency Stage Order"
        Me.ConfigureDelinquencyStageToolStripMenuItem.Checked = False
        Me.ConfigureDelinquencyStageToolStripMenuItem.DropDownItems = CType(resources.GetObject("ConfigureDelinquencyStageToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ConfigureDelinquencyStageToolStripMenuItem.Hint = Nothing
        Me.ConfigureDelinquencyStageToolStripMenuItem.Id = 195
        Me.ConfigureDelinquencyStageToolStripMenuItem.Name = "ConfigureDelinquencyStageToolStripMenuItem"
        Me.ConfigureDelinquencyStageToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ConfigureDelinquencyStageToolStripMenuItem.Text = "Configure Delinquency Stage Order"
        Me.ConfigureDelinquencyStageToolStripMenuItem.Visible = True
        '
        'mniEnterAccountDelinquencies
        '
        Me.mniEnterAccountDelinquencies.AccessibleName = "mniEnterAccountDelinquencies"
        Me.mniEnterAccountDelinquencies.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniEnterAccountDelinquencies.Caption = "Enter Account Delinquencies"
        Me.mniEnterAccountDelinquencies.Checked = False
        Me.mniEnterAccountDelinquencies.DropDownItems = CType(resources.GetObject("mniEnterAccountDelinquencies.DropDownItems"), System.Collections.ArrayList)
        Me.mniEnterAccountDelinquencies.Hint = Nothing
        Me.mniEnterAccountDelinquencies.Id = 197
        Me.mniEnterAccountDelinquencies.Name = "mniEnterAccountDelinquencies"
        Me.mniEnterAccountDelinquencies.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniEnterAccountDelinquencies.Text = "Enter Account Delinquencies"
        Me.mniEnterAccountDelinquencies.Visible = True
        '
        'mniDelinquencyReprint
        '
        Me.mniDelinquencyReprint.AccessibleName = "mniDelinquencyReprint"
        Me.mniDelinquencyReprint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniDelinquencyReprint.Caption = "Reprint Delinquency Batch Letters"
        Me.mniDelinquencyReprint.Checked = False
        Me.mniDelinquencyReprint.DropDownItems = CType(resources.GetObject("mniDelinquencyReprint.DropDownItems"), System.Collections.ArrayList)
        Me.mniDelinquencyReprint.Hint = Nothing
        Me.mniDelinquencyReprint.Id = 198
        Me.mniDelinquencyReprint.Name = "mniDelinquencyReprint"
        Me.mniDelinquencyReprint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniDelinquencyReprint.Text = "Reprint Delinquency Batch Letters"
        Me.mniDelinquencyReprint.Visible = True
        '
        'InterestToolStripMenuItem1
        '
        Me.InterestToolStripMenuItem1.AccessibleName = "InterestToolStripMenuItem1"
        Me.InterestToolStripMenuItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.InterestToolStripMenuItem1.Caption = "Interest"
        Me.InterestToolStripMenuItem1.Checked = False
        Me.InterestToolStripMenuItem1.DropDown = Nothing
        Me.InterestToolStripMenuItem1.DropDownItems = CType(resources.GetObject("InterestToolStripMenuItem1.DropDownItems"), System.Collections.ArrayList)
        Me.InterestToolStripMenuItem1.Hint = Nothing
        Me.InterestToolStripMenuItem1.Id = 199
        Me.InterestToolStripMenuItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RunInterestProcessToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ConfigureToolStripMenuItem, True)})
        Me.InterestToolStripMenuItem1.Name = "InterestToolStripMenuItem1"
        Me.InterestToolStripMenuItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.InterestToolStripMenuItem1.Text = "Interest"
        Me.InterestToolStripMenuItem1.Visible = True
        '
        'RunInterestProcessToolStripMenuItem
        '
        Me.RunInterestProcessToolStripMenuItem.AccessibleName = "RunInterestProcessToolStripMenuItem"
        Me.RunInterestProcessToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.RunInterestProcessToolStripMenuItem.Caption = "Run Interest Process"
        Me.RunInterestProcessToolStripMenuItem.Checked = False
        Me.RunInterestProcessToolStripMenuItem.DropDownItems = CType(resources.GetObject("RunInterestProcessToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.RunInterestProcessToolStripMenuItem.Hint = Nothing
        Me.RunInterestProcessToolStripMenuItem.Id = 200
        Me.RunInterestProcessToolStripMenuItem.Name = "RunInterestProcessToolStripMenuItem"
        Me.RunInterestProcessToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.RunInterestProcessToolStripMenuItem.Text = "Run Interest Process"
        Me.RunInterestProcessToolStripMenuItem.Visible = True
        '
        'ConfigureToolStripMenuItem
        '
        Me.ConfigureToolStripMenuItem.AccessibleName = "ConfigureToolStripMenuItem"
        Me.ConfigureToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.ConfigureToolStripMenuItem.Caption = "Configure"
        Me.ConfigureToolStripMenuItem.Checked = False
        Me.ConfigureToolStripMenuItem.DropDownItems = CType(resources.GetObject("ConfigureToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.ConfigureToolStripMenuItem.Hint = Nothing
        Me.ConfigureToolStripMenuItem.Id = 201
        Me.ConfigureToolStripMenuItem.Name = "ConfigureToolStripMenuItem"
        Me.ConfigureToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.ConfigureToolStripMenuItem.Text = "Configure"
        Me.ConfigureToolStripMenuItem.Visible = True
        '
        'BatchViewerToolStripMenuItem
        '
        Me.BatchViewerToolStripMenuItem.AccessibleName = "BatchViewerToolStripMenuItem"
        Me.BatchViewerToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BatchViewerToolStripMenuItem.Caption = "Batch Viewer"
        Me.BatchViewerToolStripMenuItem.Checked = False
        Me.BatchViewerToolStripMenuItem.DropDownItems = CType(resources.GetObject("BatchViewerToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.BatchViewerToolStripMenuItem.Hint = Nothing
        Me.BatchViewerToolStripMenuItem.Id = 202
        Me.BatchViewerToolStripMenuItem.Name = "BatchViewerToolStripMenuItem"
        Me.BatchViewerToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BatchViewerToolStripMenuItem.Text = "Batch Viewer"
        Me.BatchViewerToolStripMenuItem.Visible = True
        '
        'BudgetsToolStripMenuItem
        '
        Me.BudgetsToolStripMenuItem.AccessibleName = "BudgetsToolStripMenuItem"
        Me.BudgetsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BudgetsToolStripMenuItem.Caption = "Budgeting"
        Me.BudgetsToolStripMenuItem.Checked = False
        Me.BudgetsToolStripMenuItem.DropDownItems = CType(resources.GetObject("BudgetsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.BudgetsToolStripMenuItem.Hint = Nothing
        Me.BudgetsToolStripMenuItem.Id = 203
        Me.BudgetsToolStripMenuItem.Name = "BudgetsToolStripMenuItem"
        Me.BudgetsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BudgetsToolStripMenuItem.Text = "Budgeting"
        Me.BudgetsToolStripMenuItem.Visible = True
        '
        'mniClosePeriods
        '
        Me.mniClosePeriods.AccessibleName = "mniClosePeriods"
        Me.mniClosePeriods.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.mniClosePeriods.Caption = "Closing Periods"
        Me.mniClosePeriods.Checked = False
        Me.mniClosePeriods.DropDownItems = CType(resources.GetObject("mniClosePeriods.DropDownItems"), System.Collections.ArrayList)
        Me.mniClosePeriods.Hint = Nothing
        Me.mniClosePeriods.Id = 204
        Me.mniClosePeriods.Name = "mniClosePeriods"
        Me.mniClosePeriods.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.mniClosePeriods.Text = "Closing Periods"
        Me.mniClosePeriods.Visible = True
        '
        'DepositSlipsToolStripMenuItem
        '
        Me.DepositSlipsToolStripMenuItem.AccessibleName = "DepositSlipsToolStripMenuItem"
        Me.DepositSlipsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.DepositSlipsToolStripMenuItem.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.DepositSlipsToolStripMenuItem.Caption = "Deposits Viewer"
        Me.DepositSlipsToolStripMenuItem.Checked = False
        Me.DepositSlipsToolStripMenuItem.DropDownItems = CType(resources.GetObject("DepositSlipsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.DepositSlipsToolStripMenuItem.Hint = Nothing
        Me.DepositSlipsToolStripMenuItem.Id = 205
        Me.DepositSlipsToolStripMenuItem.Name = "DepositSlipsToolStripMenuItem"
        Me.DepositSlipsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.DepositSlipsToolStripMenuItem.Text = "Deposits Viewer"
        Me.DepositSlipsToolStripMenuItem.Visible = True
        '
        'OtherDepositsToolStripMenuItem
        '
        Me.OtherDepositsToolStripMenuItem.AccessibleName = "OtherDepositsToolStripMenuItem"
        Me.OtherDepositsToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.OtherDepositsToolStripMenuItem.Caption = "Other Deposit"
        Me.OtherDepositsToolStripMenuItem.Checked = False
        Me.OtherDepositsToolStripMenuItem.DropDownItems = CType(resources.GetObject("OtherDepositsToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.OtherDepositsToolStripMenuItem.Hint = Nothing
        Me.OtherDepositsToolStripMenuItem.Id = 206
        Me.OtherDepositsToolStripMenuItem.Name = "OtherDepositsToolStripMenuItem"
        Me.OtherDepositsToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.OtherDepositsToolStripMenuItem.Text = "Other Deposit"
        Me.OtherDepositsToolStripMenuItem.Visible = True
        '
        'DepositEntryToolStripMenuItem
        '
        Me.DepositEntryToolStripMenuItem.AccessibleName = "DepositEntryToolStripMenuItem"
        Me.DepositEntryToolStripMenuItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.DepositEntryToolStripMenuItem.Caption = "Deposit Entry"
        Me.DepositEntryToolStripMenuItem.Checked = False
        Me.DepositEntryToolStripMenuItem.DropDownItems = CType(resources.GetObject("DepositEntryToolStripMenuItem.DropDownItems"), System.Collections.ArrayList)
        Me.DepositEntryToolStripMenuItem.Hint = Nothing
        Me.DepositEntryToolStripMenuItem.Id = 207
        Me.DepositEntryToolStripMenuItem.Name = "DepositEntryToolStripMenuItem"
        Me.DepositEntryToolStripMenuItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.DepositEntryToolStripMenuItem.Text = "Deposit Entry"
        Me.DepositEntryToolStripMenuItem.Visible = True
        '
        'tsbJournalEntriesBatch
        '
        Me.tsbJournalEntriesBatch.AccessibleName = "tsbJournalEntriesBatch"

    End Sub

End Class
