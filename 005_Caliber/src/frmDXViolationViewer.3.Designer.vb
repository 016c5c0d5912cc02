Partial Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

End Class
