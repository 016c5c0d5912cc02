' Declares the fields of a DevExpress XtraForm partial class: event-bound controls for a
' header-logo tab page, a report-visibility checkbox, letter-on-close and email options, plus
' private fields holding a client, a coupon setting, a list and two web-settings objects.
Imports Newtonsoft.Json
Imports Serilog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because each control field is declared WithEvents, methods can bind to its events through
    ''' Handles clauses, and assigning a different control to the field moves those handlers to the
    ''' new instance.
    ''' </summary>
    Friend WithEvents rdoAddressTypes As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblPrintSomethingOrOther As System.Windows.Forms.Label
    Friend WithEvents tpHeaderLogo As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlHeaderMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlHeader As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblHeaderInfo As ControlsLib.DJLabel
    Friend WithEvents pbHeader As System.Windows.Forms.PictureBox
    Friend WithEvents lblHeaderLogoText As ControlsLib.DJLabel
    Friend WithEvents btnChangeHeaderLogo As ControlsLib.DJButton
    Friend WithEvents cmnuHeader As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuHeaderLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuHeaderRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkShowOnReports As ControlsLib.TGCheckBox
    Friend WithEvents lblHeaderExplanation As ControlsLib.DJLabel
    Friend WithEvents btnResetClientOverridesForArcProcess As ControlsLib.DJButton
    Friend WithEvents cbPortalViolationsViewable As ControlsLib.TGCheckBox
    Friend WithEvents pbHelpPrintLetters As PictureBox
    Friend WithEvents pbHelp As PictureBox
    Friend WithEvents pnlSendLetterViolationOnClose As Panel
    Friend WithEvents cboViolationOnCloseTemplate As ControlsLib.BMComboBox
    Friend WithEvents chkSendLetterOnViolationClose As ControlsLib.TGCheckBox
    Friend WithEvents btnUseGlobalEmailSettings As ControlsLib.DJButton
    Friend WithEvents pnlEmail As Panel
    Friend WithEvents txtEmail As ControlsLib.BMMultiLineTextBox
    Friend WithEvents chkEmailOther As ControlsLib.TGCheckBox
    Friend WithEvents chkEmailManager As ControlsLib.TGCheckBox
    Friend WithEvents chkSendEmail As ControlsLib.TGCheckBox
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl

    Private mCS       As ClientCouponSetting
    ''' <summary>
    ''' As an ArrayList, this holds elements typed as Object, so code reading them must cast each
    ''' one and nothing stops elements of other types from being added.
    ''' </summary>
    Private mARCFDataObjects As ArrayList
    Private curClient As Common_Objects.Client
    ''' <summary>
    ''' This and the next field share the CaliberWebSettings type, so either can be assigned to the
    ''' other without conversion.
    ''' </summary>
    Private gblSettings As Common_Objects.CaliberWebSettings
    Private clientSettings As Common_Objects.CaliberWebSettings

End Class
