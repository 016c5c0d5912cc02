Partial Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

    Friend WithEvents DeleteNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuContacts As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewContactToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditContactToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteContactToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkAllRatings As ControlsLib.TGCheckBox
    Friend WithEvents txtAccountNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cboAccountTypes As ControlsLib.BMComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cboPaymentTerms As ControlsLib.BMComboBox
    Friend WithEvents chk1099Required As ControlsLib.TGCheckBox
    Friend WithEvents txtCheckDisplayName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtCreditLimit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtStateTaxIDNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtSoleProprietorSSN As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtSoleProprietorName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents chkSoleProprietor As ControlsLib.TGCheckBox
    Friend WithEvents pnlSoleProprietor As System.Windows.Forms.Panel
    Friend WithEvents chkEDDReported As ControlsLib.TGCheckBox
    Friend WithEvents chkEDDRequired As ControlsLib.TGCheckBox
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents txtContractorLicense As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtBusinessLicense As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cboForm1099Types As ControlsLib.BMComboBox
    Friend WithEvents clstPaymentTypes As ControlsLib.TGCheckedListBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents pnl1099 As System.Windows.Forms.Panel
    Friend WithEvents cmnuInvoices As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EnterNewInvoiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakePaymentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label

End Class
