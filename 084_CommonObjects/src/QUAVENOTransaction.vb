''' <summary>
''' Carries one transaction's values with no logic of its own: account number and type, free-text
''' info fields, front and back check file types, effective, processed and transaction dates, check
''' number, amount, IDs and type, plus a QUAVENOAttributeData. The constructor creates nothing, so
''' AttributeData stays Nothing until assigned, and callers must check it before reading its
''' members. TransactionID appears both here and on AttributeData; the two are set separately, and
''' nothing keeps them equal. Unset dates read as Date.MinValue and unset strings as Nothing.
''' </summary>
Public Class QUAVENOTransaction

    Private mAccountNumber As String
    Private mAccountType As String
    Private mAdditionalInfo As String
    Private mAdditionalInfo2 As String
    Private mCheckBackFileType As String
    Private mCheckEffectiveDate As Date
    Private mCheckFrontFileType As String
    ''' <summary>
    ''' Long here, while QUAVENOAttributeData holds CheckNumber as a string and PositivePayEntry as an
    ''' Integer. Copying between them needs conversion, and a Long may not fit an Integer.
    ''' </summary>
    Private mCheckNumber As Long
    Private mCheckProcessedDate As Date
    Private mSourceID As String
    Private mTranCodeID As String
    Private mTransactionAmount As Decimal
    Private mTransactionDate As Date
    Private mTransactionDescription As String
    Private mTransactionID As Integer
    Private mTransactionType As String

    Private mAttributeData As QUAVENOAttributeData

    Public Sub New()


    End Sub

    Public Property AccountNumber As String
        Set(ByVal value As String)
            mAccountNumber = value
        End Set
        Get
            Return mAccountNumber
        End Get
    End Property

    Public Property AccountType As String
        Set(ByVal value As String)
            mAccountType = value
        End Set
        Get
            Return mAccountType
        End Get
    End Property

    Public Property AdditionalInfo As String
        Set(ByVal value As String)
            mAdditionalInfo = value
        End Set
        Get
            Return mAdditionalInfo
        End Get
    End Property

    Public Property AdditionalInfo2 As String
        Set(ByVal value As String)
            mAdditionalInfo2 = value
        End Set
        Get
            Return mAdditionalInfo2
        End Get
    End Property

    Public Property CheckBackFileType As String
        Set(ByVal value As String)
            mCheckBackFileType = value
        End Set
        Get
            Return mCheckBackFileType
        End Get
    End Property

    Public Property CheckEffectiveDate As Date
        Set(ByVal value As Date)
            mCheckEffectiveDate = value
        End Set
        Get
            Return mCheckEffectiveDate
        End Get
    End Property

    Public Property CheckFrontFileType As String
        Set(ByVal value As String)
            mCheckFrontFileType = value
        End Set
        Get
            Return mCheckFrontFileType
        End Get
    End Property

    Public Property CheckNumber As Long
        Set(ByVal value As Long)
            mCheckNumber = value
        End Set
        Get
            Return mCheckNumber
        End Get
    End Property

    Public Property CheckProcessedDate As Date
        Set(ByVal value As Date)
            mCheckProcessedDate = value
        End Set
        Get
            Return mCheckProcessedDate
        End Get
    End Property

    Public Property SourceID As String
        Set(value As String)
            mSourceID = value
        End Set
        Get
            Return mSourceID
        End Get
    End Property

    Public Property TranCodeID As String
        Set(ByVal value As String)
            mTranCodeID = value
        End Set
        Get
            Return mTranCodeID
        End Get
    End Property

    Public Property TransactionAmount As Decimal
        Set(ByVal value As Decimal)
            mTransactionAmount = value
        End Set
        Get
            Return mTransactionAmount
        End Get
    End Property

    Public Property TransactionDate As Date
        Set(ByVal value As Date)
            mTransactionDate = value
        End Set
        Get
            Return mTransactionDate
        End Get
    End Property

    Public Property TransactionDescription As String
        Set(value As String)
            mTransactionDescription = value
        End Set
        Get
            Return mTransactionDescription
        End Get
    End Property

    Public Property TransactionID As Integer
        Set(value As Integer)
            mTransactionID = value
        End Set
        Get
            Return mTransactionID
        End Get
    End Property

    Public Property TransactionType As String
        Set(ByVal value As String)
            mTransactionType = value
        End Set
        Get
            Return mTransactionType
        End Get
    End Property

    Public Property AttributeData As QUAVENOAttributeData
        Set(ByVal value As QUAVENOAttributeData)
            mAttributeData = value
        End Set
        Get
            Return mAttributeData
        End Get
    End Property

End Class
