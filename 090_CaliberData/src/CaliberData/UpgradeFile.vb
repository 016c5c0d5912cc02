' Holds the description and binary content of one file: its relative path and name, a FileTypes
' category, its version and change date, an ID, the raw bytes and a new-file flag. The class has
' only plain get/set properties over private fields, so any loading or saving is done by code that
' uses it.
Namespace CaliberData
Public Class UpgradeFile
    Private mRelPath As String = ""
    Private mFileName As String = ""
    Private mFileType As FileTypes
    ''' <summary>
    ''' Nothing until assigned, unlike the string fields, which start empty.
    ''' </summary>
    Private mVersion As Version
    Private mChangeDate As DateTime
    Private mFileID As Integer
    Private mBin() As Byte
    Private mNewFile As Boolean = False
    ''' <summary>
    ''' Members carry explicit integer values 0 to 3, so each category keeps its number even if
    ''' members are reordered.
    ''' </summary>
    Public Enum FileTypes
        Desktop = 0
        PPC = 1
        Tablet = 2
        WS = 3
    End Enum
    Public Property RelativePath As String
        Get
            Return mRelPath
        End Get
        Set(value As String)
            mRelPath = value
        End Set
    End Property

    Public Property FileID As Integer
        Get
            Return mFileID
        End Get
        Set(value As Integer)
            mFileID = value
        End Set
    End Property
    Public Property FileName As String
        Get
            Return mFileName
        End Get
        Set(value As String)
            mFileName = value
        End Set
    End Property

    Public Property FileType As FileTypes
        Get
            Return mFileType
        End Get
        Set(value As FileTypes)
            mFileType = value
        End Set
    End Property

    Public Property Version As Version
        Get
            Return mVersion
        End Get
        Set(value As Version)
            mVersion = value
        End Set
    End Property

    Public Property ChangeDate As Date
        Get
            Return mChangeDate
        End Get
        Set(value As Date)
            mChangeDate = value
        End Set
    End Property

    ''' <summary>
    ''' Stores and returns the array reference itself, so changes made to the array through either
    ''' side are seen by the other.
    ''' </summary>
    Public Property Bin As Byte()
        Get
            Return mBin
        End Get
        Set(value As Byte())
            mBin = value
        End Set
    End Property

    Public Property NewFile As Boolean
        Get
            Return mNewFile
        End Get
        Set(value As Boolean)
            mNewFile = value
        End Set
    End Property
End Class
End Namespace
