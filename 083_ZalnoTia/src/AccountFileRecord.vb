''' <summary>
''' Holds a file's name, raw bytes and type string together.
''' </summary>
Public Class AccountFileRecord

    Public Property Name As String
    Public Property Content As Byte()
    Public Property Type As String

End Class
