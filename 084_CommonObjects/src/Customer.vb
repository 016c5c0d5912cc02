' Holds a customer record. The DataRow constructor fills only the name, customer ID and PMID. The
' endpoint, gateway flag, both dates and DetailsID stay at their type defaults until set through
' their properties.
Imports AlmeVo.xNullFunctions

Public Class Customer
	Private mName As String
	Private mCustomerID As Integer
	Private mEndpoint As String
	Private mGatewayActive As Boolean
	''' <summary>
	''' When never assigned this holds the Date type's default value, so an unset date cannot be
	''' told apart from that value.
	''' </summary>
	Private mStartDate As Date
	Private mLastCompleteProcessDate As Date
	Private mDetailsID As Integer
	Private mPMID As String

	Public Sub New()


	End Sub
	''' <summary>
	''' Reads columns by name, so a row lacking Name, CustomerID or PMID makes the DataRow indexer
	''' throw ArgumentException.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		mName = sNull(dr("Name"))
		mCustomerID = iNull(dr("CustomerID"))
		mPMID = sNull(dr("PMID"))

	End Sub

	Public Property Name() As String
		Get
			Return mName
		End Get
		Set(ByVal Value As String)
			mName = Value
		End Set
	End Property

	Public Property CustomerID() As Integer
		Get
			Return mCustomerID
		End Get
		Set(ByVal Value As Integer)
			mCustomerID = Value
		End Set
	End Property

	Public Property Endpoint() As String
		Get
			Return mEndpoint
		End Get
		Set(ByVal Value As String)
			mEndpoint = Value
		End Set
	End Property

	Public Property GatewayActive() As Boolean
		Get
			Return mGatewayActive
		End Get
		Set(ByVal Value As Boolean)
			mGatewayActive = Value
		End Set
	End Property

	Public Property StartDate() As Date
		Get
			Return mStartDate
		End Get
		Set(ByVal Value As Date)
			mStartDate = Value
		End Set
	End Property

	Public Property LastCompleteProcessDate() As Date
		Get
			Return mLastCompleteProcessDate
		End Get
		Set(ByVal Value As Date)
			mLastCompleteProcessDate = Value
		End Set
	End Property

	Public Property DetailsID() As Integer
		Get
			Return mDetailsID
		End Get
		Set(ByVal Value As Integer)
			mDetailsID = Value
		End Set
	End Property
	Public Property PMID() As String
		Get
			Return mPMID
		End Get
		Set(ByVal Value As String)
			mPMID = Value
		End Set
	End Property


End Class
