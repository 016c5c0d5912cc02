Partial Class frmUnitDetailsNew
    Inherits DevExpress.XtraEditors.XtraUserControl

End Class
