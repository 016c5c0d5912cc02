''' <summary>
''' Response carrying account information records; the list starts as Nothing until assigned.
''' </summary>
Public Class ListAccountsResponse
    Inherits APIResponse
    Public Property Accounts As List(Of AccountInformation)
End Class
