Imports Caliber.TaskAgent.Models

''' <summary>
''' What the lockbox import dialog hands its workers: the task agent request and the path of the
''' lockbox file to read or upload with it.
''' </summary>
Public Class LockboxImportRequestWithFile
    Public Property WebRequest As LockboxImportRequest
    Public Property Filepath As String
End Class
