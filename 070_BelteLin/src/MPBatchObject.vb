''' <summary>
''' Batch record with id, company details, integer total and untyped customerId.
''' </summary>
Public Class MPBatchObject

    Public Property companyId As Integer

    Public Property companyName As String

    Public Property customerId

    Public Property id As Integer

    Public Property totalAmount As Integer


End Class
