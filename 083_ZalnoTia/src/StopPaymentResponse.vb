''' <summary>
''' Adds to APIResponse the stop-payment result, a list of messages and a list of error records.
''' None of the three is created here, so any of them may be Nothing.
''' </summary>
Public Class StopPaymentResponse
    Inherits APIResponse

    Private _StopPaymentResult As StopPaymentResultRecord

    Public Property StopPaymentResult As StopPaymentResultRecord
        Get
            Return _StopPaymentResult
        End Get
        Set
            _StopPaymentResult = Value
        End Set
    End Property

    Private _MessageList As List(Of MessageRecord)

    Public Property MessageList As List(Of MessageRecord)
        Get
            Return _MessageList
        End Get
        Set
            _MessageList = Value
        End Set
    End Property

    Private _Errors As List(Of ErrorRecord)

    Public Property Errors As List(Of ErrorRecord)
        Get
            Return _Errors
        End Get
        Set
            _Errors = Value
        End Set
    End Property

End Class
