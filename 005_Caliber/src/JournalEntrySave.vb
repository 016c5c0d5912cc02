''' <summary>
''' Pairs a file name with a file date in a mutable holder: the constructor fills both fields, and
''' each property reads or writes its field without any check.
''' </summary>
Public Class JournalEntrySave
    Private mFileName As String = ""
    Private mFileDate As Date

    Public Sub New(sFileName As String, dFileDate As Date)
        mFileName = sFileName
        mFileDate = dFileDate
    End Sub

    Public Property FileName() As String
        Get
            Return mFileName
        End Get
        Set(ByVal Value As String)
            mFileName = Value
        End Set
    End Property

    Public Property FileDate() As Date
        Get
            Return mFileDate
        End Get
        Set(ByVal Value As Date)
            mFileDate = Value
        End Set
    End Property

End Class
