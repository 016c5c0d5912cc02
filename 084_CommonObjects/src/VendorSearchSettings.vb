' Stores per-owner vendor search preferences, namely the search box names and the result column
' names, as a binary-serialized copy of the whole object. The constructor builds the file path
' from the owner and loads at once. Load copies both lists from the stored instance, or falls back
' to defaults. Save overwrites the file.
Imports System.IO
Imports System.Runtime.Serialization

<Serializable()> Public Class VendorSearchSettings
	Private mOwner As String = ""
	Private File As String

	Private mSearchBoxList As List(Of String) = New List(Of String)
	Private mColumnList As List(Of String) = New List(Of String)

	Public Sub New(Owner As String)
		mOwner = Owner
		' For example, owner "Admin" gives gUserSettingsPath & "Admin_vendorsearch.bin".
		File = AlmeVo.gUserSettingsPath & mOwner & "_vendorsearch.bin"
		Load()
	End Sub

	Public Property SearchBoxList() As List(Of String)
		Get
			Return mSearchBoxList
		End Get
		Set(ByVal Value As List(Of String))
			mSearchBoxList = Value
		End Set
	End Property

	Public Property ColumnList() As List(Of String)
		Get
			Return mColumnList
		End Get
		Set(ByVal Value As List(Of String))
			mColumnList = Value
		End Set
	End Property


	Private Sub Load()

		Dim BL As Boolean = False
		If System.IO.File.Exists(File) = True Then
			Dim Obj As VendorSearchSettings = Nothing
			Dim objectstream As New FileStream(File, FileMode.Open)
			Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
			formatter.Binder = New SettingsBinder()
			Try
				' A read error is swallowed, which leaves Obj as Nothing so the defaults apply.
				Obj = formatter.Deserialize(objectstream)
			Catch ex As Exception

			End Try

			objectstream.Close()
			If Obj IsNot Nothing Then
				With Obj
					mSearchBoxList = .SearchBoxList
					mColumnList = .ColumnList
				End With
				BL = True
			End If
		End If
		' Defaults are used when the file is missing or unreadable, and are appended to the empty
		' starting lists.
		If Not BL Then
			mSearchBoxList.AddRange(New String() {"Vendor", "ActivityType"})

			'Include customer EIN
			mColumnList.AddRange(New String() {"CompanyName", "DBA", "Location", "VendorCode", "PrimaryContactName", "Address1", "Address2", "City", "State", "Zip", "ActivityTypes", "VendorID", "EIN", "StateTaxID"})
		End If
	End Sub

	Public Sub Save()
		' FileMode.Create replaces any existing file.
		Dim objectstream As New FileStream(File, FileMode.Create)
		Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
		formatter.Serialize(objectstream, Me)
		objectstream.Close()
	End Sub

	'Only the types a settings file holds may be read back
	Private NotInheritable Class SettingsBinder
		Inherits SerializationBinder

		Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
			' Any other resolved type throws, which aborts the read.
			Dim t As Type = Type.GetType(typeName & ", " & assemblyName)
			If t Is GetType(VendorSearchSettings) OrElse t Is GetType(List(Of String)) Then Return t
			Throw New SerializationException("Unexpected type in settings file: " & typeName)
		End Function
	End Class

End Class
