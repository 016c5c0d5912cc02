Partial Class frmDelinquencyStage
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents llDelete As ControlsLib.DJLinkLabel
    Friend WithEvents llEdit As ControlsLib.DJLinkLabel
    Friend WithEvents llAdd As ControlsLib.DJLinkLabel
    Friend WithEvents chkDoNotAcceptPayment As ControlsLib.TGCheckBox
    Friend WithEvents chkShowOnReports As ControlsLib.TGCheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtStageCode As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtStageName As ControlsLib.DJTextBox
    Friend WithEvents chkIncludeCoupon As ControlsLib.TGCheckBox
    Friend WithEvents chkSendStatement As ControlsLib.TGCheckBox
    Friend WithEvents chkSendLetter As ControlsLib.TGCheckBox
    Friend WithEvents chkAssessFees As ControlsLib.TGCheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudFollowUp As ControlsLib.DJNumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboTemplates As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents cmFees As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniAddFee As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniEditFee As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniDeleteFee As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkSendLetterOptional As ControlsLib.TGCheckBox
    Friend WithEvents chkSendStatementOptional As ControlsLib.TGCheckBox
    Friend WithEvents chkManualStage As ControlsLib.TGCheckBox
    Friend WithEvents chkStatementHold As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStatementNote As ControlsLib.BMMultiLineTextBox
    Friend WithEvents chkNoWebLogin As ControlsLib.TGCheckBox
    Friend WithEvents chkOverrrideMailMatrix As ControlsLib.TGCheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cboResaleStatus As ControlsLib.BMComboBox
    Friend WithEvents chkAutoClose As ControlsLib.TGCheckBox
    Friend WithEvents chkSendToAllContactAddressess As ControlsLib.TGCheckBox
    Friend WithEvents grpSendPrintOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkCollateStatementsAndLetters As ControlsLib.TGCheckBox
    Friend WithEvents chkRepeatIf As ControlsLib.TGCheckBox
    Friend WithEvents chkAdvanceIf As ControlsLib.TGCheckBox
End Class
