''' <summary>
''' Response listing account types; the list starts empty rather than Nothing.
''' </summary>
Public Class AccountTypesResponse
    Inherits APIResponse
    Public Property AccountTypes As New List(Of AccountTypeRecord)
End Class
