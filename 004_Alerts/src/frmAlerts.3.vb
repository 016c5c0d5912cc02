Partial Public Class frmAlerts
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Events "

#End Region

End Class
