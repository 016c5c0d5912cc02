' Keeps the user's per-group unit-list settings as a typed list and persists the whole list to
' groupunitsettings.bin inside the gmUserSettingsPath folder using BinaryFormatter. Save writes
' the current instance over that file, and Load empties the list and refills it from a
' deserialized copy of this class, so both use one file format. During Load, a nested binder
' checks each type name found in the file against a fixed list.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

<Serializable()> _
Public Class GroupUnitListSettings
    Inherits System.Collections.CollectionBase

#Region "Public Methods"


    ''' <summary>
    ''' Stored objects come back as GroupUnitListSetting on read; an index outside 0 to Count-1
    ''' throws from the underlying list.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As GroupUnitListSetting
        Get
            Return MyBase.List(index)
        End Get
        Set(ByVal value As GroupUnitListSetting)
            MyBase.List(index) = value
        End Set
    End Property

    Public ReadOnly Property Items() As System.Collections.IList
        Get
            Return MyBase.List
        End Get
    End Property


    Public Sub Remove(ByVal guls As GroupUnitListSetting)
        MyBase.List.Remove(guls)

    End Sub

    ''' <summary>
    ''' Scans the list in order and returns the first setting whose GroupID equals gID, so with
    ''' duplicate IDs the earlier entry wins; returns Nothing when nothing matches or the list is
    ''' empty.
    ''' </summary>
    Public Function GetSettingFromGroupID(ByVal gID As Integer) As GroupUnitListSetting
        Dim i As Integer

        For i = 0 To MyBase.List.Count - 1
            If DirectCast(MyBase.List.Item(i), GroupUnitListSetting).GroupID = gID Then
                Return DirectCast(MyBase.List.Item(i), GroupUnitListSetting)
            End If
        Next

        Return Nothing

    End Function

    Public Sub Load()


        Dim DFile As FileStream
        Dim BFormatter As New BinaryFormatter
        Dim gus As GroupUnitListSettings

        ' Because the list is cleared first, a missing file leaves it empty, and a failed read
        ' also leaves it empty, since the exception propagates after the stream is closed.
        Call MyBase.Clear()

        If File.Exists(gmUserSettingsPath & "\groupunitsettings.bin") Then
            DFile = New FileStream(gmUserSettingsPath & "\groupunitsettings.bin", FileMode.Open)
            Try
                BFormatter.Binder = New SettingsBinder()
                gus = DirectCast(BFormatter.Deserialize(DFile), GroupUnitListSettings)
                DFile.Flush()
            Finally
                DFile.Close()
            End Try
            ' The deserialized instance's entries are copied into this one, because Load cannot
            ' replace Me.
            For Each g As GroupUnitListSetting In gus.Items
                Call Items.Add(g)
            Next

        End If

    End Sub


    Public Sub Save()
        ' FileMode.Create truncates any existing file, so each save fully replaces the previous
        ' settings.
        Dim DFile As New FileStream(gmUserSettingsPath & "\groupunitsettings.bin", FileMode.Create)
        Dim BFormatter As New BinaryFormatter
        Try
            BFormatter.Serialize(DFile, Me)
        Finally
            DFile.Close()
        End Try


    End Sub

#End Region

    Private Class SettingsBinder
        Inherits SerializationBinder

        Private Shared ReadOnly AllowedTypes As String() = {
            GetType(GroupUnitListSettings).FullName,
            GetType(GroupUnitListSetting).FullName,
            GetType(System.Collections.ArrayList).FullName,
            GetType(System.Drawing.Color).FullName,
            GetType(Object()).FullName}

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' Matching uses the full type name only and ignores assemblyName; any name outside the
            ' list stops deserialization with a SerializationException.
            If Array.IndexOf(AllowedTypes, typeName) < 0 Then
                Throw New SerializationException("Unexpected type in settings file: " & typeName)
            End If
            ' Returning Nothing lets the formatter resolve the allowed type in its usual way.
            Return Nothing
        End Function
    End Class


End Class
