' Carries one fee ready for posting, with its posting code, amount, account, cost center and the
' delinquency process and stage it came from, plus selection and optional flags. A fee definition
' attached with SetFeeDefinition lets ComputeAmountForBase derive an amount from a base as a flat
' sum, a percentage, or a percentage capped at the defined amount. Every amount stored through
' FeeAmount, the constructor's included, is rounded to two places. Clone copies the posting data
' and any definition, leaving the copy's Tag, TemporaryID and Selected at their defaults.
Imports CommonObjects

''' <summary>
''' Utilized as an object for posting late fees pulled from Late Fee tab of Setup
''' </summary>
<Serializable()> _
Public Class PostableDelinquencyFee
    Private mPostingCodeID As Integer = 0
    Private mAmount As Decimal = 0
    Private mDescription As String = ""
    Private mFeeTypeID As Integer = 0
    Private mFeeTypeName As String = ""
    Private mPostingDate As Date
    Private mTAcctID As Integer = 0
    ''' <summary>
    ''' New fees start selected, and Clone relies on this default rather than copying the flag.
    ''' </summary>
    Private mSelected As Boolean = True
    Private mDelProcessID As Integer = 0
    Private mDelProcStage As Integer = 0
    Private mOptionalItem As Boolean = False
    Private mCostCenterID As Integer = 0
    Private mTag As Object = Nothing
    Private mTemporaryID As Integer = 0
    Private mHasFeeDefinition As Boolean = False
    Private mDefinitionFeeID As Integer = 0
    ''' <summary>
    ''' This and the next two fields hold the definition only after SetFeeDefinition runs; until
    ''' then they stay zero and ComputeAmountForBase returns 0.
    ''' </summary>
    Private mDefinedAmount As Decimal = 0
    Private mIsPercentageFee As Boolean = False
    Private mLowerOfPercentageRate As Decimal = 0
    Private mFeeBaseAmount As Decimal = 0

    Public Sub New(ByVal iPostingCodeID As Integer, ByVal dAmount As Decimal, ByVal sDesc As String, ByVal iFeeTypeID As Integer, ByVal sFeeTypeName As String, ByVal dPostingDate As Date, ByVal iTAcctID As Integer, ByVal DelProcessID As Integer, ByVal DelProcStage As Integer, ByVal OptionalItem As Boolean, ByVal iCostCenterID As Integer)
        mPostingCodeID = iPostingCodeID
        ' Goes through the FeeAmount setter rather than the field, so the starting amount is
        ' rounded too.
        FeeAmount = dAmount
        mDescription = sDesc
        mFeeTypeID = iFeeTypeID
        mFeeTypeName = sFeeTypeName
        mPostingDate = dPostingDate
        mTAcctID = iTAcctID
        mDelProcessID = DelProcessID
        mDelProcStage = DelProcStage
        mOptionalItem = OptionalItem
        mCostCenterID = iCostCenterID

    End Sub

    ''' <summary>
    ''' Replaces any earlier definition and marks the fee as having one; BaseAmount is only stored
    ''' for FeeBaseAmount and is not used by ComputeAmountForBase, which takes its base as an
    ''' argument.
    ''' </summary>
    Public Sub SetFeeDefinition(ByVal FeeID As Integer, ByVal DefinedAmount As Decimal, ByVal IsPercentage As Boolean, ByVal LowerOfRate As Decimal, ByVal BaseAmount As Decimal)
        mDefinitionFeeID = FeeID
        mDefinedAmount = DefinedAmount
        mIsPercentageFee = IsPercentage
        mLowerOfPercentageRate = LowerOfRate
        mFeeBaseAmount = BaseAmount
        mHasFeeDefinition = True
    End Sub

    Public ReadOnly Property HasFeeDefinition() As Boolean
        Get
            Return mHasFeeDefinition
        End Get
    End Property

    Public ReadOnly Property DefinitionFeeID() As Integer
        Get
            Return mDefinitionFeeID
        End Get
    End Property

    Public ReadOnly Property FeeBaseAmount() As Decimal
        Get
            Return mFeeBaseAmount
        End Get
    End Property

    ''' <summary>
    ''' A positive lower-of rate wins over the percentage flag: base 500 at 5% gives 25, which is
    ''' returned as is when the defined amount is 30 but capped to 20 when it is 20. Otherwise a
    ''' percentage fee treats the defined amount as a rate, so base 1200 with 1.5 gives 18, and a
    ''' flat fee returns the defined amount. The result is not rounded unless it is assigned to
    ''' FeeAmount.
    ''' </summary>
    Public Function ComputeAmountForBase(ByVal BaseAmount As Decimal) As Decimal
        If mLowerOfPercentageRate > 0 Then
            Dim lowerOfRateFee As Decimal = BaseAmount * (mLowerOfPercentageRate / 100)
            If lowerOfRateFee > mDefinedAmount Then
                Return mDefinedAmount
            End If
            Return lowerOfRateFee
        End If
        If mIsPercentageFee Then
            Return BaseAmount * (mDefinedAmount / 100)
        End If
        Return mDefinedAmount
    End Function

    Public Function Clone() As PostableDelinquencyFee
        ' Passing mAmount through the constructor rounds it again, which leaves an already rounded
        ' value unchanged.
        Dim fee As New PostableDelinquencyFee(mPostingCodeID, mAmount, mDescription, mFeeTypeID, mFeeTypeName, mPostingDate, mTAcctID, mDelProcessID, mDelProcStage, mOptionalItem, mCostCenterID)
        If mHasFeeDefinition Then
            fee.SetFeeDefinition(mDefinitionFeeID, mDefinedAmount, mIsPercentageFee, mLowerOfPercentageRate, mFeeBaseAmount)
        End If
        Return fee
    End Function

    Public Property TemporaryID() As Integer
        Get
            Return mTemporaryID
        End Get
        Set(ByVal value As Integer)
            mTemporaryID = value
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property

    Public Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal value As Date)
            mPostingDate = value
        End Set
    End Property

    Public Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(ByVal Value As Integer)
            mPostingCodeID = Value
        End Set
    End Property

    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property
    Public Property FeeAmount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            ' Math.Round with no mode rounds halves to even, so 2.345 becomes 2.34 and 2.355
            ' becomes 2.36.
            mAmount = Math.Round(Value, 2)
            If mAmount = 0 Then
                'bypass
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Public Property FeeTypeID() As Integer
        Get
            Return mFeeTypeID
        End Get
        Set(ByVal Value As Integer)
            mFeeTypeID = Value
        End Set
    End Property
    Public Property FeeTypeName() As String
        Get
            Return mFeeTypeName
        End Get
        Set(ByVal Value As String)
            mFeeTypeName = Value
        End Set
    End Property

    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    Public Property DelProcessID() As Integer
        Get
            Return mDelProcessID
        End Get
        Set(ByVal Value As Integer)
            mDelProcessID = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same stage value the constructor receives as DelProcStage.
    ''' </summary>
    Public Property DelStageDisplayOrder() As Integer
        Get
            Return mDelProcStage
        End Get
        Set(ByVal Value As Integer)
            mDelProcStage = Value
        End Set
    End Property
    Public Property OptionalItem() As Boolean
        Get
            Return mOptionalItem
        End Get
        Set(ByVal Value As Boolean)
            mOptionalItem = Value
        End Set
    End Property


End Class
