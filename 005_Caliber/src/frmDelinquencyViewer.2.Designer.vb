Partial Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Component Designer generated code "

    Private WithEvents imageList1 As ImageList

#End Region
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents bwDelinquencyLog As System.ComponentModel.BackgroundWorker
    Private WithEvents ImageList2 As ImageList
    Friend WithEvents Timer1 As Timer
    Friend WithEvents lblViewType As Label
    Friend WithEvents gvSimple As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvComplex As DevExpress.XtraGrid.Views.Grid.GridView

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents bbsbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bbpbMain As DevExpress.XtraBars.BarEditItem
    Friend WithEvents bbsbMain2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents Bar5 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiAutoLoadTSB As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelinquencyLogTSB As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToExcelTSB As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiMiscFilter As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiReload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSwitchView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar6 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiReportToolStripMenuItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiDelinquencyLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExportToExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem18 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu2 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbiAutoLoad As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExcludeHome As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDisplayColums As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem21 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu3 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiMiscellaneousToolStripMenuItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiResetFilters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents dgSimple As ControlsLib.BMDataGridView
    Friend WithEvents dgComplex As ControlsLib.BMDataGridView
End Class
