' Holds one client header logo: its database fields, its image bytes, and flags for showing it on
' reports and statements. The DataRow constructor copies the record's fields and then calls
' LoadFile, which downloads the image bytes by LogoID. SaveFile goes the other way: it writes the
' fields through a stored procedure whose parameters come from GetParams, then uploads the bytes
' under the resulting ID. A one-byte array stands for "no image", and HasBitmap, BMap and
' DownloadFileToTempFolder all treat a length of one or less as empty. DownloadFileToTempFolder
' writes the image under the user's Reports folder and records the written path in FilePath.
Imports System.IO
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports SharedObjects
Imports StaticObjects.Classes

Public Class HeaderLogoXXX
    Private mLogoID As Integer = 0
    Private mClientID As Integer = 0
    Private mRefType As ObjectTypes = ObjectTypes.Client
    Private mFileName As String = ""
    ''' <summary>
    ''' Starts as a one-byte placeholder rather than Nothing. LoadFile puts the same placeholder
    ''' back whenever the download fails, so a length of one or less reads as no logo.
    ''' </summary>
    Private mLogo As Byte() = New Byte(0) {}
    Private mShowOnReports As Boolean = False
    Private mShowOnStatements As Boolean = False
    Private mIsDeleted As Boolean = False

    'Need these properties with ability to write temp file to local directory for display
    Private mFolderPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Reports\"
    ''' <summary>
    ''' Field initializers run in order, so this is built while mFileName is still empty and holds
    ''' only the folder path. It changes only when DownloadFileToTempFolder assigns the path it
    ''' actually wrote.
    ''' </summary>
    Private mFilePath As String = mFolderPath & mFileName

    Public Property LogoID() As Integer
        Get
            Return Me.mLogoID
        End Get
        Set(ByVal Value As Integer)
            Me.mLogoID = Value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return Me.mClientID
        End Get
        Set(ByVal Value As Integer)
            Me.mClientID = Value
        End Set
    End Property

    Public Property RefType() As ObjectTypes
        Get
            Return Me.mRefType
        End Get
        Set(ByVal Value As ObjectTypes)
            Me.mRefType = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return Me.mFileName
        End Get
        Set(ByVal Value As String)
            Me.mFileName = Value
        End Set
    End Property

    Public Property Logo() As Byte()
        Get
            Return mLogo
        End Get
        Set(ByVal Value As Byte())
            mLogo = Value
        End Set
    End Property

    Public Property ShowOnReports() As Boolean
        Get
            Return Me.mShowOnReports
        End Get
        Set(ByVal value As Boolean)
            Me.mShowOnReports = value
        End Set
    End Property

    Public Property ShowOnStatements() As Boolean
        Get
            Return Me.mShowOnStatements
        End Get
        Set(ByVal value As Boolean)
            Me.mShowOnStatements = value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return Me.mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            Me.mIsDeleted = value
        End Set
    End Property
    '===============================================================================
    Public ReadOnly Property FolderPath() As String
        Get
            Return Me.mFolderPath
        End Get
    End Property

    Public ReadOnly Property FilePath() As String
        Get
            Return Me.mFilePath
        End Get
    End Property


    Public ReadOnly Property HasBitmap() As Boolean
        Get
            If Me.mLogo Is Nothing Then
                Return False
            ElseIf Me.mLogo.Length <= 1 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property ImageWidth() As Integer
        Get
            If Me.mLogo Is Nothing Then
                Return Nothing
            Else
                Dim a As Byte() = Me.mLogo
                Dim b As Integer() = New Integer(0) {}
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property BMap() As Bitmap
        Get
            If Me.mLogo Is Nothing Then
                Return Nothing
            ElseIf Me.mLogo.Length <= 1 Then
                Return Nothing
            Else
                ' Copies the bytes into a fresh stream on every read, so each call returns a new
                ' Bitmap. The stream is not closed here because a Bitmap decoded from a stream
                ' relies on that stream staying open.
                Dim ms As New MemoryStream()
                ms.Write(mLogo, 0, mLogo.Length)
                ms.Position = 0
                Return New System.Drawing.Bitmap(ms)
            End If
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads the record columns and converts the stored RefType integer to ObjectTypes. IsDeleted
    ''' is not read and stays False. LoadFile has to run last because it looks up the image by the
    ''' LogoID assigned above.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        Me.mLogoID = xNullFunctions.iNull(dr("LogoID"),, True)
        Me.mClientID = xNullFunctions.iNull(dr("ClientID"),, True)
        Me.mRefType = xNullFunctions.iNull(dr("RefType"),, True)
        Me.mFileName = xNullFunctions.sNull(dr("Filename"), 0, True)
        Me.mShowOnReports = xNullFunctions.bNull(dr("ShowOnReports"), 0, True)
        Me.mShowOnStatements = xNullFunctions.bNull(dr("ShowOnStatements"), 0, True)
        Me.LoadFile()
    End Sub

    '  PROCEDURE: Load File
    '   Purpose: Load completed document file
    'Parameters: [None]
    Private Sub LoadFile()
        Try
            Dim erMsg As String = ""
            ' Passes mLogo for the download to fill, keyed on LogoID in ClientHeaderLogos. A False
            ' result, or any exception caught below, replaces whatever the call left with the
            ' one-byte placeholder.
            If Not DT.DownloadObject(Me.mLogo, "ClientHeaderLogos", "LogoID", "Logo", Me.mLogoID, erMsg) Then
                Me.mLogo = New Byte(0) {}
            End If
            '...NOTE: Image cannot be displayed here. Application crashes.
        Catch ex As Exception
            mLogo = New Byte(0) {}
        End Try
    End Sub

    '  PROCEDURE: LoadBitmapFromFile
    '   Purpose: Set bit map from stream
    'Parameters: [None]
    Private Sub LoadBitmapFromFile()
    End Sub

    '  PROCEDURE: GetParams
    '   Purpose: holds database objects
    'Parameters: [None]
    Private Function GetParams() As OleDbParameter()
        ' Parameter order matters to SaveFile. @NewID, the output that carries the ID of a newly
        ' created record, has to stay last because SaveFile reads it by position.
        Dim ParamArr As New ArrayList
        ParamArr.Add(BuildParam(OleDbType.Integer, Me.mLogoID, "@LogoID"))
        ParamArr.Add(BuildParam(OleDbType.Integer, Me.mClientID, "@ClientID"))
        ParamArr.Add(BuildParam(OleDbType.Integer, Me.mRefType, "@RefType"))
        ' Only the bare file name is stored: for C:\Images\logo.jpg the parameter gets logo.jpg.
        ParamArr.Add(BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Path.GetFileName(Me.mFileName),, True), "@Filename"))
        ParamArr.Add(BuildParam(OleDbType.Boolean, Me.mShowOnReports, "@ShowOnReports"))
        ParamArr.Add(BuildParam(OleDbType.Boolean, Me.mShowOnStatements, "@ShowOnStatements"))
        ParamArr.Add(BuildParam(OleDbType.Boolean, Me.mIsDeleted, "@IsDeleted"))
        ParamArr.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        ParamArr.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return ParamArr.ToArray(GetType(OleDbParameter))
    End Function

    '  PROCEDURE: SaveFile
    '   Purpose: saves the logo record and uploads the logo bytes
    'Parameters:
    '     [Out] erMsg
    Public Function SaveFile(ByRef erMsg As String) As Boolean
        Try
            Dim pArr() As OleDb.OleDbParameter = GetParams()
            ' The record has to be written first. The upload below is keyed on LogoID, and for a
            ' new logo that ID only exists once the stored procedure returns.
            If Not DT.ExecuteSP("[SaveClientHeaderLogo]", pArr, erMsg) Then
                Return False
            End If

            'New File
            If mLogoID = 0 Then
                ' A LogoID of 0 marks an unsaved logo, so only then is the generated ID taken from
                ' the last parameter.
                mLogoID = xNullFunctions.iNull(pArr(pArr.Length - 1).Value,, True)
            End If

            ' If this upload fails, the record saved above stays in place and the method returns
            ' False with the upload's erMsg.
            If Not DT.UploadObject(Me.mLogo, "[ClientHeaderLogos]", "[LogoID]", "[Logo]", Me.mLogoID, erMsg) Then
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    '  PROCEDURE: DownloadFileToTempFolder
    '   Purpose: writes the logo to the local reports directory.
    'Parameters:
    '     [Out] Erromsg
    Public Function DownloadFileToTempFolder(ByRef erMsg As String) As Boolean
        Try
            ' Loads the bytes only when none are held. When the result is the placeholder, the
            ' next line returns True at once without writing any file, so a True result does not
            ' by itself mean a file exists.
            If mLogo Is Nothing Then
                LoadFile()
            End If

            If mLogo.Length <= 1 Then Return True

            If Not System.IO.Directory.Exists(mFolderPath) Then
                System.IO.Directory.CreateDirectory(mFolderPath)
            End If
            Dim tmpPath As String = mFolderPath & mFileName

            '...do not allow attempted overwrites when another instance still may have pic open
            If File.Exists(tmpPath) Then
                Try
                    ' Deleting first keeps the stored file name. If the old file is locked, the
                    ' catch below looks for a numbered alternative instead.
                    File.Delete(tmpPath)
                Catch ex As Exception
                    Try
                        Dim i As Integer = 0
                        Dim FileNameOnly As String = System.IO.Path.GetFileNameWithoutExtension(tmpPath)
                        Dim Extension As String = System.IO.Path.GetExtension(tmpPath)
                        Dim Path As String = System.IO.Path.GetDirectoryName(tmpPath)
                        Dim newFullPath As String = tmpPath

                        ' Tries name(1), name(2) and so on beside the locked file. With logo.jpg
                        ' locked, logo(1).jpg present and logo(2).jpg free, the loop stops at i =
                        ' 2 and the image goes to logo(2).jpg. Only suffixes up to (10) are used;
                        ' if i reaches 11, the method returns an error naming the last path tried.
                        While System.IO.File.Exists(newFullPath) And i < 11
                            i += 1
                            Dim tempFileName As String = String.Format("{0}({1})", FileNameOnly, i)
                            newFullPath = System.IO.Path.Combine(Path, tempFileName + Extension)
                        End While

                        If i < 11 Then
                            tmpPath = newFullPath
                        Else
                            erMsg = "Error saving Header Logo to local temp directory. Last attempted path: " & newFullPath
                            Return False
                        End If
                    Catch ex2 As Exception
                        erMsg = "Error removing old version of the Logo. Please attempt manual deletion at: " & tmpPath
                        Return False
                    End Try
                End Try
            End If

            Dim ms As New MemoryStream(mLogo)
            ms.Write(mLogo, 0, mLogo.Length - 1)
            ms.Position = 0
            Dim img As Image = Image.FromStream(ms)
            ' The decoded image is copied into a new Bitmap so the Image and its stream can be
            ' disposed before the file is written.
            Dim bmap As New Bitmap(img)
            img.Dispose()

            '...set default format
            Dim format As System.Drawing.Imaging.ImageFormat = System.Drawing.Imaging.ImageFormat.Jpeg
            ' The save format follows the target extension: .gif and .bmp get their own formats,
            ' and every other extension is written as JPEG.
            If Path.GetExtension(tmpPath) = ".gif" Then
                format = System.Drawing.Imaging.ImageFormat.Gif
            ElseIf Path.GetExtension(tmpPath) = ".bmp" Then
                format = System.Drawing.Imaging.ImageFormat.Bmp
            End If

            ms.Flush()
            ms.Close()
            ms.Dispose()
            Dim map As New Bitmap(bmap)

            '...write to the defined path
            map.Save(tmpPath, format)
            map.Dispose()
            bmap.Dispose()
            ' FilePath reports this final path, which may be a numbered variant of the stored file
            ' name.
            mFilePath = tmpPath

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

End Class
