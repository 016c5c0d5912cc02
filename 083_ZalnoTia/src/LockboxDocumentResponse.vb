''' <summary>
''' Front and back images of a lockbox document, returned as strings.
''' </summary>
Public Class LockboxDocumentResponse
    Inherits APIResponse
    Public Property FrontImage As String
    Public Property BackImage As String
End Class
