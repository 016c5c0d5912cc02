''' <summary>
''' A name and value pair of strings, both starting as empty strings rather than Nothing, with no
''' checks on either.
''' </summary>
Public Class JSONProps
    Private mName As String = ""
    Private mVal As String = ""

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return mVal
        End Get
        Set(ByVal Value As String)
            mVal = Value
        End Set
    End Property

End Class
