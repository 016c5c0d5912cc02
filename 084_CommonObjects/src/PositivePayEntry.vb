' Carries one check entry's values with no parsing or validation: ABA and account numbers, check
' number and amount, issue date, payee text, a void flag and BEBCompanyID. Callers fill it through
' the properties after the empty constructor.
Option Strict On
Option Explicit On

Public Class PositivePayEntry

    ''' <summary>
    ''' These are held as Decimal, so leading zeros are not kept; for example, "012345678" becomes
    ''' 12345678.
    ''' </summary>
    Private mABANumber As Decimal
    Private mAccountNumber As Decimal
    ''' <summary>
    ''' As an Integer, a check number above 2,147,483,647 cannot be stored, and with Option Strict
    ''' On a Long value needs an explicit conversion.
    ''' </summary>
    Private mCheckNumber As Integer
    Private mCheckAmount As Decimal
    ''' <summary>
    ''' An unset IssueDate stays Date.MinValue, and unset strings stay Nothing.
    ''' </summary>
    Private mIssueDate As Date
    Private mPayeeDescription As String
    Private mIsVoid As Boolean
    Private mBEBCompanyID As String

    Public Property ABANumber() As Decimal
        Set(ByVal value As Decimal)
            mABANumber = value
        End Set
        Get
            Return mABANumber
        End Get
    End Property

    Public Property AccountNumber() As Decimal
        Set(ByVal value As Decimal)
            mAccountNumber = value
        End Set
        Get
            Return mAccountNumber
        End Get
    End Property

    Public Property CheckNumber() As Integer
        Set(ByVal value As Integer)
            mCheckNumber = value
        End Set
        Get
            Return mCheckNumber
        End Get
    End Property

    Public Property CheckAmount() As Decimal
        Set(ByVal value As Decimal)
            mCheckAmount = value
        End Set
        Get
            Return mCheckAmount
        End Get
    End Property

    Public Property IssueDate() As Date
        Set(ByVal value As Date)
            mIssueDate = value
        End Set
        Get
            Return mIssueDate
        End Get
    End Property

    Public Property PayeeDescription() As String
        Set(ByVal value As String)
            mPayeeDescription = value
        End Set
        Get
            Return mPayeeDescription
        End Get
    End Property

    Public Property IsVoid() As Boolean
        Set(ByVal value As Boolean)
            mIsVoid = value
        End Set
        Get
            Return mIsVoid
        End Get
    End Property

    Public Property BEBCompanyID() As String
        Set(ByVal value As String)
            mBEBCompanyID = value
        End Set
        Get
            Return mBEBCompanyID
        End Get
    End Property

    Public Sub New()


    End Sub
End Class
