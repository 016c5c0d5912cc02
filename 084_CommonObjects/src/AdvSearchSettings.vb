''' <summary>
''' Keeps the advanced-search layout: a list of tabs, each with search boxes naming the
''' pipe-separated fields they search and the columns shown in results, plus two display flags and a
''' results height. The constructor sets the per-user file path and calls Load, which copies values
''' from a copy deserialized from that file with DataContractSerializer or, if none can be read,
''' builds built-in tabs. Save writes the whole object back to the same file, so changes made
''' through the properties persist only once Save is called. GetTabByName and DefaultTab find tabs
''' by name or by the Default flag.
''' </summary>
<Serializable()> Public Class AdvSearchSettings

	Private mOwner As String = "Caliber"
	''' <summary>
	''' The constructor replaces this path before Load runs, so settings are read from and saved to
	''' gUserItemsPath &amp; "_advsearch.bin".
	''' </summary>
	Private file As String = gUserItemsPath & "advsearchsettings.bin"

	Public Sub New()
		file = gUserItemsPath & "_advsearch.bin"
		Load()
	End Sub

	''' <summary>
	''' Returns the first tab flagged Default, or Nothing when none is; the built-in defaults flag
	''' Account.
	''' </summary>
	Public ReadOnly Property DefaultTab As SearchTab
		Get
			For Each t As SearchTab In mTabs
				If t.Default Then
					Return t
				End If
			Next
			Return Nothing
		End Get
	End Property

	Private mShowClientSelector As Boolean
	Public Property ShowClientSelector As Boolean
		Get
			Return mShowClientSelector
		End Get
		Set(value As Boolean)
			mShowClientSelector = value
		End Set
	End Property

	Private mShowPriorOwners As Boolean
	Public Property ShowPriorOwners As Boolean
		Get
			Return mShowPriorOwners
		End Get
		Set(value As Boolean)
			mShowPriorOwners = value
		End Set
	End Property

	Private mSearchBoxList As New List(Of SearchTextBox)
	Public Property SearchBoxList() As List(Of SearchTextBox)
		Get
			Return mSearchBoxList
		End Get
		Set(ByVal value As List(Of SearchTextBox))
			mSearchBoxList = value
		End Set
	End Property

	Private mColumnList As New List(Of String)
	Public Property ColumnList() As List(Of String)
		Get
			Return mColumnList
		End Get
		Set(ByVal value As List(Of String))
			mColumnList = value
		End Set
	End Property

	Private mResultsHeight As Integer = 250
	Public Property ResultsHeight() As Integer
		Get
			Return mResultsHeight
		End Get
		Set(ByVal value As Integer)
			mResultsHeight = value
		End Set
	End Property

	Private mTabs As New List(Of SearchTab)
	Public Property Tabs() As List(Of SearchTab)
		Get
			Return mTabs
		End Get
		Set(ByVal value As List(Of SearchTab))
			mTabs = value
		End Set
	End Property

	''' <summary>
	''' DataContractSerializer creates the stored copy without running its constructor, so reading
	''' it here does not call Load again. A read failure is swallowed and the defaults below are
	''' used instead, as they are when the file is missing.
	''' </summary>
	Private Sub Load()
		Dim bRes As Boolean = False
		If IO.File.Exists(file) Then
			Dim iSettings As AdvSearchSettings = Nothing
			Dim fs As New IO.FileStream(file, IO.FileMode.Open)
			Dim sf As New System.Runtime.Serialization.DataContractSerializer(GetType(AdvSearchSettings))
			Try
				iSettings = DirectCast(sf.ReadObject(fs), AdvSearchSettings)
			Catch ex As Exception
			End Try
			fs.Close()
			If iSettings IsNot Nothing Then
				' Only these six values are taken; the file path and mOwner keep this instance's
				' values.
				With iSettings
					' All stored values come from the stored copy.
					Me.mShowClientSelector = .ShowClientSelector
					Me.mShowPriorOwners = .ShowPriorOwners
					Me.mTabs = .Tabs
					Me.mResultsHeight = .ResultsHeight
					Me.mSearchBoxList = .SearchBoxList
					Me.mColumnList = .ColumnList
				End With
				bRes = True
			End If
		End If

		If Not bRes Then
			'Set default values
			Me.mShowClientSelector = False
			mShowPriorOwners = False

			' Appends to the list that is still empty from its initializer, giving six tabs. A/P
			' is built hidden and has no search boxes or results columns.
			Me.mTabs.AddRange(New SearchTab() {
				New SearchTab(
					"Account",
					New List(Of SearchTextBox)(
					{
					New SearchTextBox(
						"Name",
						"FirstName1|FirstName2|LastName1|LastName2|MiddleInitial1|MiddleInitial2|DisplayName|Entity"
						),
					New SearchTextBox(
						"Address",
						"UnitAddress1|UnitAddress2|UnitCity|UnitState|UnitZipCode|UnitCountry|UnitNumber|LotNumber|" &
						"MailingAddress1|MailingAddress2|MailingCity|MailingState|MailingZipCode|MailingCountry|MailingUnitNumber"
						),
					New SearchTextBox(
						"Account",
						"AccountNumber|AccountNumber2|PriorAccountNumber"
						)
					}
					)
				),
				New SearchTab(
					"Client",
					New List(Of SearchTextBox)(
					{
					New SearchTextBox(
						"Client",
						"ClientName|ClientCode|LegalName"
						)
					}
					)
				),
				New SearchTab(
					"Group",
					New List(Of SearchTextBox)(
					{
					New SearchTextBox(
						"Group",
						"GroupName|GroupCode"
						)
					}
					)
				),
				New SearchTab(
					"Division",
					New List(Of SearchTextBox)(
					{
					New SearchTextBox(
						"Division",
						"Name"
						)
					}
					)
				),
				New SearchTab(
					"Vendor",
					New List(Of SearchTextBox)(
					{
					New SearchTextBox(
						"Vendor",
						"CompanyName|Location|DBA|PrimaryContactName|VendorCode"
						)
					}
					)
				),
				New SearchTab(
					"A/P",
					False
				)
			})

			' Each lookup relies on the tab just added under that name; a missing name would
			' return Nothing and fail here. Account becomes the tab that DefaultTab returns.
			Me.GetTabByName("Account").ResultsColumns.AddRange(
				New String() {"ClientName",
				"ClientCode", "DisplayName", "FirstName1", "LastName1", "FirstName2", "LastName2", "UnitAddress1",
				"UnitNumber", "LotNumber", "MailingAddress1", "AccountNumber", "IsCurrent", "IsOwner", "IsOccupant", "IsRenter"
				})
			Me.GetTabByName("Account").Default = True
			Me.GetTabByName("Client").ResultsColumns.AddRange(
				New String() {"ClientName",
				"ClientCode", "LegalName"
				})
			Me.GetTabByName("Group").ResultsColumns.AddRange(
				New String() {"GroupName",
				"GroupCode", "ClientName", "LegalName"
				})
			Me.GetTabByName("Division").ResultsColumns.AddRange(
				New String() {"Name"
				})
			Me.GetTabByName("Vendor").ResultsColumns.AddRange(
				New String() {"CompanyName",
				"Location", "DBA", "PrimaryContactName", "VendorCode"
				})
		End If
	End Sub

	''' <summary>
	''' FileMode.Create overwrites any existing file, and the whole object, including every tab's
	''' boxes and columns, is written.
	''' </summary>
	Public Sub Save()
		Dim fs As New IO.FileStream(file, IO.FileMode.Create)
		Dim sf As New System.Runtime.Serialization.DataContractSerializer(GetType(AdvSearchSettings))
		sf.WriteObject(fs, Me)
		fs.Close()
	End Sub

	''' <summary>
	''' Names match ignoring case, so "account" finds "Account"; the first match wins and Nothing
	''' means none matched.
	''' </summary>
	Public Function GetTabByName(name As String) As SearchTab
		For Each tab As SearchTab In Me.mTabs
			If tab.Name.ToLower = name.ToLower Then
				Return tab
			End If
		Next
		Return Nothing
	End Function

	''' <summary>
	''' One search tab: its search boxes, the columns shown in its results, whether it is shown, and
	''' whether it is the default.
	''' </summary>
	<Serializable()> Public Class SearchTab

		Private mName As String
		Public Property Name As String
			Get
				Return Me.mName
			End Get
			Set(value As String)
				mName = value
			End Set
		End Property

		''' <summary>
		''' Tabs are visible unless set otherwise, as A/P is through the constructor that takes a
		''' visibility flag.
		''' </summary>
		Private mVisible As Boolean = True
		Public Property Visible As Boolean
			Get
				Return Me.mVisible
			End Get
			Set(value As Boolean)
				mVisible = value
			End Set
		End Property

		Private mTextboxes As New List(Of SearchTextBox)
		Public Property Textboxes() As List(Of SearchTextBox)
			Get
				Return mTextboxes
			End Get
			Set(ByVal value As List(Of SearchTextBox))
				mTextboxes = value
			End Set
		End Property

		Private mResultsColumns As New List(Of String)
		Public Property ResultsColumns() As List(Of String)
			Get
				Return mResultsColumns
			End Get
			Set(ByVal value As List(Of String))
				mResultsColumns = value
			End Set
		End Property

		Private mDefault As Boolean
		Public Property [Default] As Boolean
			Get
				Return mDefault
			End Get
			Set(value As Boolean)
				mDefault = value
			End Set
		End Property

		Public Sub New()
		End Sub

		Public Sub New(ByVal n As String)
			mName = n
		End Sub

		Public Sub New(ByVal n As String, ByVal bVisible As Boolean)
			mName = n
			mVisible = bVisible
		End Sub

		Public Sub New(ByVal n As String, ByVal tb As List(Of SearchTextBox))
			mName = n
			mTextboxes = tb
		End Sub

		''' <summary>
		''' Marks the default tab with an asterisk, for example "Account*".
		''' </summary>
		Public Overrides Function ToString() As String
			Return mName & IIf(mDefault, "*", "")
		End Function

		''' <summary>
		''' Same case-insensitive, first-match lookup as GetTabByName, over this tab's boxes.
		''' </summary>
		Public Function GetTextboxByName(name As String) As SearchTextBox
			For Each tb As SearchTextBox In Me.mTextboxes
				If tb.Name.ToLower = name.ToLower Then
					Return tb
				End If
			Next
			Return Nothing
		End Function

	End Class

	''' <summary>
	''' One search box: a display name and the pipe-separated list of fields it searches.
	''' </summary>
	<Serializable()> Public Class SearchTextBox

		'Name will be like "Name","Unit","Account"
		Private mName As String
		Public Property Name As String
			Get
				Return mName
			End Get
			Set(value As String)
				mName = value
			End Set
		End Property

		'This will contain a string of fields upon which to search that are separated by a "|" character
		Private mSearchableFields As String
		Public Property SearchableFields As String
			Get
				Return mSearchableFields
			End Get
			Set(value As String)
				mSearchableFields = value
			End Set
		End Property

		Public Sub New()
		End Sub

		Public Sub New(ByVal n As String, ByVal fields As String)
			mName = n
			mSearchableFields = fields
		End Sub

		Public Overrides Function ToString() As String
			Return mName
		End Function

		''' <summary>
		''' Matches whole field names exactly and case-sensitively: for the default Address box
		''' "UnitCity" is found, but "unitcity" and "City" are not. SearchableFields must be set
		''' first, since the parameterless constructor leaves it Nothing.
		''' </summary>
		Public Function ContainsSearchableField(ByVal [field] As String) As Boolean
			Dim fields As String() = mSearchableFields.Split("|")
			If fields.Length = 0 Then Return False Else Return fields.Contains([field])
		End Function
	End Class


End Class
