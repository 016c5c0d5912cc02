''' <summary>
''' Pairs a string name with a value of any type; both start as Nothing, and NameValuePairs searches
''' a list of these by name.
''' </summary>
Public Class NameValuePair
    Private mName As String

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Private mValue As Object

    Public Property Value() As Object
        Get
            Return mValue
        End Get
        Set(ByVal value As Object)
            mValue = value
        End Set
    End Property
End Class
