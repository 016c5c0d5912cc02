<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents ViolationLogToolStripMenuItem As DevExpress.XtraBars.BarSubItem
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
    Friend WithEvents tsbViolationLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbExportToExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDateFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbStatusFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbMiscFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbBulkPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRunBulkPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbReload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbMain2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents gcMain As ControlsLib.BMDataGridView
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pd As PrintDialog
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloseSelectedViolationsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents sep1 As ToolStripSeparator
    Friend WithEvents WhyIsThisItemRedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmiMassAdvance As ToolStripMenuItem
    Friend WithEvents SortByNameToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents pbHelp As PictureBox
    Friend WithEvents BtnViolationSuiteManager As DevExpress.XtraBars.BarButtonItem

    Friend vs As Common_Objects.ViewerSettings
    Private dTable As DataTable
    Private masterDocumentPath As String
    Private lblSet As Common_Objects.LabelSetting
    Private mPrintResult As Boolean
    Private mPrintResultMessage As String
    Private bps As BulkPrintSettings
    Private mTopParent As Control
End Class
