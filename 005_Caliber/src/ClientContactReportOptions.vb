''' <summary>
''' Holds the settings for a client contact report: three ArrayLists for groups, titles and columns,
''' a title and subtitle, and on/off flags, each behind a get/set property that does no checking.
''' </summary>
<Serializable()> _
Public Class ClientContactReportOptions

#Region "Declarations"

	''' <summary>
	''' Each list starts empty, and the getter returns this same instance, so callers can add to it
	''' in place; serializing the object also serializes every element, so each element must itself
	''' be serializable.
	''' </summary>
	Private mGroups As New ArrayList
	Private mTitles As New ArrayList
	Private mColumns As New ArrayList
	''' <summary>
	''' Strings start as Nothing and flags as False until they are set.
	''' </summary>
	Private mReportTitle As String
	Private mShowClientName As Boolean
	Private mShowSubTitle As Boolean
	Private mSubTitle As String
	Private mShowDate As Boolean
	Private mShowSummary As Boolean

#End Region

#Region "Properties"

	Public Property Groups() As ArrayList
		Get
			Return mGroups
		End Get
		Set(ByVal Value As ArrayList)
			' Accepts Nothing, after which Groups returns Nothing instead of an empty list.
			mGroups = Value
		End Set
	End Property

	Public Property Titles() As ArrayList
		Get
			Return mTitles
		End Get
		Set(ByVal Value As ArrayList)
			mTitles = Value
		End Set
	End Property

	Public Property Columns() As ArrayList
		Get
			Return mColumns
		End Get
		Set(ByVal Value As ArrayList)
			mColumns = Value
		End Set
	End Property

	Public Property ReportTitle() As String
		Get
			Return mReportTitle
		End Get
		Set(ByVal Value As String)
			mReportTitle = Value
		End Set
	End Property

	Public Property ShowClientName() As Boolean
		Get
			Return mShowClientName
		End Get
		Set(ByVal Value As Boolean)
			mShowClientName = Value
		End Set
	End Property

	Public Property ShowSubTitle() As Boolean
		Get
			Return mShowSubTitle
		End Get
		Set(ByVal Value As Boolean)
			mShowSubTitle = Value
		End Set
	End Property

	Public Property SubTitle() As String
		Get
			Return mSubTitle
		End Get
		Set(ByVal Value As String)
			mSubTitle = Value
		End Set
	End Property

	Public Property ShowDate() As Boolean
		Get
			Return mShowDate
		End Get
		Set(ByVal Value As Boolean)
			mShowDate = Value
		End Set
	End Property

	Public Property ShowSummary() As Boolean
		Get
			Return mShowSummary
		End Get
		Set(ByVal Value As Boolean)
			mShowSummary = Value
		End Set
	End Property

#End Region

End Class
