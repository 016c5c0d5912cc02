Partial Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents chkDLCCEmail As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCPhone As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCName As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCTitle As ControlsLib.TGCheckBox
    Friend WithEvents pnlDLCCAddress As DevExpress.XtraEditors.PanelControl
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
    Friend WithEvents chkDLCC As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCDateRange As ControlsLib.TGCheckBox
    Friend WithEvents pCDown As System.Windows.Forms.PictureBox
    Friend WithEvents pCUp As System.Windows.Forms.PictureBox
    Friend WithEvents pCCDown As System.Windows.Forms.PictureBox
    Friend WithEvents pCCUp As System.Windows.Forms.PictureBox
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents cboCCOrderBy3 As ControlsLib.BMComboBox
    Friend WithEvents lblCCOrderBy3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCCOrderBy2 As ControlsLib.BMComboBox
    Friend WithEvents lblCCOrderBy2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCCOrderBy1 As ControlsLib.BMComboBox
    Friend WithEvents Label13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCOrderBy3 As ControlsLib.BMComboBox
    Friend WithEvents lblCOrderBy3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCOrderBy2 As ControlsLib.BMComboBox
    Friend WithEvents lblCOrderBy2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCOrderBy1 As ControlsLib.BMComboBox
    Friend WithEvents Label8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDLCCDesc3 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCDesc2 As ControlsLib.TGCheckBox
    Friend WithEvents chkDLCCDesc1 As ControlsLib.TGCheckBox
End Class
