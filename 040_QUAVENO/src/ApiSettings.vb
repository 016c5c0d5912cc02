''' <summary>
''' The data service's address and version that the match form's own API configuration uses; the
''' same values Integration's constructor sets.
''' </summary>
Module ApiSettings
    Public Const APIBaseURL As String = "https://api.northwinddata.example"
    Public Const APIVersion As String = "1"
End Module
