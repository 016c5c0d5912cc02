Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents MaintenanceIssuesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ViolationsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents HomeToolStripMenuItem As DJBarSubItem
    Friend WithEvents VendorsToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents HomeReportsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents DivisionToolStripMenuItem As DJBarSubItem
    Friend WithEvents ClientListToolStripMenuItem As DJBarButtonItem
    Friend WithEvents VendorsToolStripMenuItem2 As DJBarButtonItem
    Friend WithEvents ClientToolStripMenuItem As DJBarSubItem
    Friend WithEvents CompMgmtToolStripMenuItem As DJBarSubItem
    Friend WithEvents CompMgmtPostingCodesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CompMgmtChartOfAccountsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CompMgmtBillingToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CompMgmtTransactionAccountsToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents CompMgmtDocumentsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CompMgmtNotesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CompMgmtToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents CompMgmtReportingToolStripMenuItem2 As DJBarButtonItem
    Friend WithEvents CompMgmtCostCentersToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CompMgmtBillingMatrixToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CompMgmtBillingMatrixTemplateToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ApplicationsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ClientBillingToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CCRsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ClientChartOfAccountsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ClientInfoToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ContactsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CostCentersToolStripMenuItem As DJBarButtonItem
    Friend WithEvents DocumentsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents InsuranceToolStripMenuItem As DJBarButtonItem
    Friend WithEvents InterestToolStripMenuItem As DJBarButtonItem

End Class
