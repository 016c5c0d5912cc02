Partial Class frmSelectInvoicesOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents clstClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents clstColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dpBetween2 As ControlsLib.BMDatePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dpBetween1 As ControlsLib.BMDatePicker
    Friend WithEvents rdBetween As ControlsLib.BMRadioButton
    Friend WithEvents dpSince As ControlsLib.BMDatePicker
    Friend WithEvents rdSince As ControlsLib.BMRadioButton
    Friend WithEvents rdToday As ControlsLib.BMRadioButton
    Friend WithEvents rdLastYear As ControlsLib.BMRadioButton
    Friend WithEvents rdThisYear As ControlsLib.BMRadioButton
    Friend WithEvents rdLastQuarter As ControlsLib.BMRadioButton
    Friend WithEvents rdThisQuarter As ControlsLib.BMRadioButton
    Friend WithEvents rdLastMonth As ControlsLib.BMRadioButton
    Friend WithEvents rdThisMonth As ControlsLib.BMRadioButton
    Friend WithEvents rdLastWeek As ControlsLib.BMRadioButton
    Friend WithEvents rdThisWeek As ControlsLib.BMRadioButton
    Friend WithEvents rdYesterday As ControlsLib.BMRadioButton
    Friend WithEvents rdAll As ControlsLib.BMRadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboSortBy As ControlsLib.BMComboBox
    Friend WithEvents cboThenSortBy As ControlsLib.BMComboBox
    Friend WithEvents lbThenSortBy As System.Windows.Forms.Label
    Friend WithEvents chkGroupByClient As ControlsLib.TGCheckBox
    Friend WithEvents rGroupInvoicesByPayment As ControlsLib.BMRadioButton
    Friend WithEvents rGroupPaymentsByInvoice As ControlsLib.BMRadioButton
    Friend WithEvents rNoGrouping As ControlsLib.BMRadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkShowTotals As ControlsLib.TGCheckBox
    Friend WithEvents chkShowSubTotals As ControlsLib.TGCheckBox
    Friend WithEvents chkSortByDESC As ControlsLib.TGCheckBox
    Friend WithEvents chkThenSortByDESC As ControlsLib.TGCheckBox
    Friend WithEvents chkShowDetail As ControlsLib.TGCheckBox
    Friend WithEvents lblBrace As System.Windows.Forms.Label
End Class
