''' <summary>
''' Chargeback query over one or more account numbers and a date range, optionally with documents.
''' </summary>
Public Class ChargebackRequest
    Public Property IncludeDoc As Boolean
    Public Property AccountNumbers As Long()
    Public Property FromDate As DateTime
    Public Property ToDate As DateTime
End Class
