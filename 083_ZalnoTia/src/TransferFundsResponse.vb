''' <summary>
''' Adds to APIResponse the identifier and expected posting date of a submitted transfer; both are
''' plain strings, so no date format or identifier shape is enforced here.
''' </summary>
Public Class TransferFundsResponse
    Inherits APIResponse

    Public Property AnticipatedPostingDate() As String
        Get
            Return mAnticipatedPostingDate
        End Get
        Set
            mAnticipatedPostingDate = Value
        End Set
    End Property
    Private mAnticipatedPostingDate As String

    Public Property TransferTransactionId() As String
        Get
            Return mTransferTransactionId
        End Get
        Set
            mTransferTransactionId = Value
        End Set
    End Property
    Private mTransferTransactionId As String
End Class
