''' <summary>
''' Holds a username and password; Serializable lets it go through binary serialization.
''' </summary>
<Serializable>
Public Class ELMENIAUserCredential

    Public Property Username As String
    Public Property Password As String

End Class
