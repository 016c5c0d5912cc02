Partial Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents chkDLCAllOtherOwners As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCPrimaryOwner As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCEmail As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCPhone As ControlsLib.TGCheckBox
    Friend WithEvents Panel9 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rDLCLF As ControlsLib.BMRadioButton
    Friend WithEvents rDLCFL As ControlsLib.BMRadioButton
    Friend WithEvents chkDLCName As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLCMailingAddress As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkDLCMailingOneLine As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingCountry As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingZipCode As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingState As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingCity As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingLotNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingUnitNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingAddress2 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingAddress1 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingAddress As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLCUnitAddress As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkDLCUnitOneLine As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitCountry As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitZipCode As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitState As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitCity As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitLotNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitUnitNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitAddress2 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitAddress1 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCUnitAddress As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLCC As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkDLCCEnd As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCStart As ControlsLib.TGCheckBox
    Friend WithEvents lstDLCCOrder As ControlsLib.TGListBox
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDLCCPhoto As ControlsLib.TGCheckBox

End Class
