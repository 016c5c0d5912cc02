Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' The lockbox import dialog's per-user choices, kept per scheduled job (keyed by ScheduledJobId)
''' in a JSON file in the user's settings folder.
''' </summary>
Public Class ImportLockboxSettings
    Public Property Jobs As New Dictionary(Of Integer, ImportLockboxSetting)

    Private Shared ReadOnly Property FilePath As String
        Get
            Return Path.Combine(gUserSettingsPath, "importLockboxSettings.json")
        End Get
    End Property

    ''' <summary>
    ''' A missing file gives empty settings.
    ''' </summary>
    Public Shared Function Load() As ImportLockboxSettings
        If File.Exists(FilePath) Then
            Return JsonConvert.DeserializeObject(Of ImportLockboxSettings)(File.ReadAllText(FilePath))
        End If
        Return New ImportLockboxSettings
    End Function

    Public Shared Sub Save(settings As ImportLockboxSettings)
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        File.WriteAllText(FilePath, JsonConvert.SerializeObject(settings, Formatting.Indented))
    End Sub
End Class

''' <summary>
''' One scheduled job's settings.
''' </summary>
Public Class ImportLockboxSetting
    Public Property UseTodayAsPostingDate As Boolean
End Class
