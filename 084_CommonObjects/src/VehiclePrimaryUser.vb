''' <summary>
''' Holds a contact ID, name option, family member ID and display name, filled through the setters
''' or from a data row. ToString returns the name, so a list or combo box showing the object
''' displays that name.
''' </summary>
Public Class VehiclePrimaryUser
	Private mContactID As Integer = 0
	Public Property ContactID() As Integer
		Get
			Return mContactID
		End Get
		Set(ByVal value As Integer)
			mContactID = value
		End Set
	End Property

	Private mNameOption As Integer = 0
	Public Property NameOption() As Integer
		Get
			Return mNameOption
		End Get
		Set(ByVal value As Integer)
			mNameOption = value
		End Set
	End Property

	Private mFamilyMemberID As Integer = 0
	Public Property FamilyMemberID() As Integer
		Get
			Return mFamilyMemberID
		End Get
		Set(ByVal value As Integer)
			mFamilyMemberID = value
		End Set
	End Property

	Private mName As String = ""
	Public Property Name() As String
		Get
			Return mName
		End Get
		Set(ByVal value As String)
			mName = value
		End Set
	End Property

	Public Overrides Function ToString() As String
		Return mName
	End Function

	Public Sub New()

	End Sub

	''' <summary>
	''' Each of the four columns read here must exist in the row, or the indexer throws.
	''' </summary>
	Public Sub New(dr As DataRow)
		mContactID = AlmeVo.iNull(dr("ContactID"))
		mNameOption = AlmeVo.iNull(dr("NameOption"))
		mFamilyMemberID = AlmeVo.iNull(dr("FamilyMemberID"))
		mName = AlmeVo.sNull(dr("Name"))
	End Sub
End Class
