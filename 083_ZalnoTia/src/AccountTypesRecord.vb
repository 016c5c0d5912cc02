''' <summary>
''' An empty request type, plus a record giving one account type's label and product code.
''' </summary>
Public Class AccountTypesRequest
End Class
Public Class AccountTypeRecord
    Public Property AccountTypesResponse As String
    Public Property ElmeniaLabel As String
    Public Property ProductCode As String
End Class
