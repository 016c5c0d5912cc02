' Declares a class whose body defines no members, fields or behavior.
Imports DevExpress.XtraEditors

Public Class frmTALBEROAccountRequestInfo

End Class
