Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pCUp As PictureBox
    Friend WithEvents lstDLCOrder As ControlsLib.TGListBox
    Friend WithEvents pnlDLCPeople As Panel
    Friend WithEvents chkDLCSplitSpouse As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCThirdParties As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCAllOtherOccupants As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCPrimaryOccupant As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCAllOtherOwners As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCPrimaryOwner As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCEmail As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCPhone As ControlsLib.TGCheckBox
    Friend WithEvents Panel9 As Panel
    Friend WithEvents rDLCLF As RadioButton
    Friend WithEvents rDLCFL As RadioButton
    Friend WithEvents chkDLCName As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLCMailingAddress As Panel
    Friend WithEvents chkDLCMailingOneLine As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingCountry As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingZipCode As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingState As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingCity As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingUnitNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingAddress2 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingAddress1 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCMailingAddress As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLCUnitAddress As Panel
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
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
End Class
