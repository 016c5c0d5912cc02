' Holds one note attached to another object by a reference type and ID, loaded from a DataRow and
' written back through the SaveNote stored procedure. The constructors record the current user's
' reference ID. A new note is then marked Modified, while a loaded note is filled by LoadNote and
' marked NoChange. Save writes the note and takes a new ID from the output parameter. It then
' saves or deletes each attached document by its State, and finally raises the alert and reminder
' events. Documents load lazily on first access, and every database call goes through the shared
' Globals.DT, which the five-argument constructor replaces for all instances.
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class NoteXXX

    Private mNoteID As Integer
    Private mRefType As ObjectTypes
    Private mRefID As Integer
    Private mCategoryID As Integer
    Private mType As NoteTypes
    Private mNote As String = ""
    Private mNoteDate As Date
    Private mInternalViewOnly As Boolean = True
    Private mBoardMembersOK As Boolean = True
    Private mAlertID As Integer
    Private mTaskID As Integer
    Private mAuthorID As Integer
    Private mAuthor As String = ""
    Private mModifiedByName As String = ""
    Private mCategory As String = ""
    Private mDocuments As List(Of DocumentXXX)
    Private mState As ObjectStates = ObjectStates.NoChange
    Private mCreateDate As Date = Now() 'default createdate to now
    Private mRecurring As Boolean = False
    Private mCreatedByName As String
    Private bUseAlertDate As Boolean = False
    ''' <summary>
    ''' Starts as whatever xNullFunctions.dNull returns for Nothing; it is passed to the alert event
    ''' together with bUseAlertDate.
    ''' </summary>
    Private mAlertDate As Date = xNullFunctions.dNull(Nothing)
    ''' <summary>
    ''' Backs SendAlert and is forced on or off inside CreateAlert, so the value set by a caller is
    ''' only a starting point.
    ''' </summary>
    Private bCreateAlert As Boolean = False
    ''' <summary>
    ''' Recipients for the next alert; CreateAlert swaps both lists for empty ones after it runs.
    ''' </summary>
    Private mRoleIDs As List(Of Integer) = Nothing
    Private mUserIDs As List(Of Integer) = Nothing
    Private bReminder As Boolean = False
    ''' <summary>
    ''' Starts at Nothing, which is Date.MinValue; Save only raises a reminder when this is later
    ''' than the dNull(Nothing) value and bReminder is set.
    ''' </summary>
    Private mReminderDate As Date = Nothing
    Private mUserRefID As Integer = 0

    ''' <summary>
    ''' Builds an unsaved clone. NoteID and RefID are left at 0, AlertID and TaskID are reset to 0,
    ''' and Author, ModifiedByName, Recurring and CreatedByName are not carried over. Reading
    ''' Me.Documents may load this note's documents first. The clone's own Documents getter returns
    ''' an empty list without querying, because its NoteID is 0.
    ''' </summary>
    Public Function Copy() As NoteXXX
        Dim note As NoteXXX = New NoteXXX
        With note
            .RefType = Me.mRefType
            .CategoryID = Me.mCategoryID
            .Type = Me.mType
            .Note = Me.mNote
            .NoteDate = Me.mNoteDate
            .InternalViewOnly = Me.mInternalViewOnly
            .BoardMembersOK = Me.mBoardMembersOK
            .AlertID = 0
            .TaskID = 0
            .AuthorID = Me.mAuthorID
            .Category = Me.mCategory
            For Each d As DocumentXXX In Me.Documents
                Dim cd As DocumentXXX = d.Copy
                ' Marking each copy Modified makes Save's Select Case save it under the new note's
                ' ID once the clone is saved.
                cd.State = ObjectStates.Modified
                .Documents.Add(cd)
            Next
            .CreateDate = Me.mCreateDate
        End With

        Return note
    End Function
    Public Property NoteID() As Integer
        Get
            Return mNoteID
        End Get
        Set(ByVal Value As Integer)
            mNoteID = Value
        End Set
    End Property
    Public Property RefType() As ObjectTypes
        Get
            Return (mRefType)
        End Get
        Set(ByVal Value As ObjectTypes)
            mRefType = Value
        End Set
    End Property
    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal Value As Integer)
            mRefID = Value
        End Set
    End Property
    Public Property CategoryID() As Integer
        Get
            Return mCategoryID
        End Get
        Set(ByVal Value As Integer)
            mCategoryID = Value
        End Set
    End Property
    Public Property Type() As NoteTypes
        Get
            Return (mType)
        End Get
        Set(ByVal Value As NoteTypes)
            mType = Value
        End Set
    End Property
    Public Property Note() As String
        Get
            Return mNote
        End Get
        Set(ByVal Value As String)
            mNote = Value
        End Set
    End Property
    Public Property NoteDate() As Date
        Get
            Return mNoteDate
        End Get
        Set(ByVal Value As Date)
            mNoteDate = Value
        End Set
    End Property
    Public Property InternalViewOnly() As Boolean
        Get
            Return mInternalViewOnly
        End Get
        Set(ByVal Value As Boolean)
            mInternalViewOnly = Value
        End Set
    End Property
    Public Property BoardMembersOK() As Boolean
        Get
            Return mBoardMembersOK
        End Get
        Set(ByVal Value As Boolean)
            mBoardMembersOK = Value
        End Set
    End Property
    Public Property AlertID() As Integer
        Get
            Return mAlertID
        End Get
        Set(ByVal Value As Integer)
            mAlertID = Value
        End Set
    End Property
    Public Property TaskID() As Integer
        Get
            Return mTaskID
        End Get
        Set(ByVal Value As Integer)
            mTaskID = Value
        End Set
    End Property
    Public Property AuthorID() As Integer
        Get
            Return mAuthorID
        End Get
        Set(ByVal Value As Integer)
            mAuthorID = Value
        End Set
    End Property
    Public Property Author() As String
        Get
            Return mAuthor
        End Get
        Set(ByVal Value As String)
            mAuthor = Value
        End Set
    End Property
    Public Property ModifiedByName() As String
        Get
            Return mModifiedByName
        End Get
        Set(ByVal Value As String)
            mModifiedByName = Value
        End Set
    End Property
    Public Property Category() As String
        Get
            Return mCategory
        End Get
        Set(ByVal Value As String)
            mCategory = Value
        End Set
    End Property
    Public Property Documents() As List(Of DocumentXXX)
        Get
            ' Lazy load: the first read fills the list, and with a NoteID of 0 or less it is just
            ' an empty list. Assigning Nothing makes the next read reload from the database.
            If mDocuments Is Nothing Then LoadDocuments()
            Return mDocuments
        End Get
        Set(ByVal Value As List(Of DocumentXXX))
            mDocuments = Value
        End Set
    End Property
    Public Property State() As ObjectStates
        Get
            Return mState
        End Get
        Set(ByVal Value As ObjectStates)
            mState = Value
        End Set
    End Property
    Public Property CreateDate() As Date
        Get
            Return mCreateDate
        End Get
        Set(ByVal Value As Date)
            mCreateDate = Value
        End Set
    End Property
    Public Property Recurring() As Boolean
        Get
            Return mRecurring
        End Get
        Set(ByVal Value As Boolean)
            mRecurring = Value
        End Set
    End Property
    Public Property CreatedByName() As String
        Get
            Return mCreatedByName
        End Get
        Set(ByVal Value As String)
            mCreatedByName = Value
        End Set
    End Property
    ''' <summary>
    ''' Declared as String but backed by a Boolean, so Visual Basic converts on each access. Reading
    ''' yields "True" or "False", and a value that cannot convert to Boolean throws
    ''' InvalidCastException.
    ''' </summary>
    Public Property SendAlert() As String
        Get
            Return bCreateAlert
        End Get
        Set(ByVal Value As String)
            bCreateAlert = Value
        End Set
    End Property

    Public Property RoleIDs As List(Of Integer)
        Get
            ' The getter never returns Nothing. A Nothing stored through the setter is replaced by
            ' an empty list on the next read.
            If mRoleIDs Is Nothing Then mRoleIDs = New List(Of Integer)
            Return mRoleIDs
        End Get
        Set(ByVal Value As List(Of Integer))
            If mRoleIDs Is Nothing Then mRoleIDs = New List(Of Integer)
            mRoleIDs = Value
        End Set
    End Property
    Public Property UserIDs As List(Of Integer)
        Get
            If mUserIDs Is Nothing Then mUserIDs = New List(Of Integer)
            Return mUserIDs
        End Get
        Set(ByVal Value As List(Of Integer))
            If mUserIDs Is Nothing Then mUserIDs = New List(Of Integer)
            mUserIDs = Value
        End Set
    End Property

    Public Property Reminder As Boolean
        Get
            Return bReminder
        End Get
        Set(ByVal Value As Boolean)
            bReminder = Value
        End Set
    End Property
    Public Property ReminderDate As Date
        Get
            Return mReminderDate
        End Get
        Set(ByVal Value As Date)
            mReminderDate = Value
        End Set
    End Property
    Public Property UseAlertDate As Boolean
        Get
            Return bUseAlertDate
        End Get
        Set(ByVal Value As Boolean)
            bUseAlertDate = Value
        End Set
    End Property
    Public Property AlertDate As DateTime
        Get
            Return mAlertDate
        End Get
        Set(ByVal Value As DateTime)
            mAlertDate = Value
        End Set
    End Property

    Public Sub New()
        ' gUsr may be absent, for example outside an interactive session; mUserRefID then stays 0.
        If Globals.gUsr IsNot Nothing Then
            mUserRefID = Globals.gUsr.RefID
        End If
        ' A freshly constructed note counts as changed, so it is treated as needing a save.
        mState = ObjectStates.Modified
        mCreateDate = Date.Now
    End Sub

    Public Sub New(ByVal dr As DataRow)
        If Globals.gUsr IsNot Nothing Then
            mUserRefID = Globals.gUsr.RefID
        End If
        LoadNote(dr)
    End Sub

    Public Sub New(ByVal dr As DataRow, ByVal sconnstring As String, ByVal wsurl As String, ByVal cntype As AlmeVo.Enums.ConnectionTypes, ByVal userid As Integer)
        mUserRefID = userid
        ' Replaces the shared data object used by every NoteXXX and every later Save, Delete or
        ' LoadDocuments call, not just this instance.
        Globals.DT = New CaliberData.Data(sconnstring, wsurl, cntype)
        LoadNote(dr)
    End Sub

    ''' <summary>
    ''' Every column is optional: a missing column leaves the field at its declared default. For
    ''' example, a row without InternalViewOnly keeps it True. The DateCreated column feeds
    ''' mCreateDate. Database nulls are converted by the xNullFunctions helpers.
    ''' </summary>
    Private Sub LoadNote(ByVal dr As DataRow)
        If dr.Table.Columns.Contains("NoteID") Then
            mNoteID = xNullFunctions.iNull(dr("NoteID"))
        End If
        If dr.Table.Columns.Contains("RefType") Then
            mRefType = CType(xNullFunctions.iNull(dr("RefType")), ObjectTypes)
        End If
        If dr.Table.Columns.Contains("RefID") Then
            mRefID = xNullFunctions.iNull(dr("RefID"))
        End If
        If dr.Table.Columns.Contains("CategoryID") Then
            mCategoryID = xNullFunctions.iNull(dr("CategoryID"))
        End If
        If dr.Table.Columns.Contains("Type") Then
            mType = CType(xNullFunctions.iNull(dr("Type")), NoteTypes)
        End If
        If dr.Table.Columns.Contains("Note") Then
            mNote = xNullFunctions.sNull(dr("Note"))
        End If
        If dr.Table.Columns.Contains("NoteDate") Then
            mNoteDate = xNullFunctions.dNull(dr("NoteDate"))
        End If
        If dr.Table.Columns.Contains("InternalViewOnly") Then
            mInternalViewOnly = xNullFunctions.bNull(dr("InternalViewOnly"))
        End If
        If dr.Table.Columns.Contains("BoardMembersOK") Then
            mBoardMembersOK = xNullFunctions.bNull(dr("BoardMembersOK"))
        End If
        If dr.Table.Columns.Contains("AlertID") Then
            mAlertID = xNullFunctions.iNull(dr("AlertID"))
        End If
        If dr.Table.Columns.Contains("TaskID") Then
            mTaskID = xNullFunctions.iNull(dr("TaskID"))
        End If
        If dr.Table.Columns.Contains("AuthorID") Then
            mAuthorID = xNullFunctions.iNull(dr("AuthorID"))
        End If
        If dr.Table.Columns.Contains("Author") Then
            mAuthor = xNullFunctions.sNull(dr("Author"))
        End If
        If dr.Table.Columns.Contains("ModifiedByName") Then
            mModifiedByName = xNullFunctions.sNull(dr("ModifiedByName"))
        End If
        If dr.Table.Columns.Contains("Category") Then
            mCategory = xNullFunctions.sNull(dr("Category"))
        End If
        If dr.Table.Columns.Contains("DateCreated") Then
            mCreateDate = xNullFunctions.dNull(dr("DateCreated"))
        End If
        If dr.Table.Columns.Contains("Recurring") Then
            mRecurring = xNullFunctions.bNull(dr("Recurring"))
        End If
        If dr.Table.Columns.Contains("CreatedByName") Then
            mCreatedByName = xNullFunctions.sNull(dr("CreatedByName"))
        End If
        mState = ObjectStates.NoChange
    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim oParams As New ArrayList
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mNoteID, "@NoteID"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mType, "@Type"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mNote, "@Note"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mNoteDate, "@NoteDate"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mInternalViewOnly, "@InternalViewOnly"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mBoardMembersOK, "@BoardMembersOK"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAlertID, "@AlertID"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTaskID, "@TaskID"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCategoryID, "@CategoryID"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAuthorID, "@AuthorID"))
        ' ModifiedByName is sent as VarChar with size 100.
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mModifiedByName, "@ModifiedByName", ParameterDirection.Input, 100))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mRecurring, "@Recurring"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserRefID, "@UserID"))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return oParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    ''' <summary>
    ''' Only the ID, the text and the user are sent, so UpdateNote changes the note text and nothing
    ''' else.
    ''' </summary>
    Private Function LoadUpdateDBParams() As OleDb.OleDbParameter()
        Dim oParams As New ArrayList
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mNoteID, "@NoteID", ParameterDirection.Input))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mNote, "@Note", ParameterDirection.Input))
        oParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input))
        Return oParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    ''' <summary>
    ''' On stored-procedure failure it shows a message box and returns False with erMsg set. Any
    ''' exception is caught and its full ToString goes into erMsg.
    ''' </summary>
    Public Function Save(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim OleDbParameters As OleDb.OleDbParameter() = LoadDBParams()
            If Not Globals.DT.ExecuteSP("SaveNote", OleDbParameters, erMsg) Then
                MsgBox(erMsg, vbExclamation + vbOKOnly, "Save Error")
                Return False
            Else
                ' Only new notes take the generated ID. For example, a note with NoteID 0 whose
                ' @NewID comes back as 57 becomes note 57, and its documents are saved with ItemID
                ' 57.
                If mNoteID <= 0 Then
                    mNoteID = xNullFunctions.iNull(OleDbParameters(OleDbParameters.Length - 1).Value)
                End If

                ' Deleted documents are collected here and removed after the loop, because
                ' removing from a List during For Each throws.
                Dim alDocDeletes As New ArrayList
                For Each doc As DocumentXXX In Documents
                    Select Case doc.State
                        Case ObjectStates.Modified, ObjectStates.NoChange
                            doc.ItemID = mNoteID
                            doc.ItemType = ObjectTypes.Note
                            doc.Save(erMsg)
                            ' The note's state is reset only when at least one document is saved;
                            ' a note without such documents keeps its previous State after Save.
                            mState = ObjectStates.NoChange
                        Case ObjectStates.Deleted
                            doc.Delete(erMsg)
                            alDocDeletes.Add(doc)
                    End Select
                Next
                For Each doc As DocumentXXX In alDocDeletes
                    Documents.Remove(doc)
                Next

                'create the alert/task
                If Not CreateAlert(iClientID, erMsg) Then
                    ' An alert failure returns False after the note and its documents are already
                    ' written, so False here does not mean nothing was stored.
                    Return False
                End If
                ' Both conditions are evaluated because And does not short-circuit, which is
                ' harmless since both are plain field reads.
                If bReminder And mReminderDate > xNullFunctions.dNull(Nothing) Then
                    If Not CreateReminder(mReminderDate, erMsg) Then
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            erMsg = ex.ToString()
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' An alert is raised when any user or role ID is queued, or when SendAlert was already True,
    ''' provided iClientID is above 0. For example, UserIDs {4} with client 0 raises nothing.
    ''' bCreateAlert is never cleared here, so once True it stays True for later calls.
    ''' </summary>
    Public Function CreateAlert(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
        Try
            'create the alert/task
            If mUserIDs Is Nothing Then mUserIDs = New List(Of Integer)
            If mRoleIDs Is Nothing Then mRoleIDs = New List(Of Integer)
            If mUserIDs.Count > 0 Then bCreateAlert = True
            If mRoleIDs.Count > 0 Then bCreateAlert = True
            If iClientID <= 0 Then bCreateAlert = False
            If bCreateAlert Then
                EventFactory.Factory.RaiseNewNoteAlert(mRefType, mRefID, mUserIDs, mRoleIDs, iClientID, mNoteID, bUseAlertDate, mAlertDate)
            End If
            ' The recipient lists are emptied whether or not an alert was raised, so they must be
            ' filled again before each Save. An exception before this point leaves them as they
            ' were.
            mUserIDs = New List(Of Integer)
            mRoleIDs = New List(Of Integer)
        Catch ex As Exception
            erMsg = "Alert failed: " & ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Raises a reminder event for the referenced object with the given date and this note's ID.
    ''' Any exception becomes False with its message in erMsg.
    ''' </summary>
    Private Function CreateReminder(ByVal rDate As Date, ByRef erMsg As String) As Boolean
        Try
            EventFactory.Factory.RaiseNewReminderAlert(mRefType, mRefID, "", rDate, mNoteID)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Runs DeleteObject with the note object type, NoteID and user ID built into a SQL string. It
    ''' returns True whatever ExecuteSQL reports, with any error text left in eMsg, and sets State
    ''' to NoChange rather than Deleted.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        sSQL = "EXEC DeleteObject " & _
             xNullFunctions.iNull(ObjectTypes.Note, 1) & ", " & _
             xNullFunctions.iNull(mNoteID, 1) & ", " & _
             xNullFunctions.iNull(mUserRefID, 1)
        Globals.DT.ExecuteSQL(sSQL, eMsg)
        mState = ObjectStates.NoChange
        Return True
    End Function

    ''' <summary>
    ''' Writes just the note text through UpdateNoteText and shows a message box on failure.
    ''' Exceptions are not caught here and reach the caller.
    ''' </summary>
    Public Function UpdateNote(ByRef erMsg As String) As Boolean
        Dim OleDbParameters As OleDb.OleDbParameter() = LoadUpdateDBParams()
        If Not Globals.DT.ExecuteSP("[UpdateNoteText]", OleDbParameters, erMsg) Then
            MsgBox(erMsg, vbExclamation + vbOKOnly, "Save Error")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Creates and saves a new note pointed at iRefType and iRefID, copying this note's fields.
    ''' Unlike Copy, it keeps AlertID and TaskID. The saved note, with its generated ID, is returned
    ''' through newNote.
    ''' </summary>
    Public Function Duplicate(ByVal iRefType As ObjectTypes, ByVal iRefID As Integer,
                          ByRef newNote As NoteXXX,
                          ByRef eMsg As String) As Boolean
        newNote = New NoteXXX

        With newNote
            .AlertID = mAlertID
            .Author = mAuthor
            .AuthorID = mAuthorID
            .BoardMembersOK = mBoardMembersOK
            .Category = mCategory
            .CategoryID = mCategoryID
            .CreateDate = mCreateDate
            .CreatedByName = mCreatedByName
            .InternalViewOnly = mInternalViewOnly
            .ModifiedByName = mModifiedByName
            .Note = mNote
            .NoteDate = mNoteDate
            .Recurring = mRecurring
            .RefID = iRefID
            .RefType = iRefType
            .TaskID = mTaskID
            .Type = mType
            ' Passing client ID 0 means CreateAlert never raises an alert for the duplicate.
            If Not .Save(0, eMsg) Then
                Return False
            End If
            ' Inside the With block, mDocuments and LoadDocuments refer to Me, not to newNote.
            If mDocuments Is Nothing Then
                LoadDocuments()
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' Always starts a fresh list, so a failed or skipped query leaves an empty list rather than
    ''' Nothing. The query runs only for a NoteID above 0, and any error text from SelectFill is
    ''' discarded.
    ''' </summary>
    Private Sub LoadDocuments()
        Dim sSQL As String = ""
        Dim dsTemp As New DataSet
        Dim eMsg As String = ""
        Dim iRefType As Enums.ObjectTypes = Enums.ObjectTypes.Note
        mDocuments = New List(Of DocumentXXX)
        Try
            ' The reference type switches to VendorNote when the runtime type name is exactly
            ' "VendorNote"; otherwise documents are looked up as Note items.
            If Me.GetType.Name = "VendorNote" Then iRefType = Enums.ObjectTypes.VendorNote
        Catch Exp As Exception
        End Try
        If mNoteID > 0 Then
            sSQL = "EXEC LoadDocuments " & _
                   xNullFunctions.iNull(iRefType, 1) & ", " & _
                   xNullFunctions.iNull(mNoteID, 1)
            If Globals.DT.SelectFill(sSQL, "Docs", dsTemp, eMsg) Then
                For Each dr As DataRow In dsTemp.Tables("Docs").Rows
                    mDocuments.Add(New DocumentXXX(dr))
                Next
            End If
        End If
    End Sub

End Class
