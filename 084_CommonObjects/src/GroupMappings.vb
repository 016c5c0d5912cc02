' Saves a set of mapped areas and a bitmap to a file with BinaryFormatter and reads them back.
' Serialize writes the whole object graph. Deserialize reads it through a private binder that
' rejects any type outside a fixed list, then rebuilds each area's Region, which is not stored.
' Both methods report failure through the return value (False or Nothing) instead of throwing, and
' both close the stream on every path.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports AlmeVo

<Serializable()> _
Public Class GroupMappings

	''' <summary>
	''' Each element is cast to MappedArea after loading, so an element of any other type makes
	''' Deserialize return Nothing.
	''' </summary>
	Private mMappedAreas As Collections.ArrayList = New Collections.ArrayList
	Private mPlat As Bitmap

	Public Property MappedAreas() As Collections.ArrayList
		Get
			Return mMappedAreas
		End Get
		Set(ByVal Value As Collections.ArrayList)
			mMappedAreas = Value
		End Set
	End Property

	Public Property Plat() As Bitmap
		Get
			Return mPlat
		End Get
		Set(ByVal Value As Bitmap)
			mPlat = Value
		End Set
	End Property

	Public Function Serialize(ByVal path As String) As Boolean
		Dim objStr As FileStream = Nothing
		Try
			' FileMode.Create replaces any existing file at path.
			objStr = New FileStream(path, FileMode.Create, FileAccess.Write)
			Dim formatter As New BinaryFormatter
			formatter.Serialize(objStr, Me)

			objStr.Flush()
			objStr.Close()
			Return True
		Catch ex As IOException
			If objStr IsNot Nothing Then objStr.Close()
			Return False
		Catch ex As Exception
			If objStr IsNot Nothing Then objStr.Close()
			Return False
		End Try
	End Function

	''' <summary>
	''' Reads into a new object and leaves this one unchanged, so callers must use the return value.
	''' Nothing means the file was missing or unreadable, or held a type the binder rejected.
	''' </summary>
	Public Function Deserialize(ByVal path As String) As GroupMappings
		Dim objStr As FileStream = Nothing
		Try
			objStr = New FileStream(path, FileMode.Open, FileAccess.Read)
			Dim formatter As New BinaryFormatter
			formatter.Binder = New GroupMappingsBinder()
			Dim mappings As GroupMappings = DirectCast(formatter.Deserialize(objStr), GroupMappings)
			objStr.Flush()
			objStr.Close()
			' Regions are not serialized, so each one is rebuilt from its points. Passing False
			' lets UpdateRegion mark every area with three or more points as Modified.
			For Each ma As MappedArea In mappings.MappedAreas

				ma.UpdateRegion(False)
			Next
			Return mappings
		Catch ex As IOException
			If objStr IsNot Nothing Then objStr.Close()
			Return Nothing
		Catch ex As Exception
			If objStr IsNot Nothing Then objStr.Close()
			Return Nothing
		End Try
	End Function

	'Only the types that make up a mapping file may be read back
	Private NotInheritable Class GroupMappingsBinder
		Inherits SerializationBinder

		Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
			' With throwOnError set to False, a name that cannot be resolved gives Nothing, which
			' is rejected like a disallowed type.
			Dim t As Type = Type.GetType(typeName & ", " & assemblyName, False)
			If t Is Nothing OrElse Not IsAllowed(t) Then
				Throw New SerializationException("Unexpected type in mapping file: " & typeName)
			End If
			Return t
		End Function

		Private Shared Function IsAllowed(ByVal t As Type) As Boolean
			' Arrays are judged by their element type, so Point() and Object() are accepted.
			If t.IsArray Then Return IsAllowed(t.GetElementType())
			If t.IsPrimitive OrElse t Is GetType(String) OrElse t Is GetType(Object) Then Return True
			If t.IsEnum AndAlso t.Assembly Is GetType(Enums.ObjectStates).Assembly Then Return True
			Return t Is GetType(GroupMappings) OrElse t Is GetType(MappedArea) OrElse t Is GetType(Collections.ArrayList) OrElse
				t Is GetType(Bitmap) OrElse t Is GetType(Point) OrElse t Is GetType(Rectangle) OrElse t Is GetType(RectangleF)
		End Function
	End Class

End Class
