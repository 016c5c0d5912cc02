' Two small data holders: one keeps a file path and shows only its last backslash-separated
' segment as its display text, and the other pairs an integer category ID with an Enums.NoteTypes
' value.
Imports AlmeVo
Imports System.Windows.Forms

Public Class Attachment
    Private mFilename As String = ""

    Public Property Filename As String
        Get
            Return mFilename
        End Get
        Set(value As String)
            mFilename = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the text after the last backslash, so "C:\docs\a.pdf" shows as "a.pdf", while a name
    ''' without a backslash is returned whole.
    ''' </summary>
    Public Overrides Function ToString() As String
        If mFilename.Contains("\") Then
            Return mFilename.Substring(mFilename.LastIndexOf("\") + 1)
        Else
            Return mFilename
        End If

    End Function
    Public Sub New(ByVal fn As String)
        mFilename = fn
    End Sub
End Class

Public Class EmailAlertCategory
    Private mCategoryID As Integer
    Private mType As Enums.NoteTypes

    Public Property CategoryID As Integer
        Get
            Return mCategoryID
        End Get
        Set(value As Integer)
            mCategoryID = value
        End Set
    End Property

    Public Property Type As Enums.NoteTypes
        Get
            Return mType
        End Get
        Set(value As Enums.NoteTypes)
            mType = value
        End Set
    End Property

End Class
