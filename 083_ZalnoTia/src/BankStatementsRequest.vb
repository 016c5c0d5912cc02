''' <summary>
''' Request naming an account and a statement date, both passed as strings.
''' </summary>
Public Class BankStatementsRequest
    Public Property AccountNumber As String
    Public Property StatementDate As String
End Class
