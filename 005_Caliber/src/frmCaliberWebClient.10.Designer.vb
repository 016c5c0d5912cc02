Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents lblCCOrderBy2 As System.Windows.Forms.Label
    Friend WithEvents cboCCOrderBy1 As ControlsLib.BMComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pCCDown As System.Windows.Forms.PictureBox
    Friend WithEvents pCCUp As System.Windows.Forms.PictureBox
    Friend WithEvents chkDLCCDateRange As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCEnd As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCStart As ControlsLib.TGCheckBox
    Friend WithEvents lstDLCCOrder As ControlsLib.TGListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkDLCCPhoto As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCEmail As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCPhone As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCName As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCTitle As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLCCAddress As System.Windows.Forms.Panel
    Friend WithEvents chkDLCCOneLine As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCCountry As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCZipCode As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCState As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCCity As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCLotNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCUnitNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCAddress2 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCAddress1 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCAddress As ControlsLib.TGCheckBox
    Friend WithEvents chkDLC As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLC As System.Windows.Forms.Panel
    Friend WithEvents chkDLCDesc3 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCDesc2 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCDesc1 As ControlsLib.TGCheckBox
    Friend WithEvents cboCOrderBy3 As ControlsLib.BMComboBox
    Friend WithEvents lblCOrderBy3 As System.Windows.Forms.Label
    Friend WithEvents cboCOrderBy2 As ControlsLib.BMComboBox
    Friend WithEvents lblCOrderBy2 As System.Windows.Forms.Label
    Friend WithEvents cboCOrderBy1 As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pCDown As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
