' Holds one maintenance problem in memory. Scalar fields come from a DataRow or from the
' properties, and the Load methods fill lists of actions, notes, pictures and voice recordings by
' running stored procedures on the shared DT connection. Save gets a work order number for a
' problem that has no ID yet, packs the fields into OleDb parameters through LoadDBParams and runs
' SaveProblem. It then reads the new ID back from the last parameter and writes pending actions
' and notes under that ID. Close and CloseFromViewer both put a status-change action at the head
' of the action list: Close saves at once, while CloseFromViewer leaves saving to the caller.
' Every method uses the same MethodTimeLogger pattern: log entry, time with a Stopwatch, log and
' rethrow exceptions, and log the elapsed time in Finally.
Imports System.Reflection
Imports CaliberData
Imports System.Data.OleDb
Imports Caliber.Base
Imports Integrations
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports Caliber.TaskAgent
Imports ToolTips
Imports CommonClasses
Imports LoggingService
Imports SharedObjects

Public Class MaintenanceProblem

#Region "Properties"
#Region "Local Values"
    Private mProblemID As Integer
    Private mClientID As Integer
    Private mGroupID As Integer
    Private mCustomerID As Integer
    Private mRefType As ObjectTypes
    Private mRefID As Integer
    Private mDescription As String
    Private mLocX As Integer
    Private mLocY As Integer
    Private mLatitude As String
    Private mLongitude As String
    Private mKBCatID As Integer
    Private mKBCatName As String
    Private mKBItemID As Integer
    Private mKBItemName As String
    Private mInspectorID As Integer
    Private mInspector As String
    Private mProblemDate As Date
    Private mStatus As MaintenanceStatuses
    Private mProblemStatusID As Integer
    Private mProblemStatusText As String = ""
    Private mPrint As Boolean
    Private mVendorID As Integer
    Private mPrintTemplateID As Integer
    Private mPrintTemplateName As String
    Private mWorkOrderNumber As String
    Private mDeadlineDate As Date
    Private mSource As Violation.ViolationSources
    Private mCreatedBy As Integer
    Private mCreatedByName As String
    Private mEstimate As Decimal

    Private mFixedCost As Boolean = False
    Private mHomeownerBillable As Boolean = False
    Private mPrintInvoiceOnly As Boolean = False
    Private mJobLocation As String = ""
    Private mAssignedTo As Integer = 0

    ''' <summary>
    ''' The child lists are untyped ArrayLists whose items are cast by typed For Each loops to
    ''' ProblemAction, Note or PicRec. An item of any other type raises InvalidCastException when
    ''' one of those loops reaches it.
    ''' </summary>
    Private mActions As ArrayList = New ArrayList
    Private mPictures As ArrayList = New ArrayList
    Private mVoiceRecordings As ArrayList = New ArrayList
    ''' <summary>
    ''' An empty notes list also means "not loaded" to the Notes getter, which reloads from the
    ''' database whenever it finds the list empty.
    ''' </summary>
    Private mNotes As ArrayList = New ArrayList

    Private mParams() As OleDbParameter

    Private mRecurring As Boolean = False
    Private mRecInvCategoryID As Integer = 0

    Private mSchFrequency As Integer = 0
    Private mSchStartDate As Date = dNull(Nothing, 0, True)
    Private mSchEndType As Integer = 0
    Private mSchEndDate As Date = dNull(Nothing, 0, True)

    Private mRequestedBy As RequestedBy = RequestedBy.None

    Private mDocuments As List(Of Document)
#End Region

#Region "Public Property"
    ''' <summary>
    ''' Closes a problem that has an ID and whose status is not Closed, records the change as an
    ''' action, and persists everything through Save. If the problem is already Closed or has no ID
    ''' (ProblemID 0 or less), nothing changes and True is returned without touching the database.
    ''' </summary>
    Public Function Close(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If mStatus <> MaintenanceStatuses.Closed And mProblemID > 0 Then
                Dim a As New ProblemAction
                ' Choose is 1-based, so the status value is shifted by one. For example, a value
                ' of 2 gives Choose(3, ...), which is 'Monitored', and a value of 0 gives 'Open'.
                ' A value outside 0 to 2 makes Choose return Nothing, and the & operator leaves
                ' that name blank in the text.
                a.Action = "Status was changed from " & Choose(mStatus + 1, "'Open'", "'Closed'", "'Monitored'") & " to 'Closed'."
                a.ActionDate = Now
                a.ActionType = MaintenanceActions.ChangedStatus
                a.Author = gUsr.DisplayFL
                a.Printed = False
                ' In this method the action's source is always Desktop and its author is the
                ' logged-in user's display name, whichever screen makes the call.
                a.Source = Violation.ViolationSources.Desktop
                a.TemplateID = 0
                a.TemplateName = ""
                a.ProblemID = mProblemID
                ' The status is changed only after the action text is built, because the text
                ' reads the old value. Unlike CloseFromViewer, this path leaves ProblemStatusID
                ' and ProblemStatusText as they were.
                mStatus = MaintenanceStatuses.Closed
                ' Inserting at index 0 puts the newest action first. Save writes every action
                ' whose ID is 0 under this problem's ID, which is how this one reaches the
                ' database.
                mActions.Insert(0, a)
                ' If SaveProblem fails, the status is already Closed in memory and the action
                ' stays in the list. Calling Close again would then return True without saving,
                ' while calling Save again retries both.
                Return Save(eMsg)
            Else
                Return True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Does the same close as Close but only in memory. It also sets the status text to "Closed",
    ''' the status ID to 2, and the KB category and item names from the arguments (the KB IDs are
    ''' left as they were). It returns True with or without a change, and the caller must call Save
    ''' for the action and status to reach the database.
    ''' </summary>
    Public Function CloseFromViewer(ByVal kbCat As String, ByVal kbItem As String, ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {kbCat, kbItem, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If mStatus <> MaintenanceStatuses.Closed And mProblemID > 0 Then
                Dim pa As New ProblemAction
                pa.Action = "Status was changed from " & Choose(mStatus + 1, "'Open'", "'Closed'", "'Monitored'") & " to 'Closed'."
                pa.ActionDate = Now
                pa.ActionType = MaintenanceActions.ChangedStatus
                pa.Author = gUsr.DisplayFL
                pa.Printed = False
                pa.Source = Violation.ViolationSources.Desktop
                pa.TemplateID = 0
                pa.TemplateName = ""
                pa.ProblemID = mProblemID
                mStatus = MaintenanceStatuses.Closed
                mProblemStatusText = "Closed"
                mProblemStatusID = 2
                mKBCatName = kbCat
                mKBItemName = kbItem
                mActions.Insert(0, pa)
            End If
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Builds a new problem with the scalar fields from ProblemID through Source, including
    ''' ProblemID itself, plus fresh copies of the notes, pictures and voice recordings already held
    ''' in memory. Actions are not copied. The creator, estimate, billing flags, job location,
    ''' assignment, recurrence, schedule and requested-by fields keep their defaults in the copy.
    ''' </summary>
    Public Function Copy() As MaintenanceProblem
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim mp As New MaintenanceProblem
            With mp
                .ProblemID = mProblemID
                .ClientID = mClientID
                .GroupID = mGroupID
                .RefType = mRefType
                .RefID = mRefID
                .Description = mDescription
                .LocX = mLocX
                .LocY = mLocY
                .Latitude = mLatitude
                .Longitude = mLongitude
                .KBCatID = mKBCatID
                .KBCatName = mKBCatName
                .KBItemID = mKBItemID
                .KBItemName = mKBItemName
                .Inspector = mInspector
                .InspectorID = mInspectorID
                .ProblemDate = mProblemDate
                .BaseStatus = mStatus
                .ProblemStatusText = mProblemStatusText
                .ProblemStatusID = mProblemStatusID
                .Print = mPrint
                .VendorID = mVendorID
                .PrintTemplateID = mPrintTemplateID
                .PrintTemplateName = mPrintTemplateName
                .WorkOrderNumber = mWorkOrderNumber
                .DeadlineDate = mDeadlineDate
                .Source = mSource
                ' Notes go straight into the new object's field, so its Notes getter never loads
                ' this order's notes from the database.
                For Each p As Note In mNotes
                    ' The loop reads the field rather than the Notes property, so notes never
                    ' loaded on this object are not copied. Each copy is marked New so the copy's
                    ' Save treats it as pending and writes it under the copy's problem ID.
                    Dim n As Note = p.Copy()
                    n.State = ObjectStates.New
                    .mNotes.Add(n)
                Next
                ' Pictures and voice recordings are copied only if LoadPictures or
                ' LoadVoiceRecordings ran on this object first. Their copies are marked New too,
                ' but Save writes only actions and notes, so these lists are never persisted by
                ' Save.
                For Each p As PicRec In mPictures
                    Dim r As PicRec = p.Copy
                    r.State = ObjectStates.New
                    .Pictures.Add(r)
                Next
                For Each p As PicRec In mVoiceRecordings
                    Dim r As PicRec = p.Copy
                    r.State = ObjectStates.New
                    .VoiceRecordings.Add(r)
                Next
            End With
            Return mp
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function

    Public Property Source() As Violation.ViolationSources
        Get
            Return mSource
        End Get
        Set(ByVal value As Violation.ViolationSources)
            mSource = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property DeadlineDate() As Date
        Get
            Return mDeadlineDate
        End Get
        Set(ByVal value As Date)
            mDeadlineDate = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Property WorkOrderNumber() As String
        Get
            Return mWorkOrderNumber
        End Get
        Set(ByVal value As String)
            mWorkOrderNumber = value
        End Set
    End Property

    Public Property ProblemID() As Integer
        Get
            Return mProblemID
        End Get
        Set(ByVal value As Integer)
            mProblemID = value
        End Set
    End Property

    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal value As Integer)
            mGroupID = value
        End Set
    End Property

    Public Property RefType() As ObjectTypes
        Get
            Return mRefType
        End Get
        Set(ByVal value As ObjectTypes)
            mRefType = value
        End Set
    End Property

    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal value As Integer)
            mRefID = value
        End Set
    End Property

    Public Property LocX() As Integer
        Get
            Return mLocX
        End Get
        Set(ByVal value As Integer)
            mLocX = value
        End Set
    End Property

    Public Property LocY() As Integer
        Get
            Return mLocY
        End Get
        Set(ByVal value As Integer)
            mLocY = value
        End Set
    End Property

    Public Property Latitude() As String
        Get
            Return mLatitude
        End Get
        Set(ByVal value As String)
            mLatitude = value
        End Set
    End Property

    Public Property Longitude() As String
        Get
            Return mLongitude
        End Get
        Set(ByVal value As String)
            mLongitude = value
        End Set
    End Property

    Public Property KBCatID() As Integer
        Get
            Return mKBCatID
        End Get
        Set(ByVal value As Integer)
            mKBCatID = value
        End Set
    End Property

    Public Property KBCatName() As String
        Get
            Return mKBCatName
        End Get
        Set(ByVal value As String)
            mKBCatName = value
        End Set
    End Property

    Public Property KBItemID() As Integer
        Get
            Return mKBItemID
        End Get
        Set(ByVal value As Integer)
            mKBItemID = value
        End Set
    End Property

    Public Property KBItemName() As String
        Get
            Return mKBItemName
        End Get
        Set(ByVal value As String)
            mKBItemName = value
        End Set
    End Property

    ''' <summary>
    ''' Lazy load keyed on an empty list. A problem with no notes queries the database on every
    ''' read, and assigning an empty list causes a reload on the next read.
    ''' </summary>
    Public Property Notes() As ArrayList
        Get
            If mNotes.Count = 0 Then
                LoadNotes()
            End If
            Return mNotes
        End Get
        Set(ByVal value As ArrayList)
            mNotes = value
        End Set
    End Property

    Public Property InspectorID() As Integer
        Get
            Return mInspectorID
        End Get
        Set(ByVal value As Integer)
            mInspectorID = value
        End Set
    End Property

    Public Property Inspector() As String
        Get
            Return mInspector
        End Get
        Set(ByVal value As String)
            mInspector = value
        End Set
    End Property

    Public Property ProblemDate() As Date
        Get
            Return mProblemDate
        End Get
        Set(ByVal value As Date)
            mProblemDate = value
        End Set
    End Property

    Public Property BaseStatus() As MaintenanceStatuses
        Get
            Return mStatus
        End Get
        Set(ByVal value As MaintenanceStatuses)
            mStatus = value
        End Set
    End Property

    Public Property ProblemStatusID() As Integer
        Get
            Return mProblemStatusID
        End Get
        Set(ByVal value As Integer)
            mProblemStatusID = value
        End Set
    End Property

    Public Property ProblemStatusText() As String
        Get
            Return mProblemStatusText
        End Get
        Set(ByVal value As String)
            mProblemStatusText = value
        End Set
    End Property

    ''' <summary>
    ''' Not loaded lazily. Call LoadActions first to see stored actions, because Close and Save work
    ''' only with what is already in this list.
    ''' </summary>
    Public Property Actions() As ArrayList
        Get
            Return mActions
        End Get
        Set(ByVal value As ArrayList)
            mActions = value
        End Set
    End Property

    Public Property Print() As Boolean
        Get
            Return mPrint
        End Get
        Set(ByVal value As Boolean)
            mPrint = value
        End Set
    End Property

    Public Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal value As Integer)
            mVendorID = value
        End Set
    End Property

    Public Property Pictures() As ArrayList
        Get
            Return mPictures
        End Get
        Set(ByVal value As ArrayList)
            mPictures = value
        End Set
    End Property

    Public Property VoiceRecordings() As ArrayList
        Get
            Return mVoiceRecordings
        End Get
        Set(ByVal value As ArrayList)
            mVoiceRecordings = value
        End Set
    End Property

    Public Property PrintTemplateID() As Integer
        Get
            Return mPrintTemplateID
        End Get
        Set(ByVal value As Integer)
            mPrintTemplateID = value
        End Set
    End Property

    Public Property PrintTemplateName() As String
        Get
            Return mPrintTemplateName
        End Get
        Set(ByVal value As String)
            mPrintTemplateName = value
        End Set
    End Property

    Public Property CreatedBy() As Integer
        Get
            Return mCreatedBy
        End Get
        Set(ByVal value As Integer)
            mCreatedBy = value
        End Set
    End Property

    Public Property CreatedByName() As String
        Get
            Return mCreatedByName
        End Get
        Set(ByVal value As String)
            mCreatedByName = value
        End Set
    End Property

    Public Property Estimate() As Decimal
        Get
            Return mEstimate
        End Get
        Set(ByVal value As Decimal)
            mEstimate = value
        End Set
    End Property

    Public Property FixedCost() As Boolean
        Get
            Return mFixedCost
        End Get
        Set(ByVal value As Boolean)
            mFixedCost = value
        End Set
    End Property

    Public Property HomeownerBillable() As Boolean
        Get
            Return mHomeownerBillable
        End Get
        Set(ByVal value As Boolean)
            mHomeownerBillable = value
        End Set
    End Property

    Public Property PrintInvoiceOnly() As Boolean
        Get
            Return mPrintInvoiceOnly
        End Get
        Set(ByVal value As Boolean)
            mPrintInvoiceOnly = value
        End Set
    End Property

    Public Property JobLocation() As String
        Get
            Return mJobLocation
        End Get
        Set(ByVal value As String)
            mJobLocation = value
        End Set
    End Property

    Public Property AssignedTo() As Integer
        Get
            Return mAssignedTo
        End Get
        Set(ByVal value As Integer)
            mAssignedTo = value
        End Set
    End Property

    Public Property Recurring() As Boolean
        Get
            Return mRecurring
        End Get
        Set(ByVal value As Boolean)
            mRecurring = value
        End Set
    End Property

    Public Property RecInvCategoryID() As Integer
        Get
            Return mRecInvCategoryID
        End Get
        Set(ByVal value As Integer)
            mRecInvCategoryID = value
        End Set
    End Property

    Public Property SchFrequency() As Integer
        Get
            Return mSchFrequency
        End Get
        Set(ByVal value As Integer)
            mSchFrequency = value
        End Set
    End Property

    Public Property SchStartDate() As Date
        Get
            Return mSchStartDate
        End Get
        Set(ByVal value As Date)
            mSchStartDate = value
        End Set
    End Property

    Public Property SchEndType() As Integer
        Get
            Return mSchEndType
        End Get
        Set(ByVal value As Integer)
            mSchEndType = value
        End Set
    End Property

    Public Property SchEndDate() As Date
        Get
            Return mSchEndDate
        End Get
        Set(ByVal value As Date)
            mSchEndDate = value
        End Set
    End Property

    Public Property RequestedBy() As RequestedBy
        Get
            Return mRequestedBy
        End Get
        Set(ByVal value As RequestedBy)
            mRequestedBy = value
        End Set
    End Property

#End Region

#End Region

#Region "Construction/Destruction"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Columns read without a Contains check must exist in the row's table, or the DataRow indexer
    ''' throws ArgumentException. Checked columns may be absent, and their fields then keep their
    ''' declared defaults. KB category and item names, the customer ID and the child lists are not
    ''' filled here.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mProblemID = iNull(dr("ProblemID"), 0, True)
        mGroupID = iNull(dr("GroupID"), 0, True)
        mClientID = iNull(dr("ClientID"), 0, True)
        ' RefType, Status, Source and RequestedBy are converted to integers and assigned straight
        ' into their enum fields.
        mRefType = iNull(dr("RefType"), 0, True)
        mRefID = iNull(dr("RefID"), 0, True)
        mLocX = iNull(dr("LocX"), 0, True)
        mLocY = iNull(dr("LocY"), 0, True)
        mLatitude = sNull(dr("Latitude"), 0, True)
        mLongitude = sNull(dr("Longitude"), 0, True)
        mKBCatID = iNull(dr("KBCatID"), 0, True)
        mKBItemID = iNull(dr("KBItemID"), 0, True)
        mProblemDate = dNull(dr("ProblemDate"), 0, True)
        mStatus = iNull(dr("Status"), 0, True)
        mSource = iNull(dr("Source"), 0, True)
        mPrint = bNull(dr("Print"), 0, True)
        mVendorID = iNull(dr("VendorID"), 0, True)
        mWorkOrderNumber = sNull(dr("WorkOrderNumber"), 0, True)
        mDescription = sNull(dr("Description"), 0, True)
        mDeadlineDate = dNull(dr("DeadlineDate"), 0, True)
        If dr.Table.Columns.Contains("Inspector") Then mInspector = sNull(dr("Inspector"), 0, True)
        mInspectorID = iNull(dr("InspectorID"), 0, True)
        mPrintTemplateID = iNull(dr("PrintTemplateID"), 0, True)
        If dr.Table.Columns.Contains("PrintTemplateName") Then mPrintTemplateName = sNull(dr("PrintTemplateName"), 0, True)
        If dr.Table.Columns.Contains("CreatedBy") Then mCreatedBy = iNull(dr("CreatedBy"), 0, True)
        If dr.Table.Columns.Contains("CreatedByName") Then mCreatedByName = sNull(dr("CreatedByName"), 0, True)
        If dr.Table.Columns.Contains("Estimate") Then mEstimate = decNull(dr("Estimate"), 0, True, Nothing)
        If dr.Table.Columns.Contains("FixedCost") Then mFixedCost = bNull(dr("FixedCost"), 0, True)
        If dr.Table.Columns.Contains("HomeownerBillable") Then mHomeownerBillable = bNull(dr("HomeownerBillable"), 0, True)
        If dr.Table.Columns.Contains("PrintInvoiceOnly") Then mPrintInvoiceOnly = bNull(dr("PrintInvoiceOnly"), 0, True)
        If dr.Table.Columns.Contains("JobLocation") Then mJobLocation = sNull(dr("JobLocation"), 0, True)
        If dr.Table.Columns.Contains("AssignedTo") Then mAssignedTo = iNull(dr("AssignedTo"), 0, True)
        If dr.Table.Columns.Contains("Recurring") Then mRecurring = bNull(dr("Recurring"), 0, True)
        If dr.Table.Columns.Contains("RecInvCategoryID") Then mRecInvCategoryID = iNull(dr("RecInvCategoryID"), 0, True)
        If dr.Table.Columns.Contains("SchFrequency") Then mSchFrequency = iNull(dr("SchFrequency"), 0, True)
        If dr.Table.Columns.Contains("SchStartDate") Then mSchStartDate = dNull(dr("SchStartDate"), 0, True)
        If dr.Table.Columns.Contains("SchEndType") Then mSchEndType = iNull(dr("SchEndType"), 0, True)
        If dr.Table.Columns.Contains("SchEndDate") Then mSchEndDate = dNull(dr("SchEndDate"), 0, True)
        If dr.Table.Columns.Contains("RequestedBy") Then mRequestedBy = iNull(dr("RequestedBy"), 0, True)
        If dr.Table.Columns.Contains("ProblemStatusID") Then mProblemStatusID = iNull(dr("ProblemStatusID"), 0, True)
    End Sub

#End Region

#Region "Functions/Subroutines"
    Private Sub LoadDBParams()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim params As New ArrayList
            params.Add(BuildParam(OleDbType.Integer, mProblemID, "@ProblemID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.VarChar, sNull(mWorkOrderNumber, 0, True), "@WorkOrderNumber", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mKBCatID, "@KBCatID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mInspectorID, "@InspectorID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Date, mProblemDate, "@ProblemDate", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Boolean, mPrint, "@Print", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mLocX, "@LocX", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mLocY, "@LocY", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.VarChar, sNull(mLatitude, 0, True), "@Latitude", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.VarChar, sNull(mLongitude, 0, True), "@Longitude", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.LongVarChar, sNull(mDescription, 0, True), "@Description", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mSource, "@Source", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mStatus, "@Status", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mVendorID, "@VendorID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Date, mDeadlineDate, "@DeadlineDate", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, iNull(mPrintTemplateID, 0, True), "@PrintTemplateID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.VarChar, sNull(mPrintTemplateName, 0, True), "@PrintTemplateName", ParameterDirection.Input, 200))
            params.Add(BuildParam(OleDbType.Decimal, sNull(mEstimate, 0, True), "@Estimate", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Boolean, sNull(mFixedCost, 0, True), "@FixedCost", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Boolean, bNull(mHomeownerBillable, 0, True), "@HomeownerBillable", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Boolean, bNull(mPrintInvoiceOnly, 0, True), "@PrintInvoiceOnly", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.VarChar, sNull(mJobLocation, 0, True), "@JobLocation", ParameterDirection.Input, 100))
            params.Add(BuildParam(OleDbType.Integer, mAssignedTo, "@AssignedTo", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Boolean, mRecurring, "@Recurring", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mRecInvCategoryID, "@RecInvCategoryID", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mSchFrequency, "@SchFrequency", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Date, mSchStartDate, "@SchStartDate", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mSchEndType, "@SchEndType", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Date, mSchEndDate, "@SchEndDate", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mRequestedBy, "@RequestedBy", ParameterDirection.Input, 0))
            params.Add(BuildParam(OleDbType.Integer, mProblemStatusID, "@ProblemStatusID", ParameterDirection.Input, 0))
            ' @UserID comes from the logged-in user, not from any field, so the same object saved
            ' by different users sends different values.
            params.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
            ' Output slot that Save reads after ExecuteSP to get the ID of a newly inserted
            ' problem.
            params.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
            mParams = params.ToArray(GetType(OleDbParameter))
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces mActions with the rows returned by LoadProblemActions. The list is cleared before
    ''' the ID check, so for a problem with no ID it ends up empty. Any unsaved actions, such as one
    ''' inserted by CloseFromViewer, are discarded.
    ''' </summary>
    Public Sub LoadActions()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim msg As String = ""
            Dim ds As New DataSet
            mActions.Clear()
            Dim sql As String = ""
            If mProblemID > 0 Then
                sql = "EXEC LoadProblemActions " & iNull(mProblemID, 1, True)
                ' The message from SelectFill is not inspected. If the fill produces no PA table,
                ' reading Rows throws, and the catch logs and rethrows that exception.
                DT.SelectFill(sql, "PA", ds, msg)
                For Each dr As DataRow In ds.Tables("PA").Rows
                    mActions.Add(New ProblemAction(dr))
                Next
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces mNotes with the maintenance notes stored for this problem. Unlike the other
    ''' loaders, it runs the query even when ProblemID is 0 or less. Clearing first drops any New or
    ''' Modified notes that have not been saved.
    ''' </summary>
    Public Sub LoadNotes()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sql As String = ""
            Dim msg As String = ""
            Dim ds As New DataSet
            mNotes.Clear()
            sql = "EXEC LoadNotes " & iNull(ObjectTypes.Maintenance, 1, True) & ", " & iNull(mProblemID, 1, True) & ", " & iNull(NoteTypes.Maintenance, 1, True)
            DT.SelectFill(sql, "N", ds, msg)
            For Each dr As DataRow In ds.Tables("N").Rows
                ' Each Note gets its own ConnectionParameters built from the current DT connection
                ' settings and the logged-in user.
                mNotes.Add(New Note(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dr))
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as LoadActions: the list is cleared first, filled only for a
    ''' positive ID, and each row is wrapped in a PicRec.
    ''' </summary>
    Public Sub LoadPictures()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim msg As String = ""
            Dim ds As New DataSet
            mPictures.Clear()
            Dim sql As String = ""
            If mProblemID > 0 Then
                sql = "EXEC LoadProblemPictures " & iNull(mProblemID, 1, True)
                DT.SelectFill(sql, "PR", ds, msg)
                For Each dr As DataRow In ds.Tables("PR").Rows
                    mPictures.Add(New PicRec(dr))
                Next
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Fills mVoiceRecordings from LoadViolationVoiceRecordings, passing this problem's ID. Rows
    ''' become PicRec objects, the same as pictures.
    ''' </summary>
    Public Sub LoadVoiceRecordings()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim msg As String = ""
            Dim ds As New DataSet
            mVoiceRecordings.Clear()
            Dim sql As String = ""
            If mProblemID > 0 Then
                sql = "EXEC LoadViolationVoiceRecordings " & iNull(mProblemID, 1, True)
                DT.SelectFill(sql, "PR", ds, msg)
                For Each dr As DataRow In ds.Tables("PR").Rows
                    mVoiceRecordings.Add(New PicRec(dr))
                Next
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the problem, then its pending actions and notes. For a problem with no ID yet, a new
    ''' work order number replaces any existing one before the parameters are built. If SaveProblem
    ''' fails, the error is shown in a message box and False is returned with no child saved.
    ''' Otherwise True is returned; the Boolean results of the action and note saves are not read,
    ''' and those calls may overwrite eMsg.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If mProblemID <= 0 Then
                mWorkOrderNumber = GetNewWorkOrderNumber()
            End If
            LoadDBParams()
            If Not DT.ExecuteSP("SaveProblem", mParams, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If
            ' The ID is read back only for a new problem; an existing ID is kept. For example, if
            ' a problem with ID 0 gets @NewID 57, mProblemID becomes 57 and each pending action
            ' and New note below is written with 57. Children are saved after this line so they
            ' receive the real ID.
            If mProblemID <= 0 Then mProblemID = iNull(mParams(mParams.Length - 1).Value, 0, True)
            For Each a As ProblemAction In mActions
                ' Stored actions carry a nonzero ID and are skipped. Only pending ones, such as
                ' the one Close inserts, are given the problem ID and saved.
                If a.ID = 0 Then
                    a.ProblemID = mProblemID
                    a.Save(eMsg)
                End If
            Next
            ' The loop reads the field, not the Notes property, so Save never triggers a note
            ' load. New and Modified notes are stamped with the maintenance type and this
            ' problem's ID before saving, and Deleted notes are deleted. Notes in any other state
            ' are left alone, and deleted notes remain in the list afterwards.
            For Each n As Note In mNotes
                Select Case n.State
                    Case ObjectStates.New, ObjectStates.Modified
                        n.RefType = ObjectTypes.Maintenance
                        n.Type = NoteTypes.Maintenance
                        n.RefID = mProblemID
                        n.Save(eMsg, iNull(mClientID, 0, True))
                    Case ObjectStates.Deleted
                        n.Delete(eMsg)
                End Select
            Next
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Runs DeleteObject with the maintenance object type, this problem's ID and the current user's
    ''' RefID, and returns whether the SQL call succeeded. The in-memory object, including its ID,
    ''' is left unchanged, and nothing stops a call with ID 0.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sql As String = ""
            sql = "EXEC DeleteObject " & iNull(ObjectTypes.Maintenance, 1, True) & ", " & iNull(mProblemID, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
            If Not DT.ExecuteSQL(sql, eMsg, Nothing) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Asks the database for the next work order number for this problem's group and the current
    ''' calendar year. The year comes from Now at save time, not from ProblemDate, so a problem
    ''' dated in December but first saved in January is numbered in the new year. The message output
    ''' m is not read.
    ''' </summary>
    Private Function GetNewWorkOrderNumber() As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sql As String = ""
            Dim wo As String = ""
            Dim m As String = ""
            sql = "EXEC GetNextWorkOrderNumberByGroupID " & iNull(mGroupID, 1, True) & ", " & iNull(Now.Year, 1, True)
            DT.SelectScalarString(sql, wo, m)
            Return wo
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function

#End Region

End Class
