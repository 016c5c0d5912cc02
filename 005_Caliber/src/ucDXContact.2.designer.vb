Partial Class ucDXContact
    Inherits DevExpress.XtraEditors.XtraUserControl

    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents pNames As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pMailingAddress As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pPhoneNumbers As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pEmail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pMailMatrix As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pDirectory As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pPictures As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pFamily As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pPets As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pSecurity As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pOtherInfo As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage12 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pAPIChangeLog As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlPrimaryRenter As System.Windows.Forms.Panel
    Friend WithEvents chkPrimaryRenter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlDisplayName As System.Windows.Forms.Panel
    Friend WithEvents Label10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rFLFL As System.Windows.Forms.RadioButton
    Friend WithEvents txtOther As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rOther As System.Windows.Forms.RadioButton
    Friend WithEvents rFF As System.Windows.Forms.RadioButton
    Friend WithEvents rTTL As System.Windows.Forms.RadioButton
    Friend WithEvents rTTFL As System.Windows.Forms.RadioButton
    Friend WithEvents rFFL As System.Windows.Forms.RadioButton
    Friend WithEvents cmbNameOptions As ControlsLib.BMComboBox
    Friend WithEvents txtDisplayName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlOwnerOccupants As System.Windows.Forms.Panel
    Friend WithEvents txt3rdPartyCompany As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label38 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chk3rdParty As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrimaryOccupant As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrimaryOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOccupant As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rPerson As System.Windows.Forms.RadioButton
    Friend WithEvents txtEntity As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pnlPerson As System.Windows.Forms.Panel
    Friend WithEvents txtLastName2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtMI1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLastName1 As DevExpress.XtraEditors.TextEdit
End Class
