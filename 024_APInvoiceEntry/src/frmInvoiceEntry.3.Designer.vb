Partial Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents cboCodes As InvoiceEntryGridLookup
    Friend WithEvents Label15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkCombine As ControlsLib.TGCheckBox
    Friend WithEvents txtPONumber As ControlsLib.DJTextBox
    Friend WithEvents Label16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmnuLineItems As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowLineItemDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbViewVendor As System.Windows.Forms.PictureBox
    Friend WithEvents pbClient As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCode As System.Windows.Forms.Panel
    Friend WithEvents pnlClient As System.Windows.Forms.Panel
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblTotalLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteLineItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dtpPostingDate As ControlsLib.BMDatePickerInvoice
    Friend WithEvents chkPostToGL As ControlsLib.TGCheckBox
    Friend WithEvents chkRecurring As ControlsLib.TGCheckBox
    Friend WithEvents chkUsePreviousAmounts As ControlsLib.TGCheckBox
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents rVendor As System.Windows.Forms.RadioButton
    Friend WithEvents rEmployee As System.Windows.Forms.RadioButton
    Friend WithEvents pbViewEmployee As System.Windows.Forms.PictureBox
    Friend WithEvents pbViewOtherPayee As System.Windows.Forms.PictureBox
    Friend WithEvents rdoOtherPayee As System.Windows.Forms.RadioButton
    Friend WithEvents dgNotes As ControlsLib.DJDataGridView
    Friend WithEvents cboEmployees As InvoiceEntryComboBox
    Friend WithEvents cboOtherPayees As InvoiceEntryComboBox
    Friend WithEvents cboOwners As InvoiceEntryComboBox
    Friend WithEvents pnlVEOP As System.Windows.Forms.Panel
    Friend WithEvents pnlOwner As System.Windows.Forms.Panel
    Friend WithEvents txtHomeowner As ControlsLib.DJTextBox
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNote As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkAllAccountTypes As ControlsLib.TGCheckBox
    Friend WithEvents lblCheckNumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPaymentDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCheckNumber As ControlsLib.DJTextBox
    Friend WithEvents dtpPaymentDate As ControlsLib.BMDatePickerInvoice
    Friend WithEvents cboVendorCode As InvoiceEntryGridLookup
End Class
