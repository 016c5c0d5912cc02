' Represents one architectural request record. The DataRow constructor copies the row's columns
' into private fields, and properties expose those fields. The related collections (step actions,
' standard actions, notes, documents, printed letters, fees and board votes) are loaded from the
' database the first time their property is read. Each loader runs a procedure or query keyed by
' the record ID, turns every returned row into an item object, and wraps the work in
' MethodTimeLogger enter, fault and elapsed-time calls. Save sends the scalar fields to the
' SaveUnitArchitectural procedure and reads the record ID back from an output parameter. The
' loaders read that ID, so they should run after it has been set by the constructor, the ID setter
' or Save.
Imports Alerts
Imports ArcClasses
Imports CaliberData.LoggingService
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects
Imports System.Data.OleDb
Imports System.Linq
Imports System.Reflection
Imports System.Xml.Linq

Public Class ArchitecturalItem
       ''' <summary>
       ''' Save sends the two IDs on this line but not the two names, which come only from the
       ''' constructor row or the setters.
       ''' </summary>
       Private mProcessID As Integer = 0, mProcessName As String = "", mRequestTypeId As Integer = 0, mRequestType As String = ""
	''' <summary>
	''' mUnitAccountID is read from the row and exposed, but it is not one of Save's parameters; the
	''' other IDs on this line are.
	''' </summary>
	Private mID As Integer = 0, mClientID As Integer = 0, mGroupID As Integer = 0, mUnitID As Integer = 0 , mTAcctID As Integer = 0, mUnitAccountID As Integer = 0
	Private mProcessStartDate As Date
	Private mStatus As Integer
	''' <summary>
	''' Starts at -1 for an item made with the empty constructor; the DataRow constructor always
	''' overwrites it with the PrimaryStatus column value.
	''' </summary>
	Private mPrimaryStatus As Enums.PrimaryArchitecturalStatuses = -1
	Private mVendorID As Integer = 0
	Private mNextActionDate As Date
	Private mCurrentStageID As Integer = 0, mCurrentStatus As String = ""
	''' <summary>
	''' Nothing in this and the other collection fields below means not loaded yet; the matching
	''' property getter calls its loader only in that case.
	''' </summary>
	Private mActions As ArrayList
       Private mStepActions As List(Of ArcStepAction) = Nothing
	Private mNotes As ArrayList
	Private mDocuments As ArrayList
	Private mLetters As ArrayList
       Private mVotes As List(Of ArcBoardApproval)
       Private mIsDeleted As Boolean = False

       Private mFees As ArrayList
       ''' <summary>
       ''' Stays empty unless the constructor row's table has a UserDefinition column.
       ''' </summary>
       Private mUserDefinition As String = ""

	''' <summary>
	''' Leaves every field at its initializer: IDs 0, strings empty, dates at the Date default,
	''' PrimaryStatus -1, and all collections Nothing so they load on first read.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Every column read here except CurrentStatus and UserDefinition must exist in the row's
	''' table, because indexing a DataRow by a missing column name throws ArgumentException; those
	''' two are checked with Columns.Contains first.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		' Each value goes through the xNullFunctions helper that matches the field's type, with 0
		' passed as the fallback argument.
		mProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
		mProcessName = xNullFunctions.sNull(dr("ProcessName"), 0, True)
		mRequestTypeId = xNullFunctions.iNull(dr("RequestTypeID"), 0, True)
		mRequestType = xNullFunctions.sNull(dr("RequestType"), 0, True)
		mID = xNullFunctions.iNull(dr("ArchitecturalID"), 0, True)
		mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
		mGroupID = xNullFunctions.iNull(dr("GroupID"), 0, True)
           mUnitID = xNullFunctions.iNull(dr("UnitID"), 0, True)
           mUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)
           mTAcctID = xNullFunctions.iNull(dr("TAcctID"), 0, True)
           mProcessStartDate = xNullFunctions.dNull(dr("ProcessStartDate"), 0, True)
           mStatus = xNullFunctions.iNull(dr("Status"), 0, True)
           mPrimaryStatus = xNullFunctions.iNull(dr("PrimaryStatus"), 0, True)
           mVendorID = xNullFunctions.iNull(dr("VendorID"), 0, True)
           mNextActionDate = xNullFunctions.dNull(dr("NextActionDate"), 0, True)
           ' The row's StageID column feeds CurrentStageID.
           mCurrentStageID = xNullFunctions.iNull(dr("StageID"), 0, True)

		If dr.Table.Columns.Contains("CurrentStatus") Then
               mCurrentStatus = xNullFunctions.sNull(dr("CurrentStatus"), 0, True)
		End If

	    If dr.Table.Columns.Contains("UserDefinition") Then
	        mUserDefinition = xNullFunctions.sNull(dr("UserDefinition"), 0, True)
	    End If

           ' Loading from a row always yields an item marked not deleted, whatever the row held.
           mIsDeleted = False
       End Sub

       Public Property ProcessID() As Integer
           Get
               Return mProcessID
           End Get
           Set(ByVal value As Integer)
               mProcessID = value
           End Set
       End Property

       ''' <summary>
       ''' Left-pads the ID with zeros to six characters: ID 42 gives "000042" and ID 0 gives
       ''' "000000". The loop only adds zeros and never trims, so ID 1234567 comes back as
       ''' "1234567".
       ''' </summary>
       Public ReadOnly Property ApplicationNumber As String
           Get
               Dim retVal As String = mID.ToString
               While retVal.Length < 6
                   retVal = "0" + retVal
               End While
               Return retVal
           End Get
       End Property

       Public Property ProcessName() As String
           Get
               Return mProcessName
           End Get
           Set(ByVal value As String)
               mProcessName = value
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

       Public Property ClientID() As Integer
           Get
               Return mClientID
           End Get
           Set(ByVal Value As Integer)
               mClientID = Value
           End Set
       End Property

       Public Property GroupID() As Integer
           Get
               Return mGroupID
           End Get
           Set(ByVal Value As Integer)
               mGroupID = Value
           End Set
       End Property

       Public Property UnitID() As Integer
           Get
               Return mUnitID
           End Get
           Set(ByVal Value As Integer)
               mUnitID = Value
           End Set
       End Property

       Public Property TAcctID() As Integer
           Get
               Return mTAcctID
           End Get
           Set(ByVal Value As Integer)
               mTAcctID = Value
           End Set
       End Property

       Public Property UnitAccountID() As Integer
           Get
               Return mUnitAccountID
           End Get
           Set(ByVal Value As Integer)
               mUnitAccountID = Value
           End Set
       End Property

       Public Property ProcessStartDate() As Date
           Get
               Return mProcessStartDate
           End Get
           Set(ByVal value As Date)
               mProcessStartDate = value
           End Set
       End Property

       Public Property IsDeleted() As Boolean
           Get
               Return mIsDeleted
           End Get
           Set(ByVal value As Boolean)
               mIsDeleted = value
           End Set
       End Property

       Public Property RequestTypeID() As Integer
           Get
               Return mRequestTypeId
           End Get
           Set(ByVal value As Integer)
               mRequestTypeId = value
           End Set
       End Property

       Public Property RequestType() As String
           Get
               Return mRequestType
           End Get
           Set(ByVal value As String)
               mRequestType = value
           End Set
       End Property

       Public Property StatusID() As Integer
           Get
               Return mStatus
           End Get
           Set(ByVal value As Integer)
               mStatus = value
           End Set
       End Property

       ''' <summary>
       ''' Exposes the enum field as an Integer; the setter stores any integer without checking it
       ''' against PrimaryArchitecturalStatuses.
       ''' </summary>
       Public Property PrimaryStatus() As Integer
           Get
               Return mPrimaryStatus
           End Get
           Set(ByVal value As Integer)
               mPrimaryStatus = value
           End Set
       End Property

       ''' <summary>
       ''' Read-only; only the DataRow constructor can set it.
       ''' </summary>
       Public ReadOnly Property UserDefinition As String
           Get
               Return mUserDefinition
           End Get
       End Property

       Public Property VendorID() As Integer
           Get
               Return mVendorID
           End Get
           Set(ByVal value As Integer)
               mVendorID = value
           End Set
       End Property

       Public Property NextActionDate() As Date
           Get
               Return mNextActionDate
           End Get
           Set(ByVal Value As Date)
               mNextActionDate = Value
           End Set
       End Property

       'Revised
       Public Property StepActions() As List(Of ArcStepAction)
           Get
               ' Loads only when the field is Nothing. LoadStepActions assigns a new list before
               ' it queries, so a failed or empty load leaves an empty list and later reads do not
               ' retry. To reload, set the property to Nothing or call LoadStepActions directly.
               If mStepActions Is Nothing Then LoadStepActions()
               Return mStepActions
           End Get
           Set(ByVal value As List(Of ArcStepAction))
               mStepActions = value
           End Set
       End Property

       'Depricated
       Public Property StandardActions() As ArrayList
           Get
               ' Same lazy pattern as StepActions, using LoadStandardActions and an ArrayList of
               ' ArchitecturalAction items.
               If mActions Is Nothing Then LoadStandardActions()
               Return mActions
           End Get
           Set(ByVal Value As ArrayList)
               mActions = Value
           End Set
       End Property

       Public Property Notes() As ArrayList
           Get
               ' After any LoadNotes call the field holds a list, empty on failure, so this getter
               ' queries once per item unless the setter assigns Nothing.
               If mNotes Is Nothing Then LoadNotes()
               Return mNotes
           End Get
           Set(ByVal Value As ArrayList)
               mNotes = Value
           End Set
       End Property

       Public Property Documents() As ArrayList
           Get
               If mDocuments Is Nothing Then LoadDocuments()
               Return mDocuments
           End Get
           Set(ByVal Value As ArrayList)
               mDocuments = Value
           End Set
       End Property

       Public Property Letters() As ArrayList
           Get
               If mLetters Is Nothing Then LoadPrintedDocuments()
               Return mLetters
           End Get
           Set(ByVal Value As ArrayList)
               mLetters = Value
           End Set
       End Property

       Public Property Fees() As ArrayList
           Get
               If mFees Is Nothing Then LoadFees()
               Return mFees
           End Get
           Set(ByVal Value As ArrayList)
               mFees = Value
           End Set
       End Property

       ''' <summary>
       ''' Votes holds both approvals and rejections; see LoadVotes for how each kind is marked.
       ''' </summary>
       Public Property Votes As List(Of ArcBoardApproval)
           Get
               If mVotes Is Nothing Then LoadVotes()
               Return mVotes
           End Get
           Set(ByVal value As List(Of ArcBoardApproval))
               mVotes = value
           End Set
       End Property

       Public Property CurrentStageID() As Integer
           Get
               Return mCurrentStageID
           End Get
           Set(ByVal Value As Integer)
               mCurrentStageID = Value
           End Set
       End Property

       ''' <summary>
       ''' Read-only; filled only when the constructor row has a CurrentStatus column.
       ''' </summary>
       Public ReadOnly Property CurrentStatus() As String
           Get
               Return mCurrentStatus
           End Get
       End Property


       ''' <summary>
       ''' Unlike the other loaders, this one and LoadStepActions keep a non-empty list and query
       ''' only when the list is missing or empty, so calling them again does not refresh data that
       ''' is already loaded.
       ''' </summary>
       Public Sub LoadStandardActions()
           MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Architectural Viewer", False)
           ' The Finally block stops this timer and logs the elapsed time for every exit path:
           ' normal completion, Exit Sub and rethrown exceptions.
           Dim sw As Stopwatch = Stopwatch.StartNew()
           Try

               Dim sSQL As String = ""
               Dim bLoad As Boolean = False
               If mActions Is Nothing Then
                   bLoad = True
               Else
                   If mActions.Count = 0 Then
                       bLoad = True
                   End If
               End If

               If bLoad Then
                   mActions = New ArrayList
                   Dim fEr As String = ""
                   Dim ds As New DataSet
                   ' The ID is concatenated into the EXEC text as the procedure's only argument.
                   sSQL = "EXEC LoadArchitecturalActions " & xNullFunctions.iNull(mID, 1, True)
                   ' On a failed fill the error text goes to a message box and the method returns
                   ' with mActions already replaced by an empty list, so callers see no items
                   ' rather than an exception.
                   If Not DT.SelectFill(sSQL, "AA", ds, fEr) Then MsgBox(fEr, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
                   For Each dr As DataRow In ds.Tables("AA").Rows
                       Dim DceAc As New ArcClasses.ArchitecturalAction(dr)
                       mActions.Add(DceAc)
                   Next
               End If
               Exit Sub
           Catch ex As Exception
               MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
               ' Throw without an argument rethrows after the fault is logged and keeps the
               ' original stack trace.
               Throw
           Finally
               sw.Stop()
               MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
           End Try
       End Sub 'Depricated 8/2/2020

       ''' <summary>
       ''' Same flow as LoadStandardActions, but it fills a List(Of ArcStepAction) from
       ''' LoadArchitecturalStepActions; the StepActions getter relies on it.
       ''' </summary>
       Public Sub LoadStepActions()
           MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Architectural Viewer", False)
           Dim sw As Stopwatch = Stopwatch.StartNew()
           Try
               Dim sSQL As String = ""
               Dim bLoad As Boolean = False
               If mStepActions Is Nothing Then
                   bLoad = True
               Else
                   If mStepActions.Count = 0 Then
                       bLoad = True
                   End If
               End If

               If bLoad Then
                   mStepActions = New List(Of ArcStepAction)
                   Dim fEr As String = ""
                   Dim ds As New DataSet
                   sSQL = "EXEC [LoadArchitecturalStepActions] " & xNullFunctions.iNull(mID, 1, True)
                   ' A failed fill leaves mStepActions as the new empty list, which the
                   ' StepActions getter will not reload on its own.
                   If Not DT.SelectFill(sSQL, "AA", ds, fEr) Then MsgBox(fEr, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
                   For Each dr As DataRow In ds.Tables("AA").Rows
                       Dim DceAc As New ArcClasses.ArcStepAction(dr)
                       mStepActions.Add(DceAc)
                   Next
               End If
               Exit Sub
           Catch ex As Exception
               MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
               Throw
           Finally
               sw.Stop()
               MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
           End Try
       End Sub 'REVISED


       ''' <summary>
       ''' Always replaces mNotes with a fresh list, whatever it held before.
       ''' </summary>
       Public Sub LoadNotes()
           MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Architectural Viewer", False)
           Dim sw As Stopwatch = Stopwatch.StartNew()
           Try
               Dim sSQL As String = ""
               Dim fEr As String = ""
               Dim ds As New DataSet
               mNotes = New ArrayList
               mNotes.Clear()
               ' The three arguments are passed by position: the architectural note object type,
               ' this item's ID, then the architectural note type. Their order here decides which
               ' procedure parameter each fills.
               sSQL = "EXEC LoadNotes " & xNullFunctions.iNull(Enums.ObjectTypes.NOTE_ARCHITECTURAL, 1, True) & ", " & xNullFunctions.iNull(mID, 1, True) & ", " & xNullFunctions.iNull(Enums.NoteTypes.Architectural, 1, True)
               If Not DT.SelectFill(sSQL, "N", ds, fEr) Then MsgBox(fEr, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
               For Each dr As DataRow In ds.Tables("N").Rows
                   ' Each Note gets its own ConnectionParameters, built from DT's
                   ' ConnectionString, URL and ConnectionType plus the current user gUsr.
                   mNotes.Add(New Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dr))
               Next
               Exit Sub
           Catch ex As Exception
               MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
               Throw
           Finally
               sw.Stop()
               MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
           End Try
       End Sub
	''' <summary>
	''' Always replaces the list. Documents are looked up by the architectural document object type
	''' and the ID property, which returns mID.
	''' </summary>
	Public Sub LoadDocuments()
           MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Architectural Viewer", False)
           Dim sw As Stopwatch = Stopwatch.StartNew()
           Try

               mDocuments = New ArrayList
               Dim ds As New DataSet
               Dim aDocIDs As New ArrayList
               Dim sErrorText As String = ""
               If Not DT.SelectFill("EXEC LoadDocuments " & xNullFunctions.iNull(Enums.ObjectTypes.Architectural_DOCUMENT, 1, True) & "," & xNullFunctions.iNull(ID, 1, True), "Docs", ds, sErrorText) Then MsgBox(sErrorText, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
               For Each dr As DataRow In ds.Tables("Docs").Rows
                   Dim Doc As New Document(dr)
                   mDocuments.Add(Doc)
               Next
               Exit Sub
           Catch ex As Exception
               MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
               Throw
           Finally
               sw.Stop()
               MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
           End Try
       End Sub

	''' <summary>
	''' Fills the Letters collection from LoadArchitecturalPrintedDocument; its rows become
	''' ArcPrintedDocument items, not Document items.
	''' </summary>
	Public Sub LoadPrintedDocuments()
           MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Architectural Viewer", False)
           Dim sw As Stopwatch = Stopwatch.StartNew()
           Try
               mLetters = New ArrayList
               Dim ds As New DataSet
               Dim aDocIDs As New ArrayList
               Dim sErrorText As String = ""

               If Not DT.SelectFill("EXEC [LoadArchitecturalPrintedDocument] " & xNullFunctions.iNull(ID, 1, True), "Docs", ds, sErrorText) Then MsgBox(sErrorText, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
               For Each dr As DataRow In ds.Tables("Docs").Rows
                   Dim Doc As New ArcClasses.ArcPrintedDocument(dr)
                   mLetters.Add(Doc)
               Next
               Exit Sub
           Catch ex As Exception
               MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
               Throw
           Finally
               sw.Stop()
               MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
           End Try
       End Sub

       ''' <summary>
       ''' Fills the Fees collection with one ArcFee per row returned by LoadArchitecturalFees for
       ''' this ID, replacing any earlier list.
       ''' </summary>
       Public Sub LoadFees()
           MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Architectural Viewer", False)
           Dim sw As Stopwatch = Stopwatch.StartNew()
           Try
               mFees = New ArrayList
               Dim ds As New DataSet
               Dim aDocIDs As New ArrayList
               Dim sErrorText As String = ""

               If Not DT.SelectFill("EXEC [LoadArchitecturalFees] " & xNullFunctions.iNull(ID, 1, True), "Fees", ds, sErrorText) Then MsgBox(sErrorText, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
               For Each dr As DataRow In ds.Tables("Fees").Rows
                   Dim fee As New ArcFee(dr)
                   mFees.Add(fee)
               Next
               Exit Sub
           Catch ex As Exception
               MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
               Throw
           Finally
               sw.Stop()
               MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
           End Try
       End Sub
       ''' <summary>
       ''' Builds approvals and rejections into one list. The ApproveType column tells them apart: 0
       ''' for an approval row, 1 for a rejection row.
       ''' </summary>
       Public Sub LoadVotes()

           MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Architectural Viewer", False)
           Dim sw As Stopwatch = Stopwatch.StartNew()
           Try
               mVotes = New List(Of ArcBoardApproval)
               Dim ds As New DataSet()
               Dim sErrorText As String = ""

               ' The XElement holds the SQL as text content, and .Value joins the literal pieces
               ' with the text of ID, so ID 57 ends both WHERE clauses with ArcItemID = 57. In a
               ' UNION the column names come from the first SELECT, so RejectionID and
               ' RejectionDate arrive as ApprovalID and ApprovalDate. UNION also drops rows that
               ' match in every column.
               Dim sSQL As String = New XElement("sql",
               "
                SELECT [ApprovalID]
                      ,[ArcItemID]
                      ,[StageID]
                      ,[StepID]
                      ,[CContactID]
                      ,[ApprovalDate]
	                  ,0 As ApproveType
                      ,'' as [RejectionReason]
	            FROM Arc_BoardApprovals 
                WHERE IsDeleted = 0 AND  ArcItemID = ", ID,
               "
                UNION
                SELECT [RejectionID]
                      ,[ArcItemID]
                      ,[StageID]
                      ,[StepID]
                      ,[CContactID]
                      ,[RejectionDate]
	                  ,1 
                      ,[RejectionReason]
	            FROM Arc_BoardRejections 
	            WHERE IsDeleted = 0 AND  ArcItemID = ", ID).Value
               ' A failed fill leaves mVotes as an empty list, so the Votes getter will not query
               ' again.
               If Not DT.SelectFill(sSQL, "Votes", ds, sErrorText) Then MsgBox(sErrorText, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
               For Each dr As DataRow In ds.Tables("Votes").Rows
                   Dim vote As New ArcBoardApproval(dr)
                   mVotes.Add(vote)
               Next
               Exit Sub
           Catch ex As Exception
               MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
               Throw
           Finally
               sw.Stop()
               MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
           End Try
       End Sub

       ''' <summary>
       ''' Returns True once the procedure succeeds and the ID has been read back. Returns False,
       ''' with erMsg set, when ExecuteSP reports failure or any exception is raised inside the
       ''' inner block.
       ''' </summary>
       Public Function Save(ByRef erMsg As String) As Boolean
           ' The value erMsg holds on entry is handed to the logger as the call's argument.
           MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Architectural Viewer", New Object() {erMsg}, False)
           Dim sw As Stopwatch = Stopwatch.StartNew()
           Try
               Try
                   ' Only the listed fields are persisted, so changes to NextActionDate,
                   ' CurrentStageID or UnitAccountID are not saved here. Order matters for @NewID:
                   ' it must stay last, because its value is read from cmdParams(cmdParams.Length
                   ' - 1).
                   Dim cmdParams As OleDbParameter() = New ArrayList From
                               {
                               BuildParam.BuildParam(OleDbType.Integer, mID, "@ArchitecturalID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mUnitID, "@UnitID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mTAcctID, "@TAcctID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Date, mProcessStartDate, "@ProcessStartDate", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mStatus, "@Status", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mRequestTypeId, "@RequestTypeID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mPrimaryStatus, "@PrimaryStatus", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mVendorID, "@VendorID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                               BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
                               }.ToArray(GetType(OleDbParameter))

                   ' On failure erMsg is passed through to the caller and mID keeps its old value.
                   If Not DT.ExecuteSP("[SaveUnitArchitectural]", cmdParams, erMsg) Then Return False
                   ' mID is overwritten with whatever @NewID returns, so an item saved with ID 0
                   ' picks up the ID the procedure sets. ApplicationNumber and the ID-keyed
                   ' loaders then use that ID.
                   mID = xNullFunctions.iNull(cmdParams(cmdParams.Length - 1).Value, 0, True)
               Catch ex As Exception
                   ' Exceptions here become a False result with the message in erMsg, so the outer
                   ' handler logs only faults raised outside this block.
                   erMsg = ex.Message
                   Return False
               End Try
               Return True
           Catch ex As Exception
               MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
               Throw
           Finally
               ' Timing is logged whether Save returns True or False or rethrows.
               sw.Stop()
               MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
           End Try
       End Function



   End Class
