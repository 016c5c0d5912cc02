Partial Class frmMCBTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents dgMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents dgTAccts As ControlsLib.DJDataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddNewEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReverseEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VoidTransactionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
    Friend WithEvents lblTodaysBal As ControlsLib.DJLabel
    Friend WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPostingCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRefNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOpenAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBalance As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents bwLoadTransactions As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwLoadDetail As System.ComponentModel.BackgroundWorker

    Friend WithEvents gvmain As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents pnlRight As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlLeft As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar5 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowReversals As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNotationColumn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbReverse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbChangeTransactionAccounts As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNotes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeposits As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    Private WithEvents fStatus As Common_Objects.frmStatus
End Class
