''' <summary>
''' Adds a list of LockboxDocumentTransaction records to APIResponse; the list is never created
''' here, so callers must allow for Nothing.
''' </summary>
Public Class MemberLockboxTransactionsResponse
    Inherits APIResponse

    Private mLockboxDocumentTransactions As List(Of LockboxDocumentTransaction)

    Public Property LockboxDocumentTransactions As List(Of LockboxDocumentTransaction)
        Get
            Return mLockboxDocumentTransactions
        End Get
        Set(value As List(Of LockboxDocumentTransaction))
            mLockboxDocumentTransactions = value
        End Set
    End Property

End Class
