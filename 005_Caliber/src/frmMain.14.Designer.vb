Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents LaborMaterialsServicesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents EnterTimesheetsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ViewInvoicesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents WorkLogToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RentalPropertySettingsToolStripMenuItem As DJBarSubItem
    Friend WithEvents AttributeDataSetupToolStripMenuItem As DJBarButtonItem
    Friend WithEvents DocumentManagementSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents DocumentArchiveSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents QuickPickerSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents MobileDeviceSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CaliberWebSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents FactSheetSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents EscrowDocumentsToolStripMenuItem As DJBarSubItem
    Friend WithEvents ManageCustomFieldCodesToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RunReportToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RdPartyPrintersToolStripMenuItem As DJBarSubItem
    Friend WithEvents ThirdPartyPrinterSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents PrintJobsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents mniMaintStatuses As DJBarButtonItem
    Friend WithEvents mniSchedule As DJBarButtonItem
    Friend WithEvents ReportsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ReportsMenuPopup As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ManageReportGroupsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RunReportGroupToolStripMenuItem As DJBarButtonItem
    Friend WithEvents RunAdHocReportGroupToolStripMenuItem As DJBarButtonItem
    Friend WithEvents PDFReportViewerToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AlertsMainToolstripMenuItem As DJBarButtonItem
    Friend WithEvents AlertsPopupChildMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ConfigureSystemAlertsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ManageAlertSubscriptionsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents CreateGlobalAlertToolStripMenuItem As DJBarButtonItem
    Friend WithEvents SendMessageToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AlertSettingsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ToolsToolStripMenuItem As DJBarButtonItem
    Friend WithEvents TaskAgentBarButtonItem As DevExpress.XtraBars.BarButtonItem

End Class
