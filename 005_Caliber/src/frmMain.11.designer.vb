Imports System.Windows.Forms
Imports DevExpress.XtraBars

Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents UsersToolStripMenuItem As DJBarButtonItem
    Friend WithEvents UserRolesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ManagementCompanyToolStripMenuItem As DJBarButtonItem
    Friend WithEvents APIConfigurationToolStripMenuItem As DJBarButtonItem
    Friend WithEvents GlobalEmailSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ConfigureMasterReportListToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniAlternateStatuses As DJBarButtonItem
    Friend WithEvents ManageDefaultMailMatrixToolStripMenuItem As DJBarButtonItem
    Friend WithEvents NotesAndDocsExtractorToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AccountingMainToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AccountingMenuPopup As PopupMenu
    Friend WithEvents MakeJournalEntriesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RecurringJournalEntriesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents APToolStripMenuItem As DJBarSubItem
    Friend WithEvents NewInvoiceEntryToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ManageVendorsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents InvoiceViewerToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RecurringInvoicesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents PaymentViewerToolStripMenuItem As DJBarButtonItem
    Friend WithEvents OutputToolStripMenuItem As DJBarSubItem
    Friend WithEvents Configure1099PrintSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents OutToolStripMenuItem As DJBarButtonItem
    Friend WithEvents OutputToolStripMenuItem1 As DJBarSubItem
    Friend WithEvents Configure1096PrintSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents Output1096sToolStripMenuItem As DJBarButtonItem
    Friend WithEvents VendorCreditsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ImportInvoicesToolStripMenuItem As DJBarSubItem
    Friend WithEvents ImportNowToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ShowSpecificationToolStripMenuItem As DJBarSubItem
    Friend WithEvents XSDToolStripMenuItem As DJBarButtonItem
    Friend WithEvents XMLToolStripMenuItem As DJBarButtonItem
    Friend WithEvents tsbCentralDisbursing As DJBarButtonItem
    Friend WithEvents PositivePayToolStripMenuItem As DJBarSubItem
End Class
