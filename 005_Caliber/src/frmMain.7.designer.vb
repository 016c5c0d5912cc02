Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SeparatorToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeparatorToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents imglLocks As System.Windows.Forms.ImageList
    Friend WithEvents SeparatorToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeparatorToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bwACH As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwLoadUCAdmin As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwValidation As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwDelinquency As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwReportRunner As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwOutgoingACH As System.ComponentModel.BackgroundWorker
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private WithEvents devAlert As DevExpress.XtraBars.Alerter.AlertControl
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents statusbarmain As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents pbStatusBar As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem4 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents MainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents FileToolStripMenuItem As Caliber.DJBarButtonItem
    Friend WithEvents FileMenuPopup As DevExpress.XtraBars.PopupMenu
    Friend WithEvents LoginToolStripMenuItem As Caliber.DJBarButtonItem
    Friend WithEvents ExitToolStripMenuItem As Caliber.DJBarButtonItem
    Friend WithEvents ViewToolStripMenuItem As Caliber.DJBarButtonItem
    Friend WithEvents ViewMenuPopup As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ToolboxesToolStripMenuItem As Caliber.DJBarSubItem
    Friend WithEvents DataHierarchyToolStripMenuItem As Caliber.DJBarButtonItem
    Friend WithEvents SearchToolStripMenuItem As Caliber.DJBarButtonItem
    Friend WithEvents AdvancedSearchToolStripMenuItem As Caliber.DJBarButtonItem
    Friend WithEvents mniAlerts As Caliber.DJBarButtonItem
    Friend WithEvents mniTasks As Caliber.DJBarButtonItem
    Friend WithEvents mniArchitecturalViewer As Caliber.DJBarButtonItem
    Friend WithEvents mniDelinquencyToolbox As Caliber.DJBarButtonItem
    Friend WithEvents DepositsViewerToolStripMenuItem As Caliber.DJBarButtonItem
    Friend WithEvents InvoicesToolStripMenuItem As Caliber.DJBarButtonItem
End Class
