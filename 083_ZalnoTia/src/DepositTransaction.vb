''' <summary>
''' A posted deposit entry in an account summary, identified by transaction ID and serial number.
''' </summary>
Public Class DepositTransaction
    Public Property TransactionID As String
    Public Property SerialNumber As String
    Public Property TransactionAmount As Decimal
    Public Property DatePosted As String
    Public Property Description As String
End Class
