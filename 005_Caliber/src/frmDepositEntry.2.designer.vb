Partial Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsbARDeposits As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbGLDeposits As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents uSGL As ucSearchGL
    Friend WithEvents uSO As Caliber.ucSearchOwner
    Friend WithEvents SplitContainerControl2 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents cboDebitGLAccount As System.Windows.Forms.ComboBox
    Friend WithEvents lblEntryType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDebitGLAccount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTransactionAccount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSelection As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboTransactionAccount As System.Windows.Forms.ComboBox
    Friend WithEvents btnEnter As ControlsLib.DJButton
    Friend WithEvents lblPostingCode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkAddToDepositSlip As ControlsLib.TGCheckBox
    Friend WithEvents cboPostingCode As System.Windows.Forms.ComboBox
    Friend WithEvents txtDescription As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblCostCenter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCostCenter As System.Windows.Forms.ComboBox

    Friend WithEvents txtAmount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPostingDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAmount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRefNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblRefNumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblBatchTotal As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnPost As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Panel3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tsbOpenFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbSaveFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewChangeApplicationOfPaymentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents gcBatch As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvBatch As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents dpPostingDate As System.Windows.Forms.DateTimePicker
End Class
