' Collects accounts-receivable transactions for one client together with a description, posting
' code and posting date. The total is not stored; it is summed from the transaction list each time
' it is read, so it always reflects the list's current contents.
Imports CaliberData

Public Class ARBucket
    ''' <summary>
    ''' Untyped list, but Total casts every element to Common_Objects.ARTransaction, so adding any
    ''' other type makes Total throw when read.
    ''' </summary>
    Private marTransactions As New ArrayList()
    Private mClientID As Integer = 0
    Private mPCID As Integer = 0
    Private mCCID As Integer = 0
    Private mDesc As String = ""
    Private mPostingCode As PostingCode = Nothing
    ''' <summary>
    ''' No initializer, so this stays Date.MinValue until a caller sets it.
    ''' </summary>
    Private mPostingDate As Date

    Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Property PCID1() As Integer
        Get
            Return mPCID
        End Get
        Set(ByVal Value As Integer)
            mPCID = Value
        End Set
    End Property

    Property CCID() As Integer
        Get
            Return mCCID
        End Get
        Set(ByVal Value As Integer)
            mCCID = Value
        End Set
    End Property

    Property ARTransactions() As ArrayList
        Get
            Return marTransactions
        End Get
        Set(ByVal Value As ArrayList)
            marTransactions = Value
        End Set
    End Property

    ''' <summary>
    ''' Recomputed on every read, with no caching; an empty list gives 0, and amounts 10.50 and
    ''' -2.25 give 8.25.
    ''' </summary>
    ReadOnly Property Total() As Decimal
        Get
            Dim dTotal As Decimal = 0
            For Each c As Common_Objects.ARTransaction In marTransactions
                dTotal += c.Amount
            Next
            Return dTotal
        End Get
    End Property

    Property Description() As String
        Get
            Return mDesc
        End Get
        Set(ByVal Value As String)
            mDesc = Value
        End Set
    End Property

    Property PostingCode() As PostingCode
        Get
            Return mPostingCode
        End Get
        Set(ByVal Value As PostingCode)
            mPostingCode = Value
        End Set
    End Property

    Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As Date)
            mPostingDate = Value
        End Set
    End Property
End Class
