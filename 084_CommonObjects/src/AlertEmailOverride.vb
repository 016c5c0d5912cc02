''' <summary>
''' Holds override values for an alert e-mail. Setters store input exactly as given with no checks
''' or trimming, so unset strings stay Nothing and unset flags stay False.
''' </summary>
Public Class AlertEmailOverride
	''' <summary>
	''' Backing field read and written only through FromAddress, so reading the property returns
	''' whatever value was last assigned.
	''' </summary>
	Private mFromAddress As String
	Public Property FromAddress() As String
		Get
			Return mFromAddress
		End Get
		Set(ByVal value As String)

			mFromAddress = value
		End Set
	End Property

	Private mFromName As String
	''' <summary>
	''' Stored apart from FromAddress, so one can be set while the other stays Nothing; nothing here
	''' checks that they match or are both present.
	''' </summary>
	Public Property FromName() As String
		Get
			Return mFromName
		End Get
		Set(ByVal value As String)

			mFromName = value
		End Set
	End Property

	Private mReplyToAddress As String
	''' <summary>
	''' The reply-to address and its display name are two independent fields, following the same
	''' rule as the sender pair above.
	''' </summary>
	Public Property ReplyToAddress() As String
		Get
			Return mReplyToAddress
		End Get
		Set(ByVal value As String)

			mReplyToAddress = value
		End Set
	End Property

	Private mReplyToDisplayName As String
	Public Property ReplyToDisplayName() As String
		Get
			Return mReplyToDisplayName
		End Get
		Set(ByVal value As String)

			mReplyToDisplayName = value
		End Set
	End Property

	Private mSMTPHost As String
	''' <summary>
	''' Only a host string is kept; this class holds no port or connection settings.
	''' </summary>
	Public Property SMTPHost() As String
		Get
			Return mSMTPHost
		End Get
		Set(ByVal value As String)

			mSMTPHost = value
		End Set
	End Property

	Private mSubject As String
	Public Property Subject() As String
		Get
			Return mSubject
		End Get
		Set(ByVal value As String)

			mSubject = value
		End Set
	End Property

	Private mBody As String
	Public Property Body() As String
		Get
			Return mBody
		End Get
		Set(ByVal value As String)

			mBody = value
		End Set
	End Property

	Private mReturnReceipt As Boolean
	''' <summary>
	''' Plain flag; setting it has no effect on any other property here.
	''' </summary>
	Public Property ReturnReceipt() As Boolean
		Get
			Return mReturnReceipt
		End Get
		Set(ByVal value As Boolean)

			mReturnReceipt = value
		End Set
	End Property

	Private mCCAddress As String
	Public Property CCAddress() As String
		Get
			Return mCCAddress
		End Get
		Set(ByVal value As String)

			mCCAddress = value
		End Set
	End Property

	Private mUseSpecifiedEmailAddress As Boolean
	''' <summary>
	''' Independent of FromAddress: assigning an address does not set this flag, and setting the
	''' flag does not require an address.
	''' </summary>
	Public Property UseSpecifiedEmailAddress() As Boolean
		Get
			Return mUseSpecifiedEmailAddress
		End Get
		Set(ByVal value As Boolean)

			mUseSpecifiedEmailAddress = value
		End Set
	End Property

	Private mPrimaryAttachmentName As String
	''' <summary>
	''' The setter omits ByVal, which Visual Basic treats as by value anyway, so it behaves like the
	''' other setters.
	''' </summary>
	Public Property PrimaryAttachmentName As String
		Get
			Return mPrimaryAttachmentName
		End Get
		Set(value As String)
			mPrimaryAttachmentName = value
		End Set
	End Property


#Region "If this info is tied to a specific CUstomer"
	''' <summary>
	''' Stays 0 until set. The region marks it for overrides tied to one customer.
	''' </summary>
	Private mCustomerID As Integer
	''' <summary>
	''' Any integer, including negatives, is accepted unchanged.
	''' </summary>
	Public Property CustomerID As Integer
		Get
			Return mCustomerID
		End Get
		Set(ByVal value As Integer)
			mCustomerID = value
		End Set
	End Property
#End Region

End Class
