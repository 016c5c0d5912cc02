Partial Class frmUsers
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As ControlsLib.DJTextBox
    Friend WithEvents txtUserName As ControlsLib.DJTextBox
    Friend WithEvents txtEmail As ControlsLib.DJTextBox
    Friend WithEvents txtPhone As ControlsLib.DJTextBox
    Friend WithEvents txtLastName As ControlsLib.DJTextBox
    Friend WithEvents txtFirstName As ControlsLib.DJTextBox
    Friend WithEvents cboRoles As ControlsLib.BMComboBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents txtMobile As ControlsLib.DJTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpUserInfo As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpAssignments As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lstAssigned As ControlsLib.TGListBox
    Friend WithEvents rAssigned As System.Windows.Forms.RadioButton
    Friend WithEvents rAll As System.Windows.Forms.RadioButton
    Friend WithEvents llRemove As ControlsLib.DJLinkLabel
    Friend WithEvents Label21 As Label
    Friend WithEvents llAdd As ControlsLib.DJLinkLabel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents tpAdvanced As DevExpress.XtraTab.XtraTabPage


    Friend WithEvents txtSuffix As ControlsLib.DJTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtPrefix As ControlsLib.DJTextBox
    Friend WithEvents txtFax As ControlsLib.DJTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtCountry As ControlsLib.DJTextBox
    Friend WithEvents txtZip As ControlsLib.DJTextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtState As ControlsLib.DJTextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtCity As ControlsLib.DJTextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtAddress2 As ControlsLib.DJTextBox
    Friend WithEvents txtAddress1 As ControlsLib.DJTextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents btnResizeSignature As ControlsLib.DJButton
    Friend WithEvents btnLoadSignature As ControlsLib.DJButton
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents pbSig As System.Windows.Forms.PictureBox
End Class
