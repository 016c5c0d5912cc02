Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents mniDelinquencyReprint As DJBarButtonItem
    Friend WithEvents InterestToolStripMenuItem1 As DJBarSubItem
    Friend WithEvents RunInterestProcessToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ConfigureToolStripMenuItem As DJBarButtonItem
    Friend WithEvents BatchViewerToolStripMenuItem As DJBarButtonItem
    Friend WithEvents BudgetsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniClosePeriods As DJBarButtonItem
    Friend WithEvents DepositSlipsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents OtherDepositsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents DepositEntryToolStripMenuItem As DJBarButtonItem
    Friend WithEvents tsbJournalEntriesBatch As DJBarButtonItem
    Friend WithEvents mniAccountingSetupToolStripMenuItem As DJBarSubItem
    Friend WithEvents MasterChartOfAccountsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniMasterAccountCategories As DJBarButtonItem
    Friend WithEvents MasterPostingCodesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents MasterTransactionAccountsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents MasterBankListToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniAPPaymentTypes As DJBarButtonItem
    Friend WithEvents UnitBillingParametersToolStripMenuItem As DJBarButtonItem
    Friend WithEvents DepositSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CheckLayoutsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CouponLayoutsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents DepositSlipLayoutsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents StatementLayoutsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ManagementToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ManagementMenuPopup As DevExpress.XtraBars.PopupMenu
    Friend WithEvents MasterKnowledgeBaseToolStripMenuItem As DJBarButtonItem
    Friend WithEvents TemplatesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents MasterNotificationProcessesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniMasterArchitecturalProcess As DJBarButtonItem
    Friend WithEvents RecurringMaintenanceItemsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents MaintenanceCompanyToolStripMenuItem As DJBarSubItem
End Class
