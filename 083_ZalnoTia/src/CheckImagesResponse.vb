''' <summary>
''' Front and back check images, returned as strings alongside the shared status.
''' </summary>
Public Class CheckImagesResponse
    Inherits APIResponse
    Public Property FrontImage As String
    Public Property BackImage As String
End Class
