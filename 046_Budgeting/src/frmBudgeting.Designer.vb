Partial Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pnlClientArea As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtYear As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNote As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboClients As SharedObjects.kwCombobox
    Friend WithEvents lblExpense As System.Windows.Forms.Label
    Friend WithEvents lblIncome As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblDiff As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkLocked As ControlsLib.TGCheckBox
    Friend WithEvents chkApproved As ControlsLib.TGCheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncreaseDecreaseEntireRowByPercentageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bw1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbCostCenters As ControlsLib.BMComboBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents bwComputeIEtotals As System.ComponentModel.BackgroundWorker
    Friend WithEvents dgBudget As ControlsLib.BMDataGridView
    Friend WithEvents gvBudget As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSwitchTotalColumn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FilePopupMenu As DevExpress.XtraBars.PopupMenu
End Class
