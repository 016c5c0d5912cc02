Partial Class frmConfigDelinquencyStageOverride
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Label1 As ControlsLib.DJLabel
    Friend WithEvents lblNotificationProcess As ControlsLib.DJLabel
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnReset As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkAssessFees As ControlsLib.TGCheckBox
    Friend WithEvents Label2 As ControlsLib.DJLabel
    Friend WithEvents chkSendLetter As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeCoupon As ControlsLib.TGCheckBox
    Friend WithEvents chkSendStatement As ControlsLib.TGCheckBox
    Friend WithEvents cboTemplates As ControlsLib.BMComboBox
    Friend WithEvents colUse As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label4 As ControlsLib.DJLabel
    Friend WithEvents chkSendStatementOptional As ControlsLib.TGCheckBox
    Friend WithEvents chkSendLetterOptional As ControlsLib.TGCheckBox
    Friend WithEvents chkStatementHold As ControlsLib.TGCheckBox
    Friend WithEvents txtStatementNote As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label5 As ControlsLib.DJLabel
    Friend WithEvents chkSendToAllContactAddressess As ControlsLib.TGCheckBox
    Friend WithEvents grpSendPrintOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkCollateStatementsAndLetters As ControlsLib.TGCheckBox
    Friend WithEvents chkAutoClose As ControlsLib.TGCheckBox
    Friend WithEvents cboResaleStatus As ControlsLib.BMComboBox
    Friend WithEvents Label7 As ControlsLib.DJLabel
    Friend WithEvents chkNoWebLogin As ControlsLib.TGCheckBox
    Friend WithEvents chkManualStage As ControlsLib.TGCheckBox
    Friend WithEvents chkDoNotAcceptPayment As ControlsLib.TGCheckBox
    Friend WithEvents chkShowOnReports As ControlsLib.TGCheckBox
    Friend WithEvents cmbCalculationTypes As ControlsLib.BMComboBox
    Friend WithEvents Label9 As ControlsLib.DJLabel
    Friend WithEvents txtNoActionAmount As ControlsLib.DecimalTextBox
    Friend WithEvents txtAdvanceAmount As ControlsLib.DecimalTextBox
    Friend WithEvents chkNoActionIf As ControlsLib.TGCheckBox
    Friend WithEvents txtRepeatAmount As ControlsLib.DecimalTextBox
    Friend WithEvents chkAdvanceIf As ControlsLib.TGCheckBox
    Friend WithEvents nudFollowUp As ControlsLib.DJNumericUpDown
    Friend WithEvents Label3 As ControlsLib.DJLabel
    Friend WithEvents Label6 As ControlsLib.DJLabel
    Friend WithEvents chkRepeatIf As ControlsLib.TGCheckBox
    Friend WithEvents chkOverrrideMailMatrix As ControlsLib.TGCheckBox
    Friend WithEvents TabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpActions As ControlsLib.DJTabPage
    Friend WithEvents tpFollowOnActions As ControlsLib.DJTabPage
    Friend WithEvents tpOptions As ControlsLib.DJTabPage
    Friend WithEvents tpStatementNote As ControlsLib.DJTabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
