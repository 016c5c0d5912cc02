' Holds a local copy of one pending transaction taken from the SDK type of the same name, exposing
' each value as a plain read-write property. The constructor copies the SDK fields once into
' private backing fields and keeps no reference to the SDK object. Most properties return exactly
' what was stored, but TransactionAmount derives its sign from TransactionType at read time, so
' the order in which those two are set does not affect what is read.
Imports TALBERO.DataVault.Sdk
Public Class PendingTransaction
    Private mAccountNumber As String
    Private mAccountType As String
    Private mCheckNumber As Integer
    Private mCurrentBalance As Decimal
    Private mSourceID As String
    Private mTrancodeID As Integer
    ''' <summary>
    ''' Stored as given by the SDK or the setter; a sign is applied only when TransactionAmount is
    ''' read.
    ''' </summary>
    Private mTransactionAmount As Decimal
    Private mTransactionDate As DateTime
    Private mTransactionDescription As String
    Private mTransactionType As String


    Public Property AccountNumber() As String
        Get
            Return mAccountNumber
        End Get
        Set(value As String)
            mAccountNumber = value
        End Set
    End Property

    Public Property AccountType() As String
        Get
            Return mAccountType
        End Get
        Set(value As String)
            mAccountType = value
        End Set
    End Property
    Public Property CheckNumber() As Integer
        Get
            Return mCheckNumber
        End Get
        Set(value As Integer)
            mCheckNumber = value
        End Set
    End Property
    Public Property CurrentBalance() As Decimal
        Get
            Return mCurrentBalance
        End Get
        Set(value As Decimal)
            mCurrentBalance = value
        End Set
    End Property
    Public Property SourceID() As String
        Get
            Return mSourceID
        End Get
        Set(value As String)
            mSourceID = value
        End Set
    End Property
    Public Property TrancodeID() As Integer
        Get
            Return mTrancodeID
        End Get
        Set(value As Integer)
            mTrancodeID = value
        End Set
    End Property
    Public Property TransactionAmount() As Decimal
        Get
            ' Only the exact string "C" keeps the stored amount as is; any other type, including
            ' lowercase "c" or Nothing, negates it. Example: stored 40.00 reads 40.00 with type
            ' "C" and -40.00 with "D". The setter stores without sign handling, so writing -40.00
            ' read from a "D" instance into another "D" instance makes it read 40.00.
            If mTransactionType = "C" Then Return mTransactionAmount Else Return -mTransactionAmount
        End Get
        Set(value As Decimal)
            mTransactionAmount = value
        End Set
    End Property
    Public Property TransactionDate() As DateTime
        Get
            Return mTransactionDate
        End Get
        Set(value As DateTime)
            mTransactionDate = value
        End Set
    End Property
    Public Property TransactionDescription() As String
        Get
            Return mTransactionDescription
        End Get
        Set(value As String)
            mTransactionDescription = value
        End Set
    End Property
    Public Property TransactionType() As String
        Get
            Return mTransactionType
        End Get
        Set(value As String)
            mTransactionType = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the backing fields directly, so no property setter runs during construction.
    ''' </summary>
    Sub New(pt As TALBERO.DataVault.Sdk.PendingTransaction)
        mAccountNumber = CStr(pt.AccountNumber)
        mAccountType = pt.AccountType
        ' A check number with no value reads as 0; conversion throws if it falls outside Int32 range.
        mCheckNumber = Convert.ToInt32(pt.CheckNumber.GetValueOrDefault())
        mCurrentBalance = pt.CurrentBalance
        mSourceID = pt.SourceID
        mTrancodeID = CInt(pt.TrancodeID)
        mTransactionAmount = pt.TransactionAmount
        mTransactionDate = pt.TransactionDate
        mTransactionDescription = pt.TransactionDescription
        mTransactionType = pt.TransactionType
    End Sub


End Class
