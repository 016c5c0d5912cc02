Option Strict On
Imports System.IO
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' The whole object graph is binary-serialized. Renaming or retyping mSettings stops existing
''' settings files from loading.
''' </summary>
<Serializable()> _
Public Class UpdateSettings
    ''' <summary>
    ''' Possible types of applications which will be used to control the
    ''' settings logic for the updated configuration files.
    ''' </summary>
    Public Enum AppType
        CaliberPortal
    End Enum

    ''' <summary>
    ''' This represents a list of the config file updates that the 
    ''' Upgrade packager will effectuate.
    ''' </summary>
    Public Property Settings() As List(Of UpdateSetting)
        Get
            ' Created on first read, so callers can Add without a null check. A Nothing assigned
            ' through the setter is replaced on the next read.
            If mSettings Is Nothing Then mSettings = New List(Of UpdateSetting)
            Return mSettings
        End Get
        Set(ByVal value As List(Of UpdateSetting))
            mSettings = value
        End Set
    End Property

    'Local Members
    Private mSettings As List(Of UpdateSetting)

    ''' <summary>
    ''' This function will save the update settings list to a file.
    ''' </summary>
    Public Function Save(ByVal file As String, ByRef erMsg As String) As Boolean
        Try
            ' FileMode.Create overwrites an existing file.
            Using fstr As FileStream = New FileStream(file, FileMode.Create)
                Dim formatter As New BinaryFormatter()
                formatter.Serialize(fstr, Me)
            End Using
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' This loads the update settings list from a file
    ''' </summary>
    Public Function Load(ByVal file As String, ByRef erMsg As String) As Boolean
        ' A missing file is not an error: the function returns True and leaves Settings unchanged.
        Try
            If System.IO.File.Exists(file) Then
                Dim formatter As New BinaryFormatter
                ' Any type outside the accepted list makes Deserialize throw, and Load returns
                ' False with the message.
                formatter.Binder = New SettingsBinder()
                Dim tmpSettings As UpdateSettings

                Using fstr As FileStream = New FileStream(file, FileMode.Open)
                    tmpSettings = DirectCast(formatter.Deserialize(fstr), UpdateSettings)
                End Using
                ' Only the loaded list is kept. It replaces the current list rather than merging
                ' into it.
                Me.Settings = tmpSettings.Settings
                tmpSettings = Nothing
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Only lets the settings types be read back from a settings file.
    ''' </summary>
    Private Class SettingsBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' With throwOnError False, an unresolvable name yields Nothing and ends at the throw. Any
        ''' new field type added to the settings classes must also be listed here, or Load fails.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If t Is GetType(UpdateSettings) OrElse t Is GetType(UpdateSetting) OrElse t Is GetType(UpdateSettings.AppType) _
                OrElse t Is GetType(List(Of UpdateSetting)) OrElse t Is GetType(UpdateSetting()) Then
                Return t
            End If
            Throw New SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class

End Class
