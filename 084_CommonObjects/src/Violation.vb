' Models one violation record in memory: scalar fields filled from a DataRow, lists of actions,
' notes, fines, pictures, voice recordings and hearings, and a knowledge base category and item
' fetched on first read. Save writes the violation row first through LoadDBParams and takes the
' new ID from an output parameter. It then saves the new actions, hearings, notes and media under
' that ID. Close, CloseFromViewer, Duplicate and both AdvanceToNextStage overloads build new
' ViolationAction entries, insert them at the front of the action list and finish through Save.
' Stage advancement looks up the next stage, may post a fine to accounts receivable through
' TransactionProcess, and records each problem through LogError in an AdvanceResult instead of
' throwing. Most of Violation's own methods wrap their body in MethodTimeLogger enter, fault and
' log calls that time the method and rethrow any exception that escapes.
Imports CaliberData
Imports System.Data.OleDb
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects.Globals

''' <summary>
''' One violation and the records attached to it. The scalar properties are plain wrappers around
''' fields, while the child lists and knowledge base objects live in private fields that the loaders
''' replace and Save writes back. Several failure paths report through MsgBox, so they need an
''' interactive Windows Forms session to get past the dialog.
''' </summary>
Public Class Violation

#Region "Declarations"
    Private mViolationID As Integer
    ''' <summary>
    ''' Left empty on a new violation so that Save fetches one from GetNextViolationNumberByGroupID.
    ''' Duplicate never copies it, which is how a duplicate gets a number of its own in its target
    ''' group.
    ''' </summary>
    Private mViolationNumber As String
    Private mClientID As Integer
    ''' <summary>
    ''' Besides naming the group, this picks the numbering sequence that GetNewViolationNumber asks
    ''' for.
    ''' </summary>
    Private mGroupID As Integer
    Private mUnitID As Integer
    Private mUnitAccountID As Integer
    Private mKBCatID As Integer
    Private mKBItemID As Integer
    Private mInspectorID As Integer
    Private mViolationDate As Date
    ''' <summary>
    ''' Close and CloseFromViewer set this to today. Copy leaves it out, while Duplicate carries it
    ''' to the new violation.
    ''' </summary>
    Private mClosedDate As Date
    Private mPrint As Boolean
    Private mLocX As Integer
    Private mLocY As Integer
    Private mLatitude As String
    Private mLongitude As String
    Private mDescription As String
    ''' <summary>
    ''' Desktop is the default, so a violation built in code, or loaded from a row without a Source
    ''' column, is marked as Desktop. Several enum names share one number, so the stored integer
    ''' cannot tell which alias was used.
    ''' </summary>
    Private mSource As ViolationSources = ViolationSources.Desktop
    Private mAppealDate As Date
    Private mRequiredAction As String = ""
    Private mCreatedBy As Integer = 0
    Private mCreatedByName As String = ""

    ''' <summary>
    ''' Newest-first list of ViolationAction objects. Every method here that adds an action inserts
    ''' it at index 0, and Save writes only the entries whose ID is still 0.
    ''' </summary>
    Private mActions As New ArrayList
    Private mPrimaryRecipient As Contact
    ''' <summary>
    ''' Cached by the KBCat getter. It stays Nothing while mKBCatID is not positive or when the
    ''' lookup fails.
    ''' </summary>
    Private mKBCat As KBCategory
    Private mKBItem As KBItem
    ''' <summary>
    ''' Display text loaded from an Inspector column. Only InspectorID is sent when the violation is
    ''' saved.
    ''' </summary>
    Private mInspector As String
    ''' <summary>
    ''' Notes carry their own State, and Save acts only on New, Modified and Deleted entries. A note
    ''' removed from this list, rather than marked Deleted, is left untouched in storage.
    ''' </summary>
    Private mNotes As New ArrayList
    ''' <summary>
    ''' Save never writes fines. Each fine is saved on its own where it is created, in
    ''' AdvanceToNextStage and in Duplicate.
    ''' </summary>
    Private mFines As New ArrayList
    ''' <summary>
    ''' Pictures and voice recordings are both PicRec lists, saved or deleted by State in the same
    ''' way as notes.
    ''' </summary>
    Private mPictures As New ArrayList
    Private mVoiceRecordings As New ArrayList
    ''' <summary>
    ''' Every hearing in this list is saved on each call to Save, after its violation ID is set.
    ''' </summary>
    Private mHearings As New ArrayList
    ''' <summary>
    ''' Stored and sent as an integer. Close and CloseFromViewer turn the values 0, 1 and 2 into the
    ''' texts 'Open', 'Closed' and 'Monitored' through Choose.
    ''' </summary>
    Private mStatus As Enums.ViolationStatuses
    Private mMonitoredReasonID As Integer = 0
    ''' <summary>
    ''' Copy and Duplicate carry this over, but no row column fills it and LoadDBParams does not
    ''' send it, so here it lives only in memory.
    ''' </summary>
    Private mNextActionDate As Date
    ''' <summary>
    ''' Kept only in memory: no row column fills it and LoadDBParams does not send it. Copy carries
    ''' it over.
    ''' </summary>
    Private mPendingFineAmount As Decimal
    ''' <summary>
    ''' Filled from the row's ViolationActionID column, not from a column named after the property.
    ''' </summary>
    Private mCurrentReadyToPrintViolationActionID As Integer

    Private mParams() As OleDbParameter

    ''' <summary>
    ''' Both auto fine values get defaults when the object is built. A violation created in code has
    ''' auto fines on, starting on the day the object was constructed, unless a row or a caller
    ''' overrides them.
    ''' </summary>
    Private mAutoFines As Boolean = True
    Private mAutoFineStartDate As Date = Today

    ''' <summary>
    ''' Behavioral until a ViolationType column or the setter says otherwise.
    ''' </summary>
    Private mViolationType As KBItem.KBItemViolationTypes = KBItem.KBItemViolationTypes.Behavioral

    ''' <summary>
    ''' Set only from the ViolationLetterHold column or by LoadViolationLetterHoldFlag, and read
    ''' only through DoNotSendViolationLetter. Nothing in this class sets it back to False.
    ''' </summary>
    Private mDoNotSendViolation As Boolean = False
#End Region

#Region "Base Properties"
    ''' <summary>
    ''' Unique identifer for a violation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ViolationID() As Integer
        Set(ByVal Value As Integer)
            mViolationID = Value
        End Set
        Get
            Return mViolationID
        End Get
    End Property
    ''' <summary>
    ''' Number that serves as a reference number for each violation.
    ''' Contains 3 parts:  CLIENTABBREVIATION{Alphanumeric} - GROUPNUMBER{Number} - SEQUENTIALNUMBER{Number}
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ViolationNumber() As String
        Set(ByVal Value As String)
            mViolationNumber = Value
        End Set
        Get
            Return mViolationNumber
        End Get
    End Property
    ''' <summary>
    ''' Client associated with this violation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ClientID() As Integer
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
        Get
            Return mClientID
        End Get
    End Property
    ''' <summary>
    ''' Group associated with this violation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GroupID() As Integer
        Set(ByVal Value As Integer)
            mGroupID = Value
        End Set
        Get
            Return mGroupID
        End Get
    End Property
    ''' <summary>
    ''' Unit associated with this violation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UnitID() As Integer
        Set(ByVal Value As Integer)
            mUnitID = Value
        End Set
        Get
            Return mUnitID
        End Get
    End Property
    ''' <summary>
    ''' The UnitAccountID signifies a tenant's lease.  This ID number is
    ''' associated with a Database Key Code (ProjectedRents(Rent), RentTable(Tenant and Dates))
    ''' This property signifies who is involved in the violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UnitAccountID() As Integer
        Set(ByVal Value As Integer)
            mUnitAccountID = Value
        End Set
        Get
            Return mUnitAccountID
        End Get
    End Property
    ''' <summary>
    ''' The Knowledge Base category of this violation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property KBCatID() As Integer
        Set(ByVal Value As Integer)
            mKBCatID = Value
        End Set
        Get
            Return mKBCatID
        End Get
    End Property
    ''' <summary>
    ''' The Knowledge Base item associated with this violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property KBItemID() As Integer
        Set(ByVal Value As Integer)
            mKBItemID = Value
        End Set
        Get
            Return mKBItemID
        End Get
    End Property

    Public Property InspectorID() As Integer
        Set(ByVal Value As Integer)
            mInspectorID = Value
        End Set
        Get
            Return mInspectorID
        End Get
    End Property

    ''' <summary>
    ''' Loaded from the row and set by Duplicate to the current user, but it is not one of the
    ''' parameters LoadDBParams sends.
    ''' </summary>
    Public Property CreatedBy() As Integer
        Set(ByVal Value As Integer)
            mCreatedBy = Value
        End Set
        Get
            Return mCreatedBy
        End Get
    End Property

    Public Property CreatedByName() As String
        Set(ByVal Value As String)
            mCreatedByName = Value
        End Set
        Get
            Return mCreatedByName
        End Get
    End Property
    ''' <summary>
    ''' The violation date.  Determined by user input.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ViolationDate() As Date
        Set(ByVal Value As Date)
            mViolationDate = Value
        End Set
        Get
            Return mViolationDate
        End Get
    End Property
    ''' <summary>
    ''' If a violation is closed, store the closing date here.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ClosedDate() As Date
        Set(ByVal Value As Date)
            mClosedDate = Value
        End Set
        Get
            Return mClosedDate
        End Get
    End Property
    ''' <summary>
    ''' If a violation letter currently needs to be printed or has been printed recently
    ''' save the setting in the database.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Print() As Boolean
        Set(ByVal Value As Boolean)
            mPrint = Value
        End Set
        Get
            Return mPrint
        End Get
    End Property
    ''' <summary>
    ''' X coordinate on the screen where this violation is to be centered/located.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LocX() As Integer
        Set(ByVal Value As Integer)
            mLocX = Value
        End Set
        Get
            Return mLocX
        End Get
    End Property
    ''' <summary>
    ''' Y coordinate on the screen where this violation is to be centered/located.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LocY() As Integer
        Set(ByVal Value As Integer)
            mLocY = Value
        End Set
        Get
            Return mLocY
        End Get
    End Property
    ''' <summary>
    ''' Latitude on the screen where this violation is to be centered/located.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Latitude() As String
        Set(ByVal Value As String)
            mLatitude = Value
        End Set
        Get
            Return mLatitude
        End Get
    End Property
    ''' <summary>
    ''' Longitude on the screen where this violation is to be centered/located.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Longitude() As String
        Set(ByVal Value As String)
            mLongitude = Value
        End Set
        Get
            Return mLongitude
        End Get
    End Property
    ''' <summary>
    ''' Description of the violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Description() As String
        Set(ByVal Value As String)
            mDescription = Value
        End Set
        Get
            Return mDescription
        End Get
    End Property
    ''' <summary>
    ''' ViolationSources defines where the violation was generated.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Source() As ViolationSources
        Set(ByVal Value As ViolationSources)
            mSource = Value
        End Set
        Get
            Return mSource
        End Get
    End Property
    ''' <summary>
    ''' Defines the end of the appeal process for a violation.
    ''' Under most circumstances, this property is proctorship.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AppealDate() As Date
        Set(ByVal Value As Date)
            mAppealDate = Value
        End Set
        Get
            Return mAppealDate
        End Get
    End Property
    ''' <summary>
    ''' Primary contact for the unit account specified for this violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PrimaryRecipient() As Contact
        Get
            If mPrimaryRecipient Is Nothing Then GetPrimaryRecipient()
            Return mPrimaryRecipient
        End Get
    End Property
    ''' <summary>
    ''' Knowledge Base category for this violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property KBCat() As KBCategory
        Get
            ' The lookup runs only when nothing is cached and the ID is positive, so with an ID of
            ' 0 the getter returns Nothing without a query. A failed lookup shows a message box
            ' and leaves the cache empty, so the next read tries the lookup again.
            If mKBCat Is Nothing And mKBCatID > 0 Then GetKBCat()
            Return mKBCat
        End Get
    End Property
    ''' <summary>
    ''' Knowledge Base item for this violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property KBItem() As KBItem
        Get
            ' Same rule as KBCat: it loads only with a positive item ID and nothing cached, and
            ' after a failed lookup the next read queries again.
            If mKBItem Is Nothing And mKBItemID > 0 Then GetKBItem()
            Return mKBItem
        End Get
    End Property
    ''' <summary>
    ''' Inspector for this violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Inspector() As String
        Set(ByVal Value As String)
            mInspector = Value
        End Set
        Get
            Return mInspector
        End Get
    End Property
    ''' <summary>
    ''' An arraylist of associated notes.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Notes() As ArrayList
        Get
            If mNotes Is Nothing Then LoadNotes()
            Return mNotes
        End Get
    End Property
    ''' <summary>
    ''' Arraylist of all performed actions on this violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Actions() As ArrayList
        Get
            ' The setter replaces the list outright. Save then writes those entries of the new
            ' list whose ID is 0.
            Return mActions
        End Get
        Set(ByVal Value As ArrayList)
            mActions = Value
        End Set
    End Property
    ''' <summary>
    ''' An arraylist of assigned fines.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Fines() As ArrayList
        Get
            If mFines Is Nothing Then LoadFines()
            Return mFines
        End Get

    End Property
    ''' <summary>
    ''' An arraylist of pictures.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Pictures() As ArrayList
        Get
            If mPictures Is Nothing Then LoadPictures()
            Return mPictures
        End Get
    End Property
    ''' <summary>
    ''' An arraylist of voice recordings.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VoiceRecordings() As ArrayList
        Get
            If mVoiceRecordings Is Nothing Then LoadVoiceRecordings()
            Return mVoiceRecordings
        End Get
    End Property
    ''' <summary>
    ''' An arraylist of hearings held relative to this violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Hearings() As ArrayList
        Get
            If mHearings Is Nothing Then LoadHearings()
            Return mHearings
        End Get
    End Property
    ''' <summary>
    ''' Status of this violation.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Status() As AlmeVo.Enums.ViolationStatuses
        Set(ByVal Value As AlmeVo.Enums.ViolationStatuses)
            mStatus = Value
        End Set
        Get
            Return mStatus
        End Get
    End Property
    ''' <summary>
    ''' Monitored reasons are used to monitor tenant behavior thru third parties. 
    ''' Reasons are set in the application.  
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MonitoredReasonID() As Integer
        Set(ByVal Value As Integer)
            mMonitoredReasonID = Value
        End Set
        Get
            Return mMonitoredReasonID
        End Get
    End Property
    ''' <summary>
    ''' Next action date that deals with violation status "Monitored"
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NextActionDate() As Date
        Set(ByVal Value As Date)
            mNextActionDate = Value
        End Set
        Get
            Return mNextActionDate
        End Get
    End Property
    ''' <summary>
    ''' Pending fine amount assigned to the violation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PendingFineAmount() As Decimal
        Set(ByVal Value As Decimal)
            mPendingFineAmount = Value
        End Set
        Get
            Return mPendingFineAmount
        End Get
    End Property
    ''' <summary>
    ''' Required action associated with this violation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RequiredAction() As String
        Set(ByVal Value As String)
            mRequiredAction = Value
        End Set
        Get
            Return mRequiredAction
        End Get
    End Property
    ''' <summary>
    ''' ID for a violation action
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CurrentReadyToPrintViolationActionID() As Integer
        Set(ByVal Value As Integer)
            mCurrentReadyToPrintViolationActionID = Value
        End Set
        Get
            Return mCurrentReadyToPrintViolationActionID
        End Get
    End Property

    'Auto Fines
    Public ReadOnly Property DoNotSendViolationLetter() As Boolean
        Get
            ' The value comes from the loaded row, or from the lookup Save runs after it inserts a
            ' new violation.
            Return mDoNotSendViolation
        End Get
    End Property

    Public Property AutoFines() As Boolean
        Get
            Return mAutoFines
        End Get
        Set(ByVal value As Boolean)
            mAutoFines = value
        End Set
    End Property

    Public Property AutoFineStartDate() As Date
        Get
            Return mAutoFineStartDate
        End Get
        Set(ByVal value As Date)
            mAutoFineStartDate = value
        End Set
    End Property

#End Region

#Region "Private Properties"

    ''' <summary>
    ''' Nothing until it is first needed; see NextStage for how it is filled and reused.
    ''' </summary>
    Private mNextStage As ViolationActionShort = Nothing
    ''' <summary>
    ''' Nothing until the first logged error, or until the AdvanceToNextStage overload that takes
    ''' posting settings resets it.
    ''' </summary>
    Private mAdvanceResult As AdvanceResult = Nothing

#End Region

    ''' <summary>
    ''' The first read runs GetNextStageNew and caches the result. Later reads, and both
    ''' AdvanceToNextStage overloads, reuse the cached stage. Nothing in this class clears it, so a
    ''' second advance on the same object reuses the same stage unless a caller first sets it to
    ''' Nothing.
    ''' </summary>
    Public Property NextStage() As ViolationActionShort
        Get
            If mNextStage Is Nothing Then GetNextStageNew()
            Return mNextStage
        End Get
        Set(ByVal value As ViolationActionShort)
            mNextStage = value
        End Set
    End Property

    ''' <summary>
    ''' Read after an advance to see whether it worked. The overload that takes posting settings
    ''' first replaces it with a fresh successful result, while LogError creates it when needed.
    ''' </summary>
    Public Property AdvResults() As AdvanceResult
        Get
            Return mAdvanceResult
        End Get
        Set(ByVal value As AdvanceResult)
            mAdvanceResult = value
        End Set
    End Property

    ''' <summary>
    ''' Values follow declaration order from Mobile = 0 to [System] = 5, then the explicit values 6
    ''' to 9. Each later name that is set equal to another member shares that member's number. For
    ''' example, User, Standard and ViolationViewer are all stored as 1, like Desktop, and
    ''' NotificationModule is stored as 5.
    ''' </summary>
    Public Enum ViolationSources
        Mobile
        Desktop
        Web
        CaliberAnywhere
        CamMobile
        ' Made by the system itself (the auto fines run, 070).
        [System]
        ' Names the 005 (Caliber) files use.
        Architectural = 6
        Lease = 7
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        CALIBER = Desktop
        User = Desktop
        UserCreated = Desktop
        NotificationModule = [System]
        Action = 8
        ' The maintenance problem form (005 frmProblem) source.
        BM_Pro = 9
        ' Names the program (005) uses.
        Standard = Desktop
        ViolationViewer = Desktop
    End Enum

    ''' <summary>
    ''' Outcome of one stage advance for one violation. Successful starts True and turns False only
    ''' through the error constructor or AddError, so a single logged error marks the whole advance
    ''' failed even when later steps worked.
    ''' </summary>
    Public Class AdvanceResult
        Private mViolationID As Integer = 0
        Private mViolationNumber As String = ""
        Private mSuccessful As Boolean = True
        ''' <summary>
        ''' Nothing after the parameterless constructor until AddError runs. The other constructors
        ''' create the list.
        ''' </summary>
        Private mErrors As List(Of String) = Nothing

        Public Property ViolationID() As Integer
            Get
                Return mViolationID
            End Get
            Set(ByVal value As Integer)
                mViolationID = value
            End Set
        End Property

        Public Property ViolationNumber() As String
            Get
                Return mViolationNumber
            End Get
            Set(ByVal value As String)
                mViolationNumber = value
            End Set
        End Property

        Public Property Successful() As Boolean
            Get
                Return mSuccessful
            End Get
            Set(ByVal value As Boolean)
                mSuccessful = value
            End Set
        End Property

        Public Property Errors() As List(Of String)
            Get
                Return mErrors
            End Get
            Set(ByVal value As List(Of String))
                mErrors = value
            End Set
        End Property

        ''' <summary>
        ''' Leaves Successful True and Errors Nothing. The ID and number can then be set through the
        ''' properties.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Starts a successful result with an empty error list. AdvanceToNextStage with posting
        ''' settings uses it to start each advance clean.
        ''' </summary>
        Public Sub New(ByVal iViolationID As Integer, ByVal sViolationNumber As String)

            mViolationID = iViolationID
            mViolationNumber = sViolationNumber

            mErrors = New List(Of String)

        End Sub

        ''' <summary>
        ''' LogError uses this when no result exists yet, so the first error both creates the result
        ''' and marks it failed.
        ''' </summary>
        Public Sub New(ByVal iViolationID As Integer, ByVal sViolationNumber As String, ByVal erMsg As String)

            mViolationID = iViolationID
            mViolationNumber = sViolationNumber

            mErrors = New List(Of String)
            mErrors.Add(erMsg)
            mSuccessful = False

        End Sub

        ''' <summary>
        ''' Marks the result failed before adding the message, and creates the list if the
        ''' parameterless constructor left it Nothing.
        ''' </summary>
        Public Sub AddError(ByVal sErMsg As String)

            mSuccessful = False
            If mErrors Is Nothing Then mErrors = New List(Of String)
            mErrors.Add(sErMsg)

        End Sub
    End Class

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its declared default. Copy, Duplicate and callers building a new
    ''' violation start here, and the ViolationID of 0 makes the first Save an insert.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Constructor for a violation.
    ''' </summary>
    ''' <param name="dr">Row holding the violation's columns</param>
    Public Sub New(ByVal dr As DataRow)
        LoadViolationFromDataRow(dr)
    End Sub

    ''' <summary>
    ''' Each column is read only when the row's table has it, so one method serves both full rows
    ''' and narrower query results. A field whose column is missing keeps its current value. After
    ''' the DataRow constructor that value is the declared default, for example Source Desktop and
    ''' AutoFines True. Each value goes through an xNullFunctions helper before assignment.
    ''' </summary>
    Public Sub LoadViolationFromDataRow(ByVal dr As DataRow)

        If dr.Table.Columns.Contains("ViolationID") Then mViolationID = xNullFunctions.iNull(dr("ViolationID"), 0, True)
        If dr.Table.Columns.Contains("ViolationNumber") Then mViolationNumber = xNullFunctions.sNull(dr("ViolationNumber"), 0, True)
        If dr.Table.Columns.Contains("ClientID") Then mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
        If dr.Table.Columns.Contains("GroupID") Then mGroupID = xNullFunctions.iNull(dr("GroupID"), 0, True)
        If dr.Table.Columns.Contains("UnitID") Then mUnitID = xNullFunctions.iNull(dr("UnitID"), 0, True)
        If dr.Table.Columns.Contains("UnitAccountID") Then mUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)
        If dr.Table.Columns.Contains("KBCatID") Then mKBCatID = xNullFunctions.iNull(dr("KBCatID"), 0, True)
        If dr.Table.Columns.Contains("KBItemID") Then mKBItemID = xNullFunctions.iNull(dr("KBItemID"), 0, True)
        If dr.Table.Columns.Contains("InspectorID") Then mInspectorID = xNullFunctions.iNull(dr("InspectorID"), 0, True)
        If dr.Table.Columns.Contains("Inspector") Then mInspector = xNullFunctions.sNull(dr("Inspector"), 0, True)
        If dr.Table.Columns.Contains("ViolationDate") Then mViolationDate = xNullFunctions.dNull(dr("ViolationDate"), 0, True)
        If dr.Table.Columns.Contains("Print") Then mPrint = xNullFunctions.bNull(dr("Print"), 0, True)
        If dr.Table.Columns.Contains("LocX") Then mLocX = xNullFunctions.iNull(dr("LocX"), 0, True)
        If dr.Table.Columns.Contains("LocY") Then mLocY = xNullFunctions.iNull(dr("LocY"), 0, True)
        If dr.Table.Columns.Contains("Latitude") Then mLatitude = xNullFunctions.sNull(dr("Latitude"), 0, True)
        If dr.Table.Columns.Contains("Longitude") Then mLongitude = xNullFunctions.sNull(dr("Longitude"), 0, True)
        If dr.Table.Columns.Contains("Description") Then mDescription = xNullFunctions.sNull(dr("Description"), 0, True)
        ' Source and Status are read as integers and assigned straight into enum fields, so a
        ' number with no named member is kept as it is.
        If dr.Table.Columns.Contains("Source") Then mSource = xNullFunctions.iNull(dr("Source"), 0, True)
        If dr.Table.Columns.Contains("AppealDate") Then mAppealDate = xNullFunctions.dNull(dr("AppealDate"), 0, True)
        If dr.Table.Columns.Contains("Status") Then mStatus = xNullFunctions.iNull(dr("Status"), 0, True)
        If dr.Table.Columns.Contains("MonitoredReasonID") Then mMonitoredReasonID = xNullFunctions.iNull(dr("MonitoredReasonID"), 0, True)
        If dr.Table.Columns.Contains("ViolationActionID") Then
            mCurrentReadyToPrintViolationActionID = xNullFunctions.iNull(dr("ViolationActionID"), 0, True)
        End If

        If dr.Table.Columns.Contains("RequiredAction") Then mRequiredAction = xNullFunctions.sNull(dr("RequiredAction"), 0, True)

        If dr.Table.Columns.Contains("CreatedBy") Then mCreatedBy = xNullFunctions.iNull(dr("CreatedBy"), 0, True)
        If dr.Table.Columns.Contains("CreatedByName") Then mCreatedByName = xNullFunctions.sNull(dr("CreatedByName"), 0, True)

        If dr.Table.Columns.Contains("ClosedDate") Then mClosedDate = xNullFunctions.dNull(dr("ClosedDate"), 0, True)

        If dr.Table.Columns.Contains("ViolationType") Then mViolationType = xNullFunctions.iNull(dr("ViolationType"), 0, True)

        If dr.Table.Columns.Contains("AutoFines") Then mAutoFines = xNullFunctions.bNull(dr("AutoFines"), 0, True)
        If dr.Table.Columns.Contains("AutoFineStartDate") Then mAutoFineStartDate = xNullFunctions.dNull(dr("AutoFineStartDate"), 0, True)

        ' The letter-hold flag comes from a ViolationLetterHold column here. For a violation it
        ' has just inserted, Save asks the database through LoadViolationLetterHoldFlag instead.
        If dr.Table.Columns.Contains("ViolationLetterHold") Then mDoNotSendViolation = xNullFunctions.bNull(dr("ViolationLetterHold"), 0, True)

    End Sub
#End Region

    ''' <summary>
    ''' Asks GetUnitAccountViolationLetterHold about the violation's unit account and sets the
    ''' do-not-send flag when the scalar result is non-zero. It can only set the flag to True. An
    ''' exception in the lookup is caught and dropped, so the flag stays as it was and Save still
    ''' returns True.
    ''' </summary>
    Private Sub LoadViolationLetterHoldFlag()

        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim query As String
            Dim result As Long
            Dim error_message As String
            Dim ex As Exception

            Try
                query = "EXEC [GetUnitAccountViolationLetterHold] " & xNullFunctions.iNull(mUnitAccountID, 1, True)
                ' Reset before the call, so if the call leaves it untouched it reads as 0 and the
                ' flag is not changed.
                result = 0
                error_message = ""
                dt.SelectScalarInteger(query, result, error_message)

                If result <> 0 Then
                    mDoNotSendViolation = True
                End If
            Catch ex
                'Nothing
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try

    End Sub

#Region "Save/Load DB Parameters"
    Private Sub LoadDBParams()
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim tmpAL As New ArrayList

            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mViolationID, "@ViolationID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.VarChar, mViolationNumber, "@ViolationNumber", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mUnitID, "@UnitID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mKBCatID, "@KBCatID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mInspectorID, "@InspectorID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Date, mViolationDate, "@ViolationDate", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Date, mClosedDate, "@ClosedDate", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Boolean, mPrint, "@Print", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mLocX, "@LocX", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mLocY, "@LocY", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.VarChar, mLatitude, "@Latitude", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.VarChar, mLongitude, "@Longitude", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mSource, "@Source", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mStatus, "@Status", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Date, mAppealDate, "@AppealDate", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mRequiredAction, "@RequiredAction", ParameterDirection.Input, 0))

            tmpAL.Add(BuildParam.BuildParam(OleDbType.Boolean, mAutoFines, "@AutoFines", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Date, mAutoFineStartDate, "@AutoFineStartDate", ParameterDirection.Input, 0))

            ' The acting user comes from gUsr.RefID, not from mCreatedBy.
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
            ' Output slot for the new ID. Save reads it by position after the call, so a parameter
            ' added after this one without changing Save's index arithmetic would make Save read
            ' the wrong value.
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

            ' Optional trailing parameter. When it is present, @NewID is second from last, which
            ' is why Save subtracts 2 instead of 1.
            If mMonitoredReasonID > 0 Then
                tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mMonitoredReasonID, "@MonitoredReasonID", ParameterDirection.Input, 0))
            End If

            mParams = DirectCast(tmpAL.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

#End Region

#Region "Various Subroutines/Functions"

    ''' <summary>
    ''' Copy a violation to a new instance of it.
    ''' </summary>
    ''' <returns>A new violation object</returns>
    ''' <remarks></remarks>
    Public Function Copy() As Violation
        ' Builds a clone whose scalar fields are copied one by one. Notes, pictures and voice
        ' recordings are copied item by item with State set to New, so a later Save inserts them
        ' rather than updating the originals. ViolationID and ViolationNumber are copied too, so
        ' the clone still points at the same record until a caller changes them. Actions, fines,
        ' hearings, ClosedDate, RequiredAction, CreatedBy and the auto fine settings are not
        ' copied.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim r As New Violation
            With r
                .ViolationID = mViolationID
                .ViolationNumber = mViolationNumber
                .ClientID = mClientID
                .GroupID = mGroupID
                .UnitID = mUnitID
                .UnitAccountID = mUnitAccountID
                .KBCatID = mKBCatID
                .KBItemID = mKBItemID
                .InspectorID = mInspectorID
                .ViolationDate = mViolationDate
                .Print = mPrint
                .LocX = mLocX
                .LocY = mLocY
                .Latitude = mLatitude
                .Longitude = mLongitude
                .Description = mDescription
                .Source = mSource
                .AppealDate = mAppealDate
                .Inspector = mInspector
                .ViolationType = mViolationType

                ' Each source note, picture and recording is copied through its own Copy. The
                ' source objects keep their state, and only the copies are flagged New.
                For Each n As CommonClasses.Note In mNotes
                    Dim newN As CommonClasses.Note = n.Copy
                    newN.State = Enums.ObjectStates.New
                    .Notes.Add(newN)
                Next
                For Each p As PicRec In mPictures
                    Dim newI As PicRec = p.Copy
                    newI.State = Enums.ObjectStates.New
                    .Pictures.Add(newI)
                Next
                For Each p As PicRec In mVoiceRecordings
                    Dim newI As PicRec = p.Copy
                    newI.State = Enums.ObjectStates.New
                    .VoiceRecordings.Add(newI)
                Next
                .Status = mStatus
                .MonitoredReasonID = mMonitoredReasonID
                .NextActionDate = mNextActionDate
                .PendingFineAmount = mPendingFineAmount

            End With
            Return r
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Loaded from the ViolationType column and carried over by Copy, but LoadDBParams does not
    ''' send it.
    ''' </summary>
    Public Property ViolationType() As KBItem.KBItemViolationTypes
        Get
            Return mViolationType
        End Get
        Set(ByVal value As KBItem.KBItemViolationTypes)
            mViolationType = value
        End Set
    End Property

    ''' <summary>
    ''' Get the primary recipient that is associated with this violation.
    ''' </summary>
    ''' <remarks>
    ''' Set to Procedure LoadPrimaryRecipient()
    ''' Just in case for future development.
    ''' </remarks>
    Public Sub GetPrimaryRecipient()
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            'Set to Procedure LoadPrimaryRecipient()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' Runs GetKBCatSingle for mKBCatID and builds the cached category from the result. When
    ''' several rows come back the last one wins, and when none come back the cache stays Nothing. A
    ''' failure, whether returned or thrown, is shown in a message box and handled here, so the
    ''' outer logging Catch sees only exceptions raised by the message box itself.
    ''' </summary>
    Private Sub GetKBCat()

        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim tmpErrMsg As String = ""
                Dim tmpDS As New DataSet
                Dim tmpParams() As OleDbParameter
                Dim tmpAL As New ArrayList

                tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mKBCatID, "@KBCatID", ParameterDirection.Input, 0))
                tmpParams = DirectCast(tmpAL.ToArray(GetType(OleDbParameter)), OleDbParameter())

                Dim result As Boolean = dt.ExecuteSPFill("[GetKBCatSingle]", tmpParams, "KBCat", tmpDS, tmpErrMsg)
                If result = False Then
                    MsgBox(tmpErrMsg, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                '-----------------------------------------------
                'FILL IN KBCAT
                '-----------------------------------------------
                Dim tmpRow As DataRow
                For Each tmpRow In tmpDS.Tables("KBCat").Rows
                    mKBCat = New KBCategory(tmpRow)
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as GetKBCat, using GetKBItemSingle and mKBItemID. The last row returned becomes
    ''' the cached item, and a failure shows a message box and leaves the cache Nothing.
    ''' </summary>
    Private Sub GetKBItem()

        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim tmpErrMsg As String = ""
                Dim tmpDS As New DataSet
                Dim tmpParams() As OleDbParameter
                Dim tmpAL As New ArrayList

                tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input, 0))
                tmpParams = DirectCast(tmpAL.ToArray(GetType(OleDbParameter)), OleDbParameter())

                Dim result As Boolean = dt.ExecuteSPFill("[GetKBItemSingle]", tmpParams, "KBItem", tmpDS, tmpErrMsg)
                If result = False Then
                    MsgBox(tmpErrMsg, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                '-----------------------------------------------
                'FILL IN KBITEM
                '-----------------------------------------------
                Dim tmpRow As DataRow
                For Each tmpRow In tmpDS.Tables("KBItem").Rows
                    mKBItem = New KBItem(tmpRow)
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the notes associated with this violation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadNotes()
        ' Replaces the notes list with the rows from the LoadNotes procedure, selected by the
        ' violation object type, the violation ID and the violation note type. Unlike the other
        ' loaders it does not check for a positive ID first, so it runs the query even for an
        ' unsaved violation.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim errMsg As String = ""
            Dim tmpDs As New DataSet
            Dim sProcParam As String
            ' Cleared first, so repeated calls replace the list instead of appending duplicates.
            ' Any unsaved note changes held in the list are lost.
            mNotes.Clear()
            sProcParam = ""
            sProcParam = "EXEC LoadNotes " & xNullFunctions.iNull(Enums.ObjectTypes.Violation, 1, True) & ", " & xNullFunctions.iNull(mViolationID, 1, True) & ", " & xNullFunctions.iNull(Enums.NoteTypes.Violation, 1, True)

            ' The error text is not read. If no table named N ends up in the DataSet, reading its
            ' rows below throws, and the logging Catch rethrows that exception.
            dt.SelectFill(sProcParam, "N", tmpDs, errMsg)

            For Each tmpRow As DataRow In tmpDs.Tables("N").Rows
                ' Each note gets its own ConnectionParameters, built from dt's connection values
                ' and the current user.
                mNotes.Add(New CommonClasses.Note(New ConnectionParameters(dt.ConnectionString, dt.URL, dt.ConnectionType, gUsr), tmpRow))
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the actions associated with this violation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadActions()
        ' Replaces the action list with the rows from LoadViolationActions, and for an unsaved
        ' violation (ID not positive) just empties it. Because it clears the list first, the
        ' AdvanceToNextStage overloads load the list before inserting a new action, not after.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim errMsg As String = ""
            Dim tmpDs As New DataSet
            Dim sProcParam As String = ""
            mActions.Clear()

            If mViolationID > 0 Then
                sProcParam = "EXEC LoadViolationActions " & xNullFunctions.iNull(mViolationID, 1, True)
                dt.SelectFill(sProcParam, "VA", tmpDs, errMsg)

                For Each tmpRow As DataRow In tmpDs.Tables("VA").Rows
                    ' One ViolationAction per row, in the order the procedure returns the rows.
                    mActions.Add(New ViolationAction(tmpRow))
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the fines associated with this violation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadFines()
        ' Same clear-then-fill pattern, over the LoadFines procedure for this violation.
        ' AdvanceToNextStage calls it after posting and saving a fine, which replaces the list it
        ' just inserted into with the stored rows.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try

            Dim sprocstr As String = ""
            Dim errMsg As String = ""
            Dim tmpDs As New DataSet
            mFines.Clear()

            If mViolationID > 0 Then

                sprocstr = "EXEC LoadFines " & xNullFunctions.iNull(mViolationID, 1, True)
                dt.SelectFill(sprocstr, "F", tmpDs, errMsg)

                For Each tmpRow As DataRow In tmpDs.Tables("F").Rows
                    mFines.Add(New Fine(tmpRow))
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the pictures associated with this violation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadPictures()
        ' Clear-then-fill from LoadViolationPictures, one PicRec per row. For an unsaved violation
        ' the list is simply left empty.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sprocstr As String = ""
            Dim errMsg As String = ""
            Dim tmpDs As New DataSet
            mPictures.Clear()
            If mViolationID > 0 Then

                sprocstr = "EXEC LoadViolationPictures " & xNullFunctions.iNull(mViolationID, 1, True)
                dt.SelectFill(sprocstr, "PR", tmpDs, errMsg)

                For Each tmpRow As DataRow In tmpDs.Tables("PR").Rows
                    mPictures.Add(New PicRec(tmpRow))
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the voice recordings associated with this violation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadVoiceRecordings()
        ' Same as LoadPictures, but reads from LoadViolationVoiceRecordings. The rows also become
        ' PicRec objects and reuse the table name PR, which is harmless because each loader fills
        ' its own DataSet.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sprocstr As String = ""
            Dim errMsg As String = ""
            Dim tmpDs As New DataSet
            mVoiceRecordings.Clear()
            If mViolationID > 0 Then

                sprocstr = "EXEC LoadViolationVoiceRecordings " & xNullFunctions.iNull(mViolationID, 1, True)
                dt.SelectFill(sprocstr, "PR", tmpDs, errMsg)

                For Each tmpRow As DataRow In tmpDs.Tables("PR").Rows
                    mVoiceRecordings.Add(New PicRec(tmpRow))
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the hearings associated with this violation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadHearings()
        ' Clear-then-fill from LoadHearings, one Hearing per row. For an unsaved violation the
        ' list is left empty.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sprocstr As String = ""
            Dim errMsg As String = ""
            Dim tmpDs As New DataSet
            mHearings.Clear()
            If mViolationID > 0 Then

                sprocstr = "EXEC LoadHearings " & xNullFunctions.iNull(mViolationID, 1, True)
                dt.SelectFill(sprocstr, "H", tmpDs, errMsg)

                For Each tmpRow As DataRow In tmpDs.Tables("H").Rows
                    mHearings.Add(New Hearing(tmpRow))
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Save a violation
    ''' </summary>
    ''' <param name="eMsg">Pass as a defined variable using 'ref'</param>
    ''' <returns>True or False</returns>
    ''' <remarks>Returns as True or False based upon success.  The eMsg variable contains the error.</remarks>
    Public Function Save(ByRef eMsg As String, Optional bOverrideVersionNumber As Boolean = False) As Boolean
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {eMsg, bOverrideVersionNumber}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            ' Writes the violation first and its children after it, in the order the children
            ' depend on. The violation row goes first so a new one has an ID, then new actions,
            ' all hearings, changed notes, and changed pictures and recordings. A new violation
            ' gets a number when it has none or when bOverrideVersionNumber is True; if that
            ' fails, Save returns False before writing anything. The result is False only when the
            ' violation row or a new action fails, and later child saves can overwrite eMsg.
            Dim bNew As Boolean = False

            'Generate a new violation number if needed.
            If mViolationID <= 0 Then
                bNew = True
                ' In Visual Basic, Nothing compares equal to an empty string, so either of the
                ' first two tests covers both cases. The override forces a fresh number even when
                ' one is already set.
                If mViolationNumber Is Nothing Or mViolationNumber = "" Or bOverrideVersionNumber = True Then
                    Dim vNum As String = ""
                    If GetNewViolationNumber(vNum, eMsg) = False Then
                        Save = False
                        Exit Function
                    Else
                        mViolationNumber = vNum
                    End If
                End If
            End If

            'Save Violation
            LoadDBParams()
            ' On failure the error is shown in a message box as well as returned in eMsg. Nothing
            ' after this point runs, so no children are saved.
            If dt.ExecuteSP("SaveViolation", mParams, eMsg) = False Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Save = False
                Exit Function
            End If

            ' Read only for a new violation. Without a monitored reason there are 25 parameters
            ' and @NewID is at index 25 - 1 = 24. With one there are 26, and @NewID is still at
            ' index 26 - 2 = 24, because @MonitoredReasonID is appended after it.
            If mViolationID <= 0 Then mViolationID = xNullFunctions.iNull(mParams(mParams.Length - If(mMonitoredReasonID > 0, 2, 1)).Value, 0, True)


            'Save Action
            For Each a As ViolationAction In mActions
                ' Only actions with ID 0 are new, and they get the violation's ID here. This
                ' matters for a violation inserted in this call, whose actions were built while
                ' its ID was still 0. The first action that fails stops Save, after the violation
                ' row and the earlier actions have already been written.
                If a.ID = 0 Then
                    a.ViolationID = mViolationID
                    If a.Save(dt, eMsg) = False Then Save = False : Exit Function
                End If
            Next

            ' Every hearing is saved on every call, whatever its state, and its return value does
            ' not affect Save's result.
            For Each h As Hearing In mHearings
                h.ViolationID = mViolationID
                h.Save(eMsg)
            Next

            'Save Notes
            For Each n As CommonClasses.Note In mNotes
                ' Only New and Modified notes are written, each tagged as a violation note for
                ' this ID and passed the client ID. Deleted notes are removed, and notes in any
                ' other state are left alone.
                Select Case n.State
                    Case Enums.ObjectStates.New, Enums.ObjectStates.Modified
                        n.RefType = Enums.ObjectTypes.Violation
                        n.Type = Enums.NoteTypes.Violation
                        n.RefID = mViolationID
                        n.Save(eMsg, xNullFunctions.iNull(mClientID, 0, True))
                    Case Enums.ObjectStates.Deleted
                        n.Delete(eMsg)
                End Select
            Next

            'Save pictures
            For Each p As PicRec In mPictures
                ' Pictures are saved or deleted according to State. Unlike actions, hearings and
                ' notes, they are not assigned the violation ID here.
                If p.State = Enums.ObjectStates.New Or p.State = Enums.ObjectStates.Modified Then
                    p.Save(eMsg)
                ElseIf p.State = Enums.ObjectStates.Deleted Then
                    p.Delete(eMsg)
                End If
            Next

            'Save Voice Recordings
            For Each p As PicRec In mVoiceRecordings
                If p.State = Enums.ObjectStates.New Or p.State = Enums.ObjectStates.Modified Then
                    p.Save(eMsg)
                ElseIf p.State = Enums.ObjectStates.Deleted Then
                    p.Delete(eMsg)
                End If
            Next

            ' The letter-hold flag is looked up only for a violation inserted by this call, once
            ' its ID is known.
            If bNew = True Then LoadViolationLetterHoldFlag()
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Save the violation status (open, closed, monitored)
    ''' </summary>
    ''' <param name="eMsg">Pass as a defined variable using 'ref'</param>
    ''' <returns>True or False</returns>
    ''' <remarks>Returns as True or False based upon success.  The eMsg variable contains the error.</remarks>
    Public Function SaveViolationStatus(ByRef eMsg As String) As Boolean
        ' Writes only the status, with the violation ID and the current user, through
        ' SaveViolationStatus. No action entry is added and the children are untouched. A failure
        ' is shown in a message box and returned as False.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {eMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim tmpParams() As OleDbParameter
            Dim tmpAL As New ArrayList

            'Save Violation
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mViolationID, "@ViolationID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mStatus, "@Status", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
            tmpParams = DirectCast(tmpAL.ToArray(GetType(OleDbParameter)), OleDbParameter())
            If dt.ExecuteSP("[SaveViolationStatus]", tmpParams, eMsg) = False Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Calls DeleteObject with the violation object type, this ID and the current user, and returns
    ''' False with eMsg filled when the call fails. The in-memory object and its lists are left as
    ''' they are.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {eMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sqlstr As String = ""

            sqlstr = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.Violation, 1, True) & ", " & xNullFunctions.iNull(mViolationID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
            If dt.ExecuteSQL(sqlstr, eMsg, Nothing) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Set a violation as closed.
    ''' </summary>
    ''' <param name="eMsg">Pass as a defined variable using 'ref'</param>
    ''' <returns>True or False</returns>
    ''' <remarks>Returns as True or False based upon success.  The eMsg variable contains the error.</remarks>
    Public Function Close(ByRef eMsg As String) As Boolean
        ' Closes a saved violation that is open or monitored. It adds a ChangedStatus action at
        ' the front of the list, sets the status and today's closed date, and saves everything
        ' through Save. A violation that is already closed, or not yet saved, returns True without
        ' saving.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {eMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            ' Visual Basic evaluates the comparisons left to right before applying And, so this
            ' reads as: the status is not Closed, and the ID is positive.
            If mStatus = Enums.ViolationStatuses.Closed = False And mViolationID > 0 Then
                Dim newA As New ViolationAction
                ' Choose is 1-based, so status 0 gives 'Open', 1 gives 'Closed' and 2 gives
                ' 'Monitored'. For example, status 2 produces "Status was changed from 'Monitored'
                ' to 'Closed'." Any other value makes Choose return Nothing, and the old-status
                ' part comes out empty.
                newA.Action = "Status was changed from " & Choose(mStatus + 1, "'Open'", "'Closed'", "'Monitored'") & " to 'Closed'."
                newA.ActionDate = Now
                newA.ActionType = Enums.ViolationActions.ChangedStatus
                newA.Author = gUsr.DisplayFL
                newA.Printed = False
                newA.RefType = Enums.ViolationActionReferenceTypes.None
                newA.RefID = 0
                ' Actions made by Close are always marked with the Desktop source, whatever the
                ' violation's own source is.
                newA.Source = Violation.ViolationSources.Desktop
                newA.StageID = 0
                newA.TemplateID = 0
                newA.TemplateName = ""
                newA.ViolationID = mViolationID

                mStatus = Enums.ViolationStatuses.Closed
                mClosedDate = Today
                ' Inserted with ID 0 and the current violation ID, so Save's action loop writes
                ' it.
                mActions.Insert(0, newA)

                Return Save(eMsg)
            Else
                Return True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    Public Function CloseFromViewer(ByRef eMsg As String, ByVal sendLetterOnClose As Boolean, _
                                    ByVal onViolationCloseTemplateId As Integer, _
                                    ByVal onViolationCloseTemplate As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {eMsg, sendLetterOnClose, onViolationCloseTemplateId, onViolationCloseTemplate}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        ' Like Close, except that the added action depends on the letter choice. With
        ' sendLetterOnClose set and a positive template ID it records a "Ready to send"
        ' PrintedLetter action and sets Print. Otherwise it records a ChangedStatus action and
        ' clears Print. Unlike Close, it calls Save even when the violation is already closed or
        ' unsaved, so an unsaved violation gets inserted here.
        Try
            If mStatus = Enums.ViolationStatuses.Closed = False And mViolationID > 0 Then
                Dim newA As New ViolationAction

                newA = New ViolationAction

                newA.ActionDate = Now
                newA.Author = gUsr.DisplayFL
                newA.Printed = False
                newA.ViolationID = ViolationID
                newA.Source = Violation.ViolationSources.Desktop
                newA.RefType = Enums.ViolationActionReferenceTypes.None
                newA.RefID = 0
                newA.StageID = 0

                ' Both conditions are needed: with a template ID of 0 or less, the status-change
                ' action is used even when a letter was requested.
                If sendLetterOnClose = True And onViolationCloseTemplateId > 0 Then
                    newA.Action = "Ready to send '" + onViolationCloseTemplate + "' letter."
                    newA.ActionType = Enums.ViolationActions.PrintedLetter
                    newA.TemplateID = onViolationCloseTemplateId
                    newA.TemplateName = onViolationCloseTemplate
                    ' Set through the property, so the letter flag is sent with the row as @Print
                    ' when Save runs.
                    Me.Print = True
                Else
                    newA.Action = "Status was changed from " & Choose(mStatus + 1, "'Open'", "'Closed'", "'Monitored'") & " to 'Closed'."
                    newA.ActionType = Enums.ViolationActions.ChangedStatus
                    newA.TemplateID = 0
                    newA.TemplateName = ""
                    Me.Print = False
                End If

                mActions.Insert(0, newA)
                ' Status and ClosedDate are set only after the action text has been built, because
                ' that text reads the old status.
                Status = Enums.ViolationStatuses.Closed
                ClosedDate = Today
            End If
            Return Save(eMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try

    End Function

    ''' <summary>
    ''' Asks GetNextViolationNumberByGroupID for the next number of the violation's group in the
    ''' current calendar year and returns it through vNum. A False from the scalar call returns
    ''' False, and so does an exception, which also puts its message in erMsg. The year comes from
    ''' the clock, not from ViolationDate.
    ''' </summary>
    Private Function GetNewViolationNumber(ByRef vNum As String, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {vNum, erMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sqlstr As String = ""
            Try
                sqlstr = "EXEC [GetNextViolationNumberByGroupID] " & xNullFunctions.iNull(mGroupID, 1, True) & ", "
                sqlstr = sqlstr & xNullFunctions.iNull(Now.Year, 1, True)
                If dt.SelectScalarString(sqlstr, vNum, erMsg) = False Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Duplicate a violation
    ''' </summary>
    ''' <param name="iGroupID">ID of the possible new group that will be associated with this newly created violation</param>
    ''' <param name="iUnitID">ID of the possible new unit that will be associated with this newly created violation</param>
    ''' <param name="iUnitAccountID">Unit Account associated with the Group Unit</param>
    ''' <param name="bPostFines">Boolean flag to post fines</param>
    ''' <param name="eMsg">Pass as a defined variable using 'ref'</param>
    ''' <returns>True or False</returns>
    ''' <remarks>Returns as True or False based upon success.  The eMsg variable contains the error.</remarks>
    Public Function Duplicate(ByVal iGroupID As Integer, ByVal iUnitID As Integer, ByVal iUnitAccountID As Integer, ByVal bPostFines As Boolean, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {iGroupID, iUnitID, iUnitAccountID, bPostFines, eMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        ' Creates a new violation for another group, unit and unit account from this one, then
        ' carries its history over. The new row is saved first so it has an ID and a number. Then
        ' selected actions, optionally re-posted fines, notes with their documents, pictures and
        ' voice recordings are duplicated onto it. It returns False when any of the three IDs is
        ' 0, and also when the first save of the new violation fails.
        Try
            Dim sqlstr As String = ""
            ' The checks run in order, so when both the group and the unit are 0 the message names
            ' only the group.
            If iGroupID = 0 Or iUnitID = 0 Or iUnitAccountID = 0 Then
                If iGroupID = 0 Then
                    eMsg = "Missing GroupID"
                ElseIf iUnitID = 0 Then
                    eMsg = "Missing UnitID"
                Else
                    eMsg = "Missing UnitAccountID"
                End If
                Duplicate = False
            Else
                ' ViolationNumber is not copied and ViolationID is 0, so v1.Save treats the copy
                ' as new and fetches a number for the target group. CreatedBy becomes the current
                ' user rather than the original author.
                Dim v1 As New Violation
                With v1
                    .AppealDate = Me.mAppealDate
                    .ClientID = Me.mClientID
                    .ClosedDate = Me.mClosedDate
                    .CreatedBy = gUsr.RefID
                    .CreatedByName = gUsr.DisplayFL
                    .Description = Me.mDescription
                    .GroupID = iGroupID
                    .Inspector = Me.mInspector
                    .InspectorID = Me.mInspectorID
                    .KBCatID = Me.mKBCatID
                    .KBItemID = Me.mKBItemID
                    .Latitude = Me.mLatitude
                    .LocX = Me.mLocX
                    .LocY = Me.mLocY
                    .Longitude = Me.mLongitude
                    .NextActionDate = Me.mNextActionDate
                    .Print = Me.mPrint
                    .RequiredAction = Me.mRequiredAction
                    .Source = Me.mSource
                    .Status = Me.mStatus
                    .UnitAccountID = iUnitAccountID
                    .UnitID = iUnitID
                    .ViolationDate = Me.mViolationDate
                    .ViolationID = 0
                End With

                'Save A New Violation
                If v1.Save(eMsg) Then
                    'Sort a temp Actions arraylist before duplicating violation action objects
                    Dim tmpActions As ArrayList = CType(mActions.Clone, ArrayList)
                    ' The action list was cloned before sorting, so this violation's own list
                    ' keeps its order; the clone is shallow, so the action objects are shared.
                    ' ViolationActionSorter decides the order in which the actions are duplicated.
                    Dim s1 As New ViolationActionSorter
                    tmpActions.Sort(s1)
                    Dim lastAType As Enums.ViolationActions

                    For Each oA As ViolationAction In tmpActions
                        Dim newA As ViolationAction = Nothing
                        Dim iNewFineID As Integer = 0
                        'Copy Fines
                        If oA.ActionType = Enums.ViolationActions.Fined And bPostFines = True Then
                            ' Only Fined actions are re-posted, and only when bPostFines is True.
                            ' The action's RefID holds the ID of the fine it recorded, and a value
                            ' of 0 or less skips the posting.
                            Dim lastFineID As Integer = oA.RefID
                            Dim tmpDs As New DataSet
                            If lastFineID > 0 Then
                                ' The fine ID is an Integer, concatenated into the SQL text.
                                sqlstr = "SELECT * FROM Fines WHERE FineID = " & lastFineID
                                If dt.SelectFill(sqlstr, "Fines", tmpDs, eMsg) Then
                                    For Each tmpRow As DataRow In tmpDs.Tables("Fines").Rows
                                        Dim f1 As New Fine(tmpRow)

                                        Dim aret As ARTransaction = Nothing
                                        ' Reads the original AR transaction so the new one can
                                        ' reuse its basis, posting code, cost centers, source and
                                        ' T-account. The amount comes from the fine and the unit
                                        ' account from the target.
                                        Dim tmpARTrans As ARTransaction = CType(GetARTransaction(f1.ARTransID), ARTransaction)
                                        Dim tmpProcess As TransactionProcess = Nothing

                                        aret = New ARTransaction
                                        ' The process is created with the original transaction's
                                        ' cost center.
                                        tmpProcess = New TransactionProcess(tmpARTrans.CostCenterID)

                                        Dim bPosted As Boolean = False
                                        Try
                                            aret.ARBasis = tmpARTrans.ARBasis
                                            aret.Amount = f1.Amount
                                            aret.BatchID = 0
                                            aret.ClientID = mClientID
                                            aret.PostingCode = tmpARTrans.PostingCode
                                            aret.PostingCodeID = tmpARTrans.PostingCodeID
                                            aret.CCID = tmpARTrans.CCID
                                            aret.CostCenterID = tmpARTrans.CostCenterID
                                            ' Keeps the text up to the last '(' and appends the
                                            ' new violation number: 'Fine(X-1-7)' becomes 'Fine
                                            ' (Y-2-3)' when the new number is Y-2-3. An exception
                                            ' in this block is handled as a failed posting: the
                                            ' user is asked whether to go on.
                                            aret.Description = tmpARTrans.Description.Substring(0, tmpARTrans.Description.LastIndexOf("(")) & " (" & v1.ViolationNumber & ")"
                                            aret.PostingDate = Microsoft.VisualBasic.Today
                                            aret.RefNumber = ""
                                            aret.Source = tmpARTrans.Source
                                            aret.SplitLinkID = 0
                                            aret.TAcctID = tmpARTrans.TAcctID
                                            ' The re-posted amount is charged to the target unit
                                            ' account, not to this violation's.
                                            aret.UnitAccountID = iUnitAccountID
                                            aret.AppliedPayments.Clear()

                                            With tmpProcess
                                                .ARTransactions.Add(aret)
                                                .Amount = f1.Amount
                                                .Description = aret.Description
                                                .PostingCode = aret.PostingCode
                                                .PostingDate = Microsoft.VisualBasic.Today
                                                .Source = GeneralLedgerEntry.GLSources.AR
                                                bPosted = .PostAR(dt, 0, eMsg, False)
                                            End With
                                        Catch ex As Exception
                                            eMsg = ex.Message
                                        End Try
                                        ' With AndAlso the question is asked only when posting
                                        ' failed. Answering No stops Duplicate with False, leaving
                                        ' the new violation and whatever was already duplicated in
                                        ' place. Answering Yes goes on and saves the fine anyway.
                                        If Not bPosted AndAlso MsgBox("Posting the Fine to AR failed. " & vbNewLine & vbNewLine &
                                                  "The error message is:  " & eMsg & vbNewLine & vbNewLine &
                                                  "Do you want to continue with the notification process?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Transaction Failed") = MsgBoxResult.No Then
                                            Return False
                                        End If

                                        ' FineID is reset to 0 before the save. The ID the fine
                                        ' holds afterwards is what the duplicated Fined action is
                                        ' given.
                                        f1.FineID = 0
                                        If Not aret Is Nothing Then
                                            f1.ARTransID = aret.ID
                                        Else
                                            f1.ARTransID = 0
                                        End If

                                        f1.FineDate = Microsoft.VisualBasic.Today
                                        f1.ViolationID = v1.ViolationID
                                        f1.Save(dt, eMsg)
                                        iNewFineID = f1.FineID
                                        ' Exit For stops after the first row, so at most one fine
                                        ' is created for each Fined action.
                                        Exit For
                                    Next
                                End If
                            End If
                        End If

                        'Copy Actions
                        If oA.ActionType <> Enums.ViolationActions.Created And oA.ActionType <> Enums.ViolationActions.PrintedLetter And oA.ActionType <> Enums.ViolationActions.Status_All_Vehicles_Immobilize And (oA.ActionType <> Enums.ViolationActions.Fined Or bPostFines = True) Then
                            ' Created, PrintedLetter and Status_All_Vehicles_Immobilize actions
                            ' are never copied, and Fined actions only when bPostFines is True.
                            ' oA.Duplicate receives the new fine ID, which is 0 for every action
                            ' except a re-posted Fined one.
                            If oA.Duplicate(v1.ViolationID, iNewFineID, newA, eMsg) Then
                                If Not newA Is Nothing Then
                                    v1.Actions.Add(newA)
                                    lastAType = newA.ActionType
                                End If
                            End If
                        End If
                    Next
                    ' lastAType holds the type of the last action that was duplicated. When it is
                    ' a letter action, the new violation is flagged for printing and saved again.
                    If lastAType = Enums.ViolationActions.PrintedLetter Then
                        v1.Print = True
                        v1.Save(eMsg)
                    End If

                    'Copy Notes
                    If mNotes.Count = 0 Then LoadNotes()
                    ' Notes are loaded from the database only when the in-memory list is empty.
                    ' Otherwise the notes already held, including unsaved ones, are duplicated.
                    For Each n As CommonClasses.Note In mNotes
                        Dim newn As CommonClasses.Note = Nothing
                        If n.Duplicate(Enums.ObjectTypes.Violation, v1.ViolationID, newn, eMsg) Then
                            If Not newn Is Nothing Then
                                v1.Notes.Add(newn)
                                'Copy Note Documents
                                For Each doc As CommonClasses.Document In n.Documents
                                    Dim newDoc As CommonClasses.Document = Nothing
                                    ' Each document is duplicated under the new note's ID, with
                                    ' connection parameters built from dt's values and the current
                                    ' user.
                                    If doc.Duplicate(New ConnectionParameters(dt.ConnectionString, dt.URL, dt.ConnectionType, gUsr), newn.NoteID, newDoc, eMsg) Then
                                        newn.Documents.Add(newDoc)
                                    End If
                                Next
                            End If
                        End If
                    Next
                    'Copy Pictures
                    If mPictures.Count = 0 Then LoadPictures()
                    ' Same load-if-empty rule as for notes. Each PicRec duplicates itself under
                    ' the new violation ID, and voice recordings below follow the same steps.
                    For Each pr As PicRec In mPictures
                        Dim newpr As PicRec = Nothing
                        If pr.Duplicate(v1.ViolationID, newpr, eMsg) Then
                            If Not newpr Is Nothing Then v1.Pictures.Add(newpr)
                        End If
                    Next
                    'Copy Voice Recordings
                    If mVoiceRecordings.Count = 0 Then LoadVoiceRecordings()
                    For Each pr As PicRec In mVoiceRecordings
                        Dim newpr As PicRec = Nothing
                        If pr.Duplicate(v1.ViolationID, newpr, eMsg) Then
                            If Not newpr Is Nothing Then v1.VoiceRecordings.Add(newpr)
                        End If
                    Next

                    ' True once the new violation was saved, whatever happened to the individual
                    ' child copies.
                    Duplicate = True
                Else
                    Duplicate = False
                End If

            End If
            Return Duplicate
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Loads one AR transaction by ID through LoadARTransactionDetail. It has no declared return
    ''' type, so it returns Object and Duplicate casts the result. When the query fails or returns
    ''' no rows the result is Nothing, and with several rows the last one wins.
    ''' </summary>
    Private Function GetARTransaction(ByVal ARTransID As Integer)
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {ARTransID}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim aret As ARTransaction = Nothing
            Dim dstart As New DataSet, errMsg As String = ""
            Dim sqlStr As String = ""

            sqlStr = "EXEC LoadARTransactionDetail " & xNullFunctions.iNull(ARTransID, 1, True)
            If dt.SelectFill(sqlStr, "ART", dstart, errMsg) Then
                For Each r As DataRow In dstart.Tables("ART").Rows
                    aret = New ARTransaction(r, 1)
                Next
            End If
            Return aret
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

#Region "Next Action/Fine Determination Procedures"
    ''' <summary>
    ''' One input, the violation ID, used by both GetViolationNextActionStage and
    ''' GetViolationNextActionIDAndFine.
    ''' </summary>
    Private Function NextStageParams() As OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim tmpAL As New ArrayList
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mViolationID, "@ViolationID", ParameterDirection.Input, 0))
            Return DirectCast(tmpAL.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' LoadStagesForViolationItem is called with the client and the KB item, not with the violation
    ''' ID.
    ''' </summary>
    Private Function LoadStagesParams() As OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim tmpAL As New ArrayList
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input, 0))
            Return DirectCast(tmpAL.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function


    ''' <summary>
    ''' Collects errors for the current advance instead of throwing. The first error creates a
    ''' failed AdvanceResult carrying the violation's ID and number, and later errors are appended
    ''' to it. After the six-argument AdvanceToNextStage has reset the result, every call here adds
    ''' to that fresh result.
    ''' </summary>
    Private Sub LogError(ByVal erMsg As String)
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {erMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            If mAdvanceResult Is Nothing Then
                mAdvanceResult = New AdvanceResult(mViolationID, mViolationNumber, erMsg)
            Else
                mAdvanceResult.AddError(erMsg)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the next stage in two tries: GetViolationNextActionStage first, taking its first row,
    ''' and GetNextStageOld when that returns nothing. If both fail, the stage becomes an empty
    ''' ViolationActionShort and an error is logged. Without a positive violation, client and KB
    ''' item ID, nothing is queried, the fixed unspecified-error message is logged and the stage
    ''' stays Nothing. Exceptions are logged as well.
    ''' </summary>
    Private Sub GetNextStageNew()

        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                If mViolationID > 0 And mClientID > 0 And mKBItemID > 0 Then

                    Dim errMsg As String = ""
                    Dim ds As New DataSet

                    ' A failed call is logged, but the method does not return here. If the ns
                    ' table is then missing, reading it throws, and the Catch below logs that too.
                    If dt.ExecuteSPFill("[GetViolationNextActionStage]", NextStageParams(), "ns", ds, errMsg) = False Then
                        LogError(errMsg)
                    End If

                    For Each dr As DataRow In ds.Tables("ns").Rows
                        mNextStage = New ViolationActionShort(dr)
                        ' Leaving after the first row skips both the fallback and the final error
                        ' log.
                        Exit Sub
                    Next

                    If mNextStage Is Nothing Then
                        'Legacy New Stage Calculation for RAW data migration
                        GetNextStageOld()

                        If mNextStage Is Nothing Then
                            'cannont find
                            mNextStage = New ViolationActionShort
                            LogError("NextStage object was not loaded properly.")
                        End If

                        ' This exit leaves the unspecified-error line below to the case where the
                        ' ID check failed.
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                LogError(ex.ToString)
                Exit Sub
            End Try

            LogError("Unspecified Error: CODE ZEBRA_NEW")

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Two-step lookup. GetViolationNextActionIDAndFine gives the next stage ID from its first row.
    ''' LoadStagesForViolationItem then lists the stages for the client and KB item, and the stage
    ''' with that StageID becomes the next stage. A stage ID of 0, or no matching stage, logs an
    ''' error and leaves the stage Nothing.
    ''' </summary>
    Private Sub GetNextStageOld()

        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                If mViolationID > 0 And mClientID > 0 And mKBItemID > 0 Then

                    Dim errMsg As String = ""
                    Dim nextStageID As Integer = 0
                    Dim nextFineAmount As String
                    Dim ds As New DataSet


                    If dt.ExecuteSPFill("[GetViolationNextActionIDAndFine]", NextStageParams(), "ns", ds, errMsg) = False Then
                        LogError(errMsg)
                    End If

                    For Each dr As DataRow In ds.Tables("ns").Rows
                        nextStageID = xNullFunctions.iNull(dr("NextStageID"), 0, True)
                        nextFineAmount = xNullFunctions.sNull(dr("NextFineAmount"), 0, True)
                        Exit For
                    Next


                    ' For example, a next stage ID of 3 is compared with each listed stage's
                    ' StageID, and the loop stops at the first stage whose StageID is 3, wherever
                    ' that row sits in the list.
                    If nextStageID > 0 Then
                        ds = New DataSet
                        If dt.ExecuteSPFill("[LoadStagesForViolationItem]", LoadStagesParams(), "stages", ds, errMsg) = False Then
                            LogError(errMsg)
                        End If

                        Dim s As ViolationActionShort
                        For index As Integer = 0 To ds.Tables("stages").Rows.Count - 1
                            s = New ViolationActionShort(ds.Tables("stages").Rows(index))

                            If s.StageID = nextStageID Then
                                mNextStage = s
                                Exit Sub
                            End If
                        Next

                        'cannont find
                        LogError("Next stage was not found.")
                        Exit Sub
                    End If

                    LogError("NextStageID was not loaded properly.")
                    Exit Sub
                End If
            Catch ex As Exception
                LogError(ex.ToString)
                Exit Sub
            End Try

            LogError("Unspecified Error: CODE ZEBRA_OLD")

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Holds the compliance accounting settings a fine posting needs: the posting code, the client
    ''' and group cost center IDs, and the compliance transaction account. The long constructor
    ''' takes them from the caller. The short one keeps only the violation ID, and LoadProperties
    ''' must then be called to fill them from the database.
    ''' </summary>
    Private Class MassAdvanceHelper
        Private mCompliancePostingCode As PostingCode = Nothing
        Private mClientComplianceCCID As Integer = 0
        Private mGroupComplianceCCID As Integer = 0
        Private mClientComplianceTransactionAccountID As Integer = 0
        Private mViolationID As Integer = 0

        Public Property CompliancePostingCode() As PostingCode
            Get
                Return mCompliancePostingCode
            End Get
            Set(ByVal value As PostingCode)
                mCompliancePostingCode = value
            End Set
        End Property

        Public Property ClientComplianceCCID() As Integer
            Get
                Return mClientComplianceCCID
            End Get
            Set(ByVal value As Integer)
                mClientComplianceCCID = value
            End Set
        End Property

        Public Property GroupComplianceCCID() As Integer
            Get
                Return mGroupComplianceCCID
            End Get
            Set(ByVal value As Integer)
                mGroupComplianceCCID = value
            End Set
        End Property

        Public Property ClientComplianceTransactionAccountID() As Integer
            Get
                Return mClientComplianceTransactionAccountID
            End Get
            Set(ByVal value As Integer)
                mClientComplianceTransactionAccountID = value
            End Set
        End Property

        Public Sub New(ByVal iViolationID As Integer)
            mViolationID = iViolationID
        End Sub

        Public Sub New(ByVal iViolationID As Integer, ByVal oPostingCode As PostingCode, ByVal iClientCCID As Integer, ByVal iGroupCCID As Integer, ByVal iComplianceTAcctID As Integer)
            mViolationID = iViolationID
            mCompliancePostingCode = oPostingCode
            mClientComplianceCCID = iClientCCID
            mGroupComplianceCCID = iGroupCCID
            mClientComplianceTransactionAccountID = iComplianceTAcctID
        End Sub

        ''' <summary>
        ''' Returns False, with erMsg set, when there is no positive violation ID, when the call
        ''' fails, when the props table has no rows, and on any exception. Only the first row is
        ''' read. If the result has no table named props at all, it returns True and the settings
        ''' keep their defaults, which the advance then reports as missing compliance settings.
        ''' </summary>
        Public Function LoadProperties(ByRef erMsg As String) As Boolean
            Try
                If mViolationID <= 0 Then
                    erMsg = "ViolationID isn't being loaded."
                    Return False
                End If

                Dim ds As New DataSet
                ' GetParams builds the single @ViolationID parameter for this call.
                If dt.ExecuteSPFill("[GetMassViolationAdvancementProperties]", GetParams(mViolationID), "props", ds, erMsg) = False Then Return False

                If Not ds.Tables("props") Is Nothing Then
                    If ds.Tables("props").Rows.Count > 0 Then
                        Dim dr As DataRow = ds.Tables("props").Rows(0)
                        ' The posting code is built from the same row that carries the cost center
                        ' and account columns.
                        mCompliancePostingCode = New PostingCode(dr)
                        mClientComplianceCCID = xNullFunctions.iNull(dr("ClientCCID"), 0, True)
                        mGroupComplianceCCID = xNullFunctions.iNull(dr("GroupCCID"), 0, True)
                        mClientComplianceTransactionAccountID = xNullFunctions.iNull(dr("ClientTAID"), 0, True)
                    Else
                        erMsg = "Violation's MassAdvanceHelper not being populated."
                        Return False
                    End If
                End If
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        End Function

        Private Function GetParams(ByVal iViolationID As Integer) As OleDbParameter()
            Dim tmpAL As New ArrayList
            tmpAL.Add(BuildParam.BuildParam(OleDbType.Integer, iViolationID, "@ViolationID", ParameterDirection.Input, 0))
            Return DirectCast(tmpAL.ToArray(GetType(OleDbParameter)), OleDbParameter())
        End Function
    End Class

    ''' <summary>
    ''' Advance the violation to the next stage
    ''' </summary>
    ''' <param name="dtActionDate">Date used for all database transactions</param>
    Public Sub AdvanceToNextStage(ByVal dtActionDate As Date, ByVal dtActionDateFull As Date, ByVal oPostingCode As PostingCode, ByVal iClientCCID As Integer, ByVal iGroupCCID As Integer, ByVal iComplianceTAcctID As Integer)

        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {dtActionDate, dtActionDateFull, oPostingCode, iClientCCID, iGroupCCID, iComplianceTAcctID}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            ' Advances the violation using posting settings supplied by the caller. It resets
            ' AdvResults and resolves the next stage. When the stage assesses a positive fine, it
            ' checks the compliance posting code, the transaction account and, if the client
            ' forces cost centers, the cost center, then posts the fine to AR and saves a Fine and
            ' a Fined action. It then adds a "Ready to send" letter action, sets Print and saves.
            ' Exceptions in the body are caught and logged rather than thrown.
            Try
                Dim tmpErrMsg As String = ""

                ' A fresh successful result each time, so AdvResults describes only this advance.
                mAdvanceResult = New AdvanceResult(mViolationID, mViolationNumber)

                ' A stage cached by an earlier read of NextStage, or by a previous advance, is
                ' reused without a new lookup.
                If mNextStage Is Nothing Then GetNextStageNew()

                If Not mNextStage Is Nothing Then
                    Dim tmpAction As New ViolationAction

                    Dim bProceed As Boolean = True

                    Dim MassAdvanceHelper As New MassAdvanceHelper(mViolationID, oPostingCode, iClientCCID, iGroupCCID, iComplianceTAcctID)

                    If bProceed = True Then
                        'Assess Fine
                        Dim oFine As Fine = Nothing
                        Dim oARTransaction As ARTransaction = Nothing
                        Dim oTransactionProcess As TransactionProcess = Nothing
                        Dim bPostFine As Boolean = True
                        Dim bComplianceCCID As Boolean = True
                        Dim iComplianceCostCenterID As Integer = 0

                        ' A stage with AssessFine off, or with an amount of 0 or less, skips
                        ' straight to the letter action.
                        If mNextStage.AssessFine And xNullFunctions.decNull(mNextStage.FineAmount, 0, True, Nothing) > 0 Then

                            Dim oComplianceCode As PostingCode = MassAdvanceHelper.CompliancePostingCode
                            Dim bComplianceCodeFailed As Boolean = False
                            If oComplianceCode Is Nothing Then
                                bComplianceCodeFailed = True
                            Else
                                ' A posting code with ID 0 counts as not loaded, just like
                                ' Nothing.
                                If oComplianceCode.ID = 0 Then bComplianceCodeFailed = True
                            End If
                            ' Any failed check sets bComplianceCCID to False, which stops the
                            ' fine, but the letter action below is still added.
                            If bComplianceCodeFailed = True Then
                                tmpErrMsg = String.Format("Fine not posted: Could not load the Compliance Posting Code.", mViolationNumber)
                                LogError(tmpErrMsg)
                                bComplianceCCID = False
                            End If

                            'COMPLIANCE T-ACCT CHECK
                            Dim iComplianceTAcct As Integer = MassAdvanceHelper.ClientComplianceTransactionAccountID
                            ' Checked even when the posting code failed, so both problems are
                            ' logged in one pass.
                            If iComplianceTAcct = 0 Then
                                tmpErrMsg = "Fine not posted: Missing Compliance Transaction Account settings."
                                LogError(tmpErrMsg)
                                bComplianceCCID = False
                            End If

                            'COMPLIANCE CC CHECK
                            If bComplianceCCID = True Then
                                ' Cost centers are checked only for clients where
                                ' CCSettings.ForceCostCenters returns True. Otherwise
                                ' iComplianceCostCenterID stays 0, and the transaction is posted
                                ' with cost center 0.
                                If CCSettings.ForceCostCenters(mClientID) Then
                                    iComplianceCostCenterID = MassAdvanceHelper.ClientComplianceCCID
                                    ' The client setting may hold the special ClientCC_UseGroup
                                    ' value, which switches to the group's cost center. For
                                    ' example, a client value of ClientCC_UseGroup with a group
                                    ' value of 12 posts under 12, while a group value of 0 stops
                                    ' the fine.
                                    If iComplianceCostCenterID = Enums.CostCenterSpecialValues.ClientCC_UseGroup Then
                                        iComplianceCostCenterID = MassAdvanceHelper.GroupComplianceCCID
                                        If iComplianceCostCenterID <= 0 Then
                                            tmpErrMsg = "Fine not posted: The Compliance Cost Center is specified to use the group cost center and this group has no cost center configured."
                                            LogError(tmpErrMsg)
                                            bComplianceCCID = False
                                        End If
                                    Else
                                        If iComplianceCostCenterID <= 0 Then
                                            tmpErrMsg = "Fine not posted: The Compliance Cost Center has not been configured and this client requires the use of Cost Centers."
                                            LogError(tmpErrMsg)
                                            bComplianceCCID = False
                                        End If
                                    End If
                                End If
                            End If


                            If bComplianceCCID = True Then
                                oARTransaction = New ARTransaction
                                ' The process is created with the resolved cost center, which is 0
                                ' when the client does not force cost centers.
                                oTransactionProcess = New TransactionProcess(iComplianceCostCenterID)

                                Try
                                    With oARTransaction
                                        ' The fine amount, the compliance posting code and the
                                        ' action date go both on the transaction and on the
                                        ' process that wraps it.
                                        .ARBasis = GetClientARBasis(mClientID)
                                        .Amount = mNextStage.FineAmount
                                        .BatchID = 0
                                        .ClientID = mClientID
                                        .CostCenterID = iComplianceCostCenterID
                                        .PostingCode = oComplianceCode
                                        .PostingCodeID = oComplianceCode.ID
                                        ' The category and item are read through KBCat and
                                        ' KBItem, which load them when they have not been read
                                        ' yet.
                                        .Description = String.Format("{0} - {1} {2}", KBCat.CategoryName, KBItem.ItemName, mViolationNumber)
                                        .PostingDate = dtActionDate
                                        .RefNumber = ""
                                        .Source = 0
                                        .SplitLinkID = 0
                                        .TAcctID = iComplianceTAcct
                                        .UnitAccountID = mUnitAccountID
                                        .AppliedPayments.Clear()
                                    End With

                                    With oTransactionProcess
                                        .ARTransactions.Add(oARTransaction)
                                        .Amount = mNextStage.FineAmount
                                        .Description = KBCat.CategoryName & " - " & KBItem.ItemName & " (" & mViolationNumber & ")"
                                        .PostingCode = oComplianceCode
                                        .PostingDate = dtActionDate
                                        .Source = 0
                                    End With


                                    ' A post that fails or throws stops the fine and its Fined
                                    ' action, but the letter action below is still written.
                                    If oTransactionProcess.PostAR(dt, 0, tmpErrMsg, False) = False Then
                                        tmpErrMsg = "Fine not posted: " & tmpErrMsg
                                        LogError(tmpErrMsg)
                                        bPostFine = False
                                    End If
                                Catch ex As Exception
                                    LogError("Fine not posted: " & ex.Message)
                                    bPostFine = False
                                End Try
                            Else
                                bPostFine = False
                            End If

                            If bPostFine = True Then
                                oFine = New Fine

                                oFine.Amount = mNextStage.FineAmount
                                If Not oARTransaction Is Nothing Then
                                    oFine.ARTransID = oARTransaction.ID
                                Else
                                    oFine.ARTransID = 0
                                End If
                                oFine.Author = gUsr.DisplayFL
                                oFine.FineDate = dtActionDate
                                oFine.ViolationID = mViolationID
                                ' The Fined action below refers to the fine by the FineID it holds
                                ' after this save.
                                oFine.Save(dt, tmpErrMsg)

                                ' Put at the front of the in-memory list. LoadFines below then
                                ' replaces the list with the stored rows.
                                If mFines Is Nothing Then mFines = New ArrayList
                                mFines.Insert(0, oFine)
                                tmpAction.Action = String.Format("Assessed fine in the amount of:  {0}.", FormatCurrency(mNextStage.FineAmount))

                                ' Lets the Windows Forms message loop run between the steps of the
                                ' advance.
                                System.Windows.Forms.Application.DoEvents()
                                ' Joins the date from dtActionDate and the current clock time as
                                ' text. The letter action below builds the same kind of value with
                                ' New DateTime instead.
                                tmpAction.ActionDate = dtActionDate.ToShortDateString & " " & Now.ToShortTimeString
                                tmpAction.ActionType = AlmeVo.Enums.ViolationActions.Fined
                                tmpAction.Author = gUsr.DisplayFL
                                tmpAction.Printed = False
                                tmpAction.RefType = AlmeVo.Enums.ViolationActionReferenceTypes.Fine
                                tmpAction.RefID = oFine.FineID
                                tmpAction.Source = Violation.ViolationSources.Desktop
                                tmpAction.StageID = mNextStage.StageID
                                tmpAction.TemplateID = mNextStage.TemplateID
                                tmpAction.TemplateName = mNextStage.TemplateName
                                tmpAction.ViolationID = mViolationID

                                If mActions Is Nothing Then mActions = New ArrayList
                                ' Existing actions are loaded before the insert because
                                ' LoadActions clears the list, so loading after the insert would
                                ' drop the new action. Save then writes only the entries whose ID
                                ' is 0.
                                If mActions.Count = 0 Then LoadActions()

                                mActions.Insert(0, tmpAction)
                                ' This save writes the Fined action on its own, before the letter
                                ' action is built; the letter action gets a separate save.
                                If Not Save(tmpErrMsg) Then LogError(tmpErrMsg)
                                LoadFines()
                            End If
                        End If

                        'Determine Action(s) to take place
                        tmpAction = New ViolationAction
                        ' The letter action is added whether or not a fine was due or was posted.
                        tmpAction.Action = String.Format("Ready to send '{0}' letter.", mNextStage.TemplateName)
                        System.Windows.Forms.Application.DoEvents()
                        ' Keeps the calendar day of dtActionDate and takes the hour, minute and
                        ' second from the clock, so any time of day held in dtActionDate is
                        ' replaced.
                        tmpAction.ActionDate = New DateTime(dtActionDate.Year, dtActionDate.Month, dtActionDate.Day, Now.Hour, Now.Minute, Now.Second)
                        tmpAction.ActionType = AlmeVo.Enums.ViolationActions.PrintedLetter
                        tmpAction.Author = gUsr.DisplayFL

                        tmpAction.Printed = False
                        ' Set on the field directly; the Save below sends it as @Print.
                        mPrint = True

                        ' The letter refers to the fine only when one was posted in this call.
                        If Not oFine Is Nothing Then
                            tmpAction.RefType = AlmeVo.Enums.ViolationActionReferenceTypes.Fine
                            tmpAction.RefID = oFine.FineID
                        Else
                            tmpAction.RefType = AlmeVo.Enums.ViolationActionReferenceTypes.None
                            tmpAction.RefID = 0
                        End If
                        tmpAction.Source = Violation.ViolationSources.Desktop
                        tmpAction.StageID = mNextStage.StageID
                        tmpAction.TemplateID = mNextStage.TemplateID
                        tmpAction.TemplateName = mNextStage.TemplateName
                        tmpAction.ViolationID = mViolationID

                        If mActions Is Nothing Then mActions = New ArrayList
                        If mActions.Count = 0 Then LoadActions()

                        mActions.Insert(0, tmpAction)
                        If Not Save(tmpErrMsg) Then LogError(tmpErrMsg)
                    End If
                Else
                    tmpErrMsg = String.Format("The ViolationActionShort object is not being populated.", mViolationNumber)
                    LogError(tmpErrMsg)
                    Exit Sub
                End If

            Catch ex As Exception
                LogError(ex.ToString)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Legacy function for mass advance stages.
    ''' </summary>
    ''' <param name="dtActionDate">Date used for all database transactions</param>
    Public Sub AdvanceToNextStage(ByVal dtActionDate As Date, ByVal dtActionDateFull As Date)
        ' Variant of the advance that loads the posting settings itself through
        ' MassAdvanceHelper.LoadProperties for this violation. It differs from the overload above
        ' in three ways. It does not reset AdvResults, so errors add to any earlier result. A
        ' failed settings load skips both the fine and the letter action. A missing posting code
        ' or transaction account is logged as a cancelled process. Otherwise the fine and letter
        ' steps match.
        LoggingService.MethodTimeLogger.Enter(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), "Toolboxes.Violation Viewer", New Object() {dtActionDate, dtActionDateFull}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim tmpErrMsg As String = ""
                If mNextStage Is Nothing Then GetNextStageNew()
                If Not mNextStage Is Nothing Then
                    Dim tmpAction As New ViolationAction
                    Dim bProceed As Boolean = True

                    Dim MassAdvanceHelper As New MassAdvanceHelper(mViolationID)
                    ' When the settings cannot be loaded nothing else happens: no fine is posted
                    ' and no letter action is added.
                    If MassAdvanceHelper.LoadProperties(tmpErrMsg) = False Then
                        LogError(tmpErrMsg)
                        bProceed = False
                    End If

                    If bProceed = True Then
                        'Assess Fine
                        Dim oFine As Fine = Nothing
                        Dim oARTransaction As ARTransaction = Nothing
                        Dim oTransactionProcess As TransactionProcess = Nothing
                        Dim bPostFine As Boolean = True
                        Dim bComplianceCCID As Boolean = True
                        Dim iComplianceCostCenterID As Integer = 0

                        If mNextStage.AssessFine And xNullFunctions.decNull(mNextStage.FineAmount, 0, True, Nothing) > 0 Then

                            Dim oComplianceCode As PostingCode = MassAdvanceHelper.CompliancePostingCode
                            ' This first check only logs. The check below repeats it, and that is
                            ' the one that stops the fine.
                            If oComplianceCode Is Nothing OrElse oComplianceCode.ID = 0 Then
                                tmpErrMsg = String.Format("The Compliance PostingCode object is not being populated. Please contact Caliber Support. VIOLATION: {0}.", mViolationNumber)
                                LogError(tmpErrMsg)
                            End If


                            'COMPLIANCE T-ACCT CHECK
                            Dim iComplianceTAcct As Integer = MassAdvanceHelper.ClientComplianceTransactionAccountID
                            ' OrElse short-circuits, so oComplianceCode.ID is never read when the
                            ' code is Nothing.
                            If oComplianceCode Is Nothing OrElse oComplianceCode.ID = 0 OrElse iComplianceTAcct = 0 Then
                                tmpErrMsg = "Process cancelled due to improper Compliance Cost Center settings."
                                LogError(tmpErrMsg)
                                bPostFine = False
                            End If

                            'COMPLIANCE CC CHECK
                            If bPostFine = True Then
                                If CCSettings.ForceCostCenters(mClientID) Then
                                    iComplianceCostCenterID = MassAdvanceHelper.ClientComplianceCCID
                                    If iComplianceCostCenterID = Enums.CostCenterSpecialValues.ClientCC_UseGroup Then
                                        iComplianceCostCenterID = MassAdvanceHelper.GroupComplianceCCID
                                        If iComplianceCostCenterID <= 0 Then
                                            tmpErrMsg = "Fine not posted:" & vbNewLine & "The Compliance Cost Center is specified to use the group cost center and this group has no cost center configured."
                                            LogError(tmpErrMsg)
                                            bPostFine = False
                                        End If
                                    Else
                                        If iComplianceCostCenterID <= 0 Then
                                            tmpErrMsg = "Fine not posted:" & vbNewLine & "The Compliance Cost Center has not been configured and this client requires the use of Cost Centers."
                                            LogError(tmpErrMsg)
                                            bPostFine = False
                                        End If
                                    End If
                                End If
                            End If


                            If bPostFine = True Then
                                oARTransaction = New ARTransaction
                                oTransactionProcess = New TransactionProcess(iComplianceCostCenterID)

                                Try
                                    With oARTransaction
                                        .ARBasis = GetClientARBasis(mClientID)
                                        .Amount = mNextStage.FineAmount
                                        .BatchID = 0
                                        .ClientID = mClientID
                                        .CostCenterID = iComplianceCostCenterID
                                        .PostingCode = oComplianceCode
                                        .PostingCodeID = oComplianceCode.ID
                                        ' If KBCat or KBItem cannot be loaded they are Nothing, so
                                        ' reading CategoryName or ItemName throws, and the Catch
                                        ' below logs that as a failed posting.
                                        .Description = String.Format("{0} - {1} {2}", KBCat.CategoryName, KBItem.ItemName, mViolationNumber)
                                        .PostingDate = dtActionDate
                                        .RefNumber = ""
                                        .Source = 0
                                        .SplitLinkID = 0
                                        .TAcctID = iComplianceTAcct
                                        .UnitAccountID = mUnitAccountID
                                        .AppliedPayments.Clear()
                                    End With

                                    With oTransactionProcess
                                        .ARTransactions.Add(oARTransaction)
                                        .Amount = mNextStage.FineAmount
                                        .Description = KBCat.CategoryName & " - " & KBItem.ItemName & " (" & mViolationNumber & ")"
                                        .PostingCode = oComplianceCode
                                        .PostingDate = dtActionDate
                                        .Source = 0
                                    End With


                                    If oTransactionProcess.PostAR(dt, 0, tmpErrMsg, False) = False Then
                                        tmpErrMsg = "Process cancelled due to error posting Fine: " & vbNewLine & tmpErrMsg
                                        LogError(tmpErrMsg)
                                        bPostFine = False
                                    End If
                                Catch ex As Exception
                                    LogError("Process cancelled due to error posting Fine: " & vbNewLine & ex.Message)
                                    bPostFine = False
                                End Try
                            Else
                                bPostFine = False
                            End If

                            If bPostFine = True Then
                                oFine = New Fine

                                oFine.Amount = mNextStage.FineAmount
                                If Not oARTransaction Is Nothing Then
                                    oFine.ARTransID = oARTransaction.ID
                                Else
                                    oFine.ARTransID = 0
                                End If
                                oFine.Author = gUsr.DisplayFL
                                oFine.FineDate = dtActionDate
                                oFine.ViolationID = mViolationID
                                oFine.Save(dt, tmpErrMsg)

                                If mFines Is Nothing Then mFines = New ArrayList
                                mFines.Insert(0, oFine)

                                tmpAction.Action = String.Format("Assessed fine in the amount of:  {0}.", FormatCurrency(mNextStage.FineAmount))
                                System.Windows.Forms.Application.DoEvents()
                                tmpAction.ActionDate = dtActionDate.ToShortDateString & " " & Now.ToShortTimeString
                                tmpAction.ActionType = AlmeVo.Enums.ViolationActions.Fined
                                tmpAction.Author = gUsr.DisplayFL
                                tmpAction.Printed = False
                                tmpAction.RefType = AlmeVo.Enums.ViolationActionReferenceTypes.Fine
                                tmpAction.RefID = oFine.FineID
                                tmpAction.Source = Violation.ViolationSources.Desktop
                                tmpAction.StageID = mNextStage.StageID
                                tmpAction.TemplateID = mNextStage.TemplateID
                                tmpAction.TemplateName = mNextStage.TemplateName
                                tmpAction.ViolationID = mViolationID

                                If mActions Is Nothing Then LoadActions()
                                If mActions.Count = 0 Then LoadActions()

                                mActions.Insert(0, tmpAction)
                                If Not Save(tmpErrMsg) Then LogError(tmpErrMsg)
                                LoadFines()
                            End If
                        End If

                        ' As in the other overload, the letter action is written whether or not a
                        ' fine was posted, as long as the settings loaded.
                        tmpAction = New ViolationAction
                        tmpAction.Action = String.Format("Ready to send '{0}' letter.", mNextStage.TemplateName)
                        System.Windows.Forms.Application.DoEvents()
                        tmpAction.ActionDate = New DateTime(dtActionDate.Year, dtActionDate.Month, dtActionDate.Day, Now.Hour, Now.Minute, Now.Second)
                        tmpAction.ActionType = AlmeVo.Enums.ViolationActions.PrintedLetter
                        tmpAction.Author = gUsr.DisplayFL

                        tmpAction.Printed = False
                        mPrint = True

                        If Not oFine Is Nothing Then
                            tmpAction.RefType = AlmeVo.Enums.ViolationActionReferenceTypes.Fine
                            tmpAction.RefID = oFine.FineID
                        Else
                            tmpAction.RefType = AlmeVo.Enums.ViolationActionReferenceTypes.None
                            tmpAction.RefID = 0
                        End If
                        tmpAction.Source = Violation.ViolationSources.Desktop
                        tmpAction.StageID = mNextStage.StageID
                        tmpAction.TemplateID = mNextStage.TemplateID
                        tmpAction.TemplateName = mNextStage.TemplateName
                        tmpAction.ViolationID = mViolationID
                        If mActions Is Nothing Then LoadActions()
                        If mActions.Count = 0 Then LoadActions()

                        mActions.Insert(0, tmpAction)
                        If Not Save(tmpErrMsg) Then LogError(tmpErrMsg)
                    End If
                Else
                    tmpErrMsg = String.Format("The ViolationActionShort object is not being populated.", mViolationNumber)
                    LogError(tmpErrMsg)
                    Exit Sub
                End If

            Catch ex As Exception
                LogError(ex.ToString)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(DirectCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

#End Region

End Class
