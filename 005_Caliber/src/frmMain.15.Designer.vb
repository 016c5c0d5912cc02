Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents bwInterestErrorReport As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwInterest As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolsPopupChildMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mniChangePassword As DJBarButtonItem
    Friend WithEvents ConnectionSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CorporateAccountingCharges As DJBarButtonItem
    Friend WithEvents EmailSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ViewVersionChangesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents EnterNewVersionToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniCheckVersion As DJBarButtonItem
    Friend WithEvents mniRunUpgradePackage As DJBarButtonItem
    Friend WithEvents mniManualUpdater As DJBarButtonItem
    Friend WithEvents CleanUpOrphanedTasksToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ClearLocalFilesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents MailMatrixResetToolToolStripMenuItem As DJBarButtonItem
    Friend WithEvents PhoneEmailOptionsStripMenuItem As DJBarButtonItem
    Friend WithEvents GenerateAccountNumbersToolStripMenuItem As DJBarButtonItem
    Friend WithEvents UpdateNextDuesAmountToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ArchiveToolStripMenuItem As DJBarSubItem
    Friend WithEvents ConvertToPDFToolStripMenuItem As DJBarButtonItem
    Friend WithEvents IssueClientActivateCodeToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ReconstituteSetOfPrintedDocsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents TestToolStripMenuItem1 As DJBarButtonItem
    Friend WithEvents HelpToolStripMenuItem As DJBarButtonItem
    Friend WithEvents HelpMenuPopup As DevExpress.XtraBars.PopupMenu
    Friend WithEvents SendEmailToTelleVanSupportToolStripMenuItem As DJBarButtonItem
    Friend WithEvents TelleVanSupportWebsiteToolStripMenuItem As DJBarButtonItem
    Friend WithEvents SupportWebsiteHelpToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CaliberUpdateScheduleToolStripMenuItem As DJBarButtonItem
    Friend WithEvents JoinASupportMeetingToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AboutToolStripMenuItem As DJBarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
End Class
