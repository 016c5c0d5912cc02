''' <summary>
''' A charge or credit entry within an account summary; its cleared date is held as text.
''' </summary>
Public Class BankChargeOrCredit
    Public Property TransactionID As String
    Public Property Description As String
    Public Property TransactionAmount As Decimal
    Public Property DateCleared As String
    Public Property ExternalTransactionCode As String
End Class
