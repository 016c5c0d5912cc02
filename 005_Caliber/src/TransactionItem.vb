''' <summary>
''' Carries one row of a transaction listing: date, line type, description, amount, running balance,
''' debit flag and reference number, each a plain field behind a property with no checks. Strings
''' start as empty strings and decimals at zero, so an unfilled item shows blanks rather than
''' Nothing. TransactionDate has no initializer and stays at Date's default, midnight of 1/1/0001.
''' Nothing here derives RunningBalance from Amount or ties IsDebit to the sign of Amount, so the
''' code that fills the grid must set all three consistently.
''' </summary>
Public Class TransactionItem

    'this object is just for gathering/displaying info in a grid/report, nothing gets saved

    Private mTransDate As Date
    Public Property TransactionDate() As Date
        Get
            Return mTransDate
        End Get
        Set(ByVal Value As Date)
            mTransDate = Value
        End Set
    End Property

    Private mLineType As String = ""
    Public Property LineType() As String
        Get
            Return mLineType
        End Get
        Set(ByVal Value As String)
            mLineType = Value
        End Set
    End Property

    Private mDesc As String = ""
    Public Property Description() As String
        Get
            Return mDesc
        End Get
        Set(ByVal Value As String)
            mDesc = Value
        End Set
    End Property

    Private mAmount As Decimal = Decimal.Zero
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property

    Private mRunningBalance As Decimal = Decimal.Zero
    Public Property RunningBalance() As Decimal
        Get
            Return mRunningBalance
        End Get
        Set(ByVal Value As Decimal)
            mRunningBalance = Value
        End Set
    End Property

    Private mIsDebit As Boolean = False
    Public Property IsDebit() As Boolean
        Get
            Return mIsDebit
        End Get
        Set(ByVal Value As Boolean)
            mIsDebit = Value
        End Set
    End Property

    Private mRefNum As String = ""
    Public Property RefNum() As String
        Get
            Return mRefNum
        End Get
        Set(ByVal Value As String)
            mRefNum = Value
        End Set
    End Property

End Class
