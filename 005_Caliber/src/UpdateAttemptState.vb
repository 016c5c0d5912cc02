Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' Remembers an update attempt that failed (the installer could not get elevation), so that the
''' next starts within a short window do not offer the same version again. Kept as JSON beside
''' last-user.json; any read or write failure counts as no recorded failure.
''' </summary>
Public Class UpdateAttemptState
    Private Shared ReadOnly RetryAfter As TimeSpan = TimeSpan.FromHours(1)

    <JsonProperty("failed-version")>
    Public Property FailedVersion As String = String.Empty
    <JsonProperty("failed-utc")>
    Public Property FailedUtc As DateTime = DateTime.MinValue

    Private Shared ReadOnly Property FilePath As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber", "update-attempt.json")
        End Get
    End Property

    Public Shared Sub RecordFailure(version As String)
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
            Dim state As New UpdateAttemptState() With {.FailedVersion = If(version, String.Empty), .FailedUtc = DateTime.UtcNow}
            File.WriteAllText(FilePath, JsonConvert.SerializeObject(state, Formatting.Indented))
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub Clear()
        Try
            If File.Exists(FilePath) Then File.Delete(FilePath)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>True when this same version failed less than RetryAfter ago.</summary>
    Public Shared Function ShouldSkip(version As String) As Boolean
        Try
            If Not File.Exists(FilePath) Then Return False
            Dim state = JsonConvert.DeserializeObject(Of UpdateAttemptState)(File.ReadAllText(FilePath))
            If state Is Nothing OrElse Not String.Equals(state.FailedVersion, version, StringComparison.OrdinalIgnoreCase) Then Return False
            Return DateTime.UtcNow - state.FailedUtc < RetryAfter
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
