' Describes one user-defined field loaded from a data row and decides, through DisplayThisOne,
' whether a given value meets the field's display rule. The constructor maps stored integers onto
' the enums and sets the required columns. It reads the display columns inside separate Try blocks
' so rows lacking them still load. DisplayThisOne compares a value against mDisplayValue using
' mDataType and mDisplayEquality. GetDTLString turns the type and length into a SQL column type
' fragment.
Imports AlmeVo.xNullFunctions

Public Class CustomField
	''' <summary>
	''' Stored FieldDataType integers map by position: 0 Text, 1 Numeric, 2 Date, 3 Boolean.
	''' Reordering the members changes how existing data is read.
	''' </summary>
	Public Enum CustomFieldDataTypes
		Text
		Numeric
		[Date]
		[Boolean]
	End Enum
	''' <summary>
	''' DispEquality integers map by position, 0 GreaterThan through 5 NotEqual. An unset value is
	''' therefore GreaterThan.
	''' </summary>
	Public Enum EqualityTypes
		GreaterThan
		GreaterThanOrEqual
		LessThan
		LessThanOrEqual
		[Equal]
		NotEqual
	End Enum
	Public Enum UseForTypes
		Units
		CommonAreas
		Both
	End Enum


	Private mID As Integer
	Private mName As String
	Private mDataType As CustomFieldDataTypes
	Private mDisplay As Boolean = False
	Private mDisplayColor As Color
	Private mDisplayValue As String = ""
	Private mDisplayEquality As EqualityTypes
	Private mDisplayName As String = ""
	Private mLength As Integer
	Private mSystemName As String
	Private mGroupID As Integer
	''' <summary>
	''' Applies only to the parameterless constructor; the DataRow constructor always overwrites it
	''' from the UseFor column.
	''' </summary>
	Private mUseFor As UseForTypes = UseForTypes.Units
	Private mDisplayedUnits As ArrayList
	Private mDisplayedUnitIDs As ArrayList
	Private mUnitsLoaded As Boolean = False

	Public Sub New()


	End Sub
	''' <summary>
	''' gID is not read from the row and is 0 when omitted.
	''' </summary>
	Public Sub New(ByVal dr As DataRow, Optional ByVal gID As Integer = 0)
		mID = iNull(dr("FieldID"))
		mName = sNull(dr("FieldName"))
		mDataType = iNull(dr("FieldDataType"))
		mLength = iNull(dr("FieldLength"))
		mSystemName = sNull(dr("FieldSystemName"))
		mUseFor = iNull(dr("UseFor"))
		mGroupID = gID
		' If the Display column is missing, the other two reads in this block are skipped as well.
		' That leaves mDisplay False, the equality at GreaterThan and the value empty.
		Try
			mDisplay = bNull(dr("Display"))
			mDisplayEquality = iNull(dr("DispEquality"))
			mDisplayValue = sNull(dr("DispVal"))
		Catch ex As Exception
		End Try

		Try
			' The string is implicitly converted to an Integer ARGB value. If that conversion or
			' the column read fails, mDisplayColor keeps the Color default, Color.Empty.
			mDisplayColor = Color.FromArgb(sNull(dr("DispColor")))
		Catch ex As Exception
		End Try
		Try
			mDisplayName = sNull(dr("DispName"))
		Catch ex As Exception
		End Try

	End Sub
	''' <summary>
	''' Returns True when val satisfies the display rule. It returns False for a mismatch, for an
	''' equality the type does not handle, or for any conversion error, because the Catch turns
	''' every exception into False. Boolean and Text honour only Equal and NotEqual.
	''' </summary>
	Public Function DisplayThisOne(ByVal val As Object) As Boolean
		Try
			' Nothing is handled here only for Numeric and Text. For Date and Boolean,
			' val.ToString throws on Nothing and the Catch returns False.
			If mDataType = CustomFieldDataTypes.Numeric Or mDataType = CustomFieldDataTypes.Text Then
				If val Is Nothing And mDisplayEquality = EqualityTypes.NotEqual Then
					Return True
				ElseIf val Is Nothing Then
					Return False
				End If
			End If
			Select Case mDataType
				Case CustomFieldDataTypes.Boolean ' BOOL
					Select Case mDisplayEquality
						Case EqualityTypes.Equal
							' An empty value, including DBNull whose ToString is empty, never
							' equals the setting but always counts as different from it.
							If val.ToString = "" Then
								Return False
							End If
							' CBool must parse mDisplayValue. With a setting of "True" and val
							' False, Equal fails and NotEqual passes.
							If CBool(mDisplayValue) = CBool(val) Then
								Return True
							End If
						Case EqualityTypes.NotEqual
							If val.ToString = "" Then
								Return True
							End If
							If CBool(mDisplayValue) <> CBool(val) Then
								Return True
							End If
					End Select
				Case CustomFieldDataTypes.Date 'DATE
					' Empty dates are shown only under NotEqual, matching how the other types
					' treat empty values.
					If val.ToString = "" Then
						If mDisplayEquality = EqualityTypes.NotEqual Then
							Return True
						Else
							Return False
						End If
					End If
					Select Case mDisplayEquality
						Case EqualityTypes.Equal
							If CDate(mDisplayValue) = CDate(val) Then
								Return True
							End If
						Case EqualityTypes.GreaterThan
							' val is the left operand, so GreaterThan means val is later than the
							' setting.
							If CDate(val) > CDate(mDisplayValue) Then
								Return True
							End If
						Case EqualityTypes.GreaterThanOrEqual
							If CDate(val) >= CDate(mDisplayValue) Then
								Return True
							End If
						Case EqualityTypes.LessThan
							If CDate(val) < CDate(mDisplayValue) Then
								Return True
							End If
						Case EqualityTypes.LessThanOrEqual
							If CDate(val) <= CDate(mDisplayValue) Then
								Return True
							End If
						Case EqualityTypes.NotEqual
							If CDate(val) <> CDate(mDisplayValue) Then
								Return True
							End If
					End Select
				Case CustomFieldDataTypes.Numeric ' NUMERIC
					Select Case mDisplayEquality
						Case EqualityTypes.Equal
							' With mDisplayValue "10" and GreaterThan, val 12 returns True, val 10
							' falls through to False at the end, and val "" returns False here.
							If val.ToString = "" Then
								Return False
							End If
							If decNull(mDisplayValue) = decNull(val) Then
								Return True
							End If
						Case EqualityTypes.GreaterThan
							If val.ToString = "" Then
								Return False
							End If
							If decNull(val) > decNull(mDisplayValue) Then
								Return True
							End If
						Case EqualityTypes.GreaterThanOrEqual
							If val.ToString = "" Then
								Return False
							End If
							If decNull(val) >= decNull(mDisplayValue) Then
								Return True
							End If
						Case EqualityTypes.LessThan
							If val.ToString = "" Then
								Return False
							End If
							If decNull(val) < decNull(mDisplayValue) Then
								Return True
							End If
						Case EqualityTypes.LessThanOrEqual
							If val.ToString = "" Then
								Return False
							End If
							If decNull(val) <= decNull(mDisplayValue) Then
								Return True
							End If
						Case EqualityTypes.NotEqual
							If val.ToString = "" Then
								Return True
							End If
							If decNull(val) <> decNull(mDisplayValue) Then
								Return True
							End If
					End Select
				Case CustomFieldDataTypes.Text 'STRING
					Select Case mDisplayEquality
						Case EqualityTypes.Equal
							' Both sides pass through sNull before comparing.
							If sNull(mDisplayValue) = sNull(val) Then
								Return True
							End If
						Case EqualityTypes.NotEqual
							If sNull(val) <> sNull(mDisplayValue) Then
								Return True
							End If
					End Select
			End Select

			' Reached when a branch's test fails or the equality is not handled for the type.
			Return False
		Catch
			Return False
		End Try
	End Function
	''' <summary>
	''' Anything that formats the field through ToString shows its Name.
	''' </summary>
	Public Overrides Function ToString() As String
		Return mName
	End Function
	Public Property ID() As Integer
		Get
			Return mID
		End Get
		Set(ByVal Value As Integer)
			mID = Value
		End Set
	End Property

	Public Property Name() As String
		Get
			Return mName
		End Get
		Set(ByVal Value As String)
			mName = Value
		End Set
	End Property

	Public Property DataType() As CustomFieldDataTypes
		Get
			Return mDataType
		End Get
		Set(ByVal Value As CustomFieldDataTypes)
			mDataType = Value
		End Set
	End Property

	Public Property Display() As Boolean
		Get
			Return mDisplay
		End Get
		Set(ByVal Value As Boolean)
			mDisplay = Value
		End Set
	End Property

	Public Property DisplayName() As String
		Get
			Return mDisplayName
		End Get
		Set(ByVal Value As String)
			mDisplayName = Value
		End Set
	End Property

	Public Property DisplayValue() As String
		Get
			Return mDisplayValue
		End Get
		Set(ByVal Value As String)
			mDisplayValue = Value
		End Set
	End Property

	Public Property DisplayColor() As Color
		Get
			Return mDisplayColor
		End Get
		Set(ByVal Value As Color)
			mDisplayColor = Value
		End Set
	End Property

	Public Property DisplayEquality() As EqualityTypes
		Get
			Return mDisplayEquality
		End Get
		Set(ByVal Value As EqualityTypes)
			mDisplayEquality = Value
		End Set
	End Property


	''' <summary>
	''' Maps the type to a SQL column definition suffix with a leading space. Text with length 50
	''' gives " nvarchar(50) NULL" and Text with length 0 gives " ntext NULL". Numeric with length 0
	''' or less gives " int NULL", and any positive length gives " float NULL".
	''' </summary>
	Private Function GetDTLString() As String

		Select Case mDataType
			Case CustomFieldDataTypes.Text
				If mLength > 0 Then
					Return " nvarchar(" & mLength & ") NULL"
				Else
					Return " ntext NULL"
				End If
			Case CustomFieldDataTypes.Numeric
				If mLength <= 0 Then
					Return " int NULL"
				Else
					Return " float NULL"
				End If
			Case CustomFieldDataTypes.Date
				Return " datetime NULL"
			Case CustomFieldDataTypes.Boolean
				Return " bit NULL"
		End Select

		' Reached only if mDataType holds an integer outside the four members.
		Return ""
	End Function

	Public Property DisplayedUnitIDs() As ArrayList
		Get
			' Created lazily, so the getter never returns Nothing, even after Nothing is assigned
			' through the setter.
			If mDisplayedUnitIDs Is Nothing Then mDisplayedUnitIDs = New ArrayList
			Return mDisplayedUnitIDs
		End Get

		Set(ByVal Value As ArrayList)
			mDisplayedUnitIDs = Value
		End Set
	End Property

	Public Property UnitsLoaded() As Boolean
		Get
			Return mUnitsLoaded
		End Get

		Set(ByVal Value As Boolean)
			mUnitsLoaded = Value

		End Set
	End Property

	Public Property Length() As Integer
		Get
			Return mLength
		End Get
		Set(ByVal Value As Integer)
			mLength = Value
		End Set
	End Property

	Public Property SystemName() As String
		Get
			Return mSystemName
		End Get
		Set(ByVal Value As String)
			mSystemName = Value
		End Set
	End Property

	Public Property GroupID() As Integer
		Get
			Return mGroupID
		End Get
		Set(ByVal Value As Integer)
			mGroupID = Value
		End Set
	End Property

	Public Property UseFor() As UseForTypes
		Get
			Return mUseFor
		End Get
		Set(ByVal Value As UseForTypes)
			mUseFor = Value
		End Set
	End Property

End Class
