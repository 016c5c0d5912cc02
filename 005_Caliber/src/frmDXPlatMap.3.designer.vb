Partial Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private WithEvents fV As frmViolation

End Class
