''' <summary>
''' Holds the details of a posting problem as plain data: a free-text reason, whether it concerns AR
''' or GL, and the transaction itself, kept untyped so either kind fits.
''' </summary>
Public Class PostingException
    Private mReason As String
    Private mTransType As PostingTransactionTypes
    Private mTransaction As Object

    Public Property Reason() As String
        Get
            Reason = mReason
        End Get
        Set(ByVal value As String)
            mReason = value
        End Set
    End Property

    Public Property TransactionType() As PostingTransactionTypes
        Get
            TransactionType = mTransType
        End Get
        Set(ByVal value As PostingTransactionTypes)
            mTransType = value
        End Set
    End Property

    Public Property Transaction() As Object
        Get
            Transaction = mTransaction
        End Get
        Set(ByVal value As Object)
            mTransaction = value
        End Set
    End Property

    Public Enum PostingTransactionTypes
        AR
        GL
    End Enum

    ''' <summary>
    ''' Left as is, Reason and Transaction stay Nothing and TransactionType is AR, the enum's zero
    ''' value.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' ByRef only supplies the stored reference, because oTrans is never assigned here.
    ''' </summary>
    Public Sub New(ByRef oTrans As Object,
                   tt As PostingTransactionTypes,
                   ByVal Reason As String)
        mTransaction = oTrans
        mTransType = tt
        mReason = Reason
    End Sub
End Class
