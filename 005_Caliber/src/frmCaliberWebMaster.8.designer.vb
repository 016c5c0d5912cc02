Partial Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents CopyLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CutLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents RenameLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SecurityLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents sbLinkMain As ToolStripStatusLabel
    Friend WithEvents cmnuURL As ContextMenuStrip
    Friend WithEvents AddNewLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditLinkToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteLink As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents MoveURLUpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MoveURLDownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SwitchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SwitchLinkToolStripMenuItem As ToolStripMenuItem
#Region "Settings Tab"
    Friend WithEvents tpSettings As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlC As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkC As ControlsLib.TGCheckBox
    Friend WithEvents pnlCC As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkCC As ControlsLib.TGCheckBox
    Friend WithEvents chkCWebLinks As ControlsLib.TGCheckBox

    Friend WithEvents chkCProfile As ControlsLib.TGCheckBox
    Friend WithEvents chkCMaintenance As ControlsLib.TGCheckBox
    Friend WithEvents chkCDocuments As ControlsLib.TGCheckBox
    Friend WithEvents chkCCompliance As ControlsLib.TGCheckBox
    Friend WithEvents chkCAccounting As ControlsLib.TGCheckBox
    Friend WithEvents chkCACHSetup As ControlsLib.TGCheckBox

    Friend WithEvents chkCCWebLinks As ControlsLib.TGCheckBox

    Friend WithEvents chkCCProfile As ControlsLib.TGCheckBox
    Friend WithEvents chkCCMaintenance As ControlsLib.TGCheckBox
    Friend WithEvents chkCCInvoices As ControlsLib.TGCheckBox
    Friend WithEvents chkCCDocuments As ControlsLib.TGCheckBox
    Friend WithEvents chkCCDelinquency As ControlsLib.TGCheckBox
    Friend WithEvents chkCCCompliance As ControlsLib.TGCheckBox
#End Region
End Class
