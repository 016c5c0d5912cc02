''' <summary>
''' Shared outcome fields, a success flag, status code and message, inherited by the response
''' classes.
''' </summary>
Public Class APIResponse
    Public Property IsSuccessful As Boolean
    Public Property StatusCode As Integer
    Public Property StatusMessage As String
End Class
