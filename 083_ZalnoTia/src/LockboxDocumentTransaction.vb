''' <summary>
''' Holds one lockbox document record: who it belongs to, how much it carries, and any error text.
''' The record has four groups of data: the document and its link, the management company,
''' association and member IDs and names, the batch and process date, and the check and coupon
''' amounts and check number. Every member is a plain get/set with no checks, so nothing here keeps
''' the fields consistent with each other. MemberLockboxTransactionsResponse carries a list of these
''' records.
''' </summary>
Public Class LockboxDocumentTransaction
    ''' <summary>
    ''' An Int64, so the value can run past Integer.MaxValue; unset it is 0.
    ''' </summary>
    Private mDocumentID As Int64
    Private mManagementCompanyID As String
    Private mManagementCompanyName As String
    Private mAssociationID As String
    Private mAssociationName As String
    Private mMemberID As String
    Private mAltMemberID As String
    Private mMemberName As String
    Private mTransactionBatch As String
    Private mProcessDate As DateTime
    Private mDocumentType As String
    Private mCheckAmount As Decimal
    Private mCouponAmount As Decimal
    Private mCheckNumber As String
    Private mDocumentChannel As String
    Private mErrorMessage As String


    Public Property DocumentID As Int64
        Get
            Return mDocumentID
        End Get
        Set
            mDocumentID = Value
        End Set
    End Property

    ''' <summary>The document this one belongs to (a coupon's check), and that document's type.</summary>
    Public Property LinkDocumentID As Int64
    ''' <summary>
    ''' Starts as an empty string, while the other string members start as Nothing, so callers can't
    ''' use one empty test for all of them.
    ''' </summary>
    Public Property LinkDocumentType As String = ""

    Public Property ManagementCompanyID As String
        Get
            Return mManagementCompanyID
        End Get
        Set
            mManagementCompanyID = Value
        End Set
    End Property

    Public Property ManagementCompanyName As String
        Get
            Return mManagementCompanyName
        End Get
        Set
            mManagementCompanyName = Value
        End Set
    End Property

    Public Property AssociationID As String
        Get
            Return mAssociationID
        End Get
        Set
            mAssociationID = Value
        End Set
    End Property


    Public Property AssociationName As String
        Get
            Return mAssociationName
        End Get
        Set
            mAssociationName = Value
        End Set
    End Property

    Public Property MemberID As String
        Get
            Return mMemberID
        End Get
        Set
            mMemberID = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from MemberID; the class never fills one from the other.
    ''' </summary>
    Public Property AltMemberID As String
        Get
            Return mAltMemberID
        End Get
        Set
            mAltMemberID = Value
        End Set
    End Property
    Public Property MemberName As String
        Get
            Return mMemberName
        End Get
        Set
            mMemberName = Value
        End Set
    End Property
    Public Property TransactionBatch As String
        Get
            Return mTransactionBatch
        End Get
        Set
            mTransactionBatch = Value
        End Set
    End Property

    ''' <summary>
    ''' Unset, this returns DateTime.MinValue, not Nothing, because the type is not nullable.
    ''' </summary>
    Public Property ProcessDate() As DateTime
        Get
            Return mProcessDate
        End Get
        Set
            mProcessDate = Value
        End Set
    End Property

    Public Property DocumentType As String
        Get
            Return mDocumentType
        End Get
        Set
            mDocumentType = Value
        End Set
    End Property
    ''' <summary>
    ''' CheckAmount and CouponAmount are separate Decimals that both start at 0; nothing here ties
    ''' one to the other or checks it against the linked document.
    ''' </summary>
    Public Property CheckAmount As Decimal
        Get
            Return mCheckAmount
        End Get
        Set
            mCheckAmount = Value
        End Set
    End Property
    Public Property CouponAmount As Decimal
        Get
            Return mCouponAmount
        End Get
        Set
            mCouponAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, so leading zeros and non-digit characters are kept as they arrive.
    ''' </summary>
    Public Property CheckNumber As String
        Get
            Return mCheckNumber
        End Get
        Set
            mCheckNumber = Value
        End Set
    End Property

    Public Property DocumentChannel As String
        Get
            Return mDocumentChannel
        End Get
        Set
            mDocumentChannel = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class sets this value, so it stays Nothing until a caller assigns it.
    ''' </summary>
    Public Property ErrorMessage As String
        Get
            Return mErrorMessage
        End Get
        Set
            mErrorMessage = Value
        End Set
    End Property
End Class
