Partial Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tvMain As ControlsLib.DJTreeView
    Friend WithEvents pnlFieldCodes As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rAssignSelected As ControlsLib.BMRadioButton
    Friend WithEvents rAssignAll As ControlsLib.BMRadioButton
    Friend WithEvents lblVersion As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblLastUsed As Label
    Friend WithEvents lblNumLetters As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblSystemFilename As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents lblModifiedBy As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblLastModified As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents lblCreatedBy As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblDateCreated As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents tvAssign As ControlsLib.DJTreeView
    Friend WithEvents ofd As OpenFileDialog
    Friend WithEvents lblTemplateID As Label
    Friend WithEvents lblTemplateIDLabel As Label
    Friend WithEvents clstUsage As ControlsLib.TGCheckedListBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkMailingMatrix As ControlsLib.TGCheckBox
    Friend WithEvents lstTemplateFieldCodes As ControlsLib.TGListBox
    Friend WithEvents chkAfter As ControlsLib.TGCheckBox
    Friend WithEvents txtBlankText As ControlsLib.DJTextBox
    Friend WithEvents chkIsBlank As ControlsLib.TGCheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rDESC As ControlsLib.BMRadioButton
    Friend WithEvents rASC As ControlsLib.BMRadioButton
    Friend WithEvents Label7 As Label
    Friend WithEvents nItemCount As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label9 As Label
    Friend WithEvents nMaxWidth As DevExpress.XtraEditors.SpinEdit
End Class
