' Represents one architectural document file and moves it between a local path and the database. A
' row loaded through the DataRow constructor fills the fields and clears the upload flag, while a
' new instance keeps NeedUpload True. Save reads the file at LocalPath into a byte buffer and
' uploads it as the DocBlob of the ArchitecturalDocuments row keyed by ID. It then runs the base
' save procedure when OverrideID is 0, or the client-override procedure otherwise, and reads the
' new key from the last, output parameter. Download takes the reverse path: it fetches the blob
' into the same buffer and writes it to LocalPath.
Imports System.IO
Imports AlmeVo
Imports AlmeVo.xNullFunctions

Public Class ArchitecturalDocument
    ''' <summary>
    ''' ClientBased is read only from a row that carries the override columns, or set by callers;
    ''' neither stored procedure receives it.
    ''' </summary>
    Private mClientBased As Boolean = False
    Private mID As Integer = 0
    ''' <summary>
    ''' A nonzero value sends Save down the client-override path.
    ''' </summary>
    Private mOverrideID As Integer = 0
    Private mClientID As Integer = 0
    Private mProcessID As Integer = 0
    Private mStageID As Integer = 0
    Private mDescription As String = ""
    Private mDocumentType As String = ""
    Private mFileName As String = ""
    Private mUniqueFileName As String = ""
    Private mLocalPath As String = ""
    Private mDeleted As Boolean = False
    Private mExcluded As Boolean = False
    ''' <summary>
    ''' True by default, so a document built with New() is read and uploaded on its first Save; the
    ''' DataRow constructor clears it.
    ''' </summary>
    Private mNeedUpload As Boolean = True

    ''' <summary>
    ''' File contents shared by LoadByteArray, Save and Download; it stays Nothing until one of them
    ''' fills it.
    ''' </summary>
    Private mBin() As Byte
    Private mChanged As Boolean = False

    Public Sub New()
    End Sub

    Public Sub New(ByVal dr As DataRow)
        ' The OverrideID column marks a client-override row, and Excluded and ClientBased are
        ' expected to come with it; DataRow.Item throws if either is absent.
        If dr.Table.Columns.Contains("OverrideID") Then
            mOverrideID = iNull(dr.Item("OverrideID"))
            mExcluded = bNull(dr.Item("Excluded"))
            mClientBased = bNull(dr.Item("ClientBased"))
        End If

        ' Each remaining column is optional, so a partial row leaves the matching field at its
        ' default.
        If dr.Table.Columns.Contains("ID") Then _
            mID = iNull(dr.Item("ID"))
        If dr.Table.Columns.Contains("ProcessID") Then _
            mProcessID = iNull(dr.Item("ProcessID"))
        If dr.Table.Columns.Contains("StageID") Then _
            mStageID = iNull(dr.Item("StageID"))
        If dr.Table.Columns.Contains("Description") Then _
            mDescription = sNull(dr.Item("Description"))
        If dr.Table.Columns.Contains("DocumentType") Then _
            mDocumentType = sNull(dr.Item("DocumentType"))
        If dr.Table.Columns.Contains("FileName") Then _
            mFileName = sNull(dr.Item("FileName"))
        If dr.Table.Columns.Contains("UniqueFileName") Then _
            mUniqueFileName = sNull(dr.Item("UniqueFileName"))
        ' A document read from the database already has its blob stored, so nothing is uploaded
        ' unless a caller sets NeedUpload again.
        mNeedUpload = False
    End Sub

    Property ClientBased() As Boolean
        Get
            Return mClientBased
        End Get
        Set(ByVal value As Boolean)
            mClientBased = value
        End Set
    End Property

    Property DocumentID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Property Description() As String
        Get
            Return mDescription
        End Get
        Set(value As String)
            mDescription = value
        End Set
    End Property

    Property DocumentType() As String
        Get
            ' An empty type is filled from the local file's extension and kept. For example, a
            ' LocalPath of C:\plans\site.dwg gives ".dwg", with the dot included.
            If mDocumentType = "" AndAlso LocalPath <> "" Then
                Dim f As New FileInfo(mLocalPath)
                mDocumentType = f.Extension
                f = Nothing
            End If

            Return mDocumentType
        End Get
        Set(value As String)
            mDocumentType = value
        End Set
    End Property

    Property LocalPath() As String
        Get
            Return mLocalPath
        End Get
        Set(value As String)
            mLocalPath = value
        End Set
    End Property

    Property NeedUpload() As Boolean
        Get
            Return mNeedUpload
        End Get
        Set(ByVal value As Boolean)
            mNeedUpload = value
        End Set
    End Property

    Property ProcessID() As Integer
        Get
            Return mProcessID
        End Get
        Set(ByVal value As Integer)
            mProcessID = value
        End Set
    End Property

    Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal value As Integer)
            mStageID = value
        End Set
    End Property

    Property Excluded() As Boolean
        Get
            Excluded = mExcluded
        End Get
        Set(ByVal Value As Boolean)
            mExcluded = Value
        End Set
    End Property

    Property OverrideID() As Integer
        Get
            OverrideID = mOverrideID
        End Get
        Set(ByVal Value As Integer)
            mOverrideID = Value

        End Set
    End Property

    WriteOnly Property IsDeleted As Boolean
        Set(value As Boolean)
            mDeleted = value
        End Set
    End Property


    ''' <summary>
    ''' Returns False with erMsg set on the first failed step or on any exception, and erMsg is
    ''' passed into each helper so their messages come back to the caller.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            ' Zero means no client override exists, so the base document row is saved. Both
            ' branches load and upload the file the same way and differ only in the parameter set
            ' and the procedure.
            If mOverrideID = 0 Then
                'need to check if a file exist if so load the byte array
                If mNeedUpload AndAlso Not LoadByteArray(erMsg) Then _
                    Return False

                'Upload document on a top level - without job
                If mNeedUpload AndAlso Not Common_Objects.Globals.DT.UploadObject(mBin, "ArchitecturalDocuments", "ID", "DocBlob", mID, erMsg) Then _
                    Return False

                Dim oParams = LoadDBParams()

                If Not Common_Objects.Globals.DT.ExecuteSP("[SaveArchitecturalDocument]", oParams, erMsg) Then _
                    Return False

                ' @NewID is the last element of the parameter array, so this index reads it; a
                ' parameter appended after it would be read here instead.
                mID = iNull(oParams(oParams.Length - 1).Value)
            Else
                'need to check if a file exist if so load the byte array
                If mNeedUpload AndAlso Not LoadByteArray(erMsg) Then _
                    Return False

                'Upload document on a top level - without job
                If mNeedUpload AndAlso Not Common_Objects.Globals.DT.UploadObject(mBin, "ArchitecturalDocuments", "ID", "DocBlob", mID, erMsg) Then _
                    Return False

                Dim oParams = LoadOverrideDBParams()

                If Not Common_Objects.Globals.DT.ExecuteSP("[SaveClientArchitecturalDocument]", oParams, erMsg) Then _
                    Return False

                ' The override branch stores the returned key in OverrideID and leaves DocumentID
                ' unchanged.
                mOverrideID = iNull(oParams(oParams.Length - 1).Value)
                mChanged = False
            End If
        Catch Ex As Exception
            erMsg = Ex.Message
            Return False
        End Try

        Return True
    End Function
    Function LoadOverrideDBParams() As OleDb.OleDbParameter()
        Return CType((New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mOverrideID, "@OverrideID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@DocID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID"),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, DocumentType, "@DocumentType", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFileName, "@FileName", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mUniqueFileName, "@UniqueFileName", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mDeleted, "@IsDeleted"),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mExcluded, "@Excluded"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
        }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function
    ''' <summary>
    ''' Returns True when LocalPath names no existing file and leaves mBin as it was. FileName is
    ''' updated only when a file is found, taking the name part of the path.
    ''' </summary>
    Private Function LoadByteArray(ByRef erMsg As String) As Boolean
        Try
            If File.Exists(mLocalPath) Then
                Try
                    Dim fInfo = New FileInfo(mLocalPath)
                    mFileName = fInfo.Name

                    Dim fStream = New FileStream(mLocalPath, FileMode.Open, FileAccess.Read)
                    ' Sizes the buffer to the file length; for example, a 2048-byte file gives
                    ' indices 0 to 2047.
                    ReDim mBin(fStream.Length - 1)
                    fStream.Read(mBin, 0, fStream.Length)
                    fStream.Flush()
                    fStream.Close()
                    fStream = Nothing
                Catch ex As Exception
                    ' The prefix lets the caller tell a file read problem from a database one.
                    erMsg = "Unable to upload document." & vbNewLine & ex.Message
                    Return False
                End Try
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Return CType((New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID"),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mDescription, "@Description", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, DocumentType, "@DocumentType", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFileName, "@FileName", ParameterDirection.Input, 50),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mUniqueFileName, "@UniqueFileName", ParameterDirection.Input, 255),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mDeleted, "@IsDeleted"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
        }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

    Public Function Upload(ByRef erMsg As String) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Fetches the blob for DocumentID into mBin and writes it to LocalPath. An empty or missing
    ''' blob writes no file and still returns True.
    ''' </summary>
    Public Function Download(ByRef erMsg As String) As Boolean
        Try
            If Not Common_Objects.Globals.DT.DownloadObject(mBin, "ArchitecturalDocuments", "ID", "DocBlob", mID, erMsg) Then _
                Return False

            If mBin IsNot Nothing AndAlso mBin.Length > 0 Then
                ' CreateNew throws when a file already exists at LocalPath, and that exception is
                ' returned as erMsg with False.
                Dim f As New FileStream(mLocalPath, FileMode.CreateNew)
                f.Write(mBin, 0, mBin.Length)
                f.Close()
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Lets a document appear by its description wherever it is turned into text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mDescription
    End Function

End Class
