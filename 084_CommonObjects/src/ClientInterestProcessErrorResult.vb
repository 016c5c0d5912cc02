''' <summary>
''' One error of an interest run (ClientInterestProcessErrorResults.Errors): its kind, the client it
''' belongs to (0 for none), the error text and an optional description.
''' </summary>
Public Class ClientInterestProcessErrorResult
    Public Property Type As InterestProcessErrorTypes
    Public Property ClientID As Integer
    Public Property ErrorText As String = ""
    Public Property Desc As String = ""
End Class
