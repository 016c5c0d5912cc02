''' <summary>
''' Carries a transaction object, the ledger kind it belongs to (AR or GL) and a reason string.
''' These are set together through the three-argument constructor, or one by one through the
''' properties after the empty constructor.
''' </summary>
Public Class PostingException
    Private mReason As String
    Private mTransType As PostingTransactionTypes
    Private mTransaction As Object

    Public Enum PostingTransactionTypes
        AR
        GL
    End Enum
    Public Property Reason() As String
        Get
            Return mReason
        End Get
        Set(ByVal Value As String)
            mReason = Value
        End Set
    End Property

    Public Property TransactionType() As PostingTransactionTypes
        Get
            Return mTransType
        End Get
        Set(ByVal Value As PostingTransactionTypes)
            mTransType = Value
        End Set
    End Property

    Public Property Transaction() As Object
        Get
            Return mTransaction
        End Get
        Set(ByVal Value As Object)
            mTransaction = Value
        End Set
    End Property

    Public Sub New()

    End Sub
    ''' <summary>
    ''' oTrans is taken ByRef but only read here, so the field keeps the reference the caller passed
    ''' in.
    ''' </summary>
    Public Sub New(ByRef oTrans As Object, ByVal tt As PostingTransactionTypes, ByVal Reason As String)
        mTransaction = oTrans
        mTransType = tt
        mReason = Reason
    End Sub
End Class
