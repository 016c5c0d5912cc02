''' <summary>
''' Adds a list of ServiceHealth entries to APIResponse, one per reported service.
''' </summary>
Public Class SystemHealthResponse
    Inherits APIResponse

    ''' <summary>
    ''' Builds an empty list, so a new response has no entries instead of Nothing.
    ''' </summary>
    Public Sub New()
        mServiceHealthList = New List(Of ServiceHealth)
    End Sub

    Private mServiceHealthList As List(Of ServiceHealth)

    Public Property ServiceHealthList As List(Of ServiceHealth)
        Get
            Return mServiceHealthList
        End Get
        Set(value As List(Of ServiceHealth))
            mServiceHealthList = value
        End Set
    End Property

End Class
