Partial Class frmDataMapperMCBBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents txtExcelPath As ControlsLib.DJTextBox
    Friend WithEvents btnBrowse As ControlsLib.DJButton
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnEvaluate As ControlsLib.DJButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlLines As System.Windows.Forms.Panel
    Friend WithEvents btnTest As ControlsLib.DJButton
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Required As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colUnique As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Transform As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Filler As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents chkIncludesHeader As ControlsLib.TGCheckBox
    Friend WithEvents lblHeaderRow As System.Windows.Forms.Label
    Friend WithEvents ndHeaderRow As ControlsLib.DJNumericUpDown
    Friend WithEvents ndFirstDataRow As ControlsLib.DJNumericUpDown
    Friend WithEvents lblFirstDataRow As System.Windows.Forms.Label
    Friend WithEvents chkImportAll As ControlsLib.TGCheckBox
    Friend WithEvents chkImportSpecific As ControlsLib.TGCheckBox
    Friend WithEvents ndStartingRow As ControlsLib.DJNumericUpDown
    Friend WithEvents lblStartingRow As System.Windows.Forms.Label
    Friend WithEvents lblEndingRow As System.Windows.Forms.Label
    Friend WithEvents ndEndingRow As ControlsLib.DJNumericUpDown
    Friend WithEvents txtProcessName As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmLines As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniDeleteSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniClearAll As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents imgLocks As System.Windows.Forms.ImageList
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents sbMain As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pbMain As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents dgExcelSource As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgDestination As ControlsLib.DJWindowsDataGridView
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarMain As DevExpress.XtraBars.Bar
    Friend WithEvents bbFile As DevExpress.XtraBars.BarButtonItem

End Class
