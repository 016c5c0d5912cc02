Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ReportGroupMenuPopup As DevExpress.XtraBars.PopupMenu

    Friend WithEvents AlertsMenuPopup As DevExpress.XtraBars.PopupMenu

    Friend WithEvents ToolsMenuPopup As DevExpress.XtraBars.PopupMenu

    Friend WithEvents Seasonal As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu

    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents BarSubItem5 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents BarSubItem6 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents statusLabel As DevExpress.XtraBars.BarStaticItem

    Friend WithEvents bbConnImage As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents userStatus As DevExpress.XtraBars.BarStaticItem

    Friend WithEvents bbLBRemove As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarSubItem7 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents ViewOutstandingCharges As DJBarButtonItem

    Friend WithEvents bbiCaliberDefaultTheme As DJBarButtonItem

    Friend WithEvents mniDeleteColumnSettings As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents pbEmailDrop As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem

    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit

    Friend WithEvents BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem

    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection

    Friend WithEvents tsbMoneyTwins As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents bbiValidationSetup As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents StatementsToolStripMenuItem As DevExpress.XtraBars.BarSubItem

    Friend WithEvents ViewStatementEmailReports As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents bbiAPPaymentAccounts As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarSubItem8 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents barSupportHelp As DevExpress.XtraBars.BarLargeButtonItem

    Friend WithEvents bbiClientList As DJBarButtonItem

    Friend WithEvents btnTransition As DevExpress.XtraBars.BarLargeButtonItem

    Friend WithEvents MasterAPWorkflowToolStripMenuItem As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem

    Friend WithEvents BarSubItem9 As DevExpress.XtraBars.BarSubItem

    Friend WithEvents mniMCBBillingTypes As DJBarButtonItem

    Friend WithEvents bbiCOMgmtClient As DJBarSubItem

    Friend WithEvents BarHeaderItem1 As DevExpress.XtraBars.BarHeaderItem

    Friend WithEvents bbiMCBCAcctSumm As DJBarButtonItem

    Friend WithEvents bbiMCBCClientList As DJBarButtonItem

    Friend WithEvents bbiMCBCBillMatrix As DJBarButtonItem

    Friend WithEvents bbiMCBCContacts As DJBarButtonItem

    Friend WithEvents NewNewInvoiceEntry As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents bbiNewAPTestViewer As DevExpress.XtraBars.BarButtonItem
End Class
