''' <summary>
''' Plain data holder in which every property reads and writes its own private field with no checks
''' or side effects, so any value, including negative IDs or amounts, is stored as given. A new
''' instance starts with every ID and the amount at 0, the description empty and Committed False, so
''' a property that was never set yields those defaults rather than Nothing.
''' </summary>
Public Class LimboRecord
    Private mACHBatchPaymentID As Integer = 0
    Private mACHBatchID As Integer = 0
    Private mSourcePostingCodeID As Integer = 0
    ''' <summary>
    ''' Backs the AccountingBasis property under a different name and as a plain Integer rather than
    ''' the AlmeVo.Enums.AccountingBasis type that the client lookups in Globals use.
    ''' </summary>
    Private mARBasis As Integer = 0
    ''' <summary>
    ''' Decimal keeps currency amounts exact in base ten, so sums of cents do not pick up binary
    ''' rounding error.
    ''' </summary>
    Private mAmount As Decimal = 0
    Private mDescription As String = ""
    Private mUnitAccountID As Integer = 0
    Private mARTransactionID As Integer = 0
    Private mTAcctID As Integer = 0
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Starts False and changes only when a caller assigns it; nothing in this class sets it.
    ''' </summary>
    Private mCommitted As Boolean = False
    Private mCostCenterID As Integer = 0
    Private mPaymentPlanID As Integer = 0
    Private mACHPaymentPlanID As Integer = 0
    Private mACHDefinitionID As Integer = 0

    Public Property ACHBatchPaymentID() As Integer
        Get
            Return mACHBatchPaymentID
        End Get
        Set(ByVal value As Integer)
            mACHBatchPaymentID = value
        End Set
    End Property
    Public Property ACHBatchID() As Integer
        Get
            Return mACHBatchID
        End Get
        Set(ByVal value As Integer)
            mACHBatchID = value
        End Set
    End Property
    Public Property ACHDefinitionID() As Integer
        Get
            Return mACHDefinitionID
        End Get
        Set(ByVal value As Integer)
            mACHDefinitionID = value
        End Set
    End Property
    Public Property ACHPaymentPlanID() As Integer
        Get
            Return mACHPaymentPlanID
        End Get
        Set(ByVal value As Integer)
            mACHPaymentPlanID = value
        End Set
    End Property

    Public Property SourcePostingCodeID() As Integer
        Get
            Return mSourcePostingCodeID
        End Get
        Set(ByVal value As Integer)
            mSourcePostingCodeID = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the field named mARBasis, so a search for ARBasis in this class finds the field, not
    ''' this property.
    ''' </summary>
    Public Property AccountingBasis() As Integer
        Get
            Return mARBasis
        End Get
        Set(ByVal value As Integer)
            mARBasis = value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property
    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal value As Integer)
            mUnitAccountID = value
        End Set
    End Property
    Public Property ARTransactionID() As Integer
        Get
            Return mARTransactionID
        End Get
        Set(ByVal value As Integer)
            mARTransactionID = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property Committed() As Boolean
        Get
            Return mCommitted
        End Get
        Set(ByVal value As Boolean)
            mCommitted = value
        End Set
    End Property

    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal value As Integer)
            mCostCenterID = value
        End Set
    End Property
    Public Property PaymentPlanID() As Integer
        Get
            Return mPaymentPlanID
        End Get
        Set(ByVal value As Integer)
            mPaymentPlanID = value
        End Set
    End Property
    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal value As Integer)
            mTAcctID = value
        End Set
    End Property


End Class


''' <summary>
''' Separate holder sharing the ACHBatchPaymentID, ACHBatchID, ClientID and Amount names with
''' LimboRecord but with no common base other than Object. Code handling both kinds must therefore
''' treat them as unrelated types. All values start at 0 and are stored unchecked.
''' </summary>
Public Class PaymentLimboRecord
    Private mACHBatchPaymentID As Integer = 0
    Private mACHBatchID As Integer = 0
    Private mPaymentID As Integer = 0
    Private mPayeeID As Integer = 0
    ''' <summary>
    ''' Kept as a plain Integer with no enum, so any number is accepted.
    ''' </summary>
    Private mPayeeType As Integer = 0
    Private mClientID As Integer = 0
    Private mAmount As Decimal = 0

    Public Property ACHBatchPaymentID() As Integer
        Get
            Return mACHBatchPaymentID
        End Get
        Set(ByVal value As Integer)
            mACHBatchPaymentID = value
        End Set
    End Property
    Public Property ACHBatchID() As Integer
        Get
            Return mACHBatchID
        End Get
        Set(ByVal value As Integer)
            mACHBatchID = value
        End Set
    End Property
    Public Property PaymentID() As Integer
        Get
            Return mPaymentID
        End Get
        Set(ByVal value As Integer)
            mPaymentID = value
        End Set
    End Property
    Public Property PayeeID() As Integer
        Get
            Return mPayeeID
        End Get
        Set(ByVal value As Integer)
            mPayeeID = value
        End Set
    End Property
    Public Property PayeeType() As Integer
        Get
            Return mPayeeType
        End Get
        Set(ByVal value As Integer)
            mPayeeType = value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property
End Class
