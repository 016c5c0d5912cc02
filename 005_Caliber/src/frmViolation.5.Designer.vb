Partial Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents dgHearings As ControlsLib.DJDataGridView
    Private WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Panel6 As System.Windows.Forms.Panel
    Private WithEvents cmImage As ContextMenuStrip
    Private WithEvents SaveToFileToolStripMenuItem As ToolStripMenuItem
    Private WithEvents pnlPlat As System.Windows.Forms.Panel
    Private WithEvents ViewPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmnuLetters As System.Windows.Forms.ContextMenuStrip
    Private WithEvents ReprintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmnuActions As System.Windows.Forms.ContextMenuStrip
    Private WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents Panel7 As System.Windows.Forms.Panel
    Private WithEvents Panel8 As System.Windows.Forms.Panel
    Private WithEvents Panel10 As System.Windows.Forms.Panel
    Private WithEvents Panel9 As System.Windows.Forms.Panel
    Private WithEvents Panel11 As System.Windows.Forms.Panel
    Private WithEvents Panel12 As System.Windows.Forms.Panel
    Private WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tpRequiredAction As DevExpress.XtraTab.XtraTabPage
    Private WithEvents Panel13 As System.Windows.Forms.Panel
    Private WithEvents btnLoadOverride As ControlsLib.DJButton
    Private WithEvents btnLoadMaster As ControlsLib.DJButton
    Private WithEvents Label21 As System.Windows.Forms.Label
    Private WithEvents chkHistoryMode As DevExpress.XtraEditors.CheckEdit
    Private WithEvents lblCreatedBy As System.Windows.Forms.Label
    Private WithEvents cboInspectors As ControlsLib.BMComboBox
    Private WithEvents llWhyBlank As ControlsLib.DJLinkLabel
    Private WithEvents btnDuplicate As ControlsLib.DJButton
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents pbHelpDuplicate As System.Windows.Forms.PictureBox
    Private WithEvents pd As System.Windows.Forms.PrintDialog
    Private WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colNote As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colAuthor As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents chkAutoFines As DevExpress.XtraEditors.CheckEdit
    Private WithEvents btnSaveAndClose As ControlsLib.DJButton
End Class
