''' <summary>
''' An exception type that offers only the three standard constructors and adds no data of its own.
''' </summary>
<Serializable()>
Public Class HomeownerAccountMismatchException
    Inherits Exception

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub

End Class
