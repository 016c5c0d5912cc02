Imports ControlsLib

Partial Class frmManagementCompanySettings
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPhone As DJTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtACHNote As BMMultiLineTextBox
    Friend WithEvents tpBanking As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents chkPayleaseEnable As TGCheckBox
    Friend WithEvents chkCentralDisbursing As TGCheckBox
    Friend WithEvents txtPercentLateFee As ControlsLib.DecimalTextBox
    Friend WithEvents rdoPercentLateFe As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFixedLateFee As System.Windows.Forms.RadioButton
    Friend WithEvents txtMgmtCoID As DJTextBox
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents nudNumberofDays As DJNumericUpDown
    Friend WithEvents Label18 As Windows.Forms.Label
    Friend WithEvents Label20 As Windows.Forms.Label
    Friend WithEvents Label19 As Windows.Forms.Label
    Friend WithEvents tpAccounting As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label22 As Windows.Forms.Label
    Friend WithEvents chkIncludePaymentString As TGCheckBox
    Friend WithEvents chkIncludeLineItemDescription As TGCheckBox
    Friend WithEvents chkIncludeInvoiceNumber As TGCheckBox
    Friend WithEvents chkIncludeCheckNumber As TGCheckBox
    Friend WithEvents chkEnableVeltalixPayAutomation As TGCheckBox
    Friend WithEvents chkIncludePayee As TGCheckBox
    Friend WithEvents chkEnableThirdParty1 As TGCheckBox
    Friend WithEvents tpSettings As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents chkTrackVendorInsurance As TGCheckBox
    Friend WithEvents chkCaliberWeb As TGCheckBox
    Friend WithEvents chkDefaultSalesTax As TGCheckBox
    Friend WithEvents chkMaintCo As TGCheckBox
    Friend WithEvents chkUseWordPrintDialog As TGCheckBox
    Friend WithEvents chkNoInsuranceSameAsExpired As TGCheckBox
    Friend WithEvents chkUseRental As TGCheckBox
    Friend WithEvents chkAppendLongDescription As TGCheckBox
    Friend WithEvents chkUseDoubleNamesForStatementsAndCouponsOutputs As TGCheckBox
    Friend WithEvents chkAssignUsersBasedOnCostCenters As TGCheckBox
    Friend WithEvents chkiColligo As TGCheckBox
    Friend WithEvents chkiColligoAlwaysGenerateNewMatters As TGCheckBox
    Friend WithEvents chkAllowDelinquencyInterest As TGCheckBox
    Friend WithEvents chkUseOfficialAddressOnChecks As TGCheckBox
    Friend WithEvents chkAbbreviateStubInformation As TGCheckBox
    Friend WithEvents txtNSFFee As DJTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents chkAutoFines As TGCheckBox
    Friend WithEvents chkVendorRating As TGCheckBox
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rgClosingProcess As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gcApAutomation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtWebsite As DJTextBox
    Friend WithEvents Label21 As Windows.Forms.Label
    Friend WithEvents tpHeaderLogo As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlHeaderMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkShowOnReports As TGCheckBox
    Friend WithEvents pnlHeader As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblHeaderExplanation As DJLabel
    Friend WithEvents lblHeaderInfo As DJLabel
    Friend WithEvents pbHeader As Windows.Forms.PictureBox
    Friend WithEvents lblHeaderLogoText As DJLabel
    Friend WithEvents btnChangeHeaderLogo As DJButton
    Friend WithEvents cmHeader As ContextMenuStrip
End Class
