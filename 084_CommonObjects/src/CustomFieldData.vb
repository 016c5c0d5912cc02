''' <summary>
''' Holds one custom field value as a string, together with its system name, data type and friendly
''' name. The data type uses CustomField's enum. The class does no conversion or validation, so
''' interpreting Value according to DataType is left to callers.
''' </summary>
Public Class CustomFieldData

	Dim mValue As String = ""
	Dim mSysName As String = ""
	Dim mDataType As CustomField.CustomFieldDataTypes

	Dim mFriendlyName As String = ""

	Public Property Value() As String
		Get
			Return mValue

		End Get
		Set(ByVal Value As String)
			mValue = Value

		End Set
	End Property
	Public Property SystemName() As String
		Get
			Return mSysName

		End Get
		Set(ByVal Value As String)
			mSysName = Value

		End Set
	End Property
	Public Property DataType() As CustomField.CustomFieldDataTypes
		Get
			Return mDataType

		End Get
		Set(ByVal Value As CustomField.CustomFieldDataTypes)
			mDataType = Value

		End Set
	End Property
	Public Property FriendlyName() As String
		Get
			Return mFriendlyName

		End Get
		Set(ByVal Value As String)
			mFriendlyName = Value

		End Set
	End Property
End Class
