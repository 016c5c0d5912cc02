' Holds one stored document attached to an item, with its metadata, its file bytes and the
' database calls that persist it. A DataRow constructor fills the fields through LoadDoc and marks
' the object unchanged, while the parameterless constructor marks it new. Save builds its
' parameter list in LoadDBParams, runs the SaveDocument procedure, reads the new key from the
' trailing output parameter, then for new records reads the bytes from disk and uploads them
' before UpdateTemplate runs. mState records the change status, and mUserRefID supplies the user
' for naming, saving and deleting.
Imports AlmeVo
Imports SharedObjects
Imports System.Data.OleDb

<Serializable()> Public Class DocumentXXX

#Region " Singleton Vars & Properties "

    Private mID As Integer
    Private mItemID As Integer
    Private mItemType As AlmeVo.Enums.ObjectTypes
    Private mDocTitle As String = ""
    Private mUniqueName As String = ""
    Private mExtension As String = ""
    Private mDocPath As String = ""
    Private mAddedBy As String = ""
    Private mCreatedBy As Integer
    Private mUploadDate As Date
    ''' <summary>
    ''' Filled from the row and from LoadDBParams, but the public DocType property ignores it and
    ''' recomputes the type from mExtension on every read.
    ''' </summary>
    Private mDocType As DocumentTypes
    ''' <summary>
    ''' Raw file contents; Nothing means not yet read, while an empty array means a zero-byte file
    ''' was read.
    ''' </summary>
    Private mBin As Byte()
    Private mDisplayOrder As Integer
    ''' <summary>
    ''' Each constructor overwrites this initial value: New for the parameterless one, NoChange
    ''' after LoadDoc.
    ''' </summary>
    Private mState As AlmeVo.Enums.ObjectStates = Enums.ObjectStates.NoChange
    Private mDisplayOnWeb As Boolean = False
    Private mWebCategoryID As Integer = 0
    ''' <summary>
    ''' Human-readable size text, computed in decimal units by Save and UploadFile, or loaded from
    ''' the row.
    ''' </summary>
    Private mDocSize As String = "0 B"
    Private mIsDeletable As Boolean = True
    Private mUploadDateString As String
    Private mTemplateID As Integer = 0
    Private mUserRefID As Integer = 0

    ''' <summary>
    ''' Builds a fresh object, so the copy has ID 0, ItemID 0, an empty UniqueName and state New;
    ''' only the listed descriptive fields carry over.
    ''' </summary>
    Public Function Copy() As DocumentXXX

        Dim ndoc As New DocumentXXX
        With ndoc
            .ItemType = mItemType
            .DocTitle = mDocTitle
            .Extension = mExtension
            .DocPath = mDocPath
            .AddedBy = mAddedBy
            .CreatedBy = mCreatedBy
            .UploadDate = mUploadDate
            ' Arrays are reference types, so the copy and the source point at the same byte array
            ' rather than separate buffers.
            .Bin = mBin
            .DisplayOrder = mDisplayOrder
        End With
        Return ndoc

    End Function


    ''' <summary>
    ''' Normally set as a side effect of the UploadDate setter; writing it directly does not change
    ''' UploadDate.
    ''' </summary>
    Public Property UploadDateString() As String
        Get
            Return mUploadDateString
        End Get
        Set(ByVal Value As String)
            mUploadDateString = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    Public Property ItemID() As Integer
        Get
            Return mItemID
        End Get
        Set(ByVal Value As Integer)
            mItemID = Value
        End Set
    End Property

    Public Property ItemType() As AlmeVo.Enums.ObjectTypes
        Get
            Return mItemType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectTypes)
            mItemType = Value
        End Set
    End Property

    Public Property DocTitle() As String
        Get
            Return mDocTitle
        End Get
        Set(ByVal Value As String)
            mDocTitle = Value
        End Set
    End Property

    Public Property UniqueName() As String
        Get
            Return mUniqueName
        End Get
        Set(ByVal Value As String)
            mUniqueName = Value
        End Set
    End Property

    Public Property Extension() As String
        Get
            Return mExtension
        End Get
        Set(ByVal Value As String)
            mExtension = Value
        End Set
    End Property

    Public Property UploadDate() As Date
        Get
            Return mUploadDate
        End Get
        Set(ByVal Value As Date)
            mUploadDate = Value
            ' Any date at or before the value dNull gives for an empty string displays as "[not
            ' uploaded]"; other dates use the current culture's short date format.
            If mUploadDate <= AlmeVo.xNullFunctions.dNull(vbNullString) Then
                mUploadDateString = "[not uploaded]"
            Else
                mUploadDateString = mUploadDate.ToShortDateString
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always derived from Extension through GetDocType, so changing Extension changes this value
    ''' at once.
    ''' </summary>
    Public ReadOnly Property DocType() As DocumentTypes
        Get
            Return GetDocType()
        End Get
    End Property

    Public Property DocPath() As String
        Get
            Return mDocPath
        End Get
        Set(ByVal Value As String)
            mDocPath = Value
        End Set
    End Property

    Public Property AddedBy() As String
        Get
            ' When no name is stored but a creator id is positive, "[unknown]" is saved into the
            ' field and returned; with CreatedBy 0 an empty name stays empty.
            If mAddedBy = "" And mCreatedBy > 0 Then
                If mAddedBy = "" Then
                    mAddedBy = "[unknown]"
                End If
            End If
            Return mAddedBy
        End Get
        Set(ByVal Value As String)
            mAddedBy = Value
        End Set
    End Property

    Public Property CreatedBy() As Integer
        Get
            Return mCreatedBy
        End Get
        Set(ByVal Value As Integer)
            mCreatedBy = Value
        End Set
    End Property

    Public Property Bin() As Byte()
        Get
            Return mBin
        End Get
        Set(ByVal Value As Byte())
            mBin = Value
        End Set
    End Property

    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mDisplayOrder = Value
        End Set
    End Property

    Public Enum DocumentTypes
        Word
        Excel
        PDF
        Picture
        Email
        Text
        Other
        Key
    End Enum

    Public Property State() As AlmeVo.Enums.ObjectStates
        Get
            Return mState
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectStates)
            mState = Value
        End Set
    End Property

    Public Property DisplayOnWeb() As Boolean
        Get
            Return mDisplayOnWeb
        End Get
        Set(ByVal Value As Boolean)
            mDisplayOnWeb = Value
        End Set
    End Property

    Public Property WebCategoryID() As Integer
        Get
            Return mWebCategoryID
        End Get
        Set(ByVal Value As Integer)
            mWebCategoryID = Value
        End Set
    End Property

    Public Property DocSize() As String
        Get
            Return mDocSize
        End Get
        Set(ByVal Value As String)
            mDocSize = Value
        End Set
    End Property

    Public Property IsDeletable() As Boolean
        Get
            Return mIsDeletable
        End Get
        Set(ByVal Value As Boolean)
            mIsDeletable = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the title so any list or string conversion that calls ToString shows the document
    ''' title.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mDocTitle
    End Function

    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal Value As Integer)
            mTemplateID = Value
        End Set
    End Property

#End Region

#Region " Lifetime "

    ''' <summary>
    ''' gUsr may be Nothing, in which case mUserRefID stays 0 and later unique names read
    ''' "Doc_0_...".
    ''' </summary>
    Sub New()

        If Not gUsr Is Nothing Then
            mUserRefID = gUsr.RefID
        End If
        mState = Enums.ObjectStates.New

    End Sub

    ''' <summary>
    ''' Reads the user from gUsr like the parameterless constructor, but ends in NoChange state
    ''' because LoadDoc sets it.
    ''' </summary>
    Sub New(ByVal dr As DataRow)

        If Not gUsr Is Nothing Then
            mUserRefID = gUsr.RefID
        End If
        LoadDoc(dr)

    End Sub

    ''' <summary>
    ''' Takes the user reference from the argument instead of gUsr and assigns DT from the
    ''' connection values before the row is loaded.
    ''' </summary>
    Sub New(ByVal dr As DataRow, ByVal sconnstring As String, ByVal wsurl As String, ByVal cntyp As Enums.ConnectionTypes, ByVal userrefid As Integer)

        mUserRefID = userrefid
        DT = New CaliberData.Data(sconnstring, wsurl, cntyp)
        LoadDoc(dr)

    End Sub

    ''' <summary>
    ''' Columns read without a Contains check must exist in the row's table or indexing throws;
    ''' guarded columns keep their field defaults when absent, for example DocSize "0 B" and
    ''' IsDeletable True.
    ''' </summary>
    Private Sub LoadDoc(ByVal dr As DataRow)

        mID = AlmeVo.xNullFunctions.iNull(dr("DocumentID"))
        mItemID = AlmeVo.xNullFunctions.iNull(dr("ItemID"))
        mItemType = AlmeVo.xNullFunctions.iNull(dr("ItemType"))
        mDocTitle = AlmeVo.xNullFunctions.sNull(dr("DocTitle"))
        If dr.Table.Columns.Contains("UniqueName") Then
            mUniqueName = AlmeVo.xNullFunctions.sNull(dr("UniqueName"))
        End If
        If dr.Table.Columns.Contains("DocPath") Then
            mDocPath = AlmeVo.xNullFunctions.sNull(dr("DocPath"))
        End If
        mAddedBy = AlmeVo.xNullFunctions.sNull(dr("AddedBy"))
        If dr.Table.Columns.Contains("CreatedBy") Then
            mCreatedBy = AlmeVo.xNullFunctions.iNull(dr("CreatedBy"))
        End If
        mExtension = AlmeVo.xNullFunctions.sNull(dr("Extension"))
        ' Goes through the property instead of the field so that UploadDateString is set in the
        ' same step.
        UploadDate = AlmeVo.xNullFunctions.dNull(dr("UploadDate"))
        mDocType = AlmeVo.xNullFunctions.iNull(dr("DocType"))
        If dr.Table.Columns.Contains("DisplayOrder") Then
            mDisplayOrder = AlmeVo.xNullFunctions.iNull(dr("DisplayOrder"))
        End If
        If dr.Table.Columns.Contains("DisplayOnWeb") Then
            mDisplayOnWeb = AlmeVo.xNullFunctions.bNull(dr("DisplayOnWeb"))
        End If
        If dr.Table.Columns.Contains("WebCategoryID") Then
            mWebCategoryID = AlmeVo.xNullFunctions.iNull(dr("WebCategoryID"))
        End If
        If dr.Table.Columns.Contains("DocSize") Then
            mDocSize = AlmeVo.xNullFunctions.sNull(dr("DocSize"))
        End If
        If dr.Table.Columns.Contains("IsDeletable") Then
            mIsDeletable = AlmeVo.xNullFunctions.bNull(dr("IsDeletable"))
        End If
        ' Set last so that a loaded record counts as unchanged even though the property setters
        ' above ran.
        mState = Enums.ObjectStates.NoChange

    End Sub

    Private Function LoadDBParams() As OleDbParameter()

        ' A record without a unique name gets one derived from DocPath's extension; if DocPath has
        ' no dot, CreateUniqueName returns "" and the name stays empty.
        If mUniqueName = "" Then
            mUniqueName = Me.CreateUniqueName(mDocPath)
        End If

        mDocType = Me.GetDocType

        Dim oParams As ArrayList = New ArrayList
        With oParams
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mID, "@DocumentID", ParameterDirection.Input))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mItemID, "@ItemID", ParameterDirection.Input))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mItemType, "@ItemType", ParameterDirection.Input))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mDocTitle, "@DocTitle", ParameterDirection.Input, 200))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mUniqueName, "@UniqueName", ParameterDirection.Input, 200))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, mDocPath, "@DocPath", ParameterDirection.Input, 0))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mAddedBy, "@AddedBy", ParameterDirection.Input, 100))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mExtension, "@Extension", ParameterDirection.Input, 10))
            ' The upload date sent is always today's date, not mUploadDate, so every save stamps
            ' the current day.
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, AlmeVo.xNullFunctions.dNull(Today), "@UploadDate", ParameterDirection.Input))
            ' Uses the computed DocType property, which matches the mDocType value set just above.
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, DocType, "@DocType", ParameterDirection.Input))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mDisplayOnWeb, "@DisplayOnWeb", ParameterDirection.Input))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input))
            .Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        End With

        Return oParams.ToArray(GetType(OleDbParameter))

    End Function

    ''' <summary>
    ''' Only the document key and template id are needed by UpdateDocumentTemplateID.
    ''' </summary>
    Private Function LoadTemplateParams() As OleDbParameter()

        Dim oparams As New ArrayList
        With oparams
            .Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@DocumentID", ParameterDirection.Input))
            .Add(BuildParam.BuildParam(OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input))
        End With
        Return oparams.ToArray(GetType(OleDbParameter))

    End Function

#End Region

#Region " Methods "

    Public Function GetDocType() As DocumentTypes

        ' Lowercases and strips every dot, so ".DOCX" becomes "docx" and maps to Word, while "png"
        ' or an empty extension falls to Other.
        Select Case mExtension.ToLower.Replace(".", "")
            Case "xls", "xlsx"
                Return DocumentTypes.Excel
            Case "doc", "docx"
                Return DocumentTypes.Word
            Case "pdf"
                Return DocumentTypes.PDF
            Case "gif", "jpg", "tif", "tiff", "bmp"
                Return DocumentTypes.Picture
            Case "msg", "eml"
                Return DocumentTypes.Email
            Case "txt"
                Return DocumentTypes.Text
            Case "key"
                Return DocumentTypes.Key
            Case Else
                Return DocumentTypes.Other
        End Select

    End Function

    ''' <summary>
    ''' Tries "name.ext", then "name(1).ext" up to "name(10).ext"; a candidate is usable if it does
    ''' not exist or can be deleted, and the chosen base name is written back into sFileName.
    ''' </summary>
    Private Function GetTempNameRecursive(ByRef sFilePath As String, ByRef sFileName As String, ByVal sFileExt As String, ByVal iCount As Integer, ByRef bDeleteTemp As Boolean, ByRef erMsg As String) As Boolean

        Try
            ' At a count of 11 the search gives up with an empty name and False, without setting
            ' erMsg.
            If iCount < 11 Then
                Dim bNameOk As Boolean = True
                Dim sNewFullName As String = ""
                ' Any numbered candidate sets bDeleteTemp so the caller knows a suffixed temporary
                ' name was chosen.
                If iCount > 0 Then
                    sNewFullName = sFileName & "(" & iCount.ToString & ")" & sFileExt
                    bDeleteTemp = True
                Else
                    sNewFullName = sFileName & sFileExt
                End If
                If System.IO.File.Exists(sFilePath & sNewFullName) Then
                    Try
                        System.IO.File.Delete(sFilePath & sNewFullName)
                    Catch ex As Exception
                        ' A file that cannot be deleted is treated as taken, so the next number is
                        ' tried recursively; for example a locked "report.pdf" leads to
                        ' "report(1).pdf".
                        iCount += 1
                        If Not Me.GetTempNameRecursive(sFilePath, sFileName, sFileExt, iCount, bDeleteTemp, erMsg) Then
                            Return False
                        End If
                        ' The deeper call has already written its chosen name into sFileName, so
                        ' this level must not overwrite it.
                        bNameOk = False
                    End Try
                End If
                If bNameOk Then
                    sFileName = System.IO.Path.GetFileNameWithoutExtension(sNewFullName)
                End If
            Else
                sFileName = ""
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Reads the whole file into mBin with up to three fallbacks and returns True when erMsg stays
    ''' empty.
    ''' </summary>
    Public Function LoadBin(ByVal file As String, ByRef erMsg As String) As Boolean

        Dim sLoadBlocker As String = ""
        Dim fStream As System.IO.FileStream = Nothing
        Dim useCopy As Boolean = False
        erMsg = ""

        ' A missing file is not an error here: the result is True and mBin is left as it was,
        ' which Save detects by checking mBin again.
        If System.IO.File.Exists(file) Then
            Try
                fStream = New System.IO.FileStream(file, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                ' The upper bound is length minus one, so a zero-byte file gives an empty array
                ' rather than an error.
                ReDim mBin(CInt(fStream.Length - 1))
                fStream.Read(mBin, 0, CInt(fStream.Length))
            Catch ex As Exception   'If it fails on reading the file then try using the ReadAllBytes method
                Try
                    mBin = System.IO.File.ReadAllBytes(file)
                Catch x As Exception   'If that fails then try copying the file to the client and reading it from there
                    Try
                        If Not System.IO.Directory.Exists(gUserSettingsPath & "temp") Then
                            System.IO.Directory.CreateDirectory(gUserSettingsPath & "temp")
                        End If
                        ' The copy gets a GUID name with dashes removed plus the source extension,
                        ' so repeated calls do not collide in the temp folder.
                        sLoadBlocker = gUserSettingsPath & "temp\" & Guid.NewGuid.ToString.Replace("-", "") & System.IO.Path.GetExtension(file)
                        System.IO.File.Copy(file, sLoadBlocker)
                        mBin = System.IO.File.ReadAllBytes(sLoadBlocker)
                        ' Set only after the copy was read, so a failed copy leaves useCopy False.
                        useCopy = True
                    Catch z As Exception
                        ' Only the failure of this third attempt is reported; errors from the
                        ' first two attempts are discarded.
                        erMsg = z.ToString
                    End Try
                End Try
            Finally
                If Not fStream Is Nothing Then
                    fStream.Close()
                    fStream.Dispose()
                End If
            End Try
            ' The temporary copy is removed after reading; failures to delete it are ignored and
            ' do not affect the result.
            If useCopy And Not sLoadBlocker = "" Then
                Try
                    If System.IO.File.Exists(sLoadBlocker) Then
                        System.IO.File.Delete(sLoadBlocker)
                    End If
                Catch x As Exception
                End Try
            End If
        End If

        Return (erMsg = "")

    End Function

    ''' <summary>
    ''' Builds "Doc_" + user ref + "_" + the current time text + the extension, for example
    ''' "Doc_42_&lt;time&gt;.pdf" for "C:\x\a.pdf" with user 42.
    ''' </summary>
    Public Function CreateUniqueName(ByVal file As String) As String

        Dim sUnique As String = ""
        file = AlmeVo.xNullFunctions.sNull(file)
        Try
            ' The extension is taken from the last dot onward; a name with no dot makes Substring
            ' throw, and the catch returns "".
            Dim sExt As String = file.Substring(file.LastIndexOf("."))
            ' Only "/", ":" and spaces are stripped from the time text, whose exact format follows
            ' the current culture.
            sUnique = "Doc_" & CStr(mUserRefID) & "_" & Now.ToString.Replace("/", "").Replace(":", "").Replace(" ", "") & sExt
        Catch ex As Exception
        End Try
        Return sUnique

    End Function

    ''' <summary>
    ''' Returns False on a failed procedure call, a file that cannot be read, a failed blob upload
    ''' or a failed template update.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean

        Dim oParams As OleDbParameter() = Me.LoadDBParams()
        ' A failed procedure call also shows a message box, so this method expects an interactive
        ' session.
        If Not DT.ExecuteSP("SaveDocument", oParams, erMsg) Then
            MsgBox(erMsg, vbExclamation + vbOKOnly, "Save Error")
            Return False
        Else
            ' Only records without a key before this call have their bytes uploaded; an existing
            ' record just gets its metadata saved and its template checked.
            If mID <= 0 Then
                ' The output value comes from the last parameter, which LoadDBParams adds as
                ' @NewID.
                mID = AlmeVo.xNullFunctions.iNull(oParams(oParams.Length - 1).Value)
                ' The file at DocPath is read only when no bytes are in memory, so bytes set
                ' earlier, for example by Duplicate, are uploaded as they are.
                If mBin Is Nothing Then Call LoadBin(mDocPath, erMsg)
                If mBin Is Nothing Then
                    erMsg = "Trouble loading file: " & mDocPath
                    Return False
                Else
                    If mBin.Length > 0 Then
                        ' Decimal thresholds: 2,500,000 bytes gives "2.5 MB", 1,500 gives "1.5 KB"
                        ' and 999 gives "999 B"; this size is not among the parameters already
                        ' sent to SaveDocument.
                        mDocSize = IIf(mBin.Length >= 1000000, Format(mBin.Length / 1000000, "0.0") & " MB", IIf(mBin.Length >= 1000, Format(mBin.Length / 1000, "0.0") & " KB", mBin.Length & " B"))
                        If DT.UploadObject(mBin, "Documents", "DocumentID", "DocBlob", mID, erMsg) Then
                            ' Writes the field directly, so UploadDateString is not refreshed.
                            mUploadDate = Today
                        Else
                            Return False
                        End If
                    Else
                        ' An empty byte array falls back to UploadFile; its result is not checked
                        ' and execution continues to the template update.
                        Call UploadFile(mDocPath, erMsg)
                    End If
                End If
            End If

            ' Runs for both new and existing records; it does nothing unless both TemplateID and
            ' ID are positive.
            If Not UpdateTemplate(erMsg) Then
                Return False
            End If

            mState = Enums.ObjectStates.NoChange
            Return True
        End If

    End Function

    ''' <summary>
    ''' Persists metadata only: no bytes are read or uploaded and no template update runs, though a
    ''' new key is still captured.
    ''' </summary>
    Public Function SaveNoUpload(ByRef erMsg As String) As Boolean

        Dim oParams As OleDbParameter() = Me.LoadDBParams()
        If Not DT.ExecuteSP("SaveDocument", oParams, erMsg) Then
            MsgBox(erMsg, vbExclamation + vbOKOnly, "Save Error")
            Return False
        Else
            If mID <= 0 Then
                mID = AlmeVo.xNullFunctions.iNull(oParams(oParams.Length - 1).Value)
            End If

            mState = Enums.ObjectStates.NoChange
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns True as a no-op when there is no template or no key yet; errors are returned through
    ''' erMsg instead of thrown.
    ''' </summary>
    Private Function UpdateTemplate(ByRef erMsg As String) As Boolean

        Try
            If mTemplateID > 0 And mID > 0 Then
                Dim spms As OleDbParameter() = LoadTemplateParams()
                If Not DT.ExecuteSP("[UpdateDocumentTemplateID]", spms, erMsg) Then
                    Return False
                End If
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Reads the file only when no bytes are held or bForce is set, then uploads mBin as the
    ''' document blob for the current ID.
    ''' </summary>
    Public Function UploadFile(ByVal file As String, ByRef eMsg As String, Optional ByVal bForce As Boolean = False) As Boolean

        If file = "" Then
            Return False
        End If

        ' For example, "C:\a\b.pdf" becomes "C:\a\b_tmp.pdf".
        Dim fChangeName As String = System.IO.Path.ChangeExtension(file, Nothing) & "_tmp" & System.IO.Path.GetExtension(file)
        Try
            Dim fStream As System.IO.FileStream = Nothing
            ' A missing file is skipped, so the upload then depends on whatever mBin already
            ' holds.
            If (mBin Is Nothing Or bForce) AndAlso System.IO.File.Exists(file) Then
                Try
                    fStream = New System.IO.FileStream(file, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Catch ex As Exception
                    ' If the original cannot be opened, it is copied beside itself under the
                    ' "_tmp" name, overwriting any existing file, and read from the copy.
                    System.IO.File.Copy(file, fChangeName, True)
                    fStream = New System.IO.FileStream(fChangeName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                End Try
                Try
                    ReDim mBin(CInt(fStream.Length - 1))
                    fStream.Read(mBin, 0, CInt(fStream.Length))
                Finally
                    fStream.Close()
                    fStream.Dispose()
                End Try
            End If
            ' The size text uses the same decimal thresholds as Save.
            If Not mBin Is Nothing Then
                mDocSize = IIf(mBin.Length >= 1000000, Format(mBin.Length / 1000000, "0.0") & " MB", IIf(mBin.Length >= 1000, Format(mBin.Length / 1000, "0.0") & " KB", mBin.Length & " B"))
                ' mID is used as the row key, so a record saved without a key gets its bytes under
                ' ID 0.
                If Not DT.UploadObject(mBin, "Documents", "DocumentID", "DocBLOB", mID, eMsg) Then
                    Return False
                End If
                Return True
            Else
                ' With no bytes at all the size resets and the result is False, with eMsg
                ' unchanged.
                mDocSize = "0 B"
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
        Finally
            ' Any file at the "_tmp" path is removed, whether or not this call created it, and
            ' deletion errors are ignored.
            If System.IO.File.Exists(fChangeName) Then
                Try
                    System.IO.File.Delete(fChangeName)
                Catch
                End Try
            End If
        End Try
        ' Reached only after an exception, since every path inside the Try returns; either way the
        ' result is False.
        If eMsg <> "" Then
            Return False
        End If

    End Function

    ''' <summary>
    ''' The state is reset to NoChange before the statement runs, whatever the outcome.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean

        mState = Enums.ObjectStates.NoChange
        Dim sSql As String = ""

        ' Statement items are soft-deleted by flagging the Statements row keyed by this object's
        ' ID; all other items run the DeleteDocument procedure with the ID and the user.
        If mItemType = AlmeVo.Enums.ObjectTypes.Statement Then
            sSql = "UPDATE Statements SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(mUserRefID, 1) & " WHERE StatementID = " & AlmeVo.xNullFunctions.iNull(mID, 1)
        Else
            sSql = "EXEC DeleteDocument " & AlmeVo.xNullFunctions.iNull(mID, 1) & ", " & AlmeVo.xNullFunctions.iNull(mUserRefID, 1)
        End If

        Return DT.ExecuteSQL(sSql, eMsg, Nothing)

    End Function

    ''' <summary>
    ''' Creates and saves a copy attached to iRefID; newDoc is assigned even when the save fails, so
    ''' callers should check the result.
    ''' </summary>
    Public Function Duplicate(ByVal iRefID As Integer, ByRef newDoc As DocumentXXX, ByRef eMsg As String) As Boolean

        'Procedure to duplicate this document record under a new RefID

        newDoc = New DocumentXXX
        With newDoc
            .AddedBy = mAddedBy
            .Bin = mBin
            .CreatedBy = mCreatedBy
            .DisplayOnWeb = mDisplayOnWeb
            .DisplayOrder = mDisplayOrder
            .DocPath = mDocPath
            .DocSize = mDocSize
            .DocTitle = mDocTitle
            .Extension = mExtension
            ' A zero key makes Save treat the copy as new, so it inserts a row and uploads the
            ' shared byte array.
            .ID = 0
            .ItemID = iRefID
            .ItemType = mItemType
            .State = Enums.ObjectStates.New
            ' Prefixing a dot makes CreateUniqueName find the extension both when it is stored as
            ' "pdf" and as ".pdf", since it takes the text after the last dot.
            .UniqueName = CreateUniqueName("." & mExtension)
            .UploadDate = mUploadDate
            ' TemplateID is not copied, so UpdateTemplate does nothing for the copy, and its user
            ' reference comes from gUsr in the constructor rather than from this object.
            Return .Save(eMsg)
        End With

    End Function

#End Region

End Class
