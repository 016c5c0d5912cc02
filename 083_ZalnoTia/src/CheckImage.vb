''' <summary>
''' Holds a check's front and back bitmaps; the empty constructor leaves both Nothing.
''' </summary>
Public Class CheckImage
    Public Property Front As Bitmap
    Public Property Back As Bitmap
    Public Sub New()
    End Sub
    Public Sub New(f As Bitmap, b As Bitmap)
        Front = f
        Back = b
    End Sub
End Class
