' Represents one letter template: its database row, its RTF document body and the bracketed field
' codes found in that body. The document is kept in step in three places: the DocBLOB column of
' the Templates table, a local copy in the Templates folder under the user settings path, and a
' Templates.ini index in that folder that records the version of each local file. LoadRTFDocument
' decides whether the local copy is current and downloads it if not, then parses field codes.
' Parsing tags each recognised code with a hidden \v fc:N\v0 marker and writes changed text back
' to disk and the database. Save writes the template row first and then field code changes, the
' document, assignments and the mailing matrix setting; the later steps send mTemplateID, which
' the first step sets for a new template. Field code lookups use two cached DataSets that
' SaveRTFToDatabase clears.
Option Explicit On
Option Strict Off

Imports AlmeVo
Imports SharedObjects
Imports StaticObjects.Classes

<Serializable()> Partial Public Class Template

#Region "Events"

    ''' <summary>
    ''' Raised by LoadRTFDocument with a short progress message at three points: before it
    ''' retrieves, before it downloads and before it parses field codes.
    ''' </summary>
    Public Event LoadStatusChanged(ByVal msg As String)


#End Region

#Region "Private Vars"

    Private mTemplateID As Integer
    Private mName As String
    Private mRecipientType As AlmeVo.Enums.TemplateRecipientTypes
    Private mUsage As Integer
    ''' <summary>
    ''' Empty means no name yet. The FileName getter then creates one, and that getter also
    ''' overwrites mVersion.
    ''' </summary>
    Private msFileName As String = ""
    ''' <summary>
    ''' The version written next to this file's name in Templates.ini. LoadRTFDocument compares it
    ''' with the ini entry to decide whether the local file is current.
    ''' </summary>
    Private mVersion As Date
    ''' <summary>
    ''' Raw document bytes. The load and save paths convert them to and from mRTF with
    ''' Encoding.Default.
    ''' </summary>
    Private mBin As Byte()
    Private mNeedToDownload As Boolean
    Private mNeedToUpload As Boolean = True
    Private mNumLetters As Integer
    ''' <summary>
    ''' Starts at the value dNull returns for Nothing, which is the same value LoadStats resets it
    ''' to before it reads the stats.
    ''' </summary>
    Private mLastUsed As Date = xNullFunctions.dNull(Nothing)
    Private mDateCreated As Date
    Private mCreatedBy As String
    Private mLastModified As Date
    Private mModifiedBy As String
    ''' <summary>
    ''' ArrayList of TemplateAssignment objects. ReloadAssignments fills it, and Save writes it only
    ''' when AssignType is Selected.
    ''' </summary>
    Private mAssignments As New ArrayList
    Private mAssignmentsChanged As Boolean
    ''' <summary>
    ''' Copy marks new copies as New. No code in this class branches on the state.
    ''' </summary>
    Private mObjState As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.NoChange
    Private mUseAsStage As Boolean
    Private mDefaultFollowUpDays As Integer
    Private mDefaultAssessFine As Boolean
    Private mDefaultFineAmount As Decimal
    Private mAssignType As AssignmentTypes
    Private mFileExists As Boolean
    Private mInMailingMatrix As Boolean
    Private mMailingMatrixID As Integer
    Private mMailingMatrixUserType As AlmeVo.Enums.UserTypes
    Private mIsRTF As Boolean = False
    Private mRTF As String = ""
    ''' <summary>
    ''' Field codes found by the last parse. Each parse clears the list first, and Save acts on each
    ''' item according to its State.
    ''' </summary>
    Private mFieldCodes As New List(Of TemplateFieldCode)
    ''' <summary>
    ''' While this is True, LoadRTFDocument returns at once without reading anything. Save uploads
    ''' the document only when this is True.
    ''' </summary>
    Private mDocLoaded As Boolean = False
    Private mPrintSQL As String = ""
    Private mPrintData As DataSet
    Private mPrintRecipients As New List(Of PrintRecipient)
    Private mTempDocPath As String = ""
    ''' <summary>
    ''' When True, LoadRTFDocument reads the local file even if the Templates.ini version does not
    ''' match.
    ''' </summary>
    Private mIsBlank As Boolean = False

    ''' <summary>
    ''' Distinct custom field code texts (those starting with [CF_) met while parsing. The list is
    ''' created on first read of CFStrings and is not cleared by a new parse, so a code seen in an
    ''' earlier parse is not added again.
    ''' </summary>
    Private mCFStrings As List(Of String) 'Added 2.6.27.0
    ''' <summary>
    ''' Set to True by parsing when a custom code is added. Parsing does not set it back to False.
    ''' </summary>
    Private mbHasCustomFieldCodes As Boolean = False 'Added 2.7.37.0

#End Region

#Region "Properties"

    Public Property PrintSQL() As String
        Get
            Return mPrintSQL
        End Get
        Set(ByVal Value As String)
            mPrintSQL = Value
        End Set
    End Property
    Public Property PrintData() As DataSet
        Get
            Return mPrintData
        End Get
        Set(ByVal Value As DataSet)
            mPrintData = Value
        End Set
    End Property
    Public Property PrintRecipients() As List(Of PrintRecipient)
        Get
            Return mPrintRecipients
        End Get
        Set(ByVal Value As List(Of PrintRecipient))
            mPrintRecipients = Value
        End Set
    End Property

    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal Value As Integer)
            mTemplateID = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property RecipientType() As AlmeVo.Enums.TemplateRecipientTypes
        Get
            Return mRecipientType
        End Get
        Set(ByVal Value As AlmeVo.Enums.TemplateRecipientTypes)
            mRecipientType = Value
        End Set
    End Property

    ''' <summary>
    ''' Bit mask of usage flags that GetUsage decodes. For example, 5 = 4 + 1 sets the Delinquency
    ''' and Violation flags.
    ''' </summary>
    Public Property Usage() As Integer
        Get
            Return mUsage
        End Get
        Set(ByVal Value As Integer)
            mUsage = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so under Option Strict Off it returns the Boolean from GetUsage
    ''' boxed as Object.
    ''' </summary>
    Public ReadOnly Property UsesViolation()
        Get
            Return GetUsage(AlmeVo.Enums.TemplateUsageTypes.Violation)
        End Get
    End Property

    ''' <summary>
    ''' Reads the WorkOrder flag, which is bit value 2 in GetUsage.
    ''' </summary>
    Public ReadOnly Property UsesMaintenance()
        Get
            Return GetUsage(AlmeVo.Enums.TemplateUsageTypes.WorkOrder)
        End Get
    End Property

    Public ReadOnly Property UsesDelinquency()
        Get
            Return GetUsage(AlmeVo.Enums.TemplateUsageTypes.Delinquency)
        End Get
    End Property

    Public ReadOnly Property UsesMiscellaneous()
        Get
            Return GetUsage(AlmeVo.Enums.TemplateUsageTypes.Miscellaneous)
        End Get
    End Property

    Public ReadOnly Property UsesArchitectural()
        Get
            Return GetUsage(AlmeVo.Enums.TemplateUsageTypes.Architectural)
        End Get
    End Property

    Public ReadOnly Property UsesMaintenanceCompany()
        Get
            Return GetUsage(AlmeVo.Enums.TemplateUsageTypes.MaintenanceCompany)
        End Get
    End Property

    Public ReadOnly Property UsesEscrowDocuments()
        Get
            Return GetUsage(AlmeVo.Enums.TemplateUsageTypes.EscrowDocuments)
        End Get
    End Property

    Public Property FileName() As String
        Get
            ' Reading an empty name creates one stamped with the current time and sets mVersion to
            ' that same time, so a plain read can change the version. LoadDBParams reads FileName
            ' before mVersion, so a name created there is saved together with its matching
            ' version.
            If msFileName = "" Then
                mVersion = Now
                msFileName = CreateFilename("tmp.rtf", mVersion)
            End If
            Return msFileName
        End Get
        Set(ByVal Value As String)
            msFileName = Value
        End Set
    End Property

    Public Property Version() As Date
        Get
            Return mVersion
        End Get
        Set(ByVal Value As Date)
            mVersion = Value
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

    Public Property NeedToUpload() As Boolean
        Get
            Return mNeedToUpload
        End Get
        Set(ByVal Value As Boolean)
            mNeedToUpload = Value
        End Set
    End Property

    Public Property NeedToDownload() As Boolean
        Get
            Return mNeedToDownload
        End Get
        Set(ByVal Value As Boolean)
            mNeedToDownload = Value
        End Set
    End Property

    Public Property NumLetters() As Integer
        Get
            Return mNumLetters
        End Get
        Set(ByVal Value As Integer)
            mNumLetters = Value
        End Set
    End Property

    Public Property LastUsed() As Date
        Get
            Return mLastUsed
        End Get
        Set(ByVal Value As Date)
            mLastUsed = Value
        End Set
    End Property

    Public Property DateCreated() As Date
        Get
            Return mDateCreated
        End Get
        Set(ByVal Value As Date)
            mDateCreated = Value
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            Return mCreatedBy
        End Get
        Set(ByVal Value As String)
            mCreatedBy = Value
        End Set
    End Property

    Public Property LastModified() As Date
        Get
            Return mLastModified
        End Get
        Set(ByVal Value As Date)
            mLastModified = Value
        End Set
    End Property

    Public Property ModifiedBy() As String
        Get
            Return mModifiedBy
        End Get
        Set(ByVal Value As String)
            mModifiedBy = Value
        End Set
    End Property

    Public Property Assignments() As ArrayList
        Get
            Return mAssignments
        End Get
        Set(ByVal Value As ArrayList)
            mAssignments = Value
        End Set
    End Property

    Public Property AssignmentsChanged() As Boolean
        Get
            Return mAssignmentsChanged
        End Get
        Set(ByVal Value As Boolean)
            mAssignmentsChanged = Value
        End Set
    End Property

    Public Property ObjectState() As AlmeVo.Enums.ObjectStates
        Get
            Return mObjState
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectStates)
            mObjState = Value
        End Set
    End Property

    Public Property UseAsStage() As Boolean
        Get
            Return mUseAsStage
        End Get
        Set(ByVal Value As Boolean)
            mUseAsStage = Value
        End Set
    End Property

    Public Property DefaultFollowUpDays() As Integer
        Get
            Return mDefaultFollowUpDays
        End Get
        Set(ByVal Value As Integer)
            mDefaultFollowUpDays = Value
        End Set
    End Property

    Public Property DefaultAssessFine() As Boolean
        Get
            Return mDefaultAssessFine
        End Get
        Set(ByVal Value As Boolean)
            mDefaultAssessFine = Value
        End Set
    End Property

    Public Property DefaultFineAmount() As Decimal
        Get
            Return mDefaultFineAmount
        End Get
        Set(ByVal Value As Decimal)
            mDefaultFineAmount = Value
        End Set
    End Property

    Public Property AssignType() As AssignmentTypes
        Get
            Return mAssignType
        End Get
        Set(ByVal Value As AssignmentTypes)
            mAssignType = Value
        End Set
    End Property

    Public Property FileExists() As Boolean
        Get
            Return mFileExists
        End Get
        Set(ByVal Value As Boolean)
            mFileExists = Value
        End Set
    End Property

    Public Property InMailingMatrix() As Boolean
        Get
            Return mInMailingMatrix
        End Get
        Set(ByVal Value As Boolean)
            mInMailingMatrix = Value
        End Set
    End Property

    Public Property MailingMatrixID() As Integer
        Get
            Return mMailingMatrixID
        End Get
        Set(ByVal Value As Integer)
            mMailingMatrixID = Value
        End Set
    End Property

    Public Property MailingMatrixUserType() As AlmeVo.Enums.UserTypes
        Get
            Return mMailingMatrixUserType
        End Get
        Set(ByVal Value As AlmeVo.Enums.UserTypes)
            mMailingMatrixUserType = Value
        End Set
    End Property

    'Added 2.7.37.0
    Public Property HasCustomFieldCodes() As Boolean
        Get
            Return mbHasCustomFieldCodes
        End Get
        Set(ByVal Value As Boolean)
            mbHasCustomFieldCodes = Value
        End Set
    End Property

    Public ReadOnly Property CFStrings() As List(Of String)
        Get
            ' Created on first read, so callers can add to it without checking for Nothing.
            If mCFStrings Is Nothing Then
                mCFStrings = New List(Of String)
            End If

            Return mCFStrings
        End Get
    End Property

    Public Property IsRTF() As Boolean
        Get
            Return mIsRTF
        End Get
        Set(ByVal value As Boolean)
            mIsRTF = value
        End Set
    End Property

    Public Property RTF() As String
        Get
            Return mRTF
        End Get
        Set(ByVal value As String)
            mRTF = value
        End Set
    End Property

    Public Property FieldCodes() As List(Of TemplateFieldCode)
        Get
            Return mFieldCodes
        End Get
        Set(ByVal Value As List(Of TemplateFieldCode))
            mFieldCodes = Value
        End Set
    End Property

    Public Property DocLoaded() As Boolean
        Get
            Return mDocLoaded
        End Get
        Set(ByVal value As Boolean)
            mDocLoaded = value
        End Set
    End Property

    Public Property TempDocPath() As String
        Get
            Return mTempDocPath
        End Get
        Set(ByVal value As String)
            mTempDocPath = value
        End Set
    End Property

    ''' <summary>
    ''' The template's display text is its name, passed through sNull.
    ''' </summary>
    Public Overloads Overrides Function ToString() As String
        Return xNullFunctions.sNull(mName)
    End Function

    Public Property IsBlank() As Boolean
        Get
            Return mIsBlank
        End Get
        Set(ByVal Value As Boolean)
            mIsBlank = Value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Only stores the given user in the shared global. Members that need the user's RefID, such as
    ''' CreateFilename, LoadDBParams and the delete and save SQL, read it from there.
    ''' </summary>
    Public Sub New(ByRef u As Usr)
        SharedObjects.Globals.gUsr = u

    End Sub

    ''' <summary>
    ''' Create new template from a document that was processed and saved.
    ''' </summary>
    ''' <param name="rtfContent">RTF content of the processed document.</param>
    Public Sub New(ByVal rtfContent)
        ' The parameter has no type, so it arrives as Object and CType turns it into a String. The
        ' global user is not set here, so any later call that needs RefID relies on it having been
        ' set earlier.
        mIsRTF = True
        mRTF = CType(rtfContent, String)
    End Sub

    Public Sub New(ByVal dr As DataRow, ByRef u As Usr)
        ' Fills the template from a Templates row. Required columns are read directly, while the
        ' mailing matrix, Usage and IsRTF columns are read only when the result set contains them.
        SharedObjects.Globals.gUsr = u

        mTemplateID = xNullFunctions.iNull(dr("TemplateID"))
        mName = xNullFunctions.sNull(dr("Name"))
        mRecipientType = CType(xNullFunctions.iNull(dr("Type")), AlmeVo.Enums.TemplateRecipientTypes)

        ' Assigned through the property. An empty column leaves the name empty, so the next read
        ' of FileName creates a new name and version. The following line then sets the version
        ' from the row.
        FileName = xNullFunctions.sNull(dr("Filename"))
        mVersion = xNullFunctions.dNull(dr("Version"))
        mUseAsStage = xNullFunctions.bNull(dr("UseAsStage"))
        mDefaultFollowUpDays = xNullFunctions.iNull(dr("DefaultFollowUpDays"))
        mDefaultAssessFine = xNullFunctions.bNull(dr("DefaultAssessFine"))
        mDefaultFineAmount = xNullFunctions.decNull(dr("DefaultFineAmount"))
        mAssignType = CType(xNullFunctions.iNull(dr("AssignType")), AssignmentTypes)
        mDateCreated = xNullFunctions.dNull(dr("DateCreated"))
        mCreatedBy = xNullFunctions.sNull(dr("CreatedBy"))
        mLastModified = xNullFunctions.dNull(dr("LastModified"))
        mModifiedBy = xNullFunctions.sNull(dr("ModifiedBy"))
        mNeedToDownload = False
        mFileExists = xNullFunctions.bNull(dr("FileExists"))
        ' A row from a query without these columns keeps the field defaults, for example
        ' InMailingMatrix False and IsRTF False.
        If dr.Table.Columns.Contains("InMailMatrix") Then mInMailingMatrix = xNullFunctions.bNull(dr("InMailMatrix"))
        If dr.Table.Columns.Contains("MailingMatrixID") Then mMailingMatrixID = xNullFunctions.iNull(dr("MailingMatrixID"))
        If dr.Table.Columns.Contains("MailingMatrixUserType") Then mMailingMatrixUserType = CType(xNullFunctions.iNull(dr("MailingMatrixUserType")), AlmeVo.Enums.UserTypes)
        If dr.Table.Columns.Contains("Usage") Then mUsage = xNullFunctions.iNull(dr("Usage"))
        If dr.Table.Columns.Contains("IsRTF") Then mIsRTF = xNullFunctions.bNull(dr("IsRTF"))

        ' Assignments are fetched from the database only for Selected templates. For All, the list
        ' stays empty.
        If AssignType = AssignmentTypes.Selected Then
            ReloadAssignments()
        End If
        ' The document body is not loaded here. LoadRTFDocument loads it on demand.
        mDocLoaded = False

    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        ' Builds the SaveTemplate parameter array. OleDb binds stored procedure parameters by
        ' position, so the order must match the procedure. The output @NewID must stay last,
        ' because Save reads the new ID from the last array element.
        Dim al As New ArrayList
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mName), "@Name", ParameterDirection.Input, 400))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRecipientType, "@Type", ParameterDirection.Input))
        ' Reading FileName here may create a name and set mVersion, and the next line then sends
        ' that updated version.
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(FileName), "@FileName", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(mVersion), "@Version", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseAsStage, "@UseAsStage", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDefaultFollowUpDays, "@DefaultFollowUpDays", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mDefaultAssessFine, "@DefaultAssessFine", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Currency, xNullFunctions.decNull(mDefaultFineAmount), "@DefaultFineAmount", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAssignType, "@AssignType", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsRTF, "@IsRTF", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUsage, "@Usage", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mInMailingMatrix, "@InMailMatrix", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' Save a new RTF Template document to a file on disk.
    ''' </summary>
    Public Function SaveRTFToTemplatesFolder(ByRef eMsg As String) As Boolean
        ' Writes mRTF, encoded with Encoding.Default, to the Templates folder under FileName, then
        ' records the file's version in Templates.ini. With empty text it writes nothing, removes
        ' the ini entry and returns False, because the Else branch has no Return. On a write error
        ' it sets eMsg, shows a message box and returns False.
        Dim path As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
        Dim sFile As String = path & "Templates\" & FileName
        If mRTF <> "" Then
            mBin = System.Text.Encoding.Default.GetBytes(mRTF)

            ' Creates the folder first so that WriteAllBytes does not fail on a fresh settings
            ' path.
            If Not IO.Directory.Exists(path & "Templates") Then
                IO.Directory.CreateDirectory(path & "Templates")
            End If
            Try
                IO.File.WriteAllBytes(sFile, mBin)
                ' The version is recorded only after a successful write, so the ini does not list
                ' a file that was not written.
                UpdateTemplateVersion(False)
                mDocLoaded = True
                Return True
            Catch ex As Exception
                eMsg = ex.Message
                MsgBox("An error occurred while trying to save the template file. The error was:  " & eMsg, MsgBoxStyle.Exclamation, "Template Save Error")
                Return False
            End Try
        Else
            mBin = Nothing
            UpdateTemplateVersion(True)
        End If
    End Function

    ''' <summary>
    ''' Save the RTF Template document to the database.
    ''' </summary>
    Public Function SaveRTFToDatabase(ByRef eMsg As String) As Boolean
        ' Clearing both lookup caches makes the next parse reload the FieldCodes table and this
        ' template's field code rows, including rows saved since they were cached.
        mDSFC = Nothing
        mDSTFC = Nothing
        If mRTF <> "" Then
            mBin = System.Text.Encoding.Default.GetBytes(mRTF)
        Else
            mBin = Nothing
        End If
        Dim res As Boolean = False
        ' Empty text uploads nothing. It only removes this file's ini entry, and the method
        ' returns False.
        If mBin Is Nothing Then
            UpdateTemplateVersion(True)
        ElseIf Globals.DT.UploadObject(mBin, "Templates", "TemplateID", "DocBLOB", mTemplateID, eMsg) Then
            mDocLoaded = True
            res = True
        Else
            res = False
        End If
        Return res
    End Function

    ''' <summary>
    ''' Load the RTF Template document from the database.
    ''' </summary>
    Public Function GetRTFFromDatabase(ByRef eMsg As String) As Boolean
        Try
            ' Downloads DocBLOB into mBin, decodes it and writes a local copy with its ini entry,
            ' so the next load can read from disk. It returns False when the download fails, when
            ' it yields no bytes (the text is then cleared and marked not loaded), or on an
            ' exception, which is also shown in a message box.
            If Globals.DT.DownloadObject(mBin, "Templates", "TemplateID", "DocBLOB", mTemplateID, eMsg) Then
                If mBin IsNot Nothing Then
                    mRTF = System.Text.Encoding.Default.GetString(mBin)
                    ' The result of the local save is not checked. The method returns True once
                    ' the text is in memory.
                    SaveRTFToTemplatesFolder(eMsg)
                    mDocLoaded = True
                    Return True
                End If
                mRTF = ""
                mDocLoaded = False
                Return False
            End If
            Return False
        Catch ex As Exception
            eMsg = ex.Message
            MsgBox(eMsg)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Load the RTF Template document from the local folder, or from the database if the local copy is not current.
    ''' </summary>
    Public Function LoadRTFDocument(ByRef eMsg As String) As Boolean
        ' A document already in memory is not read again, even if the database copy has since
        ' changed.
        If mDocLoaded Then
            Return True
        Else
            Dim bDownload As Boolean = True
            Dim sFile As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Templates\" & FileName
            RaiseEvent LoadStatusChanged("Retrieving template.")
            Try
                ' When there is no local file, bDownload stays True and the database copy is
                ' fetched.
                If IO.File.Exists(sFile) Then
                    ' The database version becomes mVersion, and TemplateVersionIsCurrent compares
                    ' the ini entry against it. A local file recorded under any other version is
                    ' therefore downloaded again, unless the template is blank.
                    mVersion = GetLatestTemplateVersion()
                    If TemplateVersionIsCurrent(FileName, mVersion) Or mIsBlank Then
                        Try
                            mRTF = IO.File.ReadAllText(sFile)
                            ' An empty local file counts as missing: its ini entry is removed and
                            ' the database copy is downloaded instead.
                            If Not String.IsNullOrEmpty(mRTF) Then
                                bDownload = False
                            Else
                                mRTF = ""
                                UpdateTemplateVersion(True)
                                bDownload = True
                            End If
                        Catch ex As Exception
                            eMsg = ex.Message
                            Return False
                        End Try
                    Else
                        bDownload = True
                        mRTF = ""
                    End If
                End If
                If bDownload Then
                    RaiseEvent LoadStatusChanged("Downloading template from database.")
                    If GetRTFFromDatabase(eMsg) Then
                        ' GetRTFFromDatabase has already written the local file and its ini entry.
                        ' This writes the entry again with the same FileName and mVersion.
                        UpdateTemplateVersion(False)
                    Else
                        Return False
                    End If
                End If
                mDocLoaded = True
                RaiseEvent LoadStatusChanged("Loading template: Getting field codes.")
                ' The argument is reset to 0 inside the parse, so its value does not steer
                ' parsing. Parsing may rewrite mRTF and save it locally and to the database when
                ' it tags new codes.
                ParseFieldCodesFromRTF(3)
                Return True
            Catch ex As Exception
                eMsg = ex.Message
                Return False
            End Try
        End If
    End Function

    Public Function CleanUpTheShitThatMicrosoftPutsIn() As Boolean
        ' Repairs tags in the local file where the closing bracket of a known code was split into
        ' a separate RTF group. For example, code [Name] is searched for as [Name}{, the text up
        ' to the next ] is taken, and it is rebuilt as [Name\v fc:N\v0], where N is the digits
        ' found after fc:. It also folds \v0 ] into \v0]. Only when something changed are mBin and
        ' mRTF replaced and the local file saved; the database copy is not written here.
        Dim sFile As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Templates\" & FileName
        Dim digits() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
        Dim eMsg As String = ""
        Dim bytes() As Byte
        Dim s As String
        Dim bChangesMade As Boolean
        If IO.File.Exists(sFile) Then
            bytes = IO.File.ReadAllBytes(sFile)
            s = System.Text.Encoding.Default.GetString(bytes)
            bChangesMade = False
            For Each tfc As TemplateFieldCode In mFieldCodes
                ' Replacing ] with }{ in the known code gives the text of a code whose group was
                ' split right where its bracket closed.
                Dim index As Integer = s.IndexOf(tfc.Code.Replace("]", "}{"))
                If index >= 0 Then
                    Dim endIndex As Integer = s.IndexOf("]", index)
                    If endIndex > index Then
                        Dim fc As String = s.Substring(index, endIndex - index + 1)
                        Dim newFC As String = tfc.Code.Replace("]", "") & "\v fc:"
                        ' A span that already equals the stored code text needs no repair.
                        If fc <> tfc.Code Then
                            ' Digits are copied from just after fc: up to the first non-digit. For
                            ' example, fc:12\v0 gives 12, producing [Name\v fc:12\v0].
                            Dim startPos As Integer = fc.IndexOf("fc:") + 3
                            For i As Integer = startPos To fc.Length - 1
                                If Not digits.Contains(fc.Substring(i, 1)) Then Exit For
                                newFC &= fc.Substring(i, 1)
                            Next
                            newFC &= "\v0]"
                            s = s.Replace(fc, newFC)
                            bChangesMade = True
                        End If
                    End If
                End If
            Next
            ' Also fixes a space before the closing bracket, so later parses see the same \v0]
            ' ending that the tags are built with.
            If s.IndexOf("\v0 ]") >= 0 Then
                s = s.Replace("\v0 ]", "\v0]")
                bChangesMade = True
            End If
            If bChangesMade Then
                mBin = System.Text.Encoding.Default.GetBytes(s)
                mRTF = s
                SaveRTFToTemplatesFolder(eMsg)
            End If
        End If
    End Function

    Public Sub UpdateTemplateVersion(ByVal bRemove As Boolean)
        ' Templates.ini holds one name|version line per local file. The file is copied line by
        ' line to tmpTemplates.ini, leaving out any line whose trimmed name equals FileName. The
        ' line FileName|mVersion is then appended unless bRemove is True, and the temporary file
        ' replaces the original. If there is no ini file, one is created only when adding.
        Dim path As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
        If IO.File.Exists(path & "Templates\Templates.ini") Then
            Dim line As String = ""
            Dim sw As New IO.StreamWriter(path & "Templates\tmpTemplates.ini")
            Using sr As New IO.StreamReader(path & "Templates\Templates.ini")
                Do
                    line = sr.ReadLine()
                    ' The last read returns Nothing, and this check keeps Split from running on
                    ' it.
                    If line IsNot Nothing AndAlso line.Split("|"c)(0).Trim() <> FileName.Trim() Then
                        sw.WriteLine(line)
                    End If
                Loop While line IsNot Nothing
                If Not bRemove Then
                    sw.WriteLine(FileName & "|" & mVersion.ToString())
                End If
                ' Both streams are closed before Delete and Move, which need the files released.
                sw.Close()
                sr.Close()
            End Using
            IO.File.Delete(path & "Templates\Templates.ini")
            IO.File.Move(path & "Templates\tmpTemplates.ini", path & "Templates\Templates.ini")
        Else
            If Not bRemove Then
                Dim newWriter As New IO.StreamWriter(path & "Templates\Templates.ini")
                newWriter.WriteLine(FileName & "|" & mVersion.ToString())
                newWriter.Close()
            End If
        End If
    End Sub

    Private Function TemplateVersionIsCurrent(ByVal TemplateFileName As String, ByVal Version As Date) As Boolean
        ' Finds the first ini line whose trimmed name equals the given file name. It returns True
        ' only when that line's version, parsed with CDate and formatted again, has the same text
        ' as mVersion.ToString(). A missing ini, a missing entry or a different version gives
        ' False. The comparison uses the field mVersion, which LoadRTFDocument sets from the
        ' database just before the call.
        Dim path As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
        If IO.File.Exists(path & "Templates\Templates.ini") Then
            Dim line As String = ""
            Using sr As New IO.StreamReader(path & "Templates\Templates.ini")
                Do
                    line = sr.ReadLine()
                    If line IsNot Nothing Then
                        Dim parts() As String = line.Split("|"c)
                        If parts(0).Trim() = TemplateFileName.Trim() Then
                            If CDate(parts(1)).ToString() = mVersion.ToString() Then
                                sr.Close()
                                Return True
                            End If
                            sr.Close()
                            Return False
                        End If
                    End If
                Loop While line IsNot Nothing
                sr.Close()
            End Using
        End If
        Return False
    End Function

    Public Sub ParseFieldCodesFromRTF(ByRef x As Integer)
        ' Finds bracketed codes with a regular expression and rebuilds mFieldCodes. A code either
        ' already carries a hidden tag \v fc:N\v0 naming a template field code row, or it is
        ' matched by its text against the FieldCodes table; a newly matched code is saved and its
        ' text gets a tag. Codes that match nothing are kept only if they start with [CF_. When
        ' the text changed, x becomes 1 and the text is saved locally and to the database, then
        ' the cleanup pass runs. Any exception ends the parse with no message.
        Try
            x = 0
            If mRTF = "" Then Exit Sub
            ' Line breaks are removed before matching. Because mRTF is replaced with s at the end,
            ' the stored text loses them even when nothing else changed.
            Dim s As String = mRTF.Replace(ControlChars.CrLf, "").Trim
            Dim bChangesMade As Boolean = False
            Dim docPath As String = ""
            ' New, unsaved codes get temporary IDs -1, -2 and so on. The counter moves once per
            ' match.
            Dim newID As Integer = -1
            mFieldCodes.Clear()

            ' The lazy pattern takes the shortest [...] span, so each match ends at the first ]
            ' after its [. Singleline lets the dot cross any line breaks that remain.
            For Each match As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(s, "\[.+?\]", System.Text.RegularExpressions.RegexOptions.Singleline)
                Dim fc As String = match.Value
                Dim tfc As TemplateFieldCode = Nothing
                Dim originalFC As String = fc
                Dim secondIndex As Integer = 0
                Dim ProperCasedFC As String = ""
                ' Takes the digits after fc: that are followed by a backslash, v, space or }. For
                ' example, [Name\v fc:7\v0] gives 7; with no match, the empty group becomes
                ' whatever iNull returns.
                Dim FieldCodeID As Integer = xNullFunctions.iNull(System.Text.RegularExpressions.Regex.Match(fc, "fc:(?<fieldid>\d+?)[\\v } ]").Groups("fieldid").Value)

                If fc.Contains("\v fc:") Then
                    ' For [Name\v fc:12\v0], the text after \v fc: with \v0 and ] removed is 12,
                    ' and fc becomes [Name]. This gives the ID of an existing template field code
                    ' row.
                    secondIndex = xNullFunctions.iNull(fc.Substring(fc.IndexOf("\v fc:")).Replace("\v fc:", "").Replace("\v0", "").Replace("]", ""))
                    fc = fc.Substring(0, fc.IndexOf("\v fc:")) & "]"
                    tfc = GetTemplateFieldCodeFromID(secondIndex)

                    ' Moves any (prefix|suffix) text from fc onto the stored code. If no row was
                    ' found, tfc is Nothing: the first property assignment inside
                    ' CheckForInlineParameters throws and is swallowed, but fc has already been
                    ' stripped.
                    Dim Params As String = CheckForInlineParameters(fc, tfc)
                    If Params <> "" Then
                        Dim afterParams As String = originalFC.Replace(Params, "")
                        s = s.Replace(originalFC, afterParams)
                        originalFC = afterParams
                        bChangesMade = True
                    End If
                    ProperCasedFC = GetProperCasedFieldCode(fc)
                    ' Runs only when FieldCodes holds the code in another letter case. DataTable
                    ' filters compare without regard to case by default, so the lookup returns the
                    ' stored spelling, and the document text is changed to that spelling.
                    If String.Compare(fc, ProperCasedFC, True) = 0 And String.Compare(fc, ProperCasedFC, False) <> 0 Then
                        'The field code is the same but with the wrong case.
                        Dim afterReplace As String = originalFC.Replace(fc.Replace("]", ""), ProperCasedFC.Replace("]", ""))
                        s = s.Replace(originalFC, afterReplace)
                        originalFC = afterReplace
                        fc = ProperCasedFC
                        bChangesMade = True
                    End If
                ElseIf fc.Contains("\") And Not fc.Contains("\v") Then
                    'has This BS  [{\rtlch \ltrch\loch\v\lang1033\langnp1033\langfe1033\noproof {\cs19\v\rtlch \ltrch\loch\fs16\lang1025\langfe1025\noproof\v0 {\lang1033\langfe1033\noproof\v\rtlch \ltrch\loch\fs16 fc:7\v0}}}]
                    'and this  [{\rtlch \mfleach\v  ^p}{ }{{ }}]
                    'and this  {\rtlch \mfleach\rtlch \mfleach\v  ^p}
                    If fc.LastIndexOf(" ") > fc.IndexOf("\") Then
                        ' Drops the text from the first backslash through the last space, which
                        ' removes RTF control words inside the brackets. For example, [\b Name]
                        ' gives temp "\b " and leaves [Name].
                        Dim temp As String = fc.Substring(fc.IndexOf("\"), fc.LastIndexOf(" ") - fc.IndexOf("\") + 1)
                        s = s.Replace(fc, fc.Replace(temp, ""))
                        fc = fc.Replace(temp, "")
                        bChangesMade = True
                    End If
                End If

                ' When no tag ID was found or its row was not found, the ID taken by the regular
                ' expression is tried next.
                If tfc Is Nothing Then
                    Try
                        If FieldCodeID > 0 Then
                            tfc = GetTemplateFieldCodeFromID(FieldCodeID)
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' Still unknown: a new in-memory code is built with a temporary negative ID, then
                ' looked up by its text in FieldCodes.
                If tfc Is Nothing Then
                    tfc = New TemplateFieldCode
                    tfc.ID = newID
                    tfc.TemplateID = mTemplateID
                    CheckForInlineParameters(fc, tfc)
                    ' Cuts off a trailing Word group that starts with }{\rtlch, so the text before
                    ' it can match a known code.
                    If fc.Contains("}{\rtlch") And fc.StartsWith("[") Then
                        Try
                            fc = fc.Substring(0, fc.IndexOf("}{\rtlch")) & "]"
                        Catch ex As Exception
                        End Try
                    End If
                    tfc.Code = GetProperCasedFieldCode(fc)
                    tfc.FieldCodeID = GetFieldCodeIDFromString(fc)
                    ' Only codes found in FieldCodes get a saved row and a tag in the text. The
                    ' tag uses tfc.ID as it stands after Save.
                    If tfc.FieldCodeID > 0 Then
                        tfc.Save(docPath)
                        If originalFC.Contains("\v fc:") Then
                            ' An existing tag is replaced, and a split Word group is replaced with
                            ' the cleaned code. Otherwise the tag is added before the closing
                            ' bracket of the original text.
                            s = s.Replace(originalFC, fc.Replace("]", "") & "\v fc:" & tfc.ID & "\v0]")
                        ElseIf originalFC.Contains("}{\rtlch") And originalFC.StartsWith("[") Then
                            s = s.Replace(originalFC, fc.Replace("]", "") & "\v fc:" & tfc.ID & "\v0]")
                        Else
                            'Build new fieldcode with {FC\v fc:1\v0}
                            s = s.Replace(originalFC, originalFC.Replace("]", "") & "\v fc:" & tfc.ID & "\v0]")
                        End If
                        bChangesMade = True
                    End If
                End If
                ' Under Option Strict Off the Integer converts to Boolean, so any nonzero
                ' FieldCodeID counts. The same standard code is added once for each place it
                ' appears.
                If tfc.FieldCodeID Then
                    mFieldCodes.Add(tfc)
                Else
                    ' A code that matches nothing is kept only if it is a custom [CF_...] code,
                    ' and only the first time its exact text appears, since CFStrings is kept
                    ' across parses.
                    If tfc.Code.StartsWith("[CF_") Then
                        If Not CFStrings.Contains(tfc.Code) Then
                            CFStrings.Add(tfc.Code)
                            tfc.IsCustomField = True
                            mFieldCodes.Add(tfc)
                            mbHasCustomFieldCodes = True
                        End If
                    End If
                End If
                newID -= 1
            Next

            mRTF = s
            If bChangesMade Then
                x = 1
                ' The cleanup pass reads the local file, so the local save has to come before it.
                SaveRTFToTemplatesFolder(docPath)
                SaveRTFToDatabase(docPath)
                CleanUpTheShitThatMicrosoftPutsIn()
            End If
        Catch
        End Try
    End Sub

    'Replaces ParseFieldCodes(), which required a file on the disk.
    Public Sub ParseFieldCodesFromRTF()
        ' Follows the same field code rules as the overload above, but walks the text with IndexOf
        ' from each [ to the next ]. endIndex is kept in step with every edit, so the scan resumes
        ' just after the code it handled. Line breaks are kept, nothing is reported back to the
        ' caller, and a new tag is inserted at the closing bracket instead of replacing the whole
        ' code.
        Try
            If mRTF = "" Then Exit Sub
            Dim s As String = mRTF
            Dim startIndex As Integer = 0
            Dim bChangesMade As Boolean = False
            Dim docPath As String = ""
            Dim newID As Integer = -1
            mFieldCodes.Clear()

            While s.IndexOf("[", startIndex) >= 0
                Dim index As Integer = s.IndexOf("[", startIndex)
                Dim endIndex As Integer = s.IndexOf("]", index)
                ' A [ with no ] after it is skipped. endIndex is then -1, and the scan moves one
                ' character past the [.
                If endIndex > index Then
                    Dim len As Integer = endIndex - index + 1
                    Dim fc As String = s.Substring(index, len)

                    Dim tfc As TemplateFieldCode = Nothing

                    Dim originalFC As String = fc
                    Dim secondIndex As Integer = 0
                    Dim ProperCasedFC As String = ""
                    If fc.Contains("\v fc:") Then
                        secondIndex = xNullFunctions.iNull(fc.Substring(fc.IndexOf("\v fc:")).Replace("\v fc:", "").Replace("\v0", "").Replace("]", ""))
                        fc = fc.Substring(0, fc.IndexOf("\v fc:")) & "]"
                        tfc = GetTemplateFieldCodeFromID(secondIndex)

                        Dim Params As String = CheckForInlineParameters(fc, tfc)
                        If Params <> "" Then
                            Dim afterParams As String = originalFC.Replace(Params, "")
                            s = s.Replace(originalFC, afterParams)
                            originalFC = afterParams
                            ' The stored text became shorter by the parameter text, so the closing
                            ' bracket moves back by the same count.
                            endIndex = endIndex - Params.Length
                            bChangesMade = True
                        End If
                        ProperCasedFC = GetProperCasedFieldCode(fc)
                        If String.Compare(fc, ProperCasedFC, True) = 0 And String.Compare(fc, ProperCasedFC, False) <> 0 Then
                            'The field code is the same but with the wrong case.
                            Dim afterReplace As String = originalFC.Replace(fc.Replace("]", ""), ProperCasedFC.Replace("]", ""))
                            s = s.Replace(originalFC, afterReplace)
                            originalFC = afterReplace
                            fc = ProperCasedFC
                            bChangesMade = True
                        End If
                    ElseIf fc.Contains("\") And Not fc.Contains("\v") Then
                        'has This BS  [{\rtlch \ltrch\loch\v\lang1033\langnp1033\langfe1033\noproof {\cs19\v\rtlch \ltrch\loch\fs16\lang1025\langfe1025\noproof\v0 {\lang1033\langfe1033\noproof\v\rtlch \ltrch\loch\fs16 fc:7\v0}}}]
                        'and this  [{\rtlch \mfleach\v  ^p}{ }{{ }}]
                        'and this  {\rtlch \mfleach\rtlch \mfleach\v  ^p}
                        If fc.LastIndexOf(" ") > fc.IndexOf("\") Then
                            Dim temp As String = fc.Substring(fc.IndexOf("\"), fc.LastIndexOf(" ") - fc.IndexOf("\") + 1)
                            s = s.Replace(fc, fc.Replace(temp, ""))
                            fc = fc.Replace(temp, "")
                            ' Same adjustment after removing formatting text: the closing bracket
                            ' moves back by the removed length.
                            endIndex = endIndex - temp.Length
                            bChangesMade = True
                        End If
                    End If

                    If tfc Is Nothing Then
                        tfc = New TemplateFieldCode
                        tfc.ID = newID
                        tfc.TemplateID = mTemplateID
                        Dim Params As String = CheckForInlineParameters(fc, tfc)
                        If fc.Contains("}{\rtlch") And fc.StartsWith("[") Then
                            Try
                                fc = fc.Substring(0, fc.IndexOf("}{\rtlch")) & "]"
                            Catch ex As Exception
                            End Try
                        End If
                        tfc.Code = GetProperCasedFieldCode(fc)
                        tfc.FieldCodeID = GetFieldCodeIDFromString(fc)
                        If tfc.FieldCodeID > 0 Then
                            tfc.Save(docPath)
                            ' If any tag exists anywhere in the text, the whole code is replaced
                            ' as in the other overload. Otherwise the tag is inserted just before
                            ' ], because endIndex points at ].
                            If s.Contains("\v fc:") Then
                                s = s.Replace(originalFC, fc.Replace("]", "") & "\v fc:" & tfc.ID & "\v0]")
                            Else
                                'Build new fieldcode with {FC\v fc:1\v0}
                                s = s.Insert(endIndex, "\v fc:" & tfc.ID & "\v0")
                                ' Then the code plus its new tag is swapped for the cleaned fc
                                ' plus tag, which removes the parameter or formatting text that
                                ' was stripped from fc.
                                s = s.Replace(originalFC.Replace("]", "") & "\v fc:" & tfc.ID & "\v0]", fc.Replace("]", "") & "\v fc:" & tfc.ID & "\v0]")
                            End If
                            ' Inserted length minus removed length. The tag \v fc:N\v0 is 9
                            ' characters plus the digits of N, and the removed text is the
                            ' parameters plus their two parentheses. For example, ID 12 with (^p|)
                            ' gives 2 + 9 - 3 - 2 = 6.
                            endIndex = endIndex + (tfc.ID.ToString.Length + 9 - Params.Length - 2)
                            bChangesMade = True
                        End If
                    End If
                    If tfc.FieldCodeID Then
                        mFieldCodes.Add(tfc)
                    Else
                        If tfc.Code.StartsWith("[CF_") Then
                            If Not CFStrings.Contains(tfc.Code) Then
                                CFStrings.Add(tfc.Code)
                                tfc.IsCustomField = True
                                mFieldCodes.Add(tfc)
                                mbHasCustomFieldCodes = True
                            End If
                        End If
                    End If
                End If

                ' Resumes after the later of [ and the adjusted ]. Min keeps the start position a
                ' valid index for IndexOf.
                startIndex = Math.Min((Math.Max(index, endIndex) + 1), s.Length - 1)
                newID -= 1
            End While

            mRTF = s
            If bChangesMade Then
                ' The cleanup pass reads the file on disk, so the parsed text is saved before it
                ' runs.
                SaveRTFToTemplatesFolder(docPath)
                SaveRTFToDatabase(docPath)
                CleanUpTheShitThatMicrosoftPutsIn()
            End If
        Catch
        End Try
    End Sub

    Private Function CheckForInlineParameters(ByRef fc As String, ByRef tfc As TemplateFieldCode) As String
        ' Takes the text between the first ( and the first ) of fc and removes it, parentheses
        ' included, from fc; fc is ByRef, so the caller's copy changes. It returns the text
        ' without parentheses, or empty when fc has no pair. The text splits on | into a prefix
        ' and a suffix. Any error is swallowed, and whatever was parsed up to that point is
        ' returned.
        Dim TheParams As String = ""
        Try
            If fc.Contains("(") And fc.Contains(")") Then
                Dim length As Integer = fc.IndexOf(")") - fc.IndexOf("(") + 1
                TheParams = fc.Substring(fc.IndexOf("("), fc.IndexOf(")") - fc.IndexOf("(") + 1)
                ' Replace removes every occurrence of the parameter text in fc, not only the
                ' first.
                fc = fc.Replace(TheParams, "")
                TheParams = TheParams.Replace("(", "").Replace(")", "")
                Dim [ParamArray]() As String = TheParams.Split("|")
                Dim Prefix As String = [ParamArray](0)
                Dim Suffix As String = ""
                If [ParamArray].Length > 1 Then
                    Suffix = [ParamArray](1)
                End If
                If Prefix <> "" Then
                    If Prefix.Contains(":") Then
                        ' The colon form reads MaxHeight, ItemCount and an order flag from its
                        ' three parts. A non-numeric part is skipped and leaves that setting
                        ' unchanged.
                        Dim TooperAndLottie As String() = Prefix.Split(":")  'Maxheight:itemcount
                        If TooperAndLottie.Length > 0 Then
                            If IsNumeric(TooperAndLottie(0)) Then
                                tfc.MaxHeight = TooperAndLottie(0)
                                ' Width follows height at a ratio of 1.5, with CInt rounding. For
                                ' example, 100 gives 150 and 25 gives 38.
                                tfc.MaxWidth = CInt(tfc.MaxHeight * 1.5)
                            End If
                        End If
                        If TooperAndLottie.Length > 1 Then
                            If IsNumeric(TooperAndLottie(1)) Then
                                tfc.ItemCount = TooperAndLottie(1)
                            End If
                        End If
                        If TooperAndLottie.Length > 2 Then
                            If IsNumeric(TooperAndLottie(2)) Then
                                ' An order value of 1 selects Oldest, and any other number selects
                                ' Newest.
                                tfc.ItemOrder = CInt(IIf(CInt(TooperAndLottie(2)) = 1, TemplateFieldCode.ItemOrders.Oldest, TemplateFieldCode.ItemOrders.Newest))
                            End If
                        End If
                    ElseIf Prefix = "^p" Then 'is a cr tkn
                        ' A prefix of exactly ^p only adds a line break before the prefix and sets
                        ' no prefix text.
                        tfc.CRBeforePrefix = True
                    ElseIf Prefix.Contains("^p") Then 'is part of the prefix
                        ' ^p at the start means a break before the text, and anywhere else means a
                        ' break after it. For example, "Dear ^p" gives prefix "Dear " and
                        ' CRAfterPrefix.
                        If Prefix.IndexOf("^p") = 0 Then
                            tfc.CRBeforePrefix = True
                        Else
                            tfc.CRAfterPrefix = True
                        End If
                        tfc.Prefix = Prefix.Replace("^p", "")
                    Else
                        tfc.Prefix = Prefix
                    End If
                End If
                If Suffix <> "" Then
                    If Suffix.Contains(":") Then
                        ' Same colon form as the prefix. A suffix can set MaxHeight, ItemCount and
                        ' order too, overriding values from the prefix.
                        Dim TooperAndLottie As String() = Suffix.Split(":")  'Maxheight:itemcount
                        If TooperAndLottie.Length > 0 Then
                            If IsNumeric(TooperAndLottie(0)) Then
                                tfc.MaxHeight = TooperAndLottie(0)
                                tfc.MaxWidth = CInt(tfc.MaxHeight * 1.5)
                            End If
                        End If
                        If TooperAndLottie.Length > 1 Then
                            If IsNumeric(TooperAndLottie(1)) Then
                                tfc.ItemCount = TooperAndLottie(1)
                            End If
                        End If
                        If TooperAndLottie.Length > 2 Then
                            If IsNumeric(TooperAndLottie(2)) Then
                                tfc.ItemOrder = CInt(IIf(CInt(TooperAndLottie(2)) = 1, TemplateFieldCode.ItemOrders.Oldest, TemplateFieldCode.ItemOrders.Newest))
                            End If
                        End If
                    ElseIf Suffix = "^p" Then 'is a cr tkn
                        ' The suffix follows the same ^p rules as the prefix, setting the suffix
                        ' line break flags instead.
                        tfc.CRBeforeSuffix = True
                    ElseIf Suffix.Contains("^p") Then 'is part of the suffix
                        If Suffix.IndexOf("^p") = 0 Then
                            tfc.CRBeforeSuffix = True
                        Else
                            tfc.CRAfterSuffix = True
                        End If
                        tfc.Suffix = Suffix.Replace("^p", "")
                    Else
                        tfc.Suffix = Suffix
                    End If
                End If
            End If
        Catch
        End Try
        Return TheParams
    End Function

    Private Function GetProperCasedFieldCode(ByVal fc As String) As String
        Dim sel As String = ""
        ' The FieldCodes table is loaded once per instance, or again after SaveRTFToDatabase
        ' clears the cache. GetFieldCodeIDFromString shares the same cache.
        If mDSFC Is Nothing Then
            mDSFC = New DataSet
            sel = "SELECT ID, Code FROM FieldCodes"
            Globals.DT.SelectFill(sel, "FC", mDSFC, "")
        End If
        ' Custom codes have no FieldCodes row, so they keep their own spelling.
        If fc.StartsWith("[CF_") Then
            Return fc
        End If
        Dim drs() As DataRow = mDSFC.Tables("FC").Select("Code = " & xNullFunctions.sNull(fc, 1))
        ' Returns the stored spelling from the first matching row. The loop ends on its first
        ' pass.
        For x As Integer = 0 To drs.Length - 1
            Return xNullFunctions.sNull(drs(x).Item("Code"))
        Next
        ' A code that is not in the table comes back unchanged.
        Return fc
    End Function

    ''' <summary>
    ''' Per-instance caches of the FieldCodes table (ID, Code) and of this template's rows from
    ''' LoadTemplateFieldCodes. Each is filled on first use and cleared by SaveRTFToDatabase.
    ''' </summary>
    Private mDSFC As DataSet = Nothing
    Private mDSTFC As DataSet = Nothing
    Private Function GetTemplateFieldCodeFromID(ByVal id As Integer) As TemplateFieldCode
        ' Returns a TemplateFieldCode built from the first cached row with the given ID, or
        ' Nothing when no row matches or the query fails. The cache holds rows for the TemplateID
        ' in effect when it was first filled.
        Dim res As TemplateFieldCode = Nothing
        Try
            Dim sel As String = ""
            If mDSTFC Is Nothing Then
                mDSTFC = New DataSet
                sel = "EXEC LoadTemplateFieldCodes " & xNullFunctions.iNull(TemplateID, 1)
                Globals.DT.SelectFill(sel, "TFC", mDSTFC, "")
            End If
            Dim drs() As DataRow = mDSTFC.Tables("TFC").Select("ID=" & xNullFunctions.iNull(id, 1))
            For x As Integer = 0 To drs.Length - 1
                res = New TemplateFieldCode(drs(x))
                Exit For
            Next
        Catch ex As Exception
        End Try
        Return res
    End Function

    Private Function CleanUpUnusedTemplateFieldCodes(ByRef eMsg As String) As Boolean
        ' Reparses the current text and then marks as deleted every undeleted row of this template
        ' whose ID is not in mFieldCodes. For example, IDs 5 and 9 give the filter ID != 5 AND ID
        ' != 9. With no codes in the list, nothing is updated and it returns True.
        Dim baseString As String = ""
        Dim sql As String
        ' The argument is reset inside the parse. The reparse refreshes mFieldCodes from the text
        ' as it now stands.
        ParseFieldCodesFromRTF(4)
        For Each TFC As TemplateFieldCode In mFieldCodes
            If baseString = "" Then
                baseString = "ID != " & TFC.ID
            Else
                baseString = baseString & " AND ID != " & TFC.ID
            End If
        Next
        sql = ""
        If baseString <> "" Then
            sql = "UPDATE TemplateFieldCodes SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1) & _
                  " WHERE TemplateID = " & xNullFunctions.iNull(mTemplateID, 1) & " AND IsDeleted = 0 AND " & baseString
            Return Globals.DT.Update(sql, eMsg)
        End If
        Return True
    End Function

    Private Function GetFieldCodeIDFromString(ByVal fc As String) As Integer
        ' Returns the FieldCodes ID whose Code matches fc, or 0 when none matches.
        Dim sel As String = ""
        Dim ind As Integer
        If mDSFC Is Nothing Then
            mDSFC = New DataSet
            sel = "SELECT ID, Code FROM FieldCodes"
            Globals.DT.SelectFill(sel, "FC", mDSFC, "")
        End If

        ind = 0
        Dim drs() As DataRow = mDSFC.Tables("FC").Select("Code=" & xNullFunctions.sNull(fc, 1))
        Dim x As Integer
        For x = 0 To drs.Length - 1
            Dim dr As DataRow = drs(x)
            ind = xNullFunctions.iNull(dr.Item("ID"))
            Exit For
        Next
        ' If no match was found, it tries again with the text cut before a trailing }{\rtlch
        ' group.
        If ind = 0 And fc.Contains("}{\rtlch") And fc.StartsWith("[") Then
            'Exception to the Microsoft Word ..\v0] rules.
            Try
                Dim fc2 As String = fc.Substring(0, fc.IndexOf("}{\rtlch")) & "]"
                Dim drs2() As DataRow = mDSFC.Tables("FC").Select("Code=" & xNullFunctions.sNull(fc2, 1))
                For x = 0 To drs2.Length - 1
                    ind = xNullFunctions.iNull(drs2(x).Item("ID"))
                    Exit For
                Next
            Catch
            End Try
        End If
        Return ind
    End Function

#Region "Filename / Version Methods"

#Region " Filename and File Resource methods. "

    Function CreateFilename(ByVal file As String, ByRef vers As Date) As String
        ' vers is ByRef: a missing version, or one earlier than the null date from dNull, is
        ' replaced with Now, and the caller sees the new value.
        If vers = Date.MinValue Then vers = Now
        If vers < xNullFunctions.dNull(Nothing) Then vers = Now

        ' Keeps the extension of the given name from its last dot. A name without a dot makes
        ' Substring throw.
        Dim s As String = file.Substring(file.LastIndexOf("."))
        ' Builds Template_<user RefID>_<version text with slashes, colons and spaces
        ' removed><extension>. For example, RefID 7 and .rtf give Template_7_ followed by the
        ' version digits and .rtf.
        Return "Template_" & SharedObjects.Globals.gUsr.RefID & "_" & vers.ToString.Replace("/", "").Replace(":", "").Replace(" ", "") & s
    End Function

    Public Function GetUsage(ByVal typ As AlmeVo.Enums.TemplateUsageTypes) As Boolean
        ' Decodes mUsage by subtracting bit values from 128 down to 1, so a flag is set when its
        ' power of two is part of the sum. The bit values are Violation 1, WorkOrder 2,
        ' Delinquency 4, Miscellaneous 8, Architectural 16, MaintenanceCompany 32, EscrowDocuments
        ' 64 and Move 128. For example, 13 = 8 + 4 + 1 is True for Miscellaneous, Delinquency and
        ' Violation. Any other typ returns False.
        Dim blVio As Boolean = False
        Dim blAC As Boolean = False
        Dim blMain As Boolean = False
        Dim blDel As Boolean = False
        Dim blFac As Boolean = False
        Dim blPoa As Boolean = False
        Dim blBoard As Boolean = False
        Dim blMove As Boolean = False
        Dim usg As Integer = mUsage
        If usg >= 128 Then
            blMove = True
            usg = usg - 128
        End If
        If usg >= 64 Then
            blBoard = True
            usg = usg - 64
        End If
        If usg >= 32 Then
            blFac = True
            usg = usg - 32
        End If
        If usg >= 16 Then
            blPoa = True
            usg = usg - 16
        End If
        If usg >= 8 Then
            blDel = True
            usg = usg - 8
        End If
        If usg >= 4 Then
            blMain = True
            usg = usg - 4
        End If
        If usg >= 2 Then
            blAC = True
            usg = usg - 2
        End If
        If usg >= 1 Then
            blVio = True
        End If
        Select Case typ
            Case AlmeVo.Enums.TemplateUsageTypes.Violation
                Return blVio
            Case AlmeVo.Enums.TemplateUsageTypes.WorkOrder
                Return blAC
            Case AlmeVo.Enums.TemplateUsageTypes.Delinquency
                Return blMain
            Case AlmeVo.Enums.TemplateUsageTypes.Miscellaneous
                Return blDel
            Case AlmeVo.Enums.TemplateUsageTypes.Architectural
                Return blPoa
            Case AlmeVo.Enums.TemplateUsageTypes.MaintenanceCompany
                Return blFac
            Case AlmeVo.Enums.TemplateUsageTypes.EscrowDocuments
                Return blBoard
            Case AlmeVo.Enums.TemplateUsageTypes.Move
                Return blMove
            Case Else
                Return False
        End Select
    End Function

#End Region

#End Region


#End Region

#Region "Methods (DB)"

    Public Sub ReloadAssignments()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim dr As DataRow
        ' Replaces the whole list with rows from LoadTemplateAssignments. Each row becomes a
        ' TemplateAssignment with this template's ID.
        mAssignments.Clear()

        Dim sp As String = ""
        sp = "EXEC LoadTemplateAssignments " & xNullFunctions.iNull(mTemplateID, 1)


        Globals.DT.SelectFill(sp, "TA", ds, eMsg)

        For Each dr In ds.Tables("TA").Rows
            Dim TA As New TemplateAssignment
            TA.TemplateID = mTemplateID
            TA.ItemType = CType(xNullFunctions.iNull(dr("ItemType")), AlmeVo.Enums.ObjectTypes)
            TA.ItemID = xNullFunctions.iNull(dr("ItemID"))
            TA.AssignState = CType(xNullFunctions.iNull(dr("AssignState")), TemplateAssignment.AssignStates)
            mAssignments.Add(TA)
        Next

    End Sub

    Public Sub LoadStats()
        Dim ds As DataSet
        Dim eMsg As String
        ' Only saved templates (ID above 0) are queried. Both counters are reset first, so a
        ' template with no stats row shows the null date and 0. If several rows come back, the
        ' last one wins.
        If mTemplateID > 0 Then
            ds = New DataSet
            eMsg = ""
            mLastUsed = xNullFunctions.dNull(Nothing)
            mNumLetters = 0

            Dim sp As String = ""
            sp = "EXEC [GetTemplateStats] " & xNullFunctions.iNull(mTemplateID, 1)

            Globals.DT.SelectFill(sp, "stats", ds, eMsg)

            If Not ds.Tables("stats") Is Nothing Then
                For Each dr As DataRow In ds.Tables("stats").Rows
                    mLastUsed = xNullFunctions.dNull(dr("LastDate"))
                    mNumLetters = xNullFunctions.iNull(dr("Count"))
                Next
            End If
        End If
    End Sub

    Public Sub ClearExistingFile()
        Dim eMsg As String = ""
        ' An empty FileName makes the next read of FileName create a new name and version.
        FileName = ""
        mFileExists = False
        mVersion = Nothing
        mBin = Nothing
        ' mRTF is Nothing, which VB compares as equal to "", so SaveRTFToDatabase takes its empty
        ' text path.
        mRTF = Nothing
        mIsRTF = True
        If SaveRTFToDatabase(eMsg) Then
            Dim al As New ArrayList
            al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input))
            al.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
            Dim dbparams() As OleDb.OleDbParameter = CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            ' Passes the template ID and the current user's RefID positionally to
            ' DeleteFieldCodesForTemplateID.
            Globals.DT.ExecuteSP("[DeleteFieldCodesForTemplateID]", dbparams, eMsg)
        End If
    End Sub

    Public Function Copy(ByVal templateName As String) As Template
        ' Builds an unsaved copy. TemplateID stays 0, so Save inserts a new row, and ObjectState
        ' is New. The assignments are a shallow ArrayList clone, so both templates share the same
        ' TemplateAssignment objects. FieldCodes is the same List instance.
        Dim res As New Template(SharedObjects.Globals.gUsr)
        Dim eMsg As String = ""
        With res
            .Assignments = CType(mAssignments.Clone, ArrayList)
            .AssignType = mAssignType
            .DefaultAssessFine = mDefaultAssessFine
            .DefaultFineAmount = mDefaultFineAmount
            .DefaultFollowUpDays = mDefaultFollowUpDays
            .DocLoaded = True
            .FieldCodes = mFieldCodes
            .FileExists = mFileExists
            .Version = Now
            ' Uses the extension of this template's FileName, which is created first if it is
            ' empty, and the copy's version of Now.
            .FileName = CreateFilename(FileName, .Version)
            .IsRTF = mIsRTF
            .MailingMatrixID = mMailingMatrixID
            .MailingMatrixUserType = mMailingMatrixUserType
            .Name = templateName
            .NeedToDownload = False
            .NeedToUpload = True
            .NumLetters = 0
            .ObjectState = AlmeVo.Enums.ObjectStates.New
            ' The body is loaded first if it is not in memory, so the copy gets the text.
            If mRTF = "" Then LoadRTFDocument(eMsg)
            .RTF = mRTF
            .Usage = mUsage
            .UseAsStage = mUseAsStage
        End With
        Return res
    End Function

    Private Function GetLatestTemplateVersion() As Date
        ' res starts at Now and is passed to SelectScalarObject to receive the Version value of
        ' this template's row.
        Dim res As Date = Now
        Dim eMsg As String = ""
        Dim sel As String = ""
        sel = "SELECT Version FROM Templates WHERE TemplateID = " & xNullFunctions.iNull(mTemplateID, 1)
        Globals.DT.SelectScalarObject(sel, res, "d", eMsg)
        Return res
    End Function

    Public Function ConvertNewWordDocumentOrTemplateToRTF(ByVal file As String, ByRef eMsg As String) As Boolean
        Dim wordObj As Microsoft.Office.Interop.Word.Application
        Dim document As Microsoft.Office.Interop.Word.Document
        ' Opens a new Word document based on the given file through Word interop, calls
        ' ProcessTemplateFileRemoveBookmarks on it, and saves it as RTF in the Templates folder
        ' under a fresh name. It then reads those bytes into mBin and mRTF and uploads them.
        ' FileName and mVersion switch to the new file only after SaveAs2 succeeds.
        Dim tmpVersion As Date = Now
        Dim tmpFileName As String = CreateFilename("DummyFileName.rtf", tmpVersion)
        Dim sFile As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Templates\" & tmpFileName

        Try
            wordObj = New Microsoft.Office.Interop.Word.Application
            document = wordObj.Documents.Add([file])

            ProcessTemplateFileRemoveBookmarks(wordObj, mRecipientType, document, eMsg)
            document.SaveAs2(sFile, Microsoft.Office.Interop.Word.WdSaveFormat.wdFormatRTF)
            FileName = tmpFileName
            mVersion = tmpVersion
            document.Close()
            mBin = IO.File.ReadAllBytes(sFile)
            mRTF = System.Text.Encoding.Default.GetString(mBin)
            If Not SaveRTFToDatabase(eMsg) Then Return False

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
        If document IsNot Nothing Then
            Try
                document.Close()
            Catch

            End Try
        End If
        Return True
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim sp As String = ""
        ' Writes the template row first, then field code changes, the document, assignments and
        ' the mailing matrix setting, in that order.
        Dim dbparams() As OleDb.OleDbParameter = LoadDBParams()
        If Not Globals.DT.ExecuteSP("SaveTemplate", dbparams, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        If mTemplateID <= 0 Then
            ' A new template gets its ID from the output @NewID, which LoadDBParams places last.
            mTemplateID = CType(dbparams(dbparams.Length - 1).Value, Integer)
            mDateCreated = Now
        Else
            mLastModified = Now
        End If

        Dim success As Boolean = True
        Dim changeLog As New Text.StringBuilder
        Dim eMsgTemp As String
        For Each TFC As TemplateFieldCode In mFieldCodes
            ' Modified codes are saved and reset to NoChange, and Deleted codes are deleted. Any
            ' failure is noted and its message collected, but the loop goes on.
            Select Case TFC.State
                Case AlmeVo.Enums.ObjectStates.Modified
                    eMsgTemp = ""
                    If TFC.Save(eMsgTemp) Then
                        TFC.State = AlmeVo.Enums.ObjectStates.NoChange
                    Else
                        success = False
                        If eMsgTemp <> "" Then changeLog.AppendLine(eMsgTemp)
                    End If
                Case AlmeVo.Enums.ObjectStates.Deleted
                    eMsgTemp = ""
                    If Not TFC.Delete(eMsgTemp) Then
                        success = False
                        If eMsgTemp <> "" Then changeLog.AppendLine(eMsgTemp)
                    End If
            End Select
        Next

        ' The document is uploaded only if it was loaded. Unused field code rows are cleared after
        ' all field code saves succeed, so rows for codes still in the list are not deleted.
        If mDocLoaded Then
            SaveRTFToDatabase(eMsg)

            'Added in 2.6.32.x, make sure its here after the saves.
            If success Then CleanUpUnusedTemplateFieldCodes(eMsg)
        End If

        ' Existing assignments are always cleared. They are written back only for Selected, so
        ' switching to All leaves none in the database.
        sp = "EXEC ClearTemplateAssignments " & xNullFunctions.iNull(mTemplateID, 1)
        Globals.DT.ExecuteSQL(sp, eMsg)
        If mAssignType = AssignmentTypes.Selected Then
            For Each TA As TemplateAssignment In mAssignments
                sp = "EXEC SaveTemplateAssignment " & xNullFunctions.iNull(mTemplateID, 1) & ", " & xNullFunctions.iNull(TA.ItemType, 1) & ", " & xNullFunctions.iNull(TA.ItemID, 1) & ", " & xNullFunctions.iNull(TA.AssignState, 1)
                Globals.DT.ExecuteSQL(sp, eMsg)
            Next
        End If

        Dim mmParams As New List(Of OleDb.OleDbParameter)
        mmParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mName), "@Name", ParameterDirection.Input, 400))
        ' The name goes in as an OleDb parameter through the ? placeholder, while the other values
        ' are formatted into the statement text.
        sp = "EXEC SetMailingMatrixForMiscTemplate " & xNullFunctions.bNull(mInMailingMatrix, 1) & ", " & xNullFunctions.iNull(mTemplateID, 1) & ", ?, " & _
            xNullFunctions.iNull(mMailingMatrixUserType, 1) & ", " & xNullFunctions.iNull(mMailingMatrixID, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

        Globals.DT.ExecuteSQL(sp, eMsg, mmParams)

        ' Only field code failures make Save return False. On failure, eMsg is replaced by the
        ' collected field code messages, so text left by the later SQL calls is lost.
        If Not success Then
            eMsg = changeLog.ToString.TrimEnd()
            Return False
        End If
        Return True
    End Function

    Public Sub Delete()
        Dim eMsg As String = ""
        Dim sp As String = ""
        ' Passes the template ID and the current user's RefID to DeleteObject. The result and eMsg
        ' are not checked.
        sp = "EXEC DeleteObject 31, " & xNullFunctions.iNull(mTemplateID, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
        Globals.DT.ExecuteSQL(sp, eMsg)
    End Sub

#End Region

    ''' <summary>
    ''' Several names share a value with another member: EscrowDoc and CustomField equal
    ''' EscrowDocuments (6), MiscellaneousLetter equals Miscellaneous (3), and Violations_New equals
    ''' Violation (0). Turning such a value into text with ToString can give any of the names that
    ''' share it, so compare values, not names. All is -1, LetterHead is 7 and Cancellation is 9,
    ''' and no member has the value 8.
    ''' </summary>
    Public Enum TemplateTypes
        Violation = 0
        WorkOrder = 1
        Delinquency = 2
        Miscellaneous = 3
        Architectural = 4
        MaintenanceCompany = 5
        EscrowDocuments = 6
    ' Names the 005 (Caliber) files use.
    EscrowDoc = EscrowDocuments
    MiscellaneousLetter = Miscellaneous
        ' Names the 005 (Caliber) files use.
        All = -1
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        LetterHead = 7
        ' Names the 005 (Caliber) files use.
        CustomField = EscrowDocuments ' the custom field codes the escrow documents ask for
        ' The names the notification processes form (005 frmMasterNotificationProcesses) uses.
        Violations_New = Violation
        Cancellation = 9
    End Enum

    ''' <summary>
    ''' AssignAll and Selection are aliases of All (0) and Selected (1). Selected is the value that
    ''' makes the DataRow constructor load, and Save write, the assignment list.
    ''' </summary>
    Public Enum AssignmentTypes
        All = 0
        Selected = 1
    ' Names the 005 (Caliber) files use.
    AssignAll = All
    Selection = Selected
    End Enum

End Class
