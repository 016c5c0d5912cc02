Imports DevExpress.XtraGrid.Views.Grid
Imports ControlsLib
Partial Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pbVendorSwitch As System.Windows.Forms.PictureBox
    Friend WithEvents lblCategory As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboRecurringCategory As ControlsLib.BMComboBox
    Friend WithEvents pnlRecurring As System.Windows.Forms.Panel
    Friend WithEvents btnSchedule As DJButton
    Friend WithEvents tmrCredits As System.Windows.Forms.Timer
    Friend WithEvents rdoHomeowner As System.Windows.Forms.RadioButton
    Friend WithEvents pbViewOwner As System.Windows.Forms.PictureBox
    Friend WithEvents cmbCostCenter As ControlsLib.BMComboBox
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnAPApproved As ControlsLib.DJButton
    Friend WithEvents btnBoardApproved As ControlsLib.DJButton
    Friend WithEvents btnMgrApproved As ControlsLib.DJButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents bwInvoiceSave As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwEventRaiser As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbl1099Required As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInsuranceExpired As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSaveNext As ControlsLib.DJButton
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents pbBoardOverride As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgILIS As ControlsLib.BMDataGridView
    Friend WithEvents gvILIS As GridView
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents bbiNewInvoice As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents bbiShowTiffViewer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
End Class
