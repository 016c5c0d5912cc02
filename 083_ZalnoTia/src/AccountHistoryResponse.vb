''' <summary>
''' Carries history records and errors for one account number, on top of APIResponse.
''' </summary>
Public Class AccountHistoryResponse
    Inherits APIResponse

    Public Property AccountHistory As List(Of AccountHistoryRecord)

    Public Property AccountNumber As Int64

    Public Property Errors As List(Of ErrorRecord)

End Class
