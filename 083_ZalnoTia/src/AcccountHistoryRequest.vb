''' <summary>
''' Holds a history query's accounts, date range and transaction codes; both lists start empty, not
''' Nothing.
''' </summary>
Friend Class AcccountHistoryRequest

    Public Property ManagementCompanyId As String

    Public Property AccountNumbers As New List(Of Int64)

    Public Property FromDate As Date

    Public Property ToDate As Date

    Public Property TransactionCodes As New List(Of Int32)
End Class
