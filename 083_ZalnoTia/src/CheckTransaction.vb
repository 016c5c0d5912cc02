''' <summary>
''' A posted check entry in an account summary, with its check number and date held as text.
''' </summary>
Public Class CheckTransaction
    Public Property TransactionID As String
    Public Property CheckNumber As String
    Public Property TransactionAmount As Decimal
    Public Property DatePosted As String
    Public Property Description As String
End Class
