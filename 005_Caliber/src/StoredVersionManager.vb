' Keeps a StoredVersion in an XML file in the user settings folder. It is loaded lazily on the
' first version comparison and written back on Save, and read and write errors are absorbed.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Public Class StoredVersionManager

    Private _storedVersion As New StoredVersion
    Private _filePath As String = Path.Combine(gUserSettingsPath, "storedVersion.bin")
    Private _loaded As Boolean
    Public ReadOnly Property VersionInfo As StoredVersion
        Get
            Return _storedVersion
        End Get
    End Property
    Public Function IsSameVersion(ByVal versionToCompare As String) As Boolean
        If Not _loaded Then Load()

        Dim savedVersion = String.Empty
        If _storedVersion.Version <> String.Empty Then
            savedVersion = _storedVersion.Version.Substring(0, _storedVersion.Version.LastIndexOf("."))
        End If
        Return savedVersion = versionToCompare.Substring(0, versionToCompare.LastIndexOf("."))
    End Function

    ''' <summary>
    ''' A missing or unreadable file leaves an empty version and a False flag. _loaded is set either
    ''' way, so later comparisons do not reread the file.
    ''' </summary>
    Sub Load()
        If Not File.Exists(_filePath) Then
            _storedVersion.Version = String.Empty
            _storedVersion.DoNotShowAgain = False
        End If

        Try
            Dim serializer = New XmlSerializer(GetType(StoredVersion))
            Using stream As Stream = File.OpenRead(_filePath)
                _storedVersion = DirectCast(serializer.Deserialize(XmlReader.Create(stream)), StoredVersion)
            End Using
        Catch ex As Exception
            _storedVersion.Version = String.Empty
            _storedVersion.DoNotShowAgain = False
        End Try
        _loaded = True
    End Sub

    Sub Save()
        Try
            If File.Exists(_filePath) Then
                File.Delete(_filePath)
            End If

            Dim serializer = New XmlSerializer(GetType(StoredVersion))
            Using stream As Stream = File.Create(_filePath)
                serializer.Serialize(stream, _storedVersion)
            End Using
        Catch ex As Exception
            Dim msg = ex.Message
        End Try
    End Sub

End Class
