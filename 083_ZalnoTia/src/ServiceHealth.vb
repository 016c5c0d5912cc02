''' <summary>
''' Holds one service's name and its state as text. SystemHealthResponse carries a list of these.
''' </summary>
Public Class ServiceHealth
    Private mServiceName As String
    Private mServiceState As String

    Public Property ServiceName As String
        Get
            Return mServiceName
        End Get
        Set
            mServiceName = Value
        End Set
    End Property

    ''' <summary>
    ''' Free text; this class defines no fixed set of states.
    ''' </summary>
    Public Property ServiceState As String
        Get
            Return mServiceState
        End Get
        Set(value As String)
            mServiceState = value
        End Set
    End Property
End Class
