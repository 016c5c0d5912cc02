''' <summary>
''' Code and message pair describing one error, as listed by ChargebackResponse.
''' </summary>
Public Class ErrorRecord
    Public Property Code As String
    Public Property Message As String
End Class
