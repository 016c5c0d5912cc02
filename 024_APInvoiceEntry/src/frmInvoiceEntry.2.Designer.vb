Partial Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboClients As InvoiceEntryGridLookup
    Friend WithEvents cboVendors As InvoiceEntryGridLookup
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtpInvoiceDate As ControlsLib.BMDatePickerInvoice
    Friend WithEvents dtpReceived As ControlsLib.BMDatePickerInvoice
    Friend WithEvents dtpDueDate As ControlsLib.BMDatePickerInvoice
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkReceived As ControlsLib.TGCheckBox
    Friend WithEvents chkValidated As ControlsLib.TGCheckBox
    Friend WithEvents dtpValidated As ControlsLib.BMDatePickerInvoice
    Friend WithEvents chkAPApproved As ControlsLib.TGCheckBox
    Friend WithEvents dtpAPApproved As ControlsLib.BMDatePickerInvoice
    Friend WithEvents chkMgrApproved As ControlsLib.TGCheckBox
    Friend WithEvents dtpMgrApproved As ControlsLib.BMDatePickerInvoice
    Friend WithEvents chkBoardApproved As ControlsLib.TGCheckBox
    Friend WithEvents dtpBoardApproved As ControlsLib.BMDatePickerInvoice
    Friend WithEvents chkOnHold As ControlsLib.TGCheckBox
    Friend WithEvents dtpOnHold As ControlsLib.BMDatePickerInvoice
    Friend WithEvents chkRejected As ControlsLib.TGCheckBox
    Friend WithEvents dtpRejected As ControlsLib.BMDatePickerInvoice
    Friend WithEvents cboRejectedBy As ControlsLib.BMComboBox
    Friend WithEvents pnlApproved As System.Windows.Forms.Panel
    Friend WithEvents txtActionComments As ControlsLib.BMMultiLineTextBox
    Friend WithEvents pnlRejected As System.Windows.Forms.Panel
    Friend WithEvents chkReadyToPay As ControlsLib.TGCheckBox
    Friend WithEvents dtpReadyToPay As ControlsLib.BMDatePickerInvoice
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtInvoiceNumber As ControlsLib.DJTextBox
    Friend WithEvents cboPaymentTerms As ControlsLib.BMComboBox
    Friend WithEvents Label8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboPaymentMethods As ControlsLib.BMComboBox
    Friend WithEvents Label9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboBankGLAccounts As InvoiceEntryComboBox
    Friend WithEvents Label10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSaveNew As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents Label13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTotal As DevExpress.XtraEditors.LabelControl
End Class
