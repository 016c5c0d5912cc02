' Declares a tab page type that adds nothing to XtraTabPage.
Imports DevExpress.XtraTab
Public Class DJTabPage
    Inherits XtraTabPage

    Public Sub New()
    End Sub
End Class
