Partial Class frmTiffViewer
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pbMain As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFile As ControlsLib.DJTextBox
    Friend WithEvents btnBrowse As ControlsLib.DJButton
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnlImage As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents pnlControlsBack As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlControls As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnAttachToInvoice As ControlsLib.DJButton
    Friend WithEvents btnNote As ControlsLib.DJButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ForecolorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnClear As ControlsLib.DJButton
    Friend WithEvents wbMain As System.Windows.Forms.WebBrowser

    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents tsMain As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsMainFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsMainPages As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popFileLoadScannedImage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFileExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPages As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popPagesNextPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesPreviousPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesLastPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesFirstPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesSelectCurrentPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesSelectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesDeselectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPagesClear As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbSelected As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbSeparator As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tsOptionsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsOptions As DevExpress.XtraBars.Bar
    Friend WithEvents tsOptionsZoomIn As DevExpress.XtraBars.BarButtonItem
End Class
