''' <summary>
''' Adds a single login check result to APIResponse; LoginVerified stays False unless set.
''' </summary>
Public Class VerifyLoginResponse
    Inherits APIResponse

    Public Property LoginVerified() As Boolean
        Get
            Return mLoginVerified
        End Get
        Set
            mLoginVerified = Value
        End Set
    End Property
    Private mLoginVerified As Boolean
End Class
