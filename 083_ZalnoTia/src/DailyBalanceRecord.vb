''' <summary>
''' An ending balance for a single calendar date.
''' </summary>
Public Class DailyBalanceRecord
    Public Property BalanceDate As Date
    Public Property EndingBalance As Decimal
End Class
