''' <summary>
''' Chargeback results plus a separate list of error code and message records.
''' </summary>
Public Class ChargebackResponse
    Inherits APIResponse
    Public Property Chargebacks As List(Of ChargebackRecord)
    Public Property Errors As List(Of ErrorRecord)
End Class
