Public Class ARoutput
End Class
Namespace Global.Alerts
    Public Class AlertEngine
    End Class
End Namespace
