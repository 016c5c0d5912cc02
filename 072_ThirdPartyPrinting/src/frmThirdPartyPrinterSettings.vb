' Declares the designer-side controls of a DevExpress form that holds a delinquency provider
' choice and the credential fields for two services. Each service has its own panel, tab control
' and credentials page; WithEvents lets other code handle their events with Handles clauses.
Imports ControlsLib.Globals
Imports CommonClasses.StaticData
Imports CommonClasses
Imports Newtonsoft.Json
Imports CommonClasses.cThirdPartyPrint.cThirdParty
Imports StaticObjects
Imports CaliberData
Imports CaliberData.cCaliberData


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmThirdPartyPrinterSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboDelinquencyProviders As ControlsLib.BMComboBox
    Friend WithEvents chkDelinquency As ControlsLib.TGCheckBox
    ''' <summary>
    ''' The panels group each service's tab control, so one service's fields can be shown or hidden
    ''' as a unit.
    ''' </summary>
    Friend WithEvents pnlHoaMailers As Panel
    Friend WithEvents pnlBankACount As Panel
    Friend WithEvents tabControlHoaMailers As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabControlBankACount As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabCredentialsHoaMailers As ControlsLib.DJTabPage
    Friend WithEvents tabCredentialsBankACount As ControlsLib.DJTabPage
    Friend WithEvents Label31 As Label
    ''' <summary>
    ''' The HOA mailer credentials take one API key, while the bank account credentials below take a
    ''' user name and password.
    ''' </summary>
    Friend WithEvents txtHMAPI_Key As ControlsLib.DJTextBox
    Friend WithEvents lblBACUserName As Label
    Friend WithEvents lblBACPassword As Label
    Friend WithEvents txtBACUserName As ControlsLib.DJTextBox
    Friend WithEvents txtBACPassword As ControlsLib.DJTextBox

End Class
