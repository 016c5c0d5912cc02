Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents AddFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SwitchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecurityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpLinks As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpSettings As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlC As Panel
    Friend WithEvents chkCProfileMailingAddress As ControlsLib.TGCheckBox
    Friend WithEvents chkCWebLinks As ControlsLib.TGCheckBox
    Friend WithEvents chkCProfile As ControlsLib.TGCheckBox
    Friend WithEvents chkCMaintenance As ControlsLib.TGCheckBox
    Friend WithEvents chkCDocuments As ControlsLib.TGCheckBox
    Friend WithEvents chkCCompliance As ControlsLib.TGCheckBox
    Friend WithEvents chkCAccounting As ControlsLib.TGCheckBox
    Friend WithEvents chkCACHSetup As ControlsLib.TGCheckBox
    Friend WithEvents chkC As ControlsLib.TGCheckBox
    Friend WithEvents pnlCC As Panel
    Friend WithEvents chkCCWebLinks As ControlsLib.TGCheckBox
    Friend WithEvents chkCCProfile As ControlsLib.TGCheckBox
    Friend WithEvents chkCCMaintenance As ControlsLib.TGCheckBox
    Friend WithEvents chkCCInvoices As ControlsLib.TGCheckBox
    Friend WithEvents chkCCDocuments As ControlsLib.TGCheckBox
    Friend WithEvents chkCCDelinquency As ControlsLib.TGCheckBox
    Friend WithEvents chkCCCompliance As ControlsLib.TGCheckBox
    Friend WithEvents chkCC As ControlsLib.TGCheckBox
    Friend WithEvents tpPaymentOptions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents rPONone As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkUseCaliberWeb2 As ControlsLib.TGCheckBox
End Class
