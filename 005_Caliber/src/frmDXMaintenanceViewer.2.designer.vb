Partial Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents StatusBar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ReportToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents SettingsToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents FiltersToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BulkPrintToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents MaintenanceLogToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ExportToExcelToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem6 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents AutoLoadToolStripMenuItemBase As DevExpress.XtraBars.BarSubItem
    Friend WithEvents AutoLoadToolStripMenuItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents AutoLoadAtHomeLevelToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ShowGridLinesToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents DisplayColumnsToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents AllowClosedItemsToBeBulkPrintedToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents DateRangeToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents StatusToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents MiscellaneousToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ResetFiltersToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BulkPrintModeToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents RunToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbAutoLoad As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowGridLines As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbMaintenanceLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbExportToExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDateFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbStatusFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbMiscFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbBulkPrint As DevExpress.XtraBars.BarButtonItem
End Class
