' Keeps a JSON file of update addresses in the user's roaming application data folder under a
' Caliber subfolder, with two properties mapped to its keys. EnsureExists creates that file once:
' it copies a file of the same name from the application's startup folder if one is there,
' otherwise it writes the indented JSON built by DefaultJson, and it reports whether the file now
' exists.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class UpdateUrls
    Public Const DefaultUpdateUrl As String = "https://updates.example/updates/desktop64/caliber-desktop-update.xml"
    Public Const LegacyUpdateUrl32 As String = "https://updates.example/updates/desktop/caliber-desktop-update.xml"
    Public Const DefaultUpdateUrl64 As String = "https://updates.example/updates/desktop64/caliber-desktop-update.xml"
    Private Const FileName As String = "update-urls.json"


    <JsonProperty("update-url")>
    Public Property UpdateUrl As String = String.Empty

    <JsonProperty("update-url-64")>
    Public Property UpdateUrl64 As String = String.Empty


    Public Shared ReadOnly Property FilePath As String
        Get
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber", FileName)
        End Get
    End Property


    Public Shared Function EnsureExists() As Boolean
        Try
            ' An existing file is never overwritten, so edits or an earlier copied file survive
            ' later calls.
            If IO.File.Exists(FilePath) Then Return True
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FilePath))

            Dim legacyFilePath = IO.Path.Combine(Application.StartupPath, FileName)
            If IO.File.Exists(legacyFilePath) Then
                IO.File.Copy(legacyFilePath, FilePath)
            Else
                IO.File.WriteAllText(FilePath, UpdateUrls.DefaultJson)
            End If

            Return IO.File.Exists(FilePath)
        Catch ex As Exception
            ' Any I/O failure, such as an unwritable folder, is reported as False rather than
            ' thrown.
            Return False
        End Try
    End Function


    Private Shared Function DefaultJson() As String
        Dim objDefaultJson As JObject = New JObject()
        objDefaultJson.Add("update-url", UpdateUrls.DefaultUpdateUrl)
        objDefaultJson.Add("update-url-64", UpdateUrls.DefaultUpdateUrl64)
        Return objDefaultJson.ToString(Newtonsoft.Json.Formatting.Indented)
    End Function
End Class
