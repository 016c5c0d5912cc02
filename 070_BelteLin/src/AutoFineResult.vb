''' <summary>
''' Holds the details of one fine as plain read-write properties, each backed by its own private
''' field with no checks or conversion on get or set. No property depends on another, so callers may
''' fill them in any order, and any left unset keep their type's default.
''' </summary>
Public Class AutoFineResult
	''' <summary>
	''' The string fields start as Nothing, not as empty strings, until a caller assigns them.
	''' </summary>
	Private mViolationNumber As String
	Private mStage As String
	Private mCategory As String
	Private mItem As String
	Private mClient As String
	Private mOwner As String
	Private mAddress As String
	''' <summary>
	''' Stays zero until set, so an unset amount cannot be told apart from a real zero amount.
	''' </summary>
	Private mAmount As Decimal
	''' <summary>
	''' Date is a value type, so when unset this holds the minimum Date value rather than Nothing.
	''' </summary>
	Private mPostingDate As Date
	Private mFrequency As String
	Private mError As String

	Public Property ViolationNumber As String
		Get
			Return mViolationNumber
		End Get
		Set(value As String)
			mViolationNumber = value
		End Set
	End Property

	Public Property Stage As String
		Get
			Return mStage
		End Get
		Set(value As String)
			mStage = value
		End Set
	End Property

	Public Property Category As String
		Get
			Return mCategory
		End Get
		Set(value As String)
			mCategory = value
		End Set
	End Property

	Public Property Item As String
		Get
			Return mItem
		End Get
		Set(value As String)
			mItem = value
		End Set
	End Property

	Public Property Client As String
		Get
			Return mClient
		End Get
		Set(value As String)
			mClient = value
		End Set
	End Property

	Public Property Owner As String
		Get
			Return mOwner
		End Get
		Set(value As String)
			mOwner = value
		End Set
	End Property

	Public Property Address As String
		Get
			Return mAddress
		End Get
		Set(value As String)
			mAddress = value
		End Set
	End Property

	Public Property Amount As Decimal
		Get
			Return mAmount
		End Get
		Set(value As Decimal)
			mAmount = value
		End Set
	End Property

	Public Property PostingDate As Date
		Get
			Return mPostingDate
		End Get
		Set(value As Date)
			mPostingDate = value
		End Set
	End Property

	Public Property Frequency As String
		Get
			Return mFrequency
		End Get
		Set(value As String)
			mFrequency = value
		End Set
	End Property

	''' <summary>
	''' The brackets are needed because Error is a Visual Basic keyword, but callers can still write
	''' result.Error.
	''' </summary>
	Public Property [Error] As String
		Get
			Return mError
		End Get
		Set(value As String)
			mError = value
		End Set
	End Property
End Class
