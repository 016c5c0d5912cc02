''' <summary>
''' Asks for listed accounts' transactions between two dates; the list starts Nothing.
''' </summary>
Public Class AccountTransactionsRequest

    Public Property PropertyManagerID As String

    Public Property AccountNumbers As List(Of Int64)

    Public Property FromDate As Date

    Public Property ToDate As Date


End Class
