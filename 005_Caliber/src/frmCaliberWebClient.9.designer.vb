Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents lstContactGroups As ControlsLib.TGListBox
    Friend WithEvents ShowHideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHideLinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtACHNotice As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmnuACHNotice As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UseMasterACHNoticeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpSecurity As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnOverwritePasswords As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateUIDPWD As ControlsLib.DJButton
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents chkCCServiceRequest As ControlsLib.TGCheckBox
    Friend WithEvents chkCServiceRequest As ControlsLib.TGCheckBox
    Friend WithEvents btnInvoiceSettings As ControlsLib.DJButton
    Friend WithEvents pnlEmail As System.Windows.Forms.Panel
    Friend WithEvents txtEmail As ControlsLib.BMMultiLineTextBox
    Friend WithEvents chkEmailOther As ControlsLib.TGCheckBox
    Friend WithEvents chkEmailManager As ControlsLib.TGCheckBox
    Friend WithEvents chkSendEmail As ControlsLib.TGCheckBox
    Friend WithEvents btnUseGlobalEmailSettings As ControlsLib.DJButton
    Friend WithEvents chkCProfileDisplayName As ControlsLib.TGCheckBox
    Friend WithEvents WebToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents rSelectedProviders As System.Windows.Forms.RadioButton
    Friend WithEvents llOneWayEncryption As ControlsLib.DJLinkLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnEnableCheckbox As ControlsLib.DJButton
    Friend WithEvents tpDirectoryListing As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents scDirectory As System.Windows.Forms.SplitContainer
    Friend WithEvents chkDLCC As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLCC As System.Windows.Forms.Panel
    Friend WithEvents cboDLContactGroups As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkDLCCDesc3 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCDesc2 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCDesc1 As ControlsLib.TGCheckBox
    Friend WithEvents cboCCOrderBy3 As ControlsLib.BMComboBox
    Friend WithEvents lblCCOrderBy3 As System.Windows.Forms.Label
    Friend WithEvents cboCCOrderBy2 As ControlsLib.BMComboBox
End Class
