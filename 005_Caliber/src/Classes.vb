''' <summary>
''' Two small data holders: Attachment keeps a file path and shows only the part after its last
''' backslash as its display text, and EmailAlertCategory pairs an integer category ID with a note
''' type.
''' </summary>
Public Class Attachment
  Private mFilename As String
  Public Property Filename() As String
    Get
      Return mFilename
    End Get
    Set(ByVal value As String)
      mFilename = value
    End Set
  End Property
  ''' <summary>
  ''' Example: "C:\docs\a.pdf" gives "a.pdf"; a name with no backslash is returned as stored.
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

#Region "Private Members"
  Private mCategoryID As Integer
  Private mType As AlmeVo.Enums.NoteTypes
#End Region

#Region "Public Properties"
  Public Sub New()

  End Sub

  Public Property CategoryID() As Integer
    Get
      Return mCategoryID
    End Get
    Set(ByVal value As Integer)
      mCategoryID = value
    End Set
  End Property

  Public Property Type() As AlmeVo.Enums.NoteTypes
    Get
      Return mType
    End Get
    Set(ByVal value As AlmeVo.Enums.NoteTypes)
      mType = value
    End Set
  End Property

#End Region
End Class
