''' <summary>
''' Same shape as the history request; its account and code lists also start as empty lists.
''' </summary>
Friend Class AccountBalanceAsOfDateRequest

    Public Property ManagementCompanyId As String

    Public Property AccountNumbers As New List(Of Int64)

    Public Property FromDate As Date

    Public Property ToDate As Date

    Public Property TransactionCodes As New List(Of Int32)
End Class
