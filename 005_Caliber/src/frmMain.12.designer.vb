Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents CreatePositivePayFileToolStripMenuItem As DJBarSubItem
    Friend WithEvents ViewPastPositivePayOperationsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniRemitFundsToRental As DJBarButtonItem
    Friend WithEvents ARToolStripMenuItem As DJBarSubItem
    Friend WithEvents BillingEntryPreviewToolStripMenuItem As DJBarButtonItem
    Friend WithEvents BillingEntryToolstripMenuItem As DJBarButtonItem
    Friend WithEvents LockboxToolStripMenuItem As DJBarSubItem
    Friend WithEvents tsbCreateValidation As DJBarSubItem
    Friend WithEvents RunStatementsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RunCouponsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents tsbOutputQueuedCoupons As DJBarSubItem
    Friend WithEvents mniOutputPendingQueuedCoupons As DJBarButtonItem
    Friend WithEvents mniViewPendingQueuedCoupons As DJBarButtonItem
    Friend WithEvents RunApplicationOfPaymentsProcessToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ViewPastLockboxReportsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents OutputOwnerLedgersToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ACHToolStripMenuItem As DJBarSubItem
    Friend WithEvents ViewPendingACHTransactionsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents GenerateACHFileToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents mniGenerateOneTimeACHFile As DJBarButtonItem
    Friend WithEvents ViewOnetimeACHItemsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniOutgoingACH As DJBarButtonItem
    Friend WithEvents mniViewUnpostedOutgoingACH As DJBarButtonItem
    Friend WithEvents ImportACHDefinitionsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniDelinquency As DJBarSubItem
    Friend WithEvents RunDelinquencyProcessToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ImportIColligoChargesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ConfigureDelinquencyFeeTypesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents MasterDelinquencyProcessesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ConfigureDelinquencyStageToolStripMenuItem As DJBarButtonItem
    Friend WithEvents TESTToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniEnterAccountDelinquencies As DJBarButtonItem
End Class
