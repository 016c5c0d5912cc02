Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

End Class
