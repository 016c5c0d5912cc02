''' <summary>
''' Holds one user's filter, column, report and bulk-print choices for a viewer and keeps them in a
''' binary file chosen by viewer type under the user settings folder. The constructor picks the file
''' name and default report title from the viewer type, then optionally calls Load. Load reads a
''' saved copy through a binder that admits only listed types, then copies the saved values onto
''' this same instance; the constructor swallows any failure, so the object keeps its defaults. Save
''' writes the whole object back with BinaryFormatter. AllColumns and DisplayColumns give column
''' names for the current viewer type, and FixHeaderText turns those names into header captions,
''' some of which depend on that type.
''' </summary>
<Serializable()> Public Class ViewerSettings

#Region "Enums"

    ''' <summary>
    ''' Aliases share the value of the member they name, so Servicing, MaintenanceProblems and
    ''' MaintenanceFilter all equal Maintenance (1) and match Case ViewerTypes.Maintenance. Only
    ''' Violation through Architectural (0 to 3) get a settings file, a report title and column
    ''' lists in this class.
    ''' </summary>
    Enum ViewerTypes
        Violation
        Maintenance
        Delinquency
        Architectural
    ' Names the 005 (Caliber) files use.
    Violations = Violation
    ''' <summary>
    ''' Explicit values continue after Architectural (3). The numbering has gaps: no member uses 11,
    ''' 16 or 17.
    ''' </summary>
    Alerts = 4
    General = 5
    HAZM = 6
    Inspections_Commercial = 7
    Inspections_Manufactured_Housing = 8
    None = 9
    ServiceRequests = 10
        ' Names the 005 (Caliber) files use.
        Arc = Architectural
        Archive = Architectural
        Borrower = 12
        Critical = 13
        Hydra = 14
        MCB = 15
        Servicing = Maintenance
        Viewer = None
        ' Names the 005 (Caliber) files use.
        ArchitecturalRequests = Architectural
        Delinquencies = Delinquency
        MaintenanceProblems = Maintenance
        ' The names the filter form (005 frmMiscFilter) uses.
        MaintenanceFilter = Maintenance
        Insurance = 18
    End Enum

    Enum DateSortOption
        Asc
        Desc
    End Enum

    ''' <summary>
    ''' The first thirteen members take 0 to 12 in order, and every alias points back to All, Since
    ''' or Between. A stored or compared DateOptions.Range is therefore the same value as Between.
    ''' </summary>
    Enum DateOptions
        All
        Today
        ThisWeek
        ThisMonth
        ThisQuarter
        ThisYear
        Yesterday
        LastWeek
        LastMonth
        LastQuarter
        LastYear
        Between
        Since
        ' Names the program's (005) viewers use.
        AllDates = All
        None = All
        dtNoDate = All
        SinceDate = Since
        dtDateAfter = Since
        Range = Between
        Custom = Between
    End Enum

    ''' <summary>
    ''' DateClosed is given 3 explicitly, after LastActionDate (2), so it is a fourth distinct value
    ''' rather than an alias.
    ''' </summary>
    Enum DateFromOptions
        CreatedDate
        LastStatusDate
        LastActionDate
        ' Names the 005 (Caliber) files use.
        Created = CreatedDate
        Status = LastStatusDate
        DateClosed = 3 ' the maintenance viewer's
    End Enum

#End Region

#Region "Properties"

    ''' <summary>
    ''' Set only by the constructor, and only for the four viewer types it handles, so it stays
    ''' empty for any other type. Load does not copy it back from the file, so the path always comes
    ''' from the constructor.
    ''' </summary>
    Dim mFilePath As String = ""

    ' Columns are loosely defined, so if the info listed in this class is wrong, or the information has not been updated to new/relocated columns
    ' the actual columns will be different
    Dim mAllViolationColumns As String() = {"UnitAccountNumber", "HearingDate", "NextFineAmount", "ItemName", "ViolationDate", "LotNumber", "UnitNumber", "DisplayName", "ClientName", "GroupName",
                                        "Address", "StatusText", "NextActionDateString", "CategoryName", "TemplateName", "Inspector", "MostRecentNote",
                                        "AllNotes", "ViolationNumber", "RequiredAction", "LastVActionDate", "LastVActionPerson", "DriveOrder", "PreferredLanguage"}

    ''' <summary>
    ''' Used to fill DisplayColumns the first time it is read while no list has been set or loaded
    ''' for a Violation viewer.
    ''' </summary>
    Dim mDefaultViolationColumns As String() = {"UnitAccountNumber", "HearingDate", "NextFineAmount", "ViolationDate", "StatusText", "CategoryName", "ItemName", "ViolationNumber", "DisplayName", "Address", "UnitNumber", "PreferredLanguage"}

    Dim mAllMaintenanceColumns As String() = {"ItemName", "ProblemDate", "CommonArea", "CommonAreaDescription", "GroupName", "StatusText", "DeadlineDateString", "ClientName",
                                        "CategoryName", "TemplateName", "Inspector", "Vendor", "WorkOrderNumber", "MostRecentNote", "AllNotes", "MaintenanceType",
                                        "UnitAddress", "UnitNumber", "LotNumber", "DisplayName", "AssignedToName", "Invoiced", "colRequestedByString", "Description"}

    Dim mDefaultMaintenanceColumns As String() = {"ProblemDate", "MaintType", "StatusText", "CategoryName", "ItemName", "WorkOrderNumber", "DisplayName", "UnitAddress", "UnitNumber"}

    Dim mAllArchitecturalColumns As String() = {"ProcessName", "AccountNumber", "Address", "GroupName", "StageName", "StageCode", "ProcessStartDate", "LotNumber", "Homeowner", "ClientName", "NextActionDate", "StatusText", "RequestType", "UnitNumber", "ApplicationNumber", "MostRecentNote", "AllNotes"}

    Dim mDefaultArchitecturalColumns As String() = {"ProcessName", "AccountNumber", "StageCode", "ProcessStartDate", "LotNumber", "Homeowner"}

    Dim mAllDelinquencyColumns As String() = {"DelinquencyProcess", "AccountNumber", "Address", "GroupName", "StageName", "Code", "DelinquencyDate", "LotNumber", "UnitNumber", "Homeowner",
                                                "ClientName", "LastPaymentDate", "LastPaymentAmount", "ManualProcess", "ManualReason", "NextActionDate", "MostRecentNote", "AllNotes",
                                                "CurrentBalance", "Status", "Transaction Account"}

    Dim mDefaultDelinquencyColumns As String() = {"DelinquencyProcess", "AccountNumber", "Address", "GroupName", "StageName", "Code", "DelinquencyDate", "LotNumber", "UnitNumber", "Homeowner",
                                                   "ClientName", "LastPaymentDate", "LastPaymentAmount", "ManualProcess", "ManualReason", "NextActionDate", "MostRecentNote", "AllNotes",
                                                   "CurrentBalance", "Status"}

    ''' <summary>
    ''' Returns the class's own array, not a copy, so a caller that changes an element changes this
    ''' instance's list. Viewer types other than the four listed give Nothing, so callers must check
    ''' before indexing. Load never copies these arrays, so they always match the code rather than a
    ''' saved file.
    ''' </summary>
    Public ReadOnly Property AllColumns() As String()
        Get
            Select Case mViewerType
                Case ViewerTypes.Violation
                    Return mAllViolationColumns
                Case ViewerTypes.Maintenance
                    Return mAllMaintenanceColumns
                Case ViewerTypes.Architectural
                    Return mAllArchitecturalColumns
                Case ViewerTypes.Delinquency
                    Return mAllDelinquencyColumns
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Defaults to True and is carried across Save and Load like the other choices.
    ''' </summary>
    Dim mExcludeHomeFromAutoLoad As Boolean = True
    Public Property ExcludeHomeFromAutoLoad() As Boolean
        Get
            Return mExcludeHomeFromAutoLoad
        End Get
        Set(ByVal value As Boolean)
            mExcludeHomeFromAutoLoad = value
        End Set
    End Property

    Dim mViewerType As ViewerTypes
    Public Property ViewerType() As ViewerTypes
        Get
            Return mViewerType
        End Get
        Set(ByVal value As ViewerTypes)
            mViewerType = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until the getter first runs or Load or a setter assigns a list.
    ''' </summary>
    Dim mDisplayColumns As ArrayList
    Public Property DisplayColumns As ArrayList
        Get


            ' Lazy fill: on first read the default list for the current viewer type is copied into
            ' a new ArrayList. For a Maintenance viewer, for example, the nine default maintenance
            ' names are added. Any other viewer type leaves the list empty rather than Nothing.
            ' Because this reads mViewerType at that moment, changing ViewerType afterwards does
            ' not rebuild the list.
            If mDisplayColumns Is Nothing Then
                mDisplayColumns = New ArrayList
                Select Case mViewerType
                    Case ViewerTypes.Violation
                        mDisplayColumns.AddRange(mDefaultViolationColumns)
                    Case ViewerTypes.Maintenance
                        mDisplayColumns.AddRange(mDefaultMaintenanceColumns)
                    Case ViewerTypes.Architectural
                        mDisplayColumns.AddRange(mDefaultArchitecturalColumns)
                    Case ViewerTypes.Delinquency
                        mDisplayColumns.AddRange(mDefaultDelinquencyColumns)
                End Select
            End If
            Return mDisplayColumns
        End Get
        Set(ByVal value As ArrayList)
            mDisplayColumns = value
        End Set
    End Property

    ''' <summary>
    ''' The default status filter is All on and every specific status off. Load replaces each flag
    ''' individually with its saved value.
    ''' </summary>
    Dim mStatusAll As Boolean = True
    Public Property StatusAll() As Boolean
        Get
            Return mStatusAll
        End Get
        Set(ByVal value As Boolean)
            mStatusAll = value
        End Set
    End Property

    Dim mStatusOpen As Boolean = False
    Public Property StatusOpen() As Boolean
        Get
            Return mStatusOpen
        End Get
        Set(ByVal value As Boolean)
            mStatusOpen = value
        End Set
    End Property

    Dim mStatusPastDue As Boolean = False
    Public Property StatusPastDue() As Boolean
        Get
            Return mStatusPastDue
        End Get
        Set(ByVal value As Boolean)
            mStatusPastDue = value
        End Set
    End Property

    Dim mStatusMonitored As Boolean = False
    Public Property StatusMonitored() As Boolean
        Get
            Return mStatusMonitored
        End Get
        Set(ByVal value As Boolean)
            mStatusMonitored = value
        End Set
    End Property

    Dim mStatusClosed As Boolean = False
    Public Property StatusClosed() As Boolean
        Get
            Return mStatusClosed
        End Get
        Set(ByVal value As Boolean)
            mStatusClosed = value
        End Set
    End Property

    Dim mStatusAwaitingPrinting As Boolean = False
    Public Property StatusAwaitingPrinting() As Boolean
        Get
            Return mStatusAwaitingPrinting
        End Get
        Set(ByVal value As Boolean)
            mStatusAwaitingPrinting = value
        End Set
    End Property

    Dim mStatusServiceRequests As Boolean = False
    Public Property StatusServiceRequests() As Boolean
        Get
            Return mStatusServiceRequests
        End Get
        Set(ByVal value As Boolean)
            mStatusServiceRequests = value
        End Set
    End Property

    Dim mStatusBypassed As Boolean = False
    Public Property StatusBypassed() As Boolean
        Get
            Return mStatusBypassed
        End Get
        Set(ByVal value As Boolean)
            mStatusBypassed = value
        End Set
    End Property

    Dim mDateOption As DateOptions = DateOptions.All
    Public Property DateOption() As DateOptions
        Get
            Return mDateOption
        End Get
        Set(ByVal value As DateOptions)
            mDateOption = value
        End Set
    End Property

    ''' <summary>
    ''' The initializer runs when the object is built, so a new object starts on the current date.
    ''' Load then overwrites it with the saved date, even if that date is in the past.
    ''' </summary>
    Dim mDateStart As Date = Today
    Public Property DateStart() As Date
        Get
            Return mDateStart
        End Get
        Set(ByVal value As Date)
            mDateStart = value
        End Set
    End Property

    Dim mDateEnd As Date = Today
    Public Property DateEnd() As Date
        Get
            Return mDateEnd
        End Get
        Set(ByVal value As Date)
            mDateEnd = value
        End Set
    End Property

    Dim mDateFromOption As DateFromOptions = DateFromOptions.CreatedDate
    Public Property DateFromOption() As DateFromOptions
        Get
            Return mDateFromOption
        End Get
        Set(ByVal value As DateFromOptions)
            mDateFromOption = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to -1, as VendorID does, while CategoryID, ItemID, DelinqProcessID and AssignedTo
    ''' default to 0. Code that tests for an unset value must use the matching default for each
    ''' field.
    ''' </summary>
    Dim mInspectorID As Integer = -1
    Public Property InspectorID() As Integer
        Get
            Return mInspectorID
        End Get
        Set(ByVal value As Integer)
            mInspectorID = value
        End Set
    End Property

    Dim mCategoryID As Integer = 0
    Public Property CategoryID() As Integer
        Get
            Return mCategoryID
        End Get
        Set(ByVal value As Integer)
            mCategoryID = value
        End Set
    End Property

    Dim mItemID As Integer = 0
    Public Property ItemID() As Integer
        Get
            Return mItemID
        End Get
        Set(ByVal value As Integer)
            mItemID = value
        End Set
    End Property

    Dim mVendorID As Integer = -1
    Public Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal value As Integer)
            mVendorID = value
        End Set
    End Property

    Dim mReportShowTitle As Boolean = True
    Public Property ReportShowTitle() As Boolean
        Get
            Return mReportShowTitle
        End Get
        Set(ByVal value As Boolean)
            mReportShowTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Replaced by the constructor with a title for each of the four viewer types, then by the
    ''' saved title if Load succeeds. Only other types keep "Report".
    ''' </summary>
    Dim mReportTitle As String = "Report"
    Public Property ReportTitle() As String
        Get
            Return mReportTitle
        End Get
        Set(ByVal value As String)
            mReportTitle = value
        End Set
    End Property

    Dim mReportShowDate As Boolean = True
    Public Property ReportShowDate() As Boolean
        Get
            Return mReportShowDate
        End Get
        Set(ByVal value As Boolean)
            mReportShowDate = value
        End Set
    End Property

    Dim mReportShowCount As Boolean = True
    Public Property ReportShowCount() As Boolean
        Get
            Return mReportShowCount
        End Get
        Set(ByVal value As Boolean)
            mReportShowCount = value
        End Set
    End Property

    Dim mReportShowFilters As Boolean = True
    Public Property ReportShowFilters() As Boolean
        Get
            Return mReportShowFilters
        End Get
        Set(ByVal value As Boolean)
            mReportShowFilters = value
        End Set
    End Property

    Dim mReportLandscape As Boolean = False
    Public Property ReportLandscape() As Boolean
        Get
            Return mReportLandscape
        End Get
        Set(ByVal value As Boolean)
            mReportLandscape = value
        End Set
    End Property

    Dim mBulkPrintMode As Boolean = False
    Public Property BulkPrintMode() As Boolean
        Get
            Return mBulkPrintMode
        End Get
        Set(ByVal value As Boolean)
            mBulkPrintMode = value
        End Set
    End Property

    Dim mBulkPrintSaveAsOneDoc As Boolean = False
    Public Property BulkPrintSaveAsOneDoc() As Boolean
        Get
            Return mBulkPrintSaveAsOneDoc
        End Get
        Set(ByVal value As Boolean)
            mBulkPrintSaveAsOneDoc = value
        End Set
    End Property

    ''' <summary>
    ''' The default is set by casting the integer 2, so it is whichever DocumentMergeTypes member
    ''' has that value.
    ''' </summary>
    Dim mBulkPrintSaveAsOneDocType As AlmeVo.Enums.DocumentMergeTypes = CType(2, AlmeVo.Enums.DocumentMergeTypes)
    Public Property BulkPrintSaveAsOneDocType() As AlmeVo.Enums.DocumentMergeTypes
        Get
            Return mBulkPrintSaveAsOneDocType
        End Get
        Set(ByVal value As AlmeVo.Enums.DocumentMergeTypes)
            mBulkPrintSaveAsOneDocType = value
        End Set
    End Property

    Dim mBulkPrintSaveOnly As Boolean = True
    Public Property BulkPrintSaveOnly() As Boolean
        Get
            Return mBulkPrintSaveOnly
        End Get
        Set(ByVal value As Boolean)
            mBulkPrintSaveOnly = value
        End Set
    End Property

    ''' <summary>
    ''' This field and the next two have no initializer, so they start False until a setter or Load
    ''' changes them.
    ''' </summary>
    Dim mBulkPrintAll As Boolean
    Public Property BulkPrintAll() As Boolean
        Get
            Return mBulkPrintAll
        End Get
        Set(ByVal value As Boolean)
            mBulkPrintAll = value
        End Set
    End Property

    Dim mBulkPrintViewEdit As Boolean
    Public Property BulkPrintViewEdit() As Boolean
        Get
            Return mBulkPrintViewEdit
        End Get
        Set(ByVal value As Boolean)
            mBulkPrintViewEdit = value
        End Set
    End Property

    Dim mBulkPrintLabels As Boolean
    Public Property BulkPrintLabels() As Boolean
        Get
            Return mBulkPrintLabels
        End Get
        Set(ByVal value As Boolean)
            mBulkPrintLabels = value
        End Set
    End Property

#Region "Arch Viewer"

    ''' <summary>
    ''' Unlike the general StatusOpen, the architectural open flag defaults to True.
    ''' </summary>
    Dim mArchStatusOpen As Boolean = True
    Public Property ArchStatusOpen() As Boolean
        Get
            Return mArchStatusOpen
        End Get
        Set(ByVal value As Boolean)
            mArchStatusOpen = value
        End Set
    End Property

    Dim mArchStatusApproved As Boolean = False
    Public Property ArchStatusApproved() As Boolean
        Get
            Return mArchStatusApproved
        End Get
        Set(ByVal value As Boolean)
            mArchStatusApproved = value
        End Set
    End Property

    Dim mArchStatusRejected As Boolean = False
    Public Property ArchStatusRejected() As Boolean
        Get
            Return mArchStatusRejected
        End Get
        Set(ByVal value As Boolean)
            mArchStatusRejected = value
        End Set
    End Property

    Dim mArchProcessID As Integer
    Public Property ArchProcessID() As Integer
        Get
            Return mArchProcessID
        End Get
        Set(ByVal value As Integer)
            mArchProcessID = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike DelinqStages and ArchRequestTypes, this getter has no Nothing guard. After a setter
    ''' or a saved file supplies Nothing, it returns Nothing.
    ''' </summary>
    Dim mArchStages As New List(Of Integer)
    Public Property ArchStages() As List(Of Integer)
        Get
            Return mArchStages
        End Get
        Set(ByVal value As List(Of Integer))
            mArchStages = value
        End Set
    End Property

#Region "Delinquency Viewer"

    Dim mDelinqProcessID As Integer = 0
    Public Property DelinqProcessID() As Integer
        Get
            Return mDelinqProcessID
        End Get
        Set(ByVal value As Integer)
            mDelinqProcessID = value
        End Set
    End Property

    Dim mDelinqStages As New List(Of Integer)
    Public Property DelinqStages() As List(Of Integer)
        Get
            ' Replaces a Nothing list with an empty one, so callers can always enumerate or add. A
            ' list assigned through the setter is returned as the same instance.
            If mDelinqStages Is Nothing Then
                mDelinqStages = New List(Of Integer)
            End If
            Return mDelinqStages
        End Get
        Set(ByVal value As List(Of Integer))
            mDelinqStages = value
        End Set
    End Property
#End Region

    Dim mArchRequestTypes As New List(Of Integer)
    Public Property ArchRequestTypes() As List(Of Integer)
        Get
            ' Same guard as DelinqStages. A Nothing value set or loaded is turned into a new empty
            ' list on the next read.
            If mArchRequestTypes Is Nothing Then
                mArchRequestTypes = New List(Of Integer)
            End If
            Return mArchRequestTypes
        End Get
        Set(ByVal value As List(Of Integer))
            mArchRequestTypes = value
        End Set
    End Property


    ''' <summary>
    ''' Backed by mShowHomeownerEntries, which is declared at the end of the class and defaults to
    ''' True. Load fills that field through this property's getter on the saved object.
    ''' </summary>
    Public Property ArchShowHomeownerEntries As Boolean
        Get
            Return mShowHomeownerEntries
        End Get
        Set(value As Boolean)
            mShowHomeownerEntries = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by mShowCalUserEntries, also declared at the end of the class with a default of True.
    ''' </summary>
    Public Property ArchShowCalUserEntries As Boolean
        Get
            Return mShowCalUserEntries
        End Get
        Set(value As Boolean)
            mShowCalUserEntries = value
        End Set
    End Property

#End Region

    'Standard
    Dim mShowGrid As Boolean

    Public Property ShowGrid() As Boolean
        Get
            Return mShowGrid
        End Get
        Set(ByVal value As Boolean)
            mShowGrid = value
        End Set
    End Property

    Dim mAutoLoad As Boolean

    Public Property AutoLoad() As Boolean
        Get
            Return mAutoLoad
        End Get
        Set(ByVal value As Boolean)
            mAutoLoad = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as an Integer rather than a Boolean and defaults to 0. Load copies it unchanged.
    ''' </summary>
    Dim mInvoiced As Integer

    Public Property Invoiced() As Integer
        Get
            Return mInvoiced
        End Get
        Set(ByVal value As Integer)
            mInvoiced = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0, unlike InspectorID and VendorID, which start at -1.
    ''' </summary>
    Dim mAssignedTo As Integer = 0
    Public Property AssignedTo() As Integer
        Get
            Return mAssignedTo
        End Get
        Set(value As Integer)
            mAssignedTo = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False. Save and Load carry it like the other bulk-print flags.
    ''' </summary>
    Dim mIncludeClosedItemsFromBulkPrint As Boolean = False
    Public Property IncludeClosedItemsFromBulkPrint() As Boolean
        Get
            Return mIncludeClosedItemsFromBulkPrint
        End Get
        Set(value As Boolean)
            mIncludeClosedItemsFromBulkPrint = value
        End Set
    End Property

    Dim mSimpleView As Boolean = False
    Public Property SimpleView() As Boolean
        Get
            Return mSimpleView
        End Get
        Set(value As Boolean)
            mSimpleView = value
        End Set
    End Property

    Dim mSortByStreetName As Boolean = False
    Public Property SortByStreetName() As Boolean
        Get
            Return mSortByStreetName
        End Get
        Set(value As Boolean)
            mSortByStreetName = value
        End Set
    End Property

    ''' <summary>
    ''' Fields behind ArchShowHomeownerEntries and ArchShowCalUserEntries. Both start True, so both
    ''' kinds of entries are shown until a setter or Load changes them.
    ''' </summary>
    Dim mShowHomeownerEntries As Boolean = True
    Dim mShowCalUserEntries As Boolean = True

#End Region

    ''' <summary>
    ''' The viewer type is stored before the Select because the Select reads it. With bLoad set to
    ''' False the object keeps its defaults and the disk is never touched. Types outside the four
    ''' cases get no file path and keep the "Report" title.
    ''' </summary>
    Public Sub New(ByVal vType As ViewerTypes, Optional ByVal bLoad As Boolean = True)
        mViewerType = vType
        Select Case mViewerType
            Case ViewerTypes.Violation
                ' The file name is joined by plain string concatenation, so gUserSettingsPath must
                ' already end with a directory separator for the file to land inside that folder.
                mFilePath = AlmeVo.Globals.gUserSettingsPath & "vset.bin"
                mReportTitle = "Violation Report"
            Case ViewerTypes.Maintenance
                mFilePath = AlmeVo.Globals.gUserSettingsPath & "mset.bin"
                mReportTitle = "Maintenance Report"
            Case ViewerTypes.Delinquency
                mFilePath = AlmeVo.Globals.gUserSettingsPath & "dset.bin"
                mReportTitle = "Delinquency Report"
            Case ViewerTypes.Architectural
                mFilePath = AlmeVo.Globals.gUserSettingsPath & "aset.bin"
                mReportTitle = "Architectural Report"
        End Select

        ' A missing file returns quietly. A corrupt file, a type the binder rejects, or a root
        ' object of another type raises an exception, and it is swallowed here. Deserializing
        ' happens before any field is copied, so in those cases the constructor defaults stay in
        ' place.
        Try
            If bLoad = True Then
                Load()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' FileMode.Create replaces any existing file, and the entire object is written, including
    ''' mFilePath and the column arrays. There is no Try, so errors reach the caller. With an empty
    ''' mFilePath, the path any non-listed viewer type has, the FileStream constructor throws.
    ''' </summary>
    Public Sub Save()
        Using fs As New System.IO.FileStream(mFilePath, System.IO.FileMode.Create)
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            bf.Serialize(fs, Me)
        End Using
    End Sub

    Private Sub Load()
        ' With no file saved yet, the object keeps its defaults and no exception is raised.
        If IO.File.Exists(mFilePath) = False Then
            Exit Sub
        End If

        Using fs As New System.IO.FileStream(mFilePath, System.IO.FileMode.Open)
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' Only the types that make up a settings object may be read back from the file
            bf.Binder = New SettingsBinder()
            ' The binder vets each type named in the stream before any object is built. If the
            ' root object is some other allowed type, such as an ArrayList, CType throws
            ' InvalidCastException, which the constructor then swallows.
            Dim s As Common_Objects.ViewerSettings = CType(bf.Deserialize(fs), Common_Objects.ViewerSettings)

            ' Values are copied onto Me rather than replacing the object, because the constructor
            ' cannot return a different instance. Each value is read through the saved object's
            ' property getters, so their side effects apply. A newly added field is restored only
            ' if a line is added here.
            Me.mBulkPrintLabels = s.BulkPrintLabels
            Me.mBulkPrintMode = s.BulkPrintMode
            Me.mBulkPrintSaveAsOneDoc = s.BulkPrintSaveAsOneDoc
            Me.mBulkPrintSaveAsOneDocType = s.BulkPrintSaveAsOneDocType
            Me.mBulkPrintSaveOnly = s.BulkPrintSaveOnly
            Me.mBulkPrintViewEdit = s.BulkPrintViewEdit
            Me.mCategoryID = s.CategoryID
            Me.mDateEnd = s.DateEnd
            Me.mDateFromOption = s.DateFromOption
            Me.mDateOption = s.DateOption
            Me.mDateStart = s.DateStart
            ' Reading DisplayColumns on the saved object fills the default list for its own viewer
            ' type if that object stored none.
            Me.mDisplayColumns = s.DisplayColumns
            Me.mInspectorID = s.InspectorID
            Me.mItemID = s.ItemID
            Me.mReportLandscape = s.ReportLandscape
            Me.mReportShowCount = s.ReportShowCount
            Me.mReportShowDate = s.ReportShowDate
            Me.mReportShowFilters = s.ReportShowFilters
            Me.mReportShowTitle = s.ReportShowTitle
            Me.mReportTitle = s.ReportTitle
            Me.mStatusAll = s.StatusAll
            Me.mStatusAwaitingPrinting = s.StatusAwaitingPrinting
            Me.mStatusBypassed = s.StatusBypassed
            Me.mStatusClosed = s.StatusClosed
            Me.mStatusMonitored = s.StatusMonitored
            Me.mStatusOpen = s.StatusOpen
            Me.mStatusPastDue = s.StatusPastDue
            Me.mStatusServiceRequests = s.StatusServiceRequests
            Me.mVendorID = s.VendorID
            ' The viewer type becomes the saved one, but mFilePath and the column arrays do not.
            ' The file chosen by the constructor stays the save target.
            Me.mViewerType = s.ViewerType
            Me.mShowGrid = s.ShowGrid
            Me.mAutoLoad = s.AutoLoad
            Me.mArchProcessID = s.ArchProcessID
            ' Copied without a Nothing check. The DelinqStages and ArchRequestTypes getters on the
            ' saved object turn Nothing into empty lists.
            Me.mArchStages = s.ArchStages
            Me.mDelinqProcessID = s.DelinqProcessID
            Me.mDelinqStages = s.DelinqStages
            Me.mArchStatusApproved = s.ArchStatusApproved
            Me.mArchStatusOpen = s.ArchStatusOpen
            Me.mArchStatusRejected = s.ArchStatusRejected
            Me.mSimpleView = s.SimpleView
            Me.mInvoiced = s.Invoiced
            Me.mAssignedTo = s.AssignedTo
            Me.mBulkPrintAll = s.BulkPrintAll
            Me.mArchRequestTypes = s.ArchRequestTypes
            ' The Arch-prefixed properties map onto the mShow fields declared at the end of the
            ' class.
            Me.mShowHomeownerEntries = s.ArchShowHomeownerEntries
            Me.mShowCalUserEntries = s.ArchShowCalUserEntries
            Me.mExcludeHomeFromAutoLoad = s.ExcludeHomeFromAutoLoad
            Me.mIncludeClosedItemsFromBulkPrint = s.IncludeClosedItemsFromBulkPrint
            Me.mSortByStreetName = s.SortByStreetName

        End Using
    End Sub

    ''' <summary>
    ''' Restricts the BinaryFormatter in Load to the settings class, its enums, the collection types
    ''' its fields use, and the element arrays those collections write: Object() for ArrayList and
    ''' Integer() for List(Of Integer).
    ''' </summary>
    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Private Shared ReadOnly AllowedTypes As Type() = {GetType(ViewerSettings), GetType(ViewerTypes), GetType(DateOptions),
                                                           GetType(DateFromOptions), GetType(DateSortOption),
                                                           GetType(AlmeVo.Enums.DocumentMergeTypes), GetType(ArrayList),
                                                           GetType(List(Of Integer)), GetType(String), GetType(Object()), GetType(Integer())}

        ''' <summary>
        ''' Builds an assembly-qualified name and resolves it with throwOnError False, so an unknown
        ''' type gives Nothing instead of an exception. That case and any resolved type missing from
        ''' AllowedTypes both throw SerializationException. For example, a stream naming
        ''' System.Collections.Hashtable resolves, but IndexOf returns -1 and the read is refused.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If t Is Nothing OrElse Array.IndexOf(AllowedTypes, t) < 0 Then
                Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
            End If
            Return t
        End Function
    End Class

    ''' <summary>
    ''' Maps a column or property name to its header caption, and returns any name it does not know
    ''' unchanged. Select Case compares whole strings, so only exact names match. ItemName, Address
    ''' and Name also depend on mViewerType, so the result can change with the viewer type for the
    ''' same input.
    ''' </summary>
    Public Function FixHeaderText(ByVal txt As String) As String
        Select Case txt
            Case "PreferredLanguage"
                Return "Preferred Language"
            Case "colRequestedByString"
                Return "Requested By"

            Case "ViolationNumber"
                Return "Violation #"
            Case "ViolationDate"
                Return "Violation Date"
            Case "AppealDate"
                Return "Appeal Date"
            Case "HearingDate"
                Return "Hearing Date"
            Case "NextFineAmount"
                Return "Next Fine Amount"
            Case "RequiredAction"
                Return "Required Action"
            Case "CreatedBy"
                Return "Created By"
            Case "ClosedDate"
                Return "Closed Date"
            Case "CategoryName"
                Return "Category"
            Case "ItemName"
                ' For example, "ItemName" gives "Violation" in a Violation viewer, "Problem" in a
                ' Maintenance viewer, and "ItemName" itself for the other types.
                Select Case mViewerType
                    Case ViewerTypes.Violation
                        Return "Violation"
                    Case ViewerTypes.Maintenance
                        Return "Problem"
                    Case Else
                        Return txt
                End Select

            Case "UnitNumber"
                Return "Unit #"
            Case "LotNumber"
                Return "Lot #"
            Case "DisplayName"
                Return "Owner"
            Case "ClientName"
                Return "Client"
            Case "GroupName"
                Return "Group"

            Case "MostRecentNote"
                Return "Most Recent Note"
            Case "AllNotes"
                Return "All Notes"

            Case "DueDate"
                Return "Due Date"
            Case "ActualStatus"
                Return "Actual Status"
            Case "TemplateName"
                Return "Template"
            Case "StatusText"
                Return "Status"
            Case "ProblemDate"
                Return "Problem Date"
            Case "CommonArea"
                Return "Common Area"
            Case "CommonAreaDescription"
                Return "Description"
            ' Both the date and its string form give the same "Deadline" caption.
            Case "DeadlineDate"
                Return "Deadline"
            Case "DeadlineDateString"
                Return "Deadline"
            Case "WorkOrderNumber"
                Return "Work Order #"
            Case "MaintenanceType"
                Return "Maintenance Type"
            Case "UnitAddress"
                Return "Unit Address"
            Case "UnitAccountNumber"
                Return "Owner Account #"
            Case "AssignedToName"
                Return "Assigned To"

            ' Two source names share one caption, so grids built from either name look alike.
            Case "ArchitecturalProcess", "ProcessName"
                Return "Process"
            Case "AccountNumber"
                Return "Account Number"
            Case "Address"
                ' For example, "Address" gives "Unit Address" in Delinquency and Architectural
                ' viewers and plain "Address" in the others.
                Select Case mViewerType
                    Case ViewerTypes.Delinquency, ViewerTypes.Architectural
                        Return "Unit Address"
                    Case Else
                        Return "Address"
                End Select
            Case "StageName"
                Return "Stage Name"
            Case "StageCode"
                Return "Code"
            Case "ProcessStartDate"
                Return "Process Begin Date"
            Case "NextActionDate"
                Return "Next Action Date"
            Case "PrimaryStatus"
                Return "Primary Status"
            Case "RequestType"
                Return "Request Type"
            Case "ApplicationNumber"
                Return "Application #"

            Case "DelinquencyProcess"
                Return "Delinquency Process"
            Case "DelinquencyDate"
                Return "Delinquency Date"
            Case "LastPaymentDate"
                Return "Last Payment Date"
            Case "LastPaymentAmount"
                Return "Last Payment Amount"
            Case "ManualProcess"
                Return "Manual Process"
            Case "ManualReason"
                Return "Manual Reason"
            Case "CurrentBalance"
                Return "Current Balance"
            Case "Code"
                Return "Code"

            ' These short and lower-case names are listed separately from DelinquencyDate and
            ' NextActionDate but give the same captions.
            Case "delDate"
                Return "Delinquency Date"
            Case "nextActionDate"
                Return "Next Action Date"
            Case "NextActionDateString"
                Return "Next Action Date"

            Case "CurrentBal"
                Return "Current Balance"
            Case "Homeowner"
                Return "Homeowner"
            Case "Name"
                ' "Name" becomes "Common Area" only in a Maintenance viewer; every other type
                ' keeps "Name".
                Select Case mViewerType
                    Case ViewerTypes.Maintenance
                        Return "Common Area"
                    Case Else
                        Return "Name"
                End Select

            Case "LastVActionDate"
                Return "Last Action Date"
            Case "LastVActionPerson"
                Return "Last Action Person"

            Case "DriveOrder"
                Return "Drive Order"
            ' Returns a single space, so the column header shows blank text instead of the
            ' property name.
            Case "AttentionRequired"
                Return " "

            ' Any name not listed, including every name in AllColumns without a case here, is
            ' returned exactly as passed.
            Case Else
                Return txt
        End Select
    End Function

End Class
