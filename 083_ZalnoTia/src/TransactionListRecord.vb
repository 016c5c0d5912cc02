''' <summary>
''' Holds one transaction row as plain properties with no logic; dates, codes and the running
''' balance stay text, while the amount is Decimal and the trace number Long.
''' </summary>
Public Class TransactionListRecord
    Public Property TransactionID As String

    Public Property InstitutionNumber As String

    Public Property AccountNumber As String

    Public Property TransactionDate As String

    Public Property PostedDate As String

    Public Property ExternalTransactionCode As String

    Public Property TransactionCodeType As String

    Public Property TransactionCodeDescription As String

    Public Property TraceNumber As Long

    Public Property Description As String

    Public Property DateLastUpdated As String

    ''' <summary>
    ''' Text, unlike TransactionAmount, so callers parse it before any arithmetic.
    ''' </summary>
    Public Property CurrentBalance As String

    Public Property TransactionAmount As Decimal

    Public Property CheckNumber As String

    Public Property EndingBalanceOnly As Boolean

    Public Property ItemAddress As String

    Public Property IsCheckTransaction As Boolean

End Class
