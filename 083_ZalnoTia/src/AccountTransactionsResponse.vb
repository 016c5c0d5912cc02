''' <summary>
''' Response holding per-account transaction summaries; each summary pairs one account's ending
''' balance with its check, deposit, and bank charge or credit lists, which stay Nothing until
''' assigned.
''' </summary>
Public Class AccountTransactionsResponse
    Inherits APIResponse
    Public Property AccountTransactions As List(Of AccountTransactionSummary)
End Class
Public Class AccountTransactionSummary
    Public Property AccountNumber As Long
    Public Property EndingBalance As Decimal
    Public Property CheckTransactions As List(Of CheckTransaction)
    Public Property DepositTransactions As List(Of DepositTransaction)
    Public Property BankChargesOrCredits As List(Of BankChargeOrCredit)
End Class
