''' <summary>
''' Groups daily ending balances, posted transactions and intraday transactions; each list is
''' Nothing until assigned.
''' </summary>
Public Class AccountHistoryRecord
    Inherits APIResponse

    Public Property DailyEndingBalances As List(Of DailyBalanceRecord)

    Public Property Transactions As List(Of TransactionListRecord)

    Public Property IntraDayTransactions As List(Of IntraDayTransactionRecord)

End Class
