''' <summary>
''' Extra attributes for a payment, with a check memo that starts empty.
''' </summary>
Public Class MpAdditionalAttributes
    Public Property checkMemo As String = String.Empty
End Class
