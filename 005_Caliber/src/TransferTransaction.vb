''' <summary>
''' Carries the data for moving one amount: the affected AR transaction object, the amount, the
''' posting and reversal dates, a transfer type, a description, a note, and the IDs of the original
''' and resulting transactions. It is a plain property bag with no checks or derived values, so any
''' combination of values can be set and is read back exactly as stored.
''' </summary>
Public Class TransferTransaction

    ''' <summary>
    ''' Five kinds of transfer; a new instance whose Type is never set reads as Prorated, the first
    ''' member, with value 0.
    ''' </summary>
    Public Enum TransferTypes
        Prorated
        NewTransactionOld
        NewTransactionNew
        Reversal
        Refund
    End Enum

    Private mARTransaction As Common_Objects.ARTransaction
    Private mAmount As Decimal
    Private mPostingDate As DateTime
    Private mType As TransferTypes
    ''' <summary>
    ''' Description and note start as empty strings rather than Nothing, so reading them always
    ''' yields a String until a caller assigns Nothing.
    ''' </summary>
    Private mDescription As String = ""
    Private mNote As String = ""
    ''' <summary>
    ''' Both transaction IDs start at 0 and change only through their properties.
    ''' </summary>
    Private mNewTransactionID As Integer = 0
    Private mOriginalTransactionID As Integer = 0
    ''' <summary>
    ''' This and the posting date hold DateTime.MinValue until assigned.
    ''' </summary>
    Private mReversalDate As DateTime

    Public Property ARTransaction() As Common_Objects.ARTransaction
        Get
            Return Me.mARTransaction
        End Get
        Set(ByVal value As Common_Objects.ARTransaction)
            Me.mARTransaction = value
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return Me.mAmount
        End Get
        Set(ByVal value As Decimal)
            Me.mAmount = value
        End Set
    End Property

    Public Property NewTransactionID() As Integer
        Get
            Return Me.mNewTransactionID
        End Get
        Set(ByVal value As Integer)
            Me.mNewTransactionID = value
        End Set
    End Property

    Public Property OriginalTransactionID() As Integer
        Get
            Return Me.mOriginalTransactionID
        End Get
        Set(ByVal value As Integer)
            Me.mOriginalTransactionID = value
        End Set
    End Property
    Public Property PostingDate() As DateTime
        Get
            Return Me.mPostingDate
        End Get
        Set(ByVal value As DateTime)
            Me.mPostingDate = value
        End Set
    End Property

    Public Property ReversalDate() As DateTime
        Get
            Return Me.mReversalDate
        End Get
        Set(ByVal value As DateTime)
            Me.mReversalDate = value
        End Set
    End Property
    Public Property Type() As TransferTypes
        Get
            Return Me.mType
        End Get
        Set(ByVal value As TransferTypes)
            Me.mType = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return Me.mDescription
        End Get
        Set(ByVal value As String)
            Me.mDescription = value
        End Set
    End Property

    Public Property Note() As String
        Get
            Return Me.mNote
        End Get
        Set(ByVal value As String)
            Me.mNote = value
        End Set
    End Property

End Class
