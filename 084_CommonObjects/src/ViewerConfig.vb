' Keeps per-viewer-type display preferences, namely whether the grid shows and whether data loads
' automatically. Each viewer type has its own binary file in gmUserSettingsPath. The constructor
' fixes the type and then loads. A missing file yields the defaults, and Save writes the whole
' object back.
Imports System.IO
Imports System.Runtime.Serialization

<Serializable()>
Public Class ViewerConfig
	Public Enum ViewerTypes
		Violation
		Maintenance
		Delinquency
		Architectural
	End Enum

	Private mShowGrid As Boolean

	Public Property ShowGrid() As Boolean
		Get
			Return mShowGrid
		End Get
		Set(ByVal value As Boolean)
			mShowGrid = value
		End Set
	End Property

	Private mAutoLoad As Boolean
	Public Property AutoLoad() As Boolean
		Get
			Return mAutoLoad
		End Get
		Set(ByVal value As Boolean)
			mAutoLoad = value
		End Set
	End Property

	Private mViewerType As ViewerTypes
	Public Property ViewerType() As ViewerTypes
		Get
			Return mViewerType
		End Get
		Set(ByVal value As ViewerTypes)
			mViewerType = value
		End Set
	End Property
	Public Sub New(vt As ViewerTypes)
		mViewerType = vt
		Load()
	End Sub

	Public Sub Load()
		Dim objectstream As FileStream
		Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
		formatter.Binder = New SettingsBinder()

		' The file name is the enum name plus "vwrcfg.bin"; for example, Maintenance gives
		' "Maintenancevwrcfg.bin".
		If System.IO.File.Exists(gmUserSettingsPath & System.Enum.GetName(GetType(ViewerTypes), mViewerType) & "vwrcfg.bin") Then
			objectstream = New FileStream(gmUserSettingsPath & System.Enum.GetName(GetType(ViewerTypes), mViewerType) & "vwrcfg.bin", FileMode.Open)
			' Read errors are not caught here. Finally closes the stream, and the exception
			' reaches the caller, including the constructor.
			Try
				Dim obj As ViewerConfig = DirectCast(formatter.Deserialize(objectstream), ViewerConfig)
				objectstream.Flush()
				' Only the two flags are copied, so ViewerType keeps the value passed to the
				' constructor.
				mShowGrid = obj.ShowGrid
				mAutoLoad = obj.AutoLoad
			Finally
				objectstream.Close()
			End Try

		Else
			' No preferences set
			mShowGrid = False
			mAutoLoad = True

		End If

	End Sub
	Public Sub Save()
		Dim objectstream As New FileStream(gmUserSettingsPath & System.Enum.GetName(GetType(ViewerTypes), mViewerType) & "vwrcfg.bin", FileMode.Create)
		Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
		formatter.Serialize(objectstream, Me)
		objectstream.Close()
	End Sub

	'Only the types a viewer configuration file holds may be read back
	Private NotInheritable Class SettingsBinder
		Inherits SerializationBinder

		Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
			Dim t As Type = Type.GetType(typeName & ", " & assemblyName)
			' ViewerTypes must be allowed because the serialized object holds the enum field.
			If t Is GetType(ViewerConfig) OrElse t Is GetType(ViewerTypes) Then Return t
			Throw New SerializationException("Unexpected type in settings file: " & typeName)
		End Function
	End Class

End Class
