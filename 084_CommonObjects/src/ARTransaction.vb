' Represents one accounts-receivable transaction: it is filled from a DataRow, turned into OLE DB
' parameters or an INSERT statement, posted through stored procedures, and reversed. Post resolves
' a default T-account, lazily loads the posting code through GetPostingCodeFromID, and picks the
' debit and credit accounts, swapping them when ReversalID is set. It then sends LoadDBParams to
' PostARTransaction and posts the applied payments. ReverseEntry builds a negated copy, posts it
' through TransactionProcess, marks the original with SetAsReversed and reverses linked interest
' recursively. The cached posting code and the account fields are shared by all of these paths,
' and the global gUsr supplies the user ID.
Option Explicit On

Imports AlmeVo
Imports SharedObjects
Imports CaliberData
Imports LoggingService

''' <summary>
''' Marked Serializable so instances can go through .NET serialization with all their private
''' fields. The ID-style properties are plain storage. The behaviour sits in the posting code cache,
''' the rounding of Amount, and the posting and reversal methods further down.
''' </summary>
<Serializable()> Public Class ARTransaction

    Private mID As Integer

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    Private mCostCenterID As Integer

    Public Property CostCenterID As Integer
        Get
            Return mCostCenterID
        End Get
        Set(value As Integer)
            ' Setting CostCenterID also overwrites CCID, so the two stay equal after a set.
            ' Setting CCID alone leaves CostCenterID unchanged.
            mCCID = value
            mCostCenterID = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a separate CCID only when the source row had both a nonzero CostCenterID and a CCID
    ''' column; otherwise it is filled only through the setters.
    ''' </summary>
    Private mCCID As Integer

    Public Property CCID As Integer
        Get
            Return mCCID
        End Get
        Set(value As Integer)
            mCCID = value
        End Set
    End Property

    Private mPostingDate As DateTime

    Public Property PostingDate() As DateTime
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As DateTime)
            mPostingDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Date but exposed as a String. Option Strict is off, so VB converts in both
    ''' directions: the getter formats the date with the current culture, and the setter throws
    ''' InvalidCastException for text that does not parse as a date.
    ''' </summary>
    Private mDateCreated As Date

    Public Property DateCreated() As String
        Get
            Return mDateCreated
        End Get
        Set(ByVal Value As String)
            mDateCreated = Value
        End Set
    End Property

    Private mPostingCodeID As Integer

    Public Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(ByVal Value As Integer)
            mPostingCodeID = Value
        End Set
    End Property

    Private mPostingCodeType As Integer

    Public Property PostingCodeType() As Integer
        Get
            Return mPostingCodeType
        End Get
        Set(ByVal Value As Integer)
            mPostingCodeType = Value
        End Set
    End Property

    Private mPostingCodeName As String

    Public Property PostingCodeName() As String
        Get
            Return mPostingCodeName
        End Get
        Set(ByVal Value As String)
            mPostingCodeName = Value
        End Set
    End Property

    ''' <summary>
    ''' Parameterized overload that resolves the posting code through the Data instance the caller
    ''' supplies. It shares the mPostingCode cache with the parameterless property, so whichever
    ''' runs first loads the code for both. It returns Object, which is why callers cast it or use
    ''' late binding on it.
    ''' </summary>
    Public Readonly Property PostingCode(ByVal LocalDT As Data) As Object
        Get
            ' No query is made while PostingCodeID is zero or negative; the cached value, possibly
            ' Nothing, is returned as is.
            If mPostingCode Is Nothing And mPostingCodeID > 0 Then
                mPostingCode = GetPostingCodeFromID(LocalDT)
            End If
            Return mPostingCode
        End Get
    End Property

    ''' <summary>
    ''' Cache for the resolved posting code. It is filled by the setter, by either getter on first
    ''' use, or by Post and SetAsReversed.
    ''' </summary>
    Private mPostingCode As PostingCode
    Public Property PostingCode() As PostingCode
        Get
            ' The parameterless getter loads through DT rather than a Data instance passed in by
            ' the caller.
            If mPostingCode Is Nothing And mPostingCodeID > 0 Then
                mPostingCode = GetPostingCodeFromID(DT)
            End If
            Return mPostingCode
        End Get
        Set(ByVal Value As PostingCode)
            mPostingCode = Value
            ' Assigning a posting code also copies its debit and credit GL account IDs into the
            ' fields that LoadDBParams sends. Assigning Nothing leaves the previous account IDs in
            ' place.
            If Not mPostingCode Is Nothing Then
                ' Any exception while reading the account IDs is swallowed, so the code is still
                ' cached even if the account fields were not updated.
                Try
                    mDebitAccountID = mPostingCode.DebitGLAcctID
                    mCreditAccountID = mPostingCode.CreditGLAcctID
                Catch ex As Exception

                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' Portion of the amount already applied. It is read from the row only when an AppliedAmount
    ''' column exists, and OpenAmount subtracts it.
    ''' </summary>
    Private mAppliedAmount As Decimal
    Public Property AppliedAmount() As Decimal
        Get
            Return mAppliedAmount
        End Get
        Set(value As Decimal)
            mAppliedAmount = value
        End Set
    End Property

    Private mAmount As Decimal
    Public Property Amount() As Decimal
        Get
            ' Math.Round on a Decimal rounds to even at the midpoint, so 2.345 gives 2.34 and
            ' 2.355 gives 2.36. Rounding here also covers values the row constructor stores
            ' without rounding.
            Return Math.Round(mAmount, 2)   'changed to always return value rounded to 2 decimal places.
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Math.Round(Value, 2)
        End Set
    End Property

    ''' <summary>
    ''' AppliedAmount is treated as a magnitude, and the sign of Amount is kept. For Amount -100 and
    ''' AppliedAmount 30 the result is (100 - 30) * -1 = -70; for Amount 100 the result is 70.
    ''' </summary>
    Public ReadOnly Property OpenAmount() As Decimal
        Get
            If Amount < 0 Then
                Return (Math.Abs(Amount) - AppliedAmount) * -1
            Else
                Return Amount - AppliedAmount
            End If
        End Get
    End Property

    Private mACH As Boolean
    Public Property ACH() As Boolean
        Get
            Return mACH
        End Get
        Set(value As Boolean)
            mACH = value
        End Set
    End Property

    Private mACHDefID As Integer
    Public Property ACHDefinitionID() As Integer
        Get
            Return mACHDefID
        End Get
        Set(value As Integer)
            mACHDefID = value
        End Set
    End Property

    Private mbDelinquent As Boolean
    Public Property Delinquent As Boolean
        Get
            Return mbDelinquent
        End Get
        Set(ByVal value As Boolean)
            mbDelinquent = value
        End Set
    End Property

    Private mDescription As String = ""

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain flag with no reader in this class; it is neither loaded from a row nor sent to the
    ''' database here.
    ''' </summary>
    Private mTextChanged As Boolean = False
    Public Property TextChanged() As Boolean
        Get
            Return mTextChanged
        End Get
        Set(value As Boolean)
            mTextChanged = value
        End Set
    End Property

    Private mUnitAccountID As Integer

    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Integer)
            mUnitAccountID = Value
        End Set
    End Property

    Private mTAcctID As Integer

    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property

    Private mTempIndex As Integer

    Public Property TempIndex() As Integer
        Get
            Return mTempIndex
        End Get
        Set(ByVal Value As Integer)
            mTempIndex = Value
        End Set
    End Property

    Private mClientID As Integer

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Private mGroupID As Integer = 0

    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal Value As Integer)
            mGroupID = Value
        End Set
    End Property

    Private mGLTransactionID As Integer

    Public Property GLTransactionID() As Integer
        Get
            Return mGLTransactionID
        End Get
        Set(ByVal Value As Integer)
            mGLTransactionID = Value
        End Set
    End Property

    Private mPartiallyReversed As Boolean
    Public Property PartiallyReversed() As Boolean
        Get
            Return mPartiallyReversed
        End Get
        Set(ByVal Value As Boolean)
            mPartiallyReversed = Value
        End Set
    End Property

    Private mPartiallyReversedAmount As Decimal
    Public Property PartiallyReversedAmount() As Decimal
        Get
            Return mPartiallyReversedAmount
        End Get
        Set(ByVal Value As Decimal)
            mPartiallyReversedAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Created empty on first read of AppliedInterests, so the getter never returns Nothing unless
    ''' the setter was given Nothing after that.
    ''' </summary>
    Private mAppliedInterests As ArrayList

    Public Property AppliedInterests() As ArrayList
        Get
            If mAppliedInterests Is Nothing Then
                mAppliedInterests = New ArrayList
            End If
            Return mAppliedInterests
        End Get
        Set(ByVal Value As ArrayList)
            mAppliedInterests = Value
        End Set
    End Property

    Private mbInterestHasBeenApplied As Boolean
    Public Property InterestHasBeenApplied() As Boolean
        Get
            Return mbInterestHasBeenApplied
        End Get
        Set(ByVal Value As Boolean)
            mbInterestHasBeenApplied = Value
        End Set
    End Property

    Private mIsInterest As Boolean
    Public Property IsInterest() As Boolean
        Get
            Return mIsInterest
        End Get
        Set(ByVal Value As Boolean)
            mIsInterest = Value
        End Set
    End Property

    Private mLastApplicationReversal As Date
    Public Property LastApplicationReversal() As Date
        Get
            Return mLastApplicationReversal
        End Get
        Set(ByVal Value As Date)
            mLastApplicationReversal = Value
        End Set
    End Property

    Private mPaymentType As AlmeVo.Enums.PaymentTypes

    Public Property PaymentType() As AlmeVo.Enums.PaymentTypes
        Get
            Return mPaymentType
        End Get
        Set(ByVal Value As AlmeVo.Enums.PaymentTypes)
            mPaymentType = Value
        End Set
    End Property

    Private mRefNumber As String = ""

    Public Property RefNumber() As String
        Get
            Return mRefNumber
        End Get
        Set(ByVal Value As String)
            mRefNumber = Value
        End Set
    End Property

    Private mRentalID As String = ""
    Public Property RentalIdentifier As String
        Get
            Return mRentalID
        End Get
        Set(value As String)
            mRentalID = value
        End Set
    End Property

    Private mSource As AlmeVo.Enums.TransactionSources

    Public Property Source() As AlmeVo.Enums.TransactionSources
        Get
            Return mSource
        End Get
        Set(ByVal Value As AlmeVo.Enums.TransactionSources)
            mSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Not filled by the row constructor; it holds whatever row a caller assigns.
    ''' </summary>
    Private mSourceRow As DataRow = Nothing
    Public Property SourceRow() As DataRow
        Get
            Return mSourceRow
        End Get
        Set(ByVal value As DataRow)
            mSourceRow = value
        End Set
    End Property

    Private mBatchID As Integer

    Public Property BatchID() As Integer
        Get
            Return mBatchID
        End Get
        Set(ByVal Value As Integer)
            mBatchID = Value
        End Set
    End Property

    Private mSplitLinkID As Integer

    Public Property SplitLinkID() As Integer
        Get
            Return mSplitLinkID
        End Get
        Set(ByVal Value As Integer)
            mSplitLinkID = Value
        End Set
    End Property

    Private mReversed As Boolean

    Public Property Reversed() As Boolean
        Get
            Return mReversed
        End Get
        Set(ByVal Value As Boolean)
            mReversed = Value
        End Set
    End Property

    Private mPartialCreditReversal As Boolean = False

    Public Property PartialCreditReversal() As Boolean
        Get
            Return mPartialCreditReversal
        End Get
        Set(ByVal Value As Boolean)
            mPartialCreditReversal = Value
        End Set
    End Property

    Private mPartialReversalID As Integer = 0

    Public Property PartialReversalID() As Integer
        Get
            Return mPartialReversalID
        End Get
        Set(ByVal Value As Integer)
            mPartialReversalID = Value
        End Set
    End Property

    Private mReversalID As Integer

    Public Property ReversalID() As Integer
        Get
            Return mReversalID
        End Get
        Set(ByVal Value As Integer)
            mReversalID = Value
        End Set
    End Property

    Private mChangedID As Integer

    Public Property ChangedID() As Integer
        Get
            Return mChangedID
        End Get
        Set(ByVal Value As Integer)
            mChangedID = Value
        End Set
    End Property

    Private mShowReversal As Boolean = False
    Public Property ShowReversal() As Boolean
        Get
            Return mShowReversal
        End Get
        Set(ByVal value As Boolean)
            mShowReversal = value
        End Set
    End Property

    Private mSkipAppliedPayments As Boolean
    Public Property SkipAppliedPayments() As Boolean
        Get
            Return mSkipAppliedPayments
        End Get
        Set(ByVal Value As Boolean)
            mSkipAppliedPayments = Value
        End Set
    End Property

    Private mSupportingText As String = ""

    Public Property SupportingText() As String
        Get
            Return mSupportingText
        End Get
        Set(ByVal Value As String)
            mSupportingText = Value
        End Set
    End Property

    Private mTotalAppliedPayments As Decimal
    Public Property TotalAppliedPayments() As Decimal
        Get
            Return mTotalAppliedPayments
        End Get
        Set(ByVal Value As Decimal)
            mTotalAppliedPayments = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other lists, this one is created with the object and its getter does not recreate
    ''' it. Post enumerates it directly after the main row is saved.
    ''' </summary>
    Private mAppliedPayments As New ArrayList

    Public Property AppliedPayments() As ArrayList
        Get
            Return mAppliedPayments
        End Get
        Set(ByVal Value As ArrayList)
            mAppliedPayments = Value
        End Set
    End Property

    ''' <summary>
    ''' Created empty on first read; no method in this class reads it.
    ''' </summary>
    Private mAppliedPaymentObjects As ArrayList

    Public Property AppliedPaymentObjects() As ArrayList
        Get
            If mAppliedPaymentObjects Is Nothing Then
                mAppliedPaymentObjects = New ArrayList
            End If
            Return mAppliedPaymentObjects
        End Get
        Set(ByVal Value As ArrayList)
            mAppliedPaymentObjects = Value
        End Set
    End Property

    Private mACHItemID As Integer = 0
    Public Property ACHItemID() As Integer
        Get
            Return mACHItemID
        End Get
        Set(value As Integer)
            mACHItemID = value
        End Set
    End Property

    Private mARBasis As AlmeVo.Enums.AccountingBasis

    Public Property ARBasis() As AlmeVo.Enums.AccountingBasis
        Get
            Return mARBasis
        End Get
        Set(ByVal Value As AlmeVo.Enums.AccountingBasis)
            mARBasis = Value
        End Set
    End Property


    Private mRefund As Boolean

    Public Property Refund() As Boolean
        Get
            Return mRefund
        End Get
        Set(ByVal Value As Boolean)
            mRefund = Value
        End Set
    End Property

    Private mRefunded As Boolean = False
    Public Property Refunded() As Boolean
        Get
            Return mRefunded
        End Get
        Set(value As Boolean)
            mRefunded = value
        End Set
    End Property

    Private mRefundInvoiceID As Integer

    Public Property RefundInvoiceID() As Integer
        Get
            Return mRefundInvoiceID
        End Get
        Set(ByVal Value As Integer)
            mRefundInvoiceID = Value
        End Set
    End Property

    ''' <summary>
    ''' Created empty on first read; no method in this class reads it.
    ''' </summary>
    Private mBoundTransactions As ArrayList

    Public Property BoundTransactions() As ArrayList
        Get
            If mBoundTransactions Is Nothing Then
                mBoundTransactions = New ArrayList
            End If
            Return mBoundTransactions
        End Get
        Set(ByVal Value As ArrayList)
            mBoundTransactions = Value
        End Set
    End Property

    Private mAddToDepositSlip As Boolean

    Public Property AddToDepositSlip() As Boolean
        Get
            Return mAddToDepositSlip
        End Get
        Set(ByVal Value As Boolean)
            mAddToDepositSlip = Value
        End Set
    End Property

    Private mPrimaryOwnerDisplayName As String = ""

    Public Property PrimaryOwnerDisplayName() As String
        Get
            Return mPrimaryOwnerDisplayName
        End Get
        Set(ByVal Value As String)
            mPrimaryOwnerDisplayName = Value
        End Set
    End Property

    Private mInDispute As Boolean = False

    Public Property InDispute() As Boolean
        Get
            Return mInDispute
        End Get
        Set(ByVal Value As Boolean)
            mInDispute = Value
        End Set
    End Property

    Private mLockboxRecordID As Long
    Public Property LockboxRecordID() As Long
        Get
            Return mLockboxRecordID
        End Get
        Set(ByVal Value As Long)
            mLockboxRecordID = Value
        End Set
    End Property

    Private mQUAVENOLockboxType As Integer
    Public Property QUAVENOLockboxType() As Integer
        Get
            Return mQUAVENOLockboxType
        End Get
        Set(ByVal Value As Integer)
            mQUAVENOLockboxType = Value
        End Set
    End Property

    Private mExtraData As Object
    Public Property ExtraData As Object
        Get
            Return mExtraData
        End Get
        Set(ByVal Value As Object)
            mExtraData = Value
        End Set
    End Property

    ''' <summary>
    ''' Debit and credit GL accounts sent with the transaction. The PostingCode setter fills them,
    ''' and Post sets them again from the posting code, reversed when ReversalID is set.
    ''' </summary>
    Private mDebitAccountID As Integer = 0
    Private mCreditAccountID As Integer = 0

    ''' <summary>
    ''' RequestCount and the two rental flags are filled only from optional row columns.
    ''' IsRentalParent makes reversals take their accounts from ART_GetOriginalAccounts, and
    ''' IsRentalUnit makes ReverseEntry also reverse the parent transactions.
    ''' </summary>
    Private mRequestCount As Integer = 0
    Private mIsRentalUnit As Boolean = False
    Private mIsRentalParent As Boolean = False

    Public Property RequestCount() As Integer
        Get
            Return mRequestCount
        End Get
        Set(ByVal Value As Integer)
            mRequestCount = Value
        End Set
    End Property

    ''' <summary>
    ''' Makes sure a global user exists, using RefID -1 when none is set, so later reads of
    ''' gUsr.RefID in posting and reversal code have a value.
    ''' </summary>
    Public Sub New()
        If gUsr Is Nothing Then
            gUsr = New Usr
            gUsr.RefID = -1
        End If
    End Sub

    ''' <summary>A transaction read from its row (the second form's cost-center argument is not read).</summary>
    Public Sub New(ByVal dr As DataRow)
        Me.New(dr, 0)
    End Sub

    ''' <summary>
    ''' Columns read without a Contains check must exist in the row, or DataRow.Item throws
    ''' ArgumentException. Columns read behind a Contains check are optional and keep their field
    ''' defaults when absent. The ccid1 argument is never read.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal ccid1 As Integer)
        If gUsr Is Nothing Then
            gUsr = New Usr
            gUsr.RefID = -1
        End If

        mID = iNull(dr.Item("ARTransactionID"))
        mPostingDate = dNull(dr.Item("PostingDate"))
        mPostingCodeID = iNull(dr.Item("PostingCodeID"))
        ' Stored without rounding; the Amount getter and LoadDBParams round it when it is used.
        mAmount = decNull(dr.Item("Amount"))
        mDescription = sNull(dr.Item("Description"))
        mUnitAccountID = iNull(dr.Item("UnitAccountID"))
        mTAcctID = iNull(dr.Item("TAcctID"))
        mClientID = iNull(dr.Item("ClientID"))
        mGLTransactionID = iNull(dr.Item("GLTransactionID"))
        mPaymentType = CType(iNull(dr.Item("PaymentType")), AlmeVo.Enums.PaymentTypes)
        mRefNumber = sNull(dr.Item("RefNumber"))
        mSource = CType(iNull(dr.Item("Source")), AlmeVo.Enums.TransactionSources)
        mBatchID = iNull(dr.Item("BatchID"))
        mSplitLinkID = iNull(dr.Item("SplitLinkID"))
        mReversed = bNull(dr.Item("Reversed"))
        mReversalID = iNull(dr.Item("ReversalID"))
        mChangedID = iNull(dr.Item("ChangedID"))
        ' DataColumnCollection.Contains matches names without regard to case, so these checks
        ' accept any casing of the column name.
        If dr.Table.Columns.Contains("ShowReversal") Then mShowReversal = bNull(dr.Item("ShowReversal"))
        mRefund = bNull(dr.Item("Refund"))
        mRefundInvoiceID = iNull(dr.Item("RefundInvoiceID"))
        mARBasis = CType(iNull(dr.Item("ARBasis")), AlmeVo.Enums.AccountingBasis)
        mACH = bNull(dr.Item("ACH"))
        mACHDefID = iNull(dr.Item("ACHDefID"))
        If dr.Table.Columns.Contains("InterestApplied") Then mbInterestHasBeenApplied = bNull(dr.Item("InterestApplied"))
        If dr.Table.Columns.Contains("IsInterest") Then mIsInterest = bNull(dr.Item("IsInterest"))
        If dr.Table.Columns.Contains("SupportingText") Then mSupportingText = sNull(dr.Item("SupportingText"))
        ' Cost center resolution: a nonzero CostCenterID column wins and any CCID column goes into
        ' mCCID. For example, CostCenterID 3 and CCID 5 give CostCenterID 3 and CCID 5. When
        ' CostCenterID is absent or 0, CCID is used as the cost center: CostCenterID 0 and CCID 5
        ' give CostCenterID 5 and CCID 0.
        If dr.Table.Columns.Contains("CostCenterID") Then mCostCenterID = iNull(dr.Item("CostCenterID"))
        If dr.Table.Columns.Contains("CCID") And mCostCenterID = 0 Then
            mCostCenterID = iNull(dr.Item("CCID"))
        ElseIf dr.Table.Columns.Contains("CCID") Then
            mCCID = iNull(dr.Item("CCID"))
        Else
            Dim ctr As Integer = mCostCenterID
        End If
        If dr.Table.Columns.Contains("InDispute") Then mInDispute = bNull(dr.Item("InDispute"))
        ' Delinquent is derived rather than stored: any DelinquencyID above zero sets it. The
        ' DelinquencyID column is required.
        mbDelinquent = iNull(dr.Item("DelinquencyID")) > 0

        If dr.Table.Columns.Contains("AppliedAmount") Then
            mAppliedAmount = decNull(dr.Item("AppliedAmount"))
        End If

        If dr.Table.Columns.Contains("GroupID") Then
            mGroupID = iNull(dr.Item("GroupID"))
        End If

        If dr.Table.Columns.Contains("PartialCreditReversal") Then
            mPartialCreditReversal = bNull(dr("PartialCreditReversal"))
        End If
        If dr.Table.Columns.Contains("PartialReversalID") Then
            mPartialReversalID = iNull(dr("PartialReversalID"))
        End If
        If dr.Table.Columns.Contains("PartiallyReversed") Then
            mPartiallyReversed = bNull(dr.Item("PartiallyReversed"))
        End If
        ' The Contains check spells the name with a different casing than the column read on the
        ' next line; both match because the lookups ignore case.
        If dr.Table.Columns.Contains("LastApplicationREversal") Then
            mLastApplicationReversal = dNull(dr("LastApplicationReversal"))
        End If
        If dr.Table.Columns.Contains("LockboxRecordID") Then
            mLockboxRecordID = iNull(dr.Item("LockboxRecordID"))
        End If
        If dr.Table.Columns.Contains("QUAVENOLockboxType") Then
            mQUAVENOLockboxType = iNull(dr.Item("QUAVENOLockboxType"))
        End If

        If dr.Table.Columns.Contains("RentalIdentifier") Then mRentalID = sNull(dr("RentalIdentifier"))
        If dr.Table.Columns.Contains("RequestCount") Then mRequestCount = iNull(dr("RequestCount"))
        If dr.Table.Columns.Contains("IsRentalUnit") Then mIsRentalUnit = bNull(dr("IsRentalUnit"))
        If dr.Table.Columns.Contains("IsRentalParent") Then mIsRentalParent = bNull(dr("IsRentalParent"))

        If dr.Table.Columns.Contains("DateCreated") Then
            mDateCreated = dNull(dr.Item("DateCreated"))
        End If

        If dr.Table.Columns.Contains("PostingCodeType") Then
            mPostingCodeType = iNull(dr.Item("PostingCodeType"))
        End If

        ' The row's PostingCode column supplies only the display name. The posting code object
        ' itself is loaded later, by PostingCodeID.
        If dr.Table.Columns.Contains("PostingCode") Then
            mPostingCodeName = sNull(dr.Item("PostingCode"))
        End If


        If gUsr Is Nothing Then
            gUsr = New Usr
            gUsr.RefID = -1
        End If
    End Sub

    Public Function LoadDBParams(UserID As Integer) As OleDb.OleDbParameter()

        Dim paramList As New ArrayList
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mID, "@ARTransactionID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Date, mPostingDate, "@PostingDate", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mPostingCodeID, "@PostingCodeID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Decimal, Math.Round(mAmount, 2), "@Amount", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, 2048))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mTAcctID, "@TAcctID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mGLTransactionID, "@GLTransactionID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mPaymentType, "@PaymentType", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mRefNumber), "@RefNumber", ParameterDirection.Input, 20))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mSource, "@Source", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mBatchID, "@BatchID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mSplitLinkID, "@SplitLinkID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Boolean, mReversed, "@Reversed", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mReversalID, "@ReversalID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mChangedID, "@ChangedID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Boolean, mShowReversal, "@ShowReversal", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Boolean, mRefund, "@Refund", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mRefundInvoiceID, "@RefundInvoiceID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mARBasis, "@ARBasis", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Boolean, mACH, "@ACH", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mACHDefID, "@ACHDefID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.VarChar, mSupportingText, "@SupportingText", ParameterDirection.Input, 255))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CCID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Boolean, mInDispute, "@InDispute", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Boolean, mPartialCreditReversal, "@PartialCreditReversal", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mPartialReversalID, "@PartialReversalID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mDebitAccountID, "@DebitAccountID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mCreditAccountID, "@CreditAccountID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.BigInt, mLockboxRecordID, "@LockboxRecordID", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, mQUAVENOLockboxType, "@QUAVENOLockboxType", ParameterDirection.Input))
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, UserID, "@UserID", ParameterDirection.Input))
        ' Output parameter that receives the ID assigned by the stored procedure; Post checks it
        ' for zero to detect a failed insert.
        paramList.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return CType(paramList.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

    ''' <summary>
    ''' Loads the posting code row for mPostingCodeID and wraps the first row in a PostingCode. It
    ''' returns Nothing when all attempts fail or no row comes back, and the error text in errList
    ''' is discarded.
    ''' </summary>
    Private Function GetPostingCodeFromID(ByVal localDT As Caliberdata.Data) As PostingCode
        Dim errList As String = ""
        Dim ds As New DataSet
        Dim aSQL As String = "EXEC GetPostingCodeFromID " & iNull(mPostingCodeID, 1)
        Dim bSuccess As Boolean = False
        Dim n As Integer = 1
        ' At most three attempts: n starts at 1 and goes to 2, 3 and then 4 after failures, which
        ' ends the loop. A success exits at once.
        Do
            ' A fresh DataSet for each attempt keeps a partial fill from a failed try out of the
            ' next result.
            ds = New DataSet
            bSuccess = localDT.SelectFill(aSQL, "PC", ds, errList)
            If bSuccess Then Exit Do
            n += 1
        Loop Until n > 3
        If Not bSuccess Then
            Return Nothing
        Else
            For Each dr As DataRow In ds.Tables("PC").Rows
                Return New PostingCode(dr)
            Next
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Marks this transaction reversed in the database. Reversed becomes True only when the
    ''' statement succeeds, and ReverseEntry checks that flag afterwards. TokenID goes only to the
    ''' time logger, not into the SQL.
    ''' </summary>
    Public Sub SetAsReversed(localDT As Data, TokenID As Integer, PostingDate As Date, Optional bIsNSFReversal As Boolean = False)
        Using log As New TimeLogger(GetType(ARTransaction), "SetAsReversed", "AR.Posting", localDT, TokenID, PostingDate, bIsNSFReversal)
            ' The lookup runs whenever no code is cached, without checking PostingCodeID first.
            ' mPostingCode.Type is read next, so a code must be resolvable by this point.
            If mPostingCode Is Nothing Then mPostingCode = GetPostingCodeFromID(localDT)

            Dim eMsg As String = ""
            Dim s As String = ""
            s = "EXEC ReverseARTransaction " & iNull(mID, 1) & ", " & iNull(mPostingCode.Type, 1) & ", " & dNull(PostingDate, 1) & ", " & bNull(mShowReversal, 1) & ", " & bNull(bIsNSFReversal, 1) & ", " & iNull(gUsr.RefID, 1)

            If localDT.ExecuteSQL(s, eMsg) Then mReversed = True

        End Using
    End Sub

    ''' <summary>
    ''' Saves this transaction through PostARTransaction and then posts its applied payments. The
    ''' steps run in a fixed order: fill in a default T-account, resolve the posting code and
    ''' accounts, apply the client's accounting basis, save, read the new ID, and finally handle
    ''' applied payments. It returns False only when the T-account lookup or the save fails.
    ''' </summary>
    Public Function Post(ByRef erMsg As String, ByRef localDT As Data) As Boolean
        Using log As New TimeLogger(GetType(ARTransaction), "Post", "AR.Posting", erMsg, localDT)
            Dim UserID As Integer = 0
            If gUsr Is Nothing Then
                UserID = -1
            Else
                UserID = gUsr.RefID
            End If

            ' A transaction without a T-account gets the client's default one from
            ' GetDefaultTransAccountIDForClient; a failed lookup aborts the post with erMsg set.
            If mTAcctID <= 0 Then
                Dim params() As OleDb.OleDbParameter = {BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input)}
                If Not localDT.ExecuteSPScalarInteger("[GetDefaultTransAccountIDForClient]", params, mTAcctID, erMsg) Then Return False
            End If


            If mPostingCode Is Nothing And mPostingCodeID > 0 Then mPostingCode = GetPostingCodeFromID(localDT)
            If mPostingCode Is Nothing Then
                ' Without a posting code the account IDs keep their current values.
            ElseIf mReversalID > 0 Then
                mDebitAccountID = mPostingCode.CreditGLAcctID
                mCreditAccountID = mPostingCode.DebitGLAcctID
            Else
                mDebitAccountID = mPostingCode.DebitGLAcctID
                mCreditAccountID = mPostingCode.CreditGLAcctID
            End If

            Dim arb As AlmeVo.Enums.AccountingBasis = GetClientARBasis(mClientID)
            ' The client's configured basis replaces the transaction's own basis unless
            ' GetClientARBasis reports None.
            If arb <> AlmeVo.Enums.AccountingBasis.None Then mARBasis = arb

            Dim params2() As OleDb.OleDbParameter = LoadDBParams(UserID)
            erMsg = ""
            ' Resetting the ID first means a nonzero ID after the call can only come from the
            ' @NewID output parameter.
            mID = 0
            If Not localDT.ExecuteSP("PostARTransaction", params2, erMsg) Then
                ' The failure is shown in a message box before returning, so this overload is
                ' meant to run where UI is available.
                MsgBox(erMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else
                mID = iNull(params2(params2.Length - 1).Value)
                If mID = 0 Then
                    erMsg = "Transaction failed for an unknown reason."
                    Return False
                End If
            End If

            ' Applied payments are processed only after the main row exists, because each one is
            ' linked to the new ID. Results of AppliedPaymentProcess.Post are not checked, and
            ' erMsg is overwritten on each pass, so Post still returns True once the main row is
            ' saved.
            If Not mSkipAppliedPayments Then
                If Not mPostingCode Is Nothing Then
                    ' Charge branch: it applies only to an original charge, never a reversal. For
                    ' each applied payment, GetGLDetails works out the accounts, cost center and
                    ' date from the linked charge before the payment is posted.
                    If mPostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Charge And mReversalID = 0 Then
                        For Each ap As AppliedPayment In mAppliedPayments
                            Dim dAcctID As Integer
                            Dim cAcctID As Integer
                            Dim chargeCenterID As Integer
                            Dim pD As Date
                            GetGLDetails(localDT, ap.ARTransChargeID, dAcctID, cAcctID, chargeCenterID, pD)
                            'need to find the account values for the DR and CR for the charge

                            ap.ARTransPaymentID = mID
                            'update the PostingDate for the AppliedPayment based on whether the charge is past due from the payment
                            If ap.PostingDate < #1/1/2000# Then ap.PostingDate = pD

                            ' Arguments go in this order: the applied payment, the client, the
                            ' debit and credit accounts from GetGLDetails, this transaction's cost
                            ' center, the charge's cost center, and the date chosen by
                            ' GetGLDetails.
                            With New AppliedPaymentProcess(ap, mClientID, dAcctID, cAcctID, mCostCenterID, chargeCenterID, pD, GeneralLedgerEntry.GLSources.AR, localDT)
                                .Post(localDT, erMsg)
                            End With
                        Next
                    Else
                        'check if this is a refund
                        If mRefund Then
                            'load all the charges into a clsGLTransaction and autopost it. (will need to set ClientID, Amount (positive) and type
                            'credit for account by ARTransaction refund type? -- not needed all legit reversal
                            'debit for the system default A/R Account(OR Client configured A/R one?? -- add to client record?
                            For Each ap As AppliedPayment In mAppliedPayments
                                ' Refund branch: the new refund becomes the charge side of each
                                ' applied payment. The posting code's debit account is passed as
                                ' both debit and credit, and the payment's cost center comes
                                ' first, ahead of this transaction's cost center.
                                Dim dAcctID As Integer = 0
                                Dim paymentCenterID As Integer = 0
                                ap.ARTransChargeID = mID

                                dAcctID = Me.PostingCode(localDT).DebitGLAcctID
                                Dim refundParams As New ArrayList
                                refundParams.Add(BuildParam(OleDb.OleDbType.Integer, ap.ARTransPaymentID, "@ARTransPaymentID", ParameterDirection.Input))
                                ' The error text goes to a throwaway empty string, and a failed
                                ' lookup leaves paymentCenterID at 0.
                                localDT.ExecuteSPScalarInteger("[GetPaymentCostCenterForRefund]", CType(refundParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), paymentCenterID, "")
                                ap.PostingDate = mPostingDate
                                With New AppliedPaymentProcess(ap, mClientID, dAcctID, dAcctID, paymentCenterID, mCostCenterID, mPostingDate, GeneralLedgerEntry.GLSources.AR, localDT)
                                    .Post(localDT, erMsg)
                                End With
                            Next
                        End If
                    End If
                End If
            End If

            Return True
        End Using

    End Function

    ''' <summary>
    ''' Builds an INSERT statement for this transaction and appends it to arSQLS without running it.
    ''' Nothing is executed, ID stays unchanged and applied payments are not touched; the caller
    ''' runs the statements. Reversed is written as 0.
    ''' </summary>
    Public Function Post(ByRef erMsg As String, ByRef arSQLS As ArrayList, ByRef localDT As Data) As Boolean

        Using log As New TimeLogger(GetType(ARTransaction), "Post", "AR.Posting", erMsg, arSQLS, localDT)
            Dim UserID As Integer = 0
            If gUsr Is Nothing Then
                UserID = -1
            Else
                UserID = gUsr.RefID
            End If

            If mTAcctID <= 0 Then
                Dim params() As OleDb.OleDbParameter = {BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input)}
                If Not localDT.ExecuteSPScalarInteger("[GetDefaultTransAccountIDForClient]", params, mTAcctID, erMsg) Then Return False
            End If


            ' Unlike the other overload, this one reads the posting code's accounts without a
            ' Nothing check. A resolvable posting code is therefore required here.
            If mPostingCode Is Nothing And mPostingCodeID > 0 Then mPostingCode = GetPostingCodeFromID(localDT)
            If mReversalID > 0 Then
                mDebitAccountID = mPostingCode.CreditGLAcctID
                mCreditAccountID = mPostingCode.DebitGLAcctID
            Else
                mDebitAccountID = mPostingCode.DebitGLAcctID
                mCreditAccountID = mPostingCode.CreditGLAcctID
            End If

            Dim arb As AlmeVo.Enums.AccountingBasis = GetClientARBasis(mClientID)
            If arb <> AlmeVo.Enums.AccountingBasis.None Then mARBasis = arb
            ' Only the listed columns are written. Fields such as Refund, ACH, SupportingText,
            ' ShowReversal and InDispute are not part of this statement.
            Dim s As String = "INSERT INTO ARTransactions (PostingDate, PostingCodeID, Amount, Description, UnitAccountID, TAcctID, ClientID, GLTransactionID, PaymentType, RefNumber, Source, BatchID, ARBasis, Reversed, ReversalID, CCID, DebitAccountID, CreditAccountID, CreatedBy) VALUES (" &
                        dNull(mPostingDate, 1) & ", " &
                        iNull(mPostingCodeID, 1) & ", " &
                        decNull(Math.Round(mAmount, 2), 1) & ", " &
                        sNull(mDescription, 1) & ", " &
                        iNull(mUnitAccountID, 1) & ", " &
                        iNull(mTAcctID, 1) & ", " &
                        iNull(mClientID, 1) & ", " &
                        iNull(mGLTransactionID, 1) & ", " &
                        iNull(mPaymentType, 1) & ", " &
                        sNull(mRefNumber, 1) & ", " &
                        iNull(mSource, 1) & ", " &
                        iNull(mBatchID, 1) & ", " &
                        iNull(mARBasis, 1) & "," &
                        iNull(0, 1) & "," &
                        iNull(mReversalID, 1) & "," &
                        iNull(mCostCenterID, 1) & ", " &
                        iNull(mDebitAccountID, 1) & ", " &
                        iNull(mCreditAccountID, 1) & ", " &
                        iNull(UserID, 0, True) &
                        ")"
            arSQLS.Add(s)
            Return True
        End Using

    End Function

    ''' <summary>
    ''' Totals the applied payments against this charge that are flagged as partial credit
    ''' reversals. Any exception is swallowed, and the total is reset to 0 before the table is read.
    ''' A failed fill that leaves no APDetail table therefore ends with the amount at 0.
    ''' </summary>
    Public Sub LoadPartiallyAppliedAmounts()
        Try
            Dim ds As New DataSet
            Dim emsg As String = ""
            Dim s As String = ""
            s = "EXEC [LoadAppliedPaymentsByChargeTransactionID] " & iNull(ID, 1)

            DT.SelectFill(s, "APDetail", ds, emsg)
            mPartiallyReversedAmount = 0

            ' DataTable.Select filters on PartialCreditReversal = 1. For rows of 40.00 and 15.00
            ' that match, the total is 55.00.
            For Each dr As DataRow In ds.Tables("APDetail").Select("PartialCreditReversal = 1")
                mPartiallyReversedAmount += decNull(dr("Amount"))
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the charge identified by chargeID and returns, through ByRef, the GL accounts, cost
    ''' center and posting date used to apply a payment to it. If no charge row comes back, the
    ''' outputs keep the values the caller passed in.
    ''' </summary>
    Private Sub GetGLDetails(ByVal localDT As Data, ByVal chargeID As Integer, ByRef dAcctID As Integer, ByRef cAcctID As Integer, ByRef chargeCenterID As Integer, ByRef pD As Date)
        Dim ctrans As ARTransaction = Nothing

        Dim ds As New DataSet
        Dim s As String = ""
        Dim errString As String = ""
        s = "EXEC LoadARTransactionDetail " & iNull(chargeID, 1)
        localDT.SelectFill(s, "CT", ds, errString)
        For Each dr As DataRow In ds.Tables("CT").Rows
            ' Only the first row is used, and the constructor's second argument is not read.
            ctrans = New ARTransaction(dr, 1)
            Exit For
        Next

        If ctrans IsNot Nothing Then
            chargeCenterID = ctrans.PostingCode(localDT).CostCenterIDByGroup(ctrans.GroupID, localDT)

            ' The cost center passed back is the charge's CostCenterID as loaded from its row.
            chargeCenterID = ctrans.CostCenterID
            ' The later of the two dates is used. A payment dated March 15 applied to a charge
            ' dated March 10 posts on March 15, and a charge dated after the payment posts on the
            ' charge date.
            If mPostingDate > ctrans.PostingDate Then
                pD = mPostingDate
            Else
                pD = ctrans.PostingDate
            End If

            ' Under accrual the debit goes to this payment's credit account and the credit to the
            ' charge's debit account; otherwise the charge's own accounts are used. mPostingCode
            ' is read directly here, and Post has already checked that it is loaded before
            ' calling.
            If mARBasis = AlmeVo.Enums.AccountingBasis.Accrual Then
                dAcctID = mPostingCode.CreditGLAcctID
                cAcctID = ctrans.PostingCode(localDT).DebitGLAcctID
            Else
                dAcctID = ctrans.PostingCode(localDT).DebitGLAcctID
                cAcctID = ctrans.PostingCode(localDT).CreditGLAcctID
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverses this transaction end to end. It checks it is not already reversed, posts a negated
    ''' copy through TransactionProcess and marks the original reversed. It then either reverses and
    ''' reposts the interest applied against it or clears interest links, and for rental units it
    ''' reverses the parent transactions too. It returns False with eMsg at the first blocking
    ''' failure.
    ''' </summary>
    Public Function ReverseEntry(ByVal localDT As Data, ByVal postDate As Date, ByVal revInterest As Boolean, ByVal ReversalReason As String, ByRef eMsg As String, Optional bRefund As Boolean = False, Optional IsNSFReversal As Boolean = False) As Boolean
        Using log As New TimeLogger(GetType(ARTransaction), "ReverseEntry", "AR.Posting", localDT, postDate, revInterest, ReversalReason, eMsg, bRefund, IsNSFReversal)
            Dim aTrans As New ARTransaction
            Dim newTP As New TransactionProcess(mCostCenterID)
            Dim names As DataSet = New DataSet
            Dim bEligable As Boolean = False
            Dim s As String = ""

            s = "EXEC [CheckForReversedTransaction] " & iNull(ID, 1)
            ' A True result from CheckForReversedTransaction means the transaction is already
            ' reversed, despite the variable's name.
            localDT.SelectScalarObject(s, bEligable, "b", eMsg)
            If bEligable Then
                eMsg = "Transaction is already reversed."
                Return False
            Else
                If revInterest Then
                    names = New DataSet
                    s = "EXEC [GetAppliedInterestTransactions] " & iNull(ID, 1)
                    If Not localDT.SelectFill(s, "AITransactions", names, eMsg) Then Return False
                    ' The InterestApplied and IsInterest columns are added so the row constructor
                    ' picks them up for each interest row later. The table is found even though
                    ' its name is spelled with different casing, because DataTableCollection
                    ' lookups ignore case when the name is unique.
                    names.Tables("AITRansactions").Columns.Add("InterestApplied", GetType(Boolean))
                    names.Tables("AITRansactions").Columns.Add("IsInterest", GetType(Boolean))
                Else
                    ' Without interest reversal, the rows fetched here are used only to clear
                    ' interest links that point at this transaction.
                    s = "EXEC [GetAppliedInterestTransactionsFromInterestTransactionID] " & iNull(ID, 1)
                    names = New DataSet
                    If Not localDT.SelectFill(s, "AITransactions", names, eMsg) Then Return False
                End If
                ' The reversal carries the opposite sign, so 125.50 becomes -125.50, and
                ' ReversalID points back at this transaction so that Post swaps its accounts.
                aTrans.Amount = -mAmount
                aTrans.ARBasis = mARBasis
                aTrans.BatchID = 0
                aTrans.ClientID = mClientID
                aTrans.Description = "REVERSAL - [" & mDescription & "]"
                aTrans.SupportingText = ReversalReason
                aTrans.GLTransactionID = 0
                aTrans.PaymentType = mPaymentType
                ' Going through the PostingCode setter also copies the code's debit and credit
                ' accounts into the new transaction.
                aTrans.PostingCode = mPostingCode
                aTrans.PostingCodeID = mPostingCodeID
                aTrans.PostingDate = postDate
                aTrans.RefNumber = mRefNumber
                aTrans.ReversalID = mID
                aTrans.Source = 0
                aTrans.SplitLinkID = mSplitLinkID
                aTrans.TAcctID = mTAcctID
                aTrans.UnitAccountID = mUnitAccountID
                aTrans.ShowReversal = mShowReversal
                aTrans.CostCenterID = mCostCenterID
                ' When the assigned code was Nothing, the parameterized getter loads it by
                ' PostingCodeID through localDT before its cost center is set.
                aTrans.PostingCode(localDT).CostCenterID = mCostCenterID
                ' Rental parents reverse against the accounts the original posting used, taken
                ' from ART_GetOriginalAccounts. These are written onto a copy of the posting code.
                ' If several rows come back the last one wins, and with no rows the copy keeps the
                ' code's current accounts.
                If mIsRentalParent Then
                    'we need to get the original debit and credit accounts from the original parent transaction for the posting code
                    Dim pC As PostingCode = CType(Me.PostingCode(localDT), PostingCode).Copy
                    s = "EXEC [ART_GetOriginalAccounts] " & iNull(ID, 1)
                    Dim ds As New DataSet
                    If Not localDT.SelectFill(s, "A", ds, eMsg) Then Return False
                    For Each dr As DataRow In ds.Tables("A").Rows
                        pC.DebitGLAcctID = iNull(dr("DebitAccount"))
                        pC.CreditGLAcctID = iNull(dr("CreditAccount"))
                    Next
                    aTrans.PostingCode = pC
                End If
                ' The process amount is always positive; the sign stays on the AR transaction it
                ' carries.
                newTP.Amount = Math.Abs(aTrans.Amount)
                newTP.ARTransactions.Add(aTrans)
                newTP.Description = aTrans.Description
                newTP.PostingCode = aTrans.PostingCode(localDT)
                newTP.PostingDate = postDate
                newTP.IsReversal = True
                If newTP.PostAR(localDT, 0, eMsg, bRefund) Then
                    SetAsReversed(localDT, newTP.TokenID, postDate, IsNSFReversal)
                Else
                    ' When PostAR reports failure, ConfirmReversalScenario lets the database
                    ' confirm whether the reversal took effect for this token. The original is
                    ' marked reversed only if it did.
                    If ConfirmReversalScenario(localDT, newTP) Then
                        SetAsReversed(localDT, newTP.TokenID, postDate, IsNSFReversal)
                    Else
                        Return False
                    End If
                End If
                ' SetAsReversed does not report failure itself, so the Reversed flag is the only
                ' sign that marking the original reversed worked.
                If Not mReversed Then
                    eMsg = "The transaction could not be marked as reversed."
                    Return False
                End If
                If revInterest Then
                    ' Each row describes interest applied against this transaction. The row is
                    ' turned into an interest transaction, reversed, and any unapplied remainder
                    ' is reposted as new interest on the later of the reversal date and the
                    ' interest's own date.
                    For Each dr As DataRow In names.Tables("AITransactions").Rows
                        dr("InterestApplied") = False
                        dr("IsInterest") = True
                        Dim ipD As Date = postDate
                        If dNull(dr("PostingDate")) > postDate Then
                            ipD = dNull(dr("PostingDate"))
                        End If
                        Dim intAmt As Decimal = 0
                        Dim aT As New ARTransaction(dr, 1)
                        Dim netNewIntTrans As Boolean = False

                        ' Remainder to repost: an interest amount of 10.00 with 4.00 already
                        ' applied gives 6.00, so a new 6.00 transaction is posted. With 10.00
                        ' applied the remainder is 0 and nothing is reposted.
                        intAmt = decNull(dr("Amount")) - decNull(dr("AppliedInterestAmount"))
                        If intAmt > 0 Then netNewIntTrans = True
                        'reverse all applied interest charges first -- then post new ones in that same loop.
                        If aT.ReverseEntry(localDT, ipD, False, ReversalReason, eMsg) = False Then Return False


                        'Interest Transactions are now no longer posted at time of posting themes or charges
                        If netNewIntTrans Then
                            aT.Amount = intAmt
                            ' Clearing ID, batch, GL link and Reversed makes the reused object
                            ' post as a new transaction rather than as the one just reversed.
                            aT.ID = 0
                            aT.ARBasis = mARBasis
                            aT.BatchID = 0
                            aT.GLTransactionID = 0
                            aT.Reversed = False
                            aT.PostingDate = ipD

                            Dim newTP2 As New TransactionProcess(aT.CostCenterID)
                            newTP2.Amount = aT.Amount
                            newTP2.ARTransactions.Add(aT)
                            newTP2.Description = sNull(dr("Description"))
                            newTP2.PostingDate = ipD
                            Dim orVal As Integer = 0
                            If newTP2.PostAR(localDT, orVal, eMsg, False) = False Then
                                Return False
                            Else
                                ' aT.ID, reset to 0 above, is passed to UpdateAppliedInterestLinks
                                ' after PostAR has run.
                                s = "EXEC UpdateAppliedInterestLinks " & iNull(dr("InterestARTransactionID"), 1) & "," & iNull(aT.ID, 1)
                                If Not localDT.ExecuteSQL(s, eMsg) Then Return False
                            End If
                        End If

                        ' Links are cleared only for rows whose applied-interest transaction is
                        ' this transaction.
                        If iNull(dr("AppliedInterestARTransactionID")) = ID Then
                            s = "EXEC ClearAppliedInterestTransactions " & iNull(dr("AppliedInterestID"), 1)
                            If Not localDT.ExecuteSQL(s, eMsg) Then Return False
                        End If
                    Next
                Else
                    'not reversing out interest
                    'need to remove any linkages for interest for this transaction
                    'create a list of every interest transaction 
                    If Not names Is Nothing AndAlso names.Tables("AITransactions").Rows.Count > 0 Then
                        ' All link-clearing statements are gathered and sent in one
                        ' ExecuteMultiple call. A failure there stops the method with False even
                        ' though the reversal is already posted.
                        Dim commands As New ArrayList

                        For Each dr As DataRow In names.Tables("AITransactions").Rows
                            If iNull(dr("AppliedInterestARTransactionID")) = ID Then
                                commands.Add("EXEC ClearAppliedInterestTransactions " & iNull(dr("AppliedInterestID"), 1))
                            End If
                        Next

                        If Not localDT.ExecuteMultiple(commands, eMsg) Then Return False
                    End If
                End If

                ' A rental unit's reversal cascades to its parent transactions with a fixed
                ' reason. Load or reversal failures are shown in a message box but do not change
                ' the True result, since this transaction is already reversed.
                If mIsRentalUnit Then
                    'could get all ancestors and link them together for reversals -- for now just the parent
                    Dim ds As New DataSet
                    Dim params() As OleDb.OleDbParameter = {BuildParam(OleDb.OleDbType.Integer, ID, "@ARTransaction", ParameterDirection.Input)}
                    If Not localDT.ExecuteSPFill("[LoadRentalParentTransactions]", params, "parART", ds, eMsg) Then
                        MsgBox(eMsg, MsgBoxStyle.Information, gBrandName)
                        Return True
                    End If
                    For Each dr As DataRow In ds.Tables("parART").Rows
                        ' The second constructor argument is not read; the cost center comes from
                        ' the row's own columns.
                        Dim parentTrans As New ARTransaction(dr, iNull(dr("CostCenterID")))
                        If Not parentTrans.ReverseEntry(localDT, postDate, False, "[Reversed From Rental Account]", eMsg) Then
                            MsgBox(eMsg, MsgBoxStyle.Information, gBrandName)
                        End If
                    Next
                End If

            End If
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Asks the database whether this transaction and the given token form a completed reversal.
    ''' Errors are discarded, and the False default then counts as not confirmed.
    ''' </summary>
    Private Function ConfirmReversalScenario(ByVal localDT As Data, ByVal tp As TransactionProcess) As Boolean
        Dim s As String = "EXEC ConfirmReversalScenario " & iNull(mID, 1) & ", " & iNull(tp.TokenID, 1)
        Dim eMsg As String = ""
        Dim bL As Boolean = False
        localDT.SelectScalarObject(s, bL, "b", eMsg)
        Return bL
    End Function

    ''' <summary>
    ''' Builds the reversal of this transaction and adds it to arTransactions for the caller to
    ''' post, without posting it here. Payment and interest links are cleared in the database right
    ''' away, and interest reversals and reposts run immediately. An already reversed transaction
    ''' returns True with eMsg set and adds nothing.
    ''' </summary>
    Public Function GetReverseEntryART(ByVal postDate As Date, ByVal revInterest As Boolean, ByRef eMsg As String, ByRef arTransactions As ArrayList, ByVal ReversalReason As String) As Boolean
        Using log As New TimeLogger(GetType(ARTransaction), "GetReverseEntryART", "AR.Posting", postDate, revInterest, eMsg, arTransactions, ReversalReason)
            Dim s As String = ""
            Dim bEligable As Boolean = False
            s = "EXEC [CheckForReversedTransaction] " & iNull(ID, 1)
            Try
                bEligable = False
                ' An exception from this check ends the method with False and its message in
                ' eMsg.
                DT.SelectScalarObject(s, bEligable, "b", eMsg)
                If bEligable Then
                    eMsg = "Transaction is already reversed."
                    Return True
                End If
            Catch ex As Exception
                eMsg = ex.Message
                Return False
            End Try


            Dim aTrans As New ARTransaction
            Dim names As DataSet = New DataSet

            If revInterest Then
                names = New DataSet
                s = "EXEC [GetAppliedInterestTransactions] " & iNull(ID, 1)
                If Not DT.SelectFill(s, "AITransactions", names, eMsg) Then Return False
                names.Tables("AITRansactions").Columns.Add("InterestApplied", GetType(Boolean))
                names.Tables("AITRansactions").Columns.Add("IsInterest", GetType(Boolean))
            End If
            aTrans.Amount = -mAmount
            aTrans.ARBasis = mARBasis
            aTrans.BatchID = 0
            aTrans.ClientID = mClientID
            aTrans.Description = "REVERSAL - [" & mDescription & "]"
            aTrans.GLTransactionID = 0
            aTrans.PaymentType = mPaymentType
            aTrans.PostingCode = mPostingCode
            aTrans.PostingCodeID = mPostingCodeID
            aTrans.PostingDate = postDate


            aTrans.RefNumber = mRefNumber
            aTrans.ReversalID = mID
            aTrans.Source = 0
            aTrans.SplitLinkID = mSplitLinkID
            aTrans.TAcctID = mTAcctID
            aTrans.UnitAccountID = mUnitAccountID
            aTrans.CostCenterID = mCostCenterID
            ' Rental parents get a copy of the posting code carrying the original accounts; here
            ' the code comes from the parameterless getter, which loads through DT.
            If mIsRentalParent Then
                'we need to get the original debit and credit accounts from the original parent transaction for the posting code
                Dim pC As PostingCode = Me.PostingCode.Copy
                s = "EXEC [ART_GetOriginalAccounts] " & iNull(ID, 1)
                Dim ds As New DataSet
                If Not DT.SelectFill(s, "A", ds, eMsg) Then Return False
                For Each dr As DataRow In ds.Tables("A").Rows
                    pC.DebitGLAcctID = iNull(dr("DebitAccount"))
                    pC.CreditGLAcctID = iNull(dr("CreditAccount"))
                Next
                aTrans.PostingCode = pC
            End If
            ' The reversal is queued before the link clearing below runs, so a later failure
            ' returns False with it already in the caller's list.
            arTransactions.Add(aTrans)

            'remove payment links
            Dim params() As OleDb.OleDbParameter = {BuildParam(OleDb.OleDbType.Integer, ID, "@ARTransactionID", ParameterDirection.Input), BuildParam(OleDb.OleDbType.Date, postDate, "@InputPostingDate", ParameterDirection.Input), BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input)}
            ' Applied payments are cleared as of postDate first, and only if that succeeds are
            ' applied-interest links cleared. Each step stops the method with False on failure.
            If Not DT.ExecuteSP("[ClearAppliedPaymentByARTransactionID]", params, eMsg) Then
                Return False
            Else
                params = {BuildParam(OleDb.OleDbType.Integer, ID, "@ARInterestTransactionID", ParameterDirection.Input), BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input)}
                If Not DT.ExecuteSP("[ClearAppliedInterestByARTransactionID]", params, eMsg) Then Return False
            End If

            'reverse any interest transaction links if chosen.
            If revInterest Then
                ' Same idea as in ReverseEntry, but the remainder is posted directly with the
                ' single-row Post. A second internal transaction from CreateTransaction is then
                ' posted and linked in. The link is cleared for every row, not only rows pointing
                ' at this transaction.
                For Each dr As DataRow In names.Tables("AITransactions").Rows
                    dr("InterestApplied") = False
                    dr("IsInterest") = True
                    Dim intAmt As Decimal = 0
                    Dim aT As New ARTransaction(dr, 1)
                    Dim netNewIntTrans As Boolean = False

                    intAmt = decNull(dr("Amount")) - decNull(dr("AppliedInterestAmount"))
                    If intAmt > 0 Then netNewIntTrans = True
                    'reverse all applied interest charges first -- then post new ones in that same loop.
                    If aT.ReverseEntry(DT, postDate, False, ReversalReason, eMsg) = False Then Return False


                    'Interest Transactions are now no longer posted at time of posting themes or charges
                    If netNewIntTrans Then
                        aT.Amount = intAmt
                        aT.ID = 0
                        aT.ARBasis = mARBasis
                        aT.BatchID = 0
                        ' aT keeps the posting date loaded from its row here. Post assigns the new
                        ' ID that the link updates below rely on.
                        If Not aT.Post(eMsg, DT) Then Return False
                        s = "EXEC UpdateAppliedInterestLinks " & iNull(dr("AppliedInterestARTransactionID"), 1) & "," & iNull(aT.ID, 1)
                        If Not DT.ExecuteSQL(s, eMsg) Then Return False
                        'apply a new transaction for the interest difference that was missed before
                        Dim [oR] As Integer = aT.ID
                        Dim rcpt As ARTransaction = Nothing
                        ' rcpt copies the reposted interest, with ChangedID pointing at it.
                        ' Applied payments linked to the reposted interest are moved to rcpt, and
                        ' the interest link is pointed at rcpt as well.
                        If CreateTransaction(eMsg, aT, rcpt, postDate, intAmt) Then
                            rcpt.ChangedID = aT.ID
                            If Not rcpt.Post(eMsg, DT) Then Return False
                            'link this new transaction to the past (reversing) transaction -- still linked as well
                            s = "EXEC UpdateAppliedPaymentsLinkage " & iNull([oR], 1) & ", " & iNull(rcpt.ID, 1) & ", " & iNull(gUsr.RefID, 1)
                            If Not DT.ExecuteSQL(s, eMsg) Then Return False

                            'also make a link back to the new transaction 
                            s = "EXEC UpdateAppliedInterestLinks " & iNull(dr("InterestARTransactionID"), 1) & "," & iNull(rcpt.ID, 1)
                            If Not DT.ExecuteSQL(s, eMsg) Then Return False
                        End If
                    End If

                    s = "EXEC ClearAppliedInterestTransactions " & iNull(dr("AppliedInterestID"), 1)
                    If Not DT.ExecuteSQL(s, eMsg) Then Return False
                Next
            End If

            Return True

        End Using
    End Function

    ''' <summary>
    ''' Appends a runnable T-SQL script to a log file that repeats the batch call with the same IDs,
    ''' date and user. IDs 10 and 11 are written as "(10)," and "(11);". An empty list writes only
    ''' the DECLARE and EXEC. Every exception is swallowed, so logging cannot stop the batch.
    ''' </summary>
    Private Shared Sub LogGetReverseEntryARTBatchCall(ByVal transactions As List(Of ARTransaction), ByVal postDate As Date)
        Try
            Dim logPath As String = System.IO.Path.Combine("C:\\Temp", "GetReverseEntryARTBatch_Calls.sql")

            Dim sql As New System.Text.StringBuilder
            sql.AppendLine("-- ===================================================================")
            sql.AppendLine("-- Call at " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " - " & transactions.Count & " ARTransactionID(s)")
            sql.AppendLine("-- ===================================================================")
            sql.AppendLine("DECLARE @ARTransactionIDs dbo.IDList;")
            If transactions.Count > 0 Then
                sql.AppendLine("INSERT INTO @ARTransactionIDs (ID) VALUES")
                For i As Integer = 0 To transactions.Count - 1
                    Dim comma As String = If(i = transactions.Count - 1, ";", ",")
                    sql.AppendLine("(" & transactions(i).ID & ")" & comma)
                Next
            End If
            sql.AppendLine()
            sql.AppendLine("EXEC dbo.GetReverseEntryARTBatch")
            sql.AppendLine("    @ARTransactionIDs = @ARTransactionIDs,")
            sql.AppendLine("    @InputPostingDate = '" & postDate.ToString("yyyy-MM-dd") & "',")
            sql.AppendLine("    @UserID = " & iNull(gUsr.RefID, 0, True) & ";")
            sql.AppendLine("GO")
            sql.AppendLine()

            System.IO.File.AppendAllText(logPath, sql.ToString())
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Builds reversals for many transactions with one GetReverseEntryARTBatch call.
    ''' Per-transaction problems go into failedTransactions, keyed by ID, instead of stopping the
    ''' batch. It returns False only when the procedure call fails. arTransactions is not created
    ''' here, so the caller must pass an existing list.
    ''' </summary>
    Public Shared Function GetReverseEntryARTBatch(ByVal transactions As List(Of ARTransaction), ByVal postDate As Date,
                                                   ByRef arTransactions As ArrayList, ByRef failedTransactions As Dictionary(Of Integer, String),
                                                   ByRef eMsg As String) As Boolean
        failedTransactions = New Dictionary(Of Integer, String)
        ' A null or empty list succeeds at once with an empty failure dictionary and no database
        ' call.
        If transactions Is Nothing OrElse transactions.Count = 0 Then Return True

        Dim idTable As New DataTable("IdListTable")
        idTable.Columns.Add("ID", GetType(Integer))
        ' Duplicate IDs go into the table once per occurrence. In the result map the last row for
        ' an ID wins, and each duplicate that passes the checks adds its own reversal.
        For Each t As ARTransaction In transactions
            idTable.Rows.Add(t.ID)
        Next
        Dim tableInputs As New Dictionary(Of String, DataTable) From {
            {"@ARTransactionIDs", idTable}
        }
        Dim params() As OleDb.OleDbParameter = {
            BuildParam(OleDb.OleDbType.Date, postDate, "@InputPostingDate", ParameterDirection.Input),
            BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input)
        }

        ' The call is logged before it runs, so the log also records calls that fail.
        LogGetReverseEntryARTBatchCall(transactions, postDate)

        Dim ds As New DataSet
        If Not DT.ExecuteSPFillWithTableInputs(tableInputs, params, "[GetReverseEntryARTBatch]", "Result", ds, eMsg) Then
            Return False
        End If

        Dim rowByID As New Dictionary(Of Integer, DataRow)
        For Each row As DataRow In ds.Tables("Result").Rows
            rowByID(iNull(row("ARTransactionID"), 0, True)) = row
        Next

        For Each t As ARTransaction In transactions
            Dim r As DataRow = Nothing
            ' A transaction missing from the result set is reported as failed. A row with an
            ' ErrorMessage is reported with that message.
            If Not rowByID.TryGetValue(t.ID, r) Then
                failedTransactions(t.ID) = "GetReverseEntryARTBatch returned no result for this transaction."
                Continue For
            End If
            Dim rowError As String = sNull(r("ErrorMessage"), 0, True)
            If rowError <> "" Then
                failedTransactions(t.ID) = rowError
                Continue For
            End If
            ' Already reversed transactions are skipped silently; they appear neither in the
            ' output list nor among the failures.
            If bNull(r("AlreadyReversed"), 0, True) Then Continue For
            'check if posting code was null -- the getter pulls it from sql.
            Dim loadedCode As PostingCode = t.PostingCode
            If loadedCode Is Nothing Then
                failedTransactions(t.ID) = "Could not load posting code " & CStr(t.PostingCodeID) & " for this transaction (after retrying) - the reversal was not built."
                Continue For
            End If

            ' The reversal mirrors GetReverseEntryART: negated amount, ReversalID set to the
            ' original, Source 0 and batch and GL links cleared. SupportingText and ShowReversal
            ' are not copied.
            Dim aTrans As New ARTransaction
            aTrans.Amount = -t.Amount
            aTrans.ARBasis = t.ARBasis
            aTrans.BatchID = 0
            aTrans.ClientID = t.ClientID
            aTrans.Description = "REVERSAL - [" & t.Description & "]"
            aTrans.GLTransactionID = 0
            aTrans.PaymentType = t.PaymentType
            aTrans.PostingCode = loadedCode
            aTrans.PostingCodeID = t.PostingCodeID
            aTrans.PostingDate = postDate
            aTrans.RefNumber = t.RefNumber
            aTrans.ReversalID = t.ID
            aTrans.Source = 0
            aTrans.SplitLinkID = t.SplitLinkID
            aTrans.TAcctID = t.TAcctID
            aTrans.UnitAccountID = t.UnitAccountID
            aTrans.CostCenterID = t.CostCenterID

            ' Rental parents take the account IDs from the result row's DebitGLAcctID and
            ' CreditGLAcctID columns, written onto a copy of the loaded code. The private field of
            ' another instance is reachable because the code is inside the same class.
            If t.mIsRentalParent Then
                Dim pC As PostingCode = loadedCode.Copy
                pC.DebitGLAcctID = iNull(r("DebitGLAcctID"), 0, True)
                pC.CreditGLAcctID = iNull(r("CreditGLAcctID"), 0, True)
                aTrans.PostingCode = pC
            End If

            arTransactions.Add(aTrans)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds an unsaved transaction for dAmt on dPostingDate, copying client, posting code,
    ''' accounts and description from arInt. ARBasis comes from this instance, Source is Internal
    ''' and SplitLinkID is 0. AppliedPayments is emptied so Post does not apply any payments for it.
    ''' </summary>
    Private Function CreateTransaction(ByVal eMsg As String, ByVal arInt As ARTransaction, ByRef NewTransaction As ARTransaction, ByVal dPostingDate As Date, ByVal dAmt As Decimal) As Boolean
        Try
            NewTransaction = New ARTransaction
            With NewTransaction
                .ARBasis = Me.ARBasis
                .Amount = dAmt
                .BatchID = 0
                .ClientID = arInt.ClientID
                .PostingCode = arInt.PostingCode
                .PostingCodeID = arInt.PostingCodeID
                .Description = arInt.Description
                .PaymentType = arInt.PaymentType
                .PostingDate = dPostingDate
                .Source = AlmeVo.Enums.TransactionSources.Internal
                .SplitLinkID = 0
                .TAcctID = arInt.TAcctID
                .UnitAccountID = arInt.UnitAccountID
                .AppliedPayments.Clear()
            End With
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reverses this transaction for a transfer. A negated copy is posted directly with the
    ''' single-row Post rather than through TransactionProcess, then the original is marked reversed
    ''' with token 0. Finally the original is flagged Transferred, with its batch and GL transaction
    ''' links set to 0.
    ''' </summary>
    Public Function ReverseEntryForTransfer(ByVal postDate As Date, ByVal ReversalReason As String, ByRef eMsg As String) As Boolean
        Dim aTrans As New ARTransaction
        Dim newTP As New TransactionProcess(mCostCenterID)

        aTrans.Amount = -mAmount
        aTrans.ARBasis = mARBasis
        aTrans.BatchID = 0
        aTrans.ClientID = mClientID
        aTrans.Description = "TRANSFER REVERSAL - [" & mDescription & "]"
        aTrans.SupportingText = ReversalReason
        aTrans.GLTransactionID = 0
        aTrans.PaymentType = mPaymentType
        aTrans.PostingCode = mPostingCode
        aTrans.PostingCodeID = mPostingCodeID
        aTrans.PostingDate = postDate
        aTrans.RefNumber = mRefNumber
        aTrans.ReversalID = mID
        aTrans.Source = 0
        aTrans.SplitLinkID = mSplitLinkID
        aTrans.TAcctID = mTAcctID
        aTrans.UnitAccountID = mUnitAccountID
        aTrans.ShowReversal = mShowReversal

        aTrans.CostCenterID = mCostCenterID
        ' The parameterless getter loads the posting code through DT if the copied one was
        ' Nothing, and its cost center is then set to this transaction's.
        aTrans.PostingCode.CostCenterID = mCostCenterID

        If Not aTrans.Post(eMsg, DT) Then
            Return False
        Else
            ' Only a failed post or a failed UPDATE returns False. Whether SetAsReversed took
            ' effect shows only through the Reversed property.
            SetAsReversed(DT, 0, postDate)
            Dim s As String = ""
            s = "UPDATE ARTransactions SET BatchID = 0, GLTransactionID = 0, Transferred = 1 WHERE ARTransactionID = " & iNull(ID, 1)
            If Not DT.ExecuteSQL(s, eMsg) Then
                Return False
            End If
        End If
        Return True
    End Function
End Class
