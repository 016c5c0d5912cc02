''' <summary>
''' Holds an account's ID, name, number and inactive flag as plain read/write properties, each
''' backed by a Protected field so derived classes can reach the values directly; no setter checks
''' or changes its input, so Nothing or empty strings are stored as given.
''' </summary>
Public Class GLAccount

#Region "Variables"
		Protected mAccountID As Integer
		Protected mAccountName As String
		Protected mAccountNumber As String
		Protected mInactive As Boolean
#End Region

#Region "Properties"

		Public Property AccountID() As Integer
			Get
				Return mAccountID
			End Get
			Set(ByVal Value As Integer)
				mAccountID = Value
			End Set
		End Property

		Public Property AccountName() As String
			Get
				Return mAccountName
			End Get
			Set(ByVal Value As String)
				mAccountName = Value
			End Set
		End Property

		Public Property AccountNumber() As String
			Get
				Return mAccountNumber
			End Get
			Set(ByVal Value As String)
				mAccountNumber = Value
			End Set
		End Property

		Public Property Inactive() As Boolean
			Get
				Return mInactive
			End Get
			Set(ByVal Value As Boolean)
				mInactive = Value
			End Set
		End Property

#End Region

End Class
