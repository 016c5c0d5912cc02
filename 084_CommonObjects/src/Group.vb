' Defines a group record that is read from and written back to the database through stored
' procedures, and that also holds the group's units, common areas, map polygon, plat image, stats,
' notes and assigned users. Every constructor first opens a per-instance data connection (mLDT).
' All but the parameterless one then copy a data row into the fields through CreateNewGroup. Save
' sends the fields to SaveGroup through the same connection. The other loaders use the global DT
' connection and fill their lists or counters on demand, so callers must invoke them before
' reading those members. Units are kept in an all-units list and an active subset, and the unit
' setters, SetUnitActiveInactive, ClearChildUnitsRecursive and ReloadIndicators all work on these
' two shared lists.
Imports CommonClasses
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.BuildParam
Imports SharedObjects
Imports System.Drawing.Imaging

''' <summary>
''' The creation date and full-load flag of the base class are exposed through the overrides at the
''' end of the class. The constructors pass Date.Now to the base.
''' </summary>
Public Class Group
    Inherits DataObjectBase

#Region "Private Members"
    Private mID As Integer
    Private mParentID As Integer
    Private mParentType As AlmeVo.Enums.ObjectTypes
    Private mName As String = ""
    Private mCode As String = ""
    Private mType As Integer
    Private mPlatImage As Bitmap
    Private mPlatHTML As String = ""
    Private mPlatRaw As String = ""
    Private mcaPlatHTML As String = ""
    Private mcaPlatRaw As String = ""
    ''' <summary>
    ''' These four unit-naming defaults come from the global settings at construction.
    ''' CreateNewGroup overwrites all four from the row, so they only survive on a group built with
    ''' the parameterless constructor.
    ''' </summary>
    Private mUnitNamePlural As String = gUnitNamePlural
    Private mUnitNameSingular As String = gUnitNameSingular
    Private mUniqueField As String = "UnitNumber"
    ''' <summary>
    ''' Built from the singular global name, so a singular name of "Lot" gives "Lot Number".
    ''' </summary>
    Private mUniqueName As String = gUnitNameSingular & " Number"
    Private mCCRTitle As String = ""
    Private mCCRDocName As String = ""
    Private mCCRDocBin As Byte()
    Private mDocChanged As Boolean
    Private mNotificationProcessChanged As Boolean
    Private mAllowedNotificationProcesses As New ArrayList
    Private mProcessID As Integer
    Private mNotes As New ArrayList
    Private mTemplates As New ArrayList
    Private mShowViolations As Boolean = True
    Private mShowMaintenance As Boolean = True
    Private mNumUnits As Integer
    Private mNumCommonAreas As Integer
    Private mNumOpenViolations As Integer
    Private mNumPastDueViolations As Integer
    Private mNumMonitoredViolations As Integer
    Private mNumOpenIssues As Integer
    Private mAssignedUsers As New ArrayList
    Private mSubAssignedUsers As New ArrayList
    Private mClientID As Integer
    Private arChildGroupIDs As New ArrayList
    Private ChildGroupWC As String = ""
    Private mShareCFGroupID As Integer
    Private mShareCFGroup As String = ""
    Private mScore As Integer
    Private mCustomFields As New ArrayList
    Private mEmailCustomSMTP As Boolean = False
    Private mEmailSMTPHost As String = ""
    Private mAllowAdHoc As Boolean = True
    Private mAdHocPlatOnly As Boolean
    Private mEmployeeAssignments As EmployeeAssignmentsToObject
    Private mManagerID As Integer
    Private mManagerName As String = ""
    Private mSendToResident As Boolean = False
    Private mStatsLoaded As Boolean = False
    Private mEnableGPS As Boolean = False
    Private mTrackRoutes As Boolean = False
    Private mGPSCalibrationPoint1 As String = ""
    Private mGPSCalibrationPoint2 As String = ""
    Private mHasPlatImage As Boolean = False
    Private mGlobalAccess As Boolean = False
    Private mGPS As New GPSSettings
    Private mGroupTypeText As String = ""
    ''' <summary>
    ''' Holds every unit ever added through Units or AllUnits, including inactive ones.
    ''' ReloadIndicators searches this list.
    ''' </summary>
    Private mAllUnits As New ArrayList
    ''' <summary>
    ''' Holds the active subset of mAllUnits. The Units getter returns this list, and
    ''' SetUnitActiveInactive and ClearChildUnitsRecursive change it.
    ''' </summary>
    Private mActiveUnits As New ArrayList
    Private mCommonAreas As New ArrayList
    Private mMLOs As New ArrayList
    Private mPolyData As String = ""
    Private mPolyID As Integer
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until the PolyData setter runs or MappedArea is
    ''' assigned.
    ''' </summary>
    Private mMappedArea As MappedArea
    Private mAdHocProblems As New ArrayList
    Private mUnitProblems As New ArrayList
    Private mCAProblems As New ArrayList
    Private mGroups As New ArrayList
    Private mContacts As New ArrayList
    Private mGroupCostCenterID As Integer = 0
    Private mRentalGroup As Boolean = False
    Private mMgmtCoGroup As Boolean = False
    Private mRentalGroupUnit As RentalGroupUnitAccount = Nothing
    Private mACHAccountID As Integer = 0
    ''' <summary>
    ''' Per-instance connection used by the group-ID constructor and by Save. Every other database
    ''' call in the class goes through the global DT instead.
    ''' </summary>
    Private mLDT As CaliberData.Data
    Private mUserID As Integer = 0
    Private mNodeKey As String
#End Region

#Region "Properties"
    Public Property RentalGroup As Boolean
        Get
            Return mRentalGroup
        End Get
        Set(value As Boolean)
            mRentalGroup = value
        End Set
    End Property

    Public Property MgmtCoGroup As Boolean
        Get
            Return mMgmtCoGroup
        End Get
        Set(value As Boolean)
            mMgmtCoGroup = value
        End Set
    End Property

    Public Property GroupTypeText As String
        Get
            Return mGroupTypeText
        End Get
        Set(value As String)
            mGroupTypeText = value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily with whatever mID holds at the first read, and then cached. Reading it before
    ''' the ID is loaded keeps the assignment object tied to that earlier ID.
    ''' </summary>
    Public Property EmployeeAssignments As EmployeeAssignmentsToObject
        Get
            If mEmployeeAssignments Is Nothing Then mEmployeeAssignments = New EmployeeAssignmentsToObject(Enums.ObjectTypes.Group, mID)
            Return mEmployeeAssignments
        End Get
        Set(value As EmployeeAssignmentsToObject)
            mEmployeeAssignments = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this replaces the stored name with the assigned manager's name whenever a manager
    ''' exists. The read also triggers the lazy creation of EmployeeAssignments.
    ''' </summary>
    Public Property ManagerName As String
        Get
            If EmployeeAssignments IsNot Nothing AndAlso EmployeeAssignments.Manager IsNot Nothing Then mManagerName = EmployeeAssignments.Manager.EmployeeName
            Return mManagerName
        End Get
        Set(value As String)
            mManagerName = value
        End Set
    End Property

    Public Property StatsLoaded As Boolean
        Get
            Return mStatsLoaded
        End Get
        Set(value As Boolean)
            mStatsLoaded = value
        End Set
    End Property

    Public Property AllowAdHoc As Boolean
        Get
            Return mAllowAdHoc
        End Get
        Set(value As Boolean)
            mAllowAdHoc = value
        End Set
    End Property

    Public Property AdHocPlatOnly As Boolean
        Get
            Return mAdHocPlatOnly
        End Get
        Set(value As Boolean)
            mAdHocPlatOnly = value
        End Set
    End Property

    Public Property EmailCustomSMTP As Boolean
        Get
            Return mEmailCustomSMTP
        End Get
        Set(value As Boolean)
            mEmailCustomSMTP = value
        End Set
    End Property

    Public Property EmailSMTPHost As String
        Get
            Return mEmailSMTPHost
        End Get
        Set(value As String)
            mEmailSMTPHost = value
        End Set
    End Property

    Public Property CustomFields As ArrayList
        Get
            Return mCustomFields
        End Get
        Set(value As ArrayList)
            mCustomFields = value
        End Set
    End Property

    Public Property Score As Integer
        Get
            Return mScore
        End Get
        Set(value As Integer)
            mScore = value
        End Set
    End Property

    Public Property ShareCFGroupID As Integer
        Get
            Return mShareCFGroupID
        End Get
        Set(value As Integer)
            mShareCFGroupID = value
        End Set
    End Property

    Public Property ShareCFGroup As String
        Get
            Return mShareCFGroup
        End Get
        Set(value As String)
            mShareCFGroup = value
        End Set
    End Property

    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property AssignedUsers As ArrayList
        Get
            Return mAssignedUsers
        End Get
        Set(value As ArrayList)
            mAssignedUsers = value
        End Set
    End Property

    Public Property SubAssignedUsers As ArrayList
        Get
            Return mSubAssignedUsers
        End Get
        Set(value As ArrayList)
            mSubAssignedUsers = value
        End Set
    End Property

    ''' <summary>
    ''' This and the other read-only counts stay at zero until GetStats fills them from the first
    ''' stats row.
    ''' </summary>
    Public ReadOnly Property NumUnits As Integer
        Get
            Return mNumUnits
        End Get
    End Property
    Public ReadOnly Property NumCommonAreas As Integer
        Get
            Return mNumCommonAreas
        End Get
    End Property
    Public ReadOnly Property NumOpenViolations As Integer
        Get
            Return mNumOpenViolations
        End Get
    End Property
    Public ReadOnly Property NumPastDueViolations As Integer
        Get
            Return mNumPastDueViolations
        End Get
    End Property
    Public ReadOnly Property NumMonitoredViolations As Integer
        Get
            Return mNumMonitoredViolations
        End Get
    End Property
    Public Property ShowViolations As Boolean
        Get
            Return mShowViolations
        End Get
        Set(value As Boolean)
            mShowViolations = value
        End Set
    End Property
    Public Property ShowMaintenance As Boolean
        Get
            Return mShowMaintenance
        End Get
        Set(value As Boolean)
            mShowMaintenance = value
        End Set
    End Property

    Public ReadOnly Property NumOpenIssues As Integer
        Get
            Return mNumOpenIssues
        End Get
    End Property

    Public Property Templates As ArrayList
        Get
            Return mTemplates
        End Get
        Set(value As ArrayList)
            mTemplates = value
        End Set
    End Property

    Public Property Notes As ArrayList
        Get
            Return mNotes
        End Get
        Set(value As ArrayList)
            mNotes = value
        End Set
    End Property

    Public Property NotificationProcessChanged As Boolean
        Get
            Return mNotificationProcessChanged
        End Get
        Set(value As Boolean)
            mNotificationProcessChanged = value
        End Set
    End Property

    Public Property AllowedNotificationProcesses As ArrayList
        Get
            Return mAllowedNotificationProcesses
        End Get
        Set(value As ArrayList)
            mAllowedNotificationProcesses = value
        End Set
    End Property

    Public Property ProcessID As Integer
        Get
            Return mProcessID
        End Get
        Set(value As Integer)
            mProcessID = value
        End Set
    End Property

    Public Property DocChanged As Boolean
        Get
            Return mDocChanged
        End Get
        Set(value As Boolean)
            mDocChanged = value
        End Set
    End Property

    Public Property CCRTitle As String
        Get
            Return mCCRTitle
        End Get
        Set(value As String)
            mCCRTitle = value
        End Set
    End Property
    Public Property CCRDocName As String
        Get
            Return mCCRDocName
        End Get
        Set(value As String)
            mCCRDocName = value
        End Set
    End Property
    Public Property CCRDocBin As Byte()
        Get
            Return mCCRDocBin
        End Get
        Set(value As Byte())
            mCCRDocBin = value
        End Set
    End Property

    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property ParentID As Integer
        Get
            Return mParentID
        End Get
        Set(value As Integer)
            mParentID = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer even though the field is the object-type enum. The value converts
    ''' implicitly in both directions.
    ''' </summary>
    Public Property ParentType As Integer
        Get
            Return mParentType
        End Get
        Set(value As Integer)
            mParentType = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property

    Public Property Code As String
        Get
            Return mCode
        End Get
        Set(value As String)
            mCode = value
        End Set
    End Property
    Public Property Type As Integer
        Get
            Return mType
        End Get
        Set(value As Integer)
            mType = value
        End Set
    End Property
    Public Property PlatImage As Bitmap
        Get
            Return mPlatImage
        End Get
        Set(value As Bitmap)
            mPlatImage = value
        End Set
    End Property
    Public Property PlatHTML As String
        Get
            Return mPlatHTML
        End Get
        Set(value As String)
            mPlatHTML = value
        End Set
    End Property
    Public Property PlatRaw As String
        Get
            Return mPlatRaw
        End Get
        Set(value As String)
            mPlatRaw = value
        End Set
    End Property

    Public Property caPlatHTML As String
        Get
            Return mcaPlatHTML
        End Get
        Set(value As String)
            mcaPlatHTML = value
        End Set
    End Property
    Public Property caPlatRaw As String
        Get
            Return mcaPlatRaw
        End Get
        Set(value As String)
            mcaPlatRaw = value
        End Set
    End Property
    Public Property GlobalAccess As Boolean
        Get
            Return mGlobalAccess
        End Get
        Set(value As Boolean)
            mGlobalAccess = value
        End Set
    End Property

    Public Property UnitNamePlural As String
        Get
            Return mUnitNamePlural
        End Get
        Set(value As String)
            mUnitNamePlural = value
        End Set
    End Property

    Public Property UnitNameSingular As String
        Get
            Return mUnitNameSingular
        End Get
        Set(value As String)
            mUnitNameSingular = value
        End Set
    End Property

    Public Property UniqueField As String
        Get
            Return mUniqueField
        End Get
        Set(value As String)
            mUniqueField = value
        End Set
    End Property

    Public Property UniqueName As String
        Get
            Return mUniqueName
        End Get
        Set(value As String)
            mUniqueName = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns only the active units. The setter does not replace anything: it appends
    ''' each unit to mAllUnits and, when not inactive, to mActiveUnits, so assigning the same list
    ''' twice duplicates every entry.
    ''' </summary>
    Public Property Units As ArrayList
        Get
            Return mActiveUnits
        End Get
        Set(value As ArrayList)
            Dim U As Unit
            For Each U In value
                If Not U.Inactive Then mActiveUnits.Add(U)
                mAllUnits.Add(U)
            Next
        End Set
    End Property

    Public Property RentalGroupUnitAccount As RentalGroupUnitAccount
        Get
            Return mRentalGroupUnit
        End Get
        Set(value As RentalGroupUnitAccount)
            mRentalGroupUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the rental account through the global DT and keeps only the first row. When no row
    ''' comes back, mRentalGroupUnit is left as it was and the result is still True. Query failures
    ''' and exceptions return False with the message in erMsg.
    ''' </summary>
    Public Function LoadRentalGroupUnit(ByRef erMsg As String) As Boolean
        Try
            Dim DS As New DataSet
            If Not DT.SelectFill("EXEC [LoadRentalGroupUnit] " & xNullFunctions.iNull(ID, 1), "RG", DS, erMsg) Then Return False
            Dim dr As DataRow
            For Each dr In DS.Tables("RG").Rows
                mRentalGroupUnit = New RentalGroupUnitAccount(dr)
                Exit For
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' The getter returns every unit, inactive ones included. The setter appends exactly as the
    ''' Units setter does, filling both lists.
    ''' </summary>
    Public Property AllUnits As ArrayList
        Get
            Return mAllUnits
        End Get
        Set(value As ArrayList)
            Dim U As Unit
            For Each U In value
                If Not U.Inactive Then mActiveUnits.Add(U)
                mAllUnits.Add(U)
            Next
        End Set
    End Property

    Public Property CommonAreas As ArrayList
        Get
            Return mCommonAreas
        End Get
        Set(value As ArrayList)
            mCommonAreas = value
        End Set
    End Property

    ''' <summary>
    ''' Recreated empty if it was set to Nothing, so readers never get Nothing back.
    ''' </summary>
    Public Property MLOS As ArrayList
        Get
            If mMLOs Is Nothing Then mMLOs = New ArrayList
            Return mMLOs
        End Get
        Set(value As ArrayList)
            mMLOs = value
        End Set
    End Property

    ''' <summary>
    ''' Like ManagerName, the read syncs mManagerID from the assigned manager. LoadDBParams reads
    ''' the field directly, so the value saved is whatever was last synced or set.
    ''' </summary>
    Public Property ManagerID As Integer
        Get
            If EmployeeAssignments IsNot Nothing AndAlso EmployeeAssignments.Manager IsNot Nothing Then mManagerID = EmployeeAssignments.Manager.EmployeeID
            Return mManagerID
        End Get
        Set(value As Integer)
            mManagerID = value
        End Set
    End Property

    Public Property SendToResident As Boolean
        Get
            Return mSendToResident
        End Get
        Set(value As Boolean)
            mSendToResident = value
        End Set
    End Property

    Public Property EnableGPS As Boolean
        Get
            Return mEnableGPS
        End Get
        Set(value As Boolean)
            mEnableGPS = value
        End Set
    End Property

    Public Property TrackRoutes As Boolean
        Get
            Return mTrackRoutes
        End Get
        Set(value As Boolean)
            mTrackRoutes = value
        End Set
    End Property

    ''' <summary>
    ''' Changes only the active list; mAllUnits is never touched, so a deactivated unit still gets
    ''' indicator updates. Contains and Remove rely on the Unit's equality, and the Contains checks
    ''' stop a unit from being added twice.
    ''' </summary>
    Public Sub SetUnitActiveInactive(u As Unit, bInActive As Boolean)
        If Not bInActive Then
            If Not mActiveUnits.Contains(u) Then mActiveUnits.Add(u)
        Else
            If mActiveUnits.Contains(u) Then mActiveUnits.Remove(u)
        End If
    End Sub
    Public Property HasPlatImage As Boolean
        Get
            Return mHasPlatImage
        End Get
        Set(value As Boolean)
            mHasPlatImage = value
        End Set
    End Property

    Public ReadOnly Property GPS As GPSSettings
        Get
            Return mGPS
        End Get
    End Property

    ''' <summary>
    ''' Lets list controls show the group by its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function

    ''' <summary>
    ''' Parses the stored polygon text into a fresh MappedArea, discarding the previous one on every
    ''' assignment.
    ''' </summary>
    Public Property PolyData As String
        Get
            Return mPolyData
        End Get
        Set(value As String)
            ' Replaces every "0||" in the string with "0|", not just the leading one. For example,
            ' "0||5,6" becomes "0|5,6", which the prefixed branch below reads as shape 0 with one
            ' point (5,6).
            If value.StartsWith("0||") Then value = value.Replace("0||", "0|")
            mPolyData = value
            mMappedArea = New MappedArea
            ' A pipe at index 1 means a one-character shape-type prefix. For example,
            ' "2|10,20|30,40" gives ShapeType 2 and points (10,20) and (30,40).
            If value.IndexOf("|") = 1 Then 'ugly, yuck
                If mPolyData <> "" Then
                    Dim i As Integer
                    Dim aD() As String = mPolyData.Split("|")
                    mMappedArea.Poly = Nothing
                    ' Starts with one slot. Each point then resizes the array to i-1, so point n
                    ' lands at index n-1 and the prefix segment takes no slot.
                    ReDim mMappedArea.Poly(0)
                    For i = 0 To aD.Length - 1
                        If i = 0 Then
                            mMappedArea.ShapeType = iNull(aD(i))
                        Else
                            Dim ax() As String = aD(i).Split(",")
                            ReDim Preserve mMappedArea.Poly(i - 1)
                            ' The text coordinates convert implicitly to the Point's integer
                            ' arguments, so each segment must be a numeric "x,y" pair.
                            mMappedArea.Poly(i - 1) = New Point(ax(0), ax(1))
                        End If
                    Next
                    ' Rebuilds the region only after all points are in place, so the region
                    ' matches the finished polygon.
                    mMappedArea.UpdateRegion()
                End If
            Else
                mMappedArea.ShapeType = Enums.ShapeStyles.Points
                If mPolyData <> "" Then
                    Dim i As Integer
                    Dim aD() As String = mPolyData.Split("|")
                    mMappedArea.Poly = Nothing
                    ReDim mMappedArea.Poly(0)
                    For i = 0 To aD.Length - 1
                        Dim ax() As String = aD(i).Split(",")
                        ReDim Preserve mMappedArea.Poly(i)
                        mMappedArea.Poly(i) = New Point(ax(0), ax(1))
                    Next
                    mMappedArea.UpdateRegion()
                End If
            End If

        End Set
    End Property

    Public Property PolyID As Integer
        Get
            Return mPolyID
        End Get
        Set(value As Integer)
            mPolyID = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning here does not rewrite mPolyData, so PolyData and MappedArea can disagree until one
    ''' is set from the other.
    ''' </summary>
    Public Property MappedArea As MappedArea
        Get
            Return mMappedArea
        End Get
        Set(value As MappedArea)
            mMappedArea = value
        End Set
    End Property

    Public Property AdHocProblems As ArrayList
        Get
            Return mAdHocProblems
        End Get
        Set(value As ArrayList)
            mAdHocProblems = value
        End Set
    End Property

    Public Property CommonAreaProblems As ArrayList
        Get
            Return mCAProblems
        End Get
        Set(value As ArrayList)
            mCAProblems = value
        End Set
    End Property

    Public Property UnitProblems As ArrayList
        Get
            Return mUnitProblems
        End Get
        Set(value As ArrayList)
            mUnitProblems = value
        End Set
    End Property

    Public Property Groups As ArrayList
        Get
            Return mGroups
        End Get
        Set(value As ArrayList)
            mGroups = value
        End Set
    End Property

    Public Property NodeKey As String
        Get
            Return mNodeKey
        End Get
        Set(value As String)
            mNodeKey = value
        End Set
    End Property
    Public Property Contacts As ArrayList
        Get
            Return mContacts
        End Get
        Set(value As ArrayList)
            mContacts = value
        End Set
    End Property

    Public Property CostCenterID As Integer
        Get
            Return mGroupCostCenterID
        End Get
        Set(value As Integer)
            mGroupCostCenterID = value
        End Set
    End Property

    Public Property ACHAccountID As Integer
        Get
            Return mACHAccountID
        End Get
        Set(value As Integer)
            mACHAccountID = value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Loads nothing and leaves mID at 0, so the first Save creates a new group and picks up its
    ''' generated ID.
    ''' </summary>
    Public Sub New()
        MyBase.New(Date.Now)
        mLDT = New CaliberData.Data(DT.ConnectionString, DT.URL, DT.ConnectionType)
        If gUsr IsNot Nothing Then mUserID = gUsr.RefID
    End Sub

    ''' <summary>
    ''' If the query fails or returns no rows, only mID is set and every other field keeps its
    ''' default. When a row is found, CreateNewGroup overwrites mID with the row's GroupID.
    ''' </summary>
    Public Sub New(ByVal groupID As Integer)
        MyBase.New(Date.Now)
        If gUsr IsNot Nothing Then mUserID = gUsr.RefID
        mLDT = New CaliberData.Data(DT.ConnectionString, DT.URL, DT.ConnectionType)


        mID = groupID
        Dim ds As New DataSet
        Dim erMsg As String = ""
        Dim sSQL As String = "EXEC LoadGroupFromGroupID " & iNull(mID, 1)
        If mLDT.SelectFill(sSQL, "Groups", ds, erMsg) Then
            If ds.Tables("Groups") IsNot Nothing AndAlso ds.Tables("Groups").Rows.Count > 0 Then
                CreateNewGroup(ds.Tables("Groups").Rows(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds from a row the caller already has, using the global connection settings and the
    ''' global user.
    ''' </summary>
    Public Sub New(dr As DataRow, Optional ByVal bStubOnly As Boolean = False)
        MyBase.New(Date.Now)
        If gUsr IsNot Nothing Then mUserID = gUsr.RefID
        mLDT = New CaliberData.Data(DT.ConnectionString, DT.URL, DT.ConnectionType)
        CreateNewGroup(dr, bStubOnly)
    End Sub

    ''' <summary>
    ''' Takes the connection settings and user explicitly instead of from the globals, so it does
    ''' not depend on global state.
    ''' </summary>
    Public Sub New(dr As DataRow, cnstr As String, wsurl As String, cnt As Enums.ConnectionTypes, iuserid As Integer)
        MyBase.New(Date.Now)
        mUserID = iuserid
        mLDT = New CaliberData.Data(cnstr, wsurl, cnt)
        CreateNewGroup(dr, False)
    End Sub

    ''' <summary>
    ''' ClientID, GroupID, ParentType, GroupName, GroupCode, GroupType and the four unit-naming
    ''' columns are read without a check, so a row missing any of them throws. ParentID and the
    ''' columns from GroupTypeText onward are optional.
    ''' </summary>
    Private Sub CreateNewGroup(dr As DataRow, Optional ByVal bStubOnly As Boolean = False)
        mClientID = iNull(dr("ClientID"))
        mID = iNull(dr("GroupID"))

        If dr.Table.Columns.Contains("ParentID") Then
            mParentID = iNull(dr("ParentID"))
        End If
        mParentType = iNull(dr("ParentType"))
        mName = sNull(dr("GroupName"))
        mCode = sNull(dr("GroupCode"))
        mType = iNull(dr("GroupType"))

        mUnitNamePlural = sNull(dr("UnitNamePlural"))
        mUnitNameSingular = sNull(dr("UnitNameSingular"))
        mUniqueField = sNull(dr("UnitUniqueField"))
        mUniqueName = sNull(dr("UnitUniqueName"))

        If dr.Table.Columns.Contains("GroupTypeText") Then mGroupTypeText = sNull(dr("GroupTypeText"))
        If dr.Table.Columns.Contains("ManagerName") Then mManagerName = sNull(dr("ManagerName"))
        If dr.Table.Columns.Contains("CostCenterID") Then mGroupCostCenterID = iNull(dr("CostCenterID"))
        ' Assigned through the property, not the field, so the polygon text is parsed into
        ' mMappedArea during load.
        If dr.Table.Columns.Contains("PolyData") Then PolyData = sNull(dr("PolyData"))
        If dr.Table.Columns.Contains("PolyID") Then mPolyID = iNull(dr("PolyID"))
        If dr.Table.Columns.Contains("ACHAccountID") Then mACHAccountID = iNull(dr("ACHAccountID"))
    End Sub

    ''' <summary>
    ''' Builds the SaveGroup parameter set from the current fields. Names, types and sizes must
    ''' match the stored procedure.
    ''' </summary>
    Private Function LoadDBParams() As System.Data.OleDb.OleDbParameter()
        Dim P As New ArrayList
        P.Add(BuildParam(OleDbType.Integer, mID, "@GroupID", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.Integer, mParentID, "@ParentID", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.Integer, mParentType, "@ParentType", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.VarChar, mName, "@GroupName", ParameterDirection.Input, 200))
        P.Add(BuildParam(OleDbType.VarChar, mCode, "@GroupCode", ParameterDirection.Input, 50))
        P.Add(BuildParam(OleDbType.Integer, mType, "@GroupType", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.VarChar, mUnitNamePlural, "@UnitNamePlural", ParameterDirection.Input, 50))
        P.Add(BuildParam(OleDbType.VarChar, mUnitNameSingular, "@UnitNameSingular", ParameterDirection.Input, 50))
        P.Add(BuildParam(OleDbType.VarChar, mUniqueField, "@UnitUniqueField", ParameterDirection.Input, 100))
        P.Add(BuildParam(OleDbType.VarChar, mUniqueName, "@UnitUniqueName", ParameterDirection.Input, 100))
        P.Add(BuildParam(OleDbType.VarChar, mCCRTitle, "@CCRTitle", ParameterDirection.Input, 200))
        P.Add(BuildParam(OleDbType.VarChar, mCCRDocName, "@CCRDocName", ParameterDirection.Input, 50))
        P.Add(BuildParam(OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.Boolean, mShowViolations, "@ShowViolations", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.Boolean, mShowMaintenance, "@ShowMaintenance", ParameterDirection.Input, 0))

        P.Add(BuildParam(OleDbType.Integer, mShareCFGroupID, "@ShareCFGroupID", ParameterDirection.Input, 0))

        P.Add(BuildParam(OleDbType.Boolean, mEmailCustomSMTP, "@EmailCustomSMTP", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.VarChar, mEmailSMTPHost, "@EmailSMTPHost", ParameterDirection.Input, 200))

        P.Add(BuildParam(OleDbType.Boolean, mAllowAdHoc, "@AllowAdHoc", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.Boolean, mAdHocPlatOnly, "@AdHocPlatOnly", ParameterDirection.Input, Nothing))
        P.Add(BuildParam(OleDbType.Integer, mManagerID, "@ManagerID", ParameterDirection.Input, 0))
        P.Add(BuildParam(OleDbType.Boolean, mSendToResident, "@SendToResident", ParameterDirection.Input, Nothing))

        P.Add(BuildParam(OleDbType.Boolean, mEnableGPS, "@EnableGPS", ParameterDirection.Input, Nothing))
        P.Add(BuildParam(OleDbType.Boolean, mTrackRoutes, "@TrackGPS", ParameterDirection.Input, Nothing))
        P.Add(BuildParam(OleDbType.Boolean, mGlobalAccess, "@GlobalAccess", ParameterDirection.Input, Nothing))
        P.Add(BuildParam(OleDbType.Integer, mGroupCostCenterID, "@CostCenterID", ParameterDirection.Input, Nothing))


        P.Add(BuildParam(OleDbType.Integer, mACHAccountID, "@ACHAccountID", ParameterDirection.Input, Nothing))
        P.Add(BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, Nothing))
        ' This output parameter must stay last, because Save reads the new ID from
        ' params(params.Length - 1). Any parameter added after it would break that read.
        P.Add(BuildParam(OleDbType.Integer, 0, "@NewGroupID", ParameterDirection.Output, 0))

        Return P.ToArray(GetType(OleDbParameter))

    End Function

    ''' <summary>
    ''' Walks only the active units and loads each unit's custom fields on first need. It records
    ''' the IDs of units whose matching field passes the display test. DisplayedUnitIDs is never
    ''' cleared here, so a second call adds the same IDs again.
    ''' </summary>
    Public Sub LoadCFUnits(ByRef gcf As CustomField, ds As DataSet)
        Dim u As Unit
        For Each u In Me.Units
            If u.CustomFields Is Nothing Then u.LoadCustomFields(Me, ds)
            Dim cfd As CustomFieldData
            For Each cfd In u.CustomFields
                If cfd.SystemName = gcf.SystemName Then
                    If gcf.DisplayThisOne(cfd.Value) Then
                        gcf.DisplayedUnitIDs.Add(u.UnitID)
                    End If
                End If
            Next
        Next
        gcf.UnitsLoaded = True
    End Sub

    ''' <summary>
    ''' Units returns mActiveUnits itself, so this line and the next empty the same list. mAllUnits
    ''' keeps its entries, and the call then repeats down through every child in Groups.
    ''' </summary>
    Public Sub ClearChildUnitsRecursive()
        Me.Units.Clear()
        mActiveUnits.Clear()
        For Each child As Group In Me.Groups
            child.ClearChildUnitsRecursive()
        Next
    End Sub

#End Region

#Region "Functions and Subs"

    ''' <summary>
    ''' Caches the plat image on disk under Plats, named by connection ID and group ID; connection 3
    ''' and group 42 give "Plats\3_42.jpg". Without bForceDownload an existing cache file is used as
    ''' is. Otherwise, the old file is deleted and the image is downloaded again.
    ''' </summary>
    Public Sub LoadPlatImage(Optional ByVal bForceDownload As Boolean = False)
        Dim eMsg As String = ""
        Dim UPS As New StaticObjects.Classes.UnifiedUserSettingsPath
        Dim rootPath As String = UPS.gUnifiedUserSettingsPath
        Dim bin As Byte() = Nothing
        Dim strPathBase As String = rootPath & "Plats\" & DT.ConnectionID & "_" & mID & ".jpg"
        ' Creates the cache folder on first use so the later Save and Delete calls have a place to
        ' work.
        If Not System.IO.Directory.Exists(rootPath & "Plats") Then System.IO.Directory.CreateDirectory(rootPath & "Plats")
        If System.IO.File.Exists(strPathBase) And Not bForceDownload Then
            Try
                mPlatImage = New Bitmap(strPathBase)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
            ' A cache hit never touches the database, even when loading the file failed and
            ' mPlatImage was left unset.
            Exit Sub
        Else
            If System.IO.File.Exists(strPathBase) Then
                Try
                    ' A Bitmap built from a file keeps that file locked, so it is disposed before
                    ' the delete. Otherwise the delete fails and, with its error swallowed, the
                    ' old file survives.
                    If mPlatImage IsNot Nothing Then mPlatImage.Dispose()
                    mPlatImage = Nothing
                    System.IO.File.Delete(strPathBase)
                Catch ex As Exception

                End Try
            End If
        End If
        If DT.DownloadObject(bin, "Groups", "GroupID", "PlatImage", mID, eMsg) Then
            If bin IsNot Nothing Then
                ' The constructor argument is only the starting capacity; the Write grows the
                ' stream to hold every byte.
                Dim strm As New System.IO.MemoryStream((bin.Length - 1))
                strm.Write(bin, 0, bin.Length)
                ' Rewinds the stream so the Bitmap reads from the first byte.
                strm.Position = 0
                Try
                    mPlatImage = New Bitmap(strm, True)
                    ' Refreshes the disk cache so the next non-forced call skips the download. Any
                    ' decode or save error is swallowed, so the cache may simply stay missing.
                    mPlatImage.Save(strPathBase, ImageFormat.Jpeg)
                    strm.Close()
                    strm.Dispose()
                Catch ex As Exception
                End Try
            Else
                ' A successful download with no bytes means the group has no image, so the
                ' in-memory bitmap is released.
                If mPlatImage IsNot Nothing Then
                    mPlatImage.Dispose()
                    mPlatImage = Nothing
                End If
                If System.IO.File.Exists(strPathBase) And bForceDownload Then System.IO.File.Delete(strPathBase)
            End If
        Else
            ' A failed download also clears the in-memory image. On a forced load the cache file
            ' was already removed above, so the check below only matters if that delete failed.
            If mPlatImage IsNot Nothing Then
                mPlatImage.Dispose()
                mPlatImage = Nothing
                GCwrap.Collect()
                Application.DoEvents()
            End If
            If System.IO.File.Exists(strPathBase) And bForceDownload Then 'this is the delete code
                Try
                    System.IO.File.Delete(strPathBase)
                Catch ex As Exception

                End Try
            End If
        End If
        bin = Nothing
        GCwrap.Collect()
        GCwrap.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Encodes the bitmap as JPEG and stores it in the Groups row keyed by mID, so a new group must
    ''' be saved first to have a real ID. Passing Nothing uploads a null to clear the image. The
    ''' disk cache is not touched, so a later non-forced LoadPlatImage still returns the old cached
    ''' file.
    ''' </summary>
    Public Function UploadPlatImage(bmp As Bitmap, ByRef eMsg As String) As Boolean
        If bmp IsNot Nothing Then

            mPlatImage = bmp
            Dim bin As Byte() = Nothing
            Dim strm As New IO.MemoryStream
            bmp.Save(strm, ImageFormat.Jpeg)
            bin = strm.ToArray
            strm.Close()
            strm.Dispose()
            Return DT.UploadObject(bin, "Groups", "GroupID", "PlatImage", mID, eMsg) 'upload stream
        Else
            mPlatImage = Nothing
            Return DT.UploadObject(Nothing, "Groups", "GroupID", "PlatImage", mID, eMsg)
        End If
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim params As System.Data.OleDb.OleDbParameter() = LoadDBParams()
        Dim bExec As Boolean = mLDT.ExecuteSP("SaveGroup", params, eMsg)
        If bExec = False Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            If mID <= 0 Then mID = iNull(params(params.Length - 1).Value)
            Return True
        End If
    End Function

    ''' <summary>
    ''' The query result is not checked. The list is cleared either way, so a failed query leaves
    ''' Notes empty rather than stale.
    ''' </summary>
    Public Sub LoadNotes()
        Dim DS As New DataSet
        Dim erMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadNotes " & iNull(Enums.ObjectTypes.Group, 1) & ", " & iNull(mID, 1) & ", " & iNull(Enums.NoteTypes.Group, 1)
        DT.SelectFill(sSQL, "ON", DS, erMsg)
        mNotes.Clear()
        If DS.Tables("ON") IsNot Nothing Then
            For Each DR As DataRow In DS.Tables("ON").Rows
                mNotes.Add(New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), DR))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs two queries, one for users assigned directly and one for the sub-group list. Each user
    ''' becomes a ListItem with the name as Text and the employee ID as Value, and each list is
    ''' cleared before filling.
    ''' </summary>
    Public Sub LoadAssignedUsers()
        Dim DS As New DataSet
        Dim erMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadGroupAssignedUsers " & iNull(mID, 1) & ", " & iNull(mClientID, 1)
        DT.SelectFill(sSQL, "ON", DS, erMsg)
        mAssignedUsers.Clear()
        If DS.Tables("ON") IsNot Nothing Then
            For Each DR As DataRow In DS.Tables("ON").Rows
                Dim li As New ListItem
                li.Text = sNull(DR("FullUserName"))
                li.Value = iNull(DR("EmployeeID"))
                mAssignedUsers.Add(li)
            Next
        End If
        'and now SubAssignedUsers
        DS = New DataSet
        sSQL = "EXEC LoadSubGroupAssignedUsers " & iNull(mID, 1)
        DT.SelectFill(sSQL, "ON", DS, erMsg)
        mSubAssignedUsers.Clear()
        If DS.Tables("ON") IsNot Nothing Then
            For Each DR As DataRow In DS.Tables("ON").Rows
                Dim li As New ListItem
                li.Text = sNull(DR("FullUserName"))
                li.Value = iNull(DR("EmployeeID"))
                mSubAssignedUsers.Add(li)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the counters and score from the first stats row only. An exception is swallowed and
    ''' still marks the stats as loaded. A failed query exits early, so StatsLoaded stays False in
    ''' that case.
    ''' </summary>
    Public Sub GetStats()
        Dim er As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""
        Try
            sSQL = "EXEC GetGroupStats " & iNull(mID, 1)
            If Not DT.SelectFill(sSQL, "GroupStats", ds, er) Then Exit Sub

            If ds.Tables.Contains("GroupStats") Then
                Dim dr As DataRow
                For Each dr In ds.Tables("GroupStats").Rows
                    mNumUnits = iNull(dr("UnitCount"))
                    mNumCommonAreas = iNull(dr("CACount"))
                    mNumOpenViolations = iNull(dr("OpenViolationCount"))
                    mNumPastDueViolations = iNull(dr("PastDueCount"))
                    mNumOpenIssues = iNull(dr("OpenMaintenanceProblems"))
                    mNumMonitoredViolations = iNull(dr("MonitoredCount"))
                    mScore = iNull(dr("Score"))
                    Exit For
                Next
            End If
        Catch ex As Exception

        End Try
        mStatsLoaded = True
    End Sub

    ''' <summary>
    ''' The list is cleared before the query, so a failure shows a message and leaves it empty.
    ''' </summary>
    Public Sub LoadAdHocProblems()
        Dim er As String = ""
        mAdHocProblems.Clear()
        Dim myDS As New DataSet
        Dim sSQL As String = ""
        sSQL = "EXEC LoadMaintenanceProblems " & iNull(mID, 1) & "," & iNull(Enums.ObjectTypes.Group, 1)
        If Not DT.SelectFill(sSQL, "AdHoc", myDS, er) Then
            MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        For Each drD As DataRow In myDS.Tables("AdHoc").Rows
            Dim mp As New Common_Objects.MaintenanceProblem(drD)
            mAdHocProblems.Add(mp)
        Next
    End Sub

    ''' <summary>
    ''' mMappedArea must be set through PolyData or MappedArea before this call, since it is Nothing
    ''' on a group without polygon data. The group ID is passed twice, the polygon text is rebuilt
    ''' from the current points, and the global user is sent rather than mUserID.
    ''' </summary>
    Public Function SavePlatMap(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        sSQL = "EXEC SavePolyData " & iNull(mMappedArea.MappingType, 1) & ", " & iNull(mID, 1) & ", " & iNull(mID, 1) & ", " & iNull(mPolyID, 1) & ", " & xNullFunctions.sNull(mMappedArea.ConvertPolyToPolyData(), 1) & ", " & iNull(gUsr.RefID, 1)
        If Not DT.SelectScalarInteger(sSQL, mPolyID, eMsg) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Deletes by mPolyID only. The local mPolyID, mPolyData and mMappedArea are left unchanged.
    ''' </summary>
    Public Function DeletePlatMap(ByRef eMsg As String) As Boolean
        Dim sSQL As String = "EXEC DeletePolyData " & iNull(mPolyID, 1)
        If Not DT.ExecuteSQL(sSQL, eMsg) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Rows with RefType 3 are matched by UnitID against mAllUnits, so inactive units are updated
    ''' too. Rows with RefType 4 are matched by CommonAreaID against mCommonAreas. Each row updates
    ''' only the first match, and rows with no match are ignored.
    ''' </summary>
    Public Sub ReloadIndicators()
        Dim ds As New DataSet
        Dim erMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadColorBitmasksForGroup " & iNull(mID, 1)
        DT.SelectFill(sSQL, "B", ds, erMsg)
        If ds.Tables("B") IsNot Nothing Then
            For Each dr As DataRow In ds.Tables("B").Select("RefType = 3")
                For Each U As Unit In mAllUnits
                    If U.UnitID = iNull(dr("RefID")) Then
                        U.ViolationBitmask = iNull(dr("ViolationBitmask"))
                        U.MaintenanceBitmask = iNull(dr("MaintenanceBitmask"))
                        Exit For
                    End If
                Next
            Next
            For Each dr As DataRow In ds.Tables("B").Select("RefType = 4")
                For Each CA As CommonArea In mCommonAreas
                    If CA.CommonAreaID = iNull(dr("RefID")) Then
                        CA.MaintenanceBitmask = iNull(dr("MaintenanceBitmask"))
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub
#End Region

#Region "interface"
    ''' <summary>
    ''' Backed by the base-class creation date, which every constructor sets to Date.Now.
    ''' </summary>
    Public Overrides Property CreationDate As Object
        Get
            Return ObjectCreationDate
        End Get
        Set(value As Object)
            ObjectCreationDate = value
        End Set
    End Property

    Public Overrides Property IsFullyLoaded() As Boolean
        Get
            Return FullyLoaded
        End Get
        Set(value As Boolean)
            FullyLoaded = value
        End Set
    End Property

    ''' <summary>
    ''' Loads nothing and only sets the flag, so notes, users, stats and problems must still be
    ''' loaded through their own methods.
    ''' </summary>
    Public Overrides Function LoadFull(Optional ByRef erMsg As String = "") As Boolean
        IsFullyLoaded = True
        Return True
    End Function

#End Region

End Class
