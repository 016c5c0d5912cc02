''' <summary>
''' Holds one message as three strings: its source, a status code and its text. StopPaymentResponse
''' returns a list of these.
''' </summary>
Public Class MessageRecord
    Private _MessageSource As String

    Public Property MessageSource As String
        Get
            Return _MessageSource
        End Get
        Set
            _MessageSource = Value
        End Set
    End Property

    Private _StatusCode As String

    ''' <summary>
    ''' The status code is text here, while ResponseException keeps its status code as an Integer.
    ''' </summary>
    Public Property StatusCode As String
        Get
            Return _StatusCode
        End Get
        Set
            _StatusCode = Value
        End Set
    End Property

    Private _StatusMessage As String

    Public Property StatusMessage As String
        Get
            Return _StatusMessage
        End Get
        Set
            _StatusMessage = Value
        End Set
    End Property
End Class
