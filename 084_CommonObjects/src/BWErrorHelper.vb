''' <summary>
''' Carries one error out of a background task. ID and Name identify what failed, ErrorMessage holds
''' the text, and Tag holds any extra object. Fields start at 0, empty strings and Nothing.
''' </summary>
Public Class BWErrorHelper
    Private mID As Integer = 0
    Private mName As String = ""
    Private mErrorMessage As String = ""
    Private mTag As Object = Nothing
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property
    Public Property ErrorMessage() As String
        Get
            Return mErrorMessage
        End Get
        Set(ByVal value As String)
            mErrorMessage = value
        End Set
    End Property
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property
End Class
