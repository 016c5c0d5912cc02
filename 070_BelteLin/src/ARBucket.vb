' Holds a group of AR transactions together with the client, PCID1, CCID, description, posting
' code and posting date they share, and reports their summed amount. Callers fill the properties
' and the transaction list. Total reads that list on every access, so it always matches the list's
' current contents.
Imports CaliberData

Public Class ARBucket

#Region "Member Vars"

	Private marTransactions As New ArrayList
	Private mClientID As Integer = 0
	Private mPCID As Integer = 0
	Private mCCID As Integer = 0
	Private mDesc As String = ""
    Private mPostingCode As PostingCode = Nothing
    Private mPostingDate As Date

#End Region

#Region "Public Properties"

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Public Property PCID1() As Integer
        Get
            Return mPCID
        End Get
        Set(ByVal Value As Integer)
            mPCID = Value
        End Set
    End Property

	Public Property CCID() As Integer
		Get
			Return mCCID
		End Get
		Set(ByVal Value As Integer)
			mCCID = Value
		End Set
	End Property

	''' <summary>
	''' Returns the held list itself, so items added through this getter count toward Total. The
	''' setter swaps in a different list entirely.
	''' </summary>
	Public Property ARTransactions() As ArrayList
		Get
			Return marTransactions
		End Get
		Set(ByVal Value As ArrayList)
			marTransactions = Value
		End Set
    End Property

    ''' <summary>
    ''' Sums Amount over the list on each read, starting from 0, so an empty list gives 0. For
    ''' amounts 10.50 and -3.25 it returns 7.25. Every item must be a Common_Objects.ARTransaction,
    ''' or the loop's cast throws.
    ''' </summary>
    Public ReadOnly Property Total() As Decimal
        Get
            Dim dcTotal As Decimal = 0
            For Each tran As Common_Objects.ARTransaction In marTransactions
                dcTotal += tran.Amount
            Next
            Return dcTotal
        End Get
    End Property

	Public Property Description() As String
		Get
			Return mDesc
		End Get
		Set(ByVal Value As String)
			mDesc = Value
        End Set
    End Property

    Public Property PostingCode() As PostingCode
        Get
            Return mPostingCode
        End Get
        Set(ByVal value As PostingCode)
            mPostingCode = value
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

#End Region

End Class
