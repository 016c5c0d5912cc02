' Holds one client's full settings record in memory and moves it to and from the database through
' a data connection that each constructor opens and Dispose releases. A client starts either blank
' with ClientID 0 or from a list or detail row, and LoadFull can then refresh it from the single
' row that LoadFull_Client returns. Save sends every field through the positional parameter list
' built by LoadDBParams. On a first save it reads the new ID from the last parameter before any
' follow-up statement runs, because each of those statements embeds the ID. Posting codes, the
' remit address, the logo and the owner-occupied share load lazily on first read. Notes, contacts,
' assigned users, web settings and the payment workflow load only when their Load methods are
' called, and Save writes the web settings and the workflow only after such a load or an
' assignment.
Imports System.Drawing
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports System.Data.OleDb
Imports SharedObjects
Imports Caliber.Base.Client
Imports Caliber.Utility
Imports Caliber.Base
Imports Common_Objects.MonthlyReports
Imports System.Xml.Serialization

''' <summary>
''' Full record of one managed association. Each instance owns its own data connection (lDT), which
''' all loads and saves go through and Dispose releases. Related lists load on demand through the
''' Load methods and lazy properties.
''' </summary>
Public Class Client
    Inherits DataObjectBase
    Implements IDisposable

#Region "Enums"
    ''' <summary>
    ''' Only three distinct values exist here: Nothing is 0, OfficialAddress is 1 and
    ''' ManagementCompanyAddress is 2. Every other member is an alias of one of them, so Unique,
    ''' Different and UniqueAddress all equal 0, and MgmtCOAddress and PhysicalAddress both equal 2.
    ''' Comparisons by value treat aliases as the same case. Enum ToString on a shared value may
    ''' print any of the names that share it, so code should compare values, not name text. Nothing
    ''' needs brackets because it is a language keyword.
    ''' </summary>
    Public Enum SameAsTypes
        [Nothing]
        OfficialAddress
        ManagementCompanyAddress
        ' Names the 005 (Caliber) files use.
        BillingAddress = OfficialAddress
        PhysicalAddress = ManagementCompanyAddress
        Different = [Nothing]
        Unique = [Nothing]
        UniqueAddress = [Nothing]
        Official = OfficialAddress
        Management = ManagementCompanyAddress
        MCAddress = ManagementCompanyAddress
        MgmtCOAddress = ManagementCompanyAddress
    End Enum

    ''' <summary>
    ''' Only selects between the two fee amounts. Both StatementFixedLateFee and
    ''' StatementPercentLateFee are always saved, whichever type is chosen.
    ''' </summary>
    Public Enum LateFeeTypes
        Fixed
        Percentage
    ' Names the 005 (Caliber) files use.
    FixedAmount = Fixed
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        FlatRate = Fixed
    End Enum

    ''' <summary>
    ''' Stage is 0 and Days is 1. Off is set to 2 so that it follows them, and StageOverride and
    ''' OpenInDays are aliases of 0 and 1. A client loaded from a row that has no VRComplianceOption
    ''' column keeps 0, which reads as Stage.
    ''' </summary>
    Public Enum VRComplianceOptions
        Stage
        Days
        ' Names the 005 (Caliber) files use.
        StageOverride = Stage
        OpenInDays = Days
        Off = 2
    End Enum

    Public Enum ReopenViolationFromTypes
        DateClosed
        ViolationDate
    End Enum

#End Region

    ''' <summary>
    ''' True applies to a newly built client. Both load paths reset it from the encrypted Active
    ''' column.
    ''' </summary>
    Private mIsActive As Boolean = True
    Private mClientID As Integer = 0
    Private mDivisionID As Integer = 0
    Private mEIN As String = ""
    Private mStateTaxID As String = ""
    Private mName As String = ""
    Private mLegalName As String = ""
    Private mType As Integer
    Private mCode As String = ""
    Private mOfficialAddress1 As String = ""
    Private mOfficialAddress2 As String = ""
    Private mOfficialAddress3 As String = ""
    Private mOfficialCity As String = ""
    Private mOfficialState As String = ""
    Private mOfficialZip As String = ""
    Private mOfficialCounty As String = ""
    Private mOfficialCountry As String = ""
    Private mOfficialPhone As String = ""
    Private mOfficialFax As String = ""
    Private mBillingAddress1 As String = ""
    Private mBillingAddress2 As String = ""
    Private mBillingAddress3 As String = ""
    Private mBillingCity As String = ""
    Private mBillingState As String = ""
    Private mBillingZip As String = ""
    Private mBillingCountry As String = ""
    Private mBillingPhone As String = ""
    Private mBillingFax As String = ""
    ''' <summary>
    ''' Starts at 0, the Nothing member, until a full row or LoadFull supplies the SameAs column.
    ''' </summary>
    Private mSameAs As SameAsTypes
    ''' <summary>
    ''' Created once with the object. ReloadContacts and RemoveContactByID change this same list in
    ''' place, and only the Contacts setter replaces it with another list.
    ''' </summary>
    Private mContacts As New ArrayList
    ''' <summary>
    ''' LoadNotes clears and refills this list. Save never writes notes.
    ''' </summary>
    Private mNotes As New ArrayList
    Private mNumGroups As Integer
    Private mNumUnits As Integer
    Private mNumActiveUnits As Integer
    Private mNumCommonAreas As Integer
    Private mNumOpenViolations As Integer
    Private mNumPastDueViolations As Integer
    Private mNumMonitoredViolations As Integer
    Private mNumOpenIssues As Integer
    ''' <summary>
    ''' Both lists hold ListItem entries that LoadAssignedUsers fills. The first comes from
    ''' LoadClientAssignedUsers and the second from LoadSubClientAssignedUsers.
    ''' </summary>
    Private mAssignedUsers As New ArrayList
    Private mSubAssignedUsers As New ArrayList
    Private arChildGroupIDs As New ArrayList
    Private ChildGroupWC As String = ""
    Private mScore As Integer
    Private mStatsLoaded As Boolean = False
    ''' <summary>
    ''' For a row-built client this stays Nothing until the EmployeeAssignments getter first runs.
    ''' The blank constructor sets it immediately.
    ''' </summary>
    Private mEmployeeAssignments As EmployeeAssignmentsToObject
    Private mManagerID As Integer
    Private mManagerName As String = ""
    Private mClientTypeText As String = ""
    'Account Numbers
    Private mExtendAddressToUnits As Boolean
    Private mAccountNumberSetting As AccountNumberSettings
    Private mAccountNumberMinLength As Integer
    ''' <summary>
    ''' Only the UseDelimiter setter changes this string. Both load paths write the flag directly,
    ''' so after any load the string is still the initial "-".
    ''' </summary>
    Private mAccountNumberDelimiter As String = "-"
    Private mUseDelimiter As Boolean = True
    Private mUseSuffix As Boolean = False
    'Banking
    Private mCheckSettingID As Integer
    Private mAPGLAccountID As Integer
    ''' <summary>
    ''' Both bases start at 0. The row constructor reads them without a column check, so even stub
    ''' rows must carry APBasis and ARBasis.
    ''' </summary>
    Private mAPBasis As AccountingBasis = 0
    Private mARBasis As AccountingBasis = 0
    Private mParentID As Integer = 0
    ''' <summary>
    ''' LoadDBParams turns None into 0, so an unset parent type reaches the database as 0 whatever
    ''' integer None stands for.
    ''' </summary>
    Private mParentType As ObjectTypes = ObjectTypes.None
    Private mPaymentWorkflowDef As PaymentWorkflowDefinition
    'Statement Settings
    Private mStatementLayoutID As Integer
    ''' <summary>
    ''' Starts True for a new client. A full row replaces it because its column is required there,
    ''' and LoadFull replaces it only when the column is present.
    ''' </summary>
    Private mUseDefaultStatementSettings As Boolean = True
    Private mCombineTAccts As Boolean
    Private mGroupSubTotal As Boolean
    Private mZeroBalanceStatements As Boolean
    Private mACHStatements As Boolean
    Private mStatementNote As String = ""
    Private mStatementFrequency As Integer
    Private mStatementDay As Integer
    ''' <summary>
    ''' A new client and a stub row keep one day. Full rows require StatementLateDays and overwrite
    ''' this value.
    ''' </summary>
    Private mStatementLateDays As Integer = 1
    Private mStatementFixedLateFee As Decimal = 0
    Private mStatementPercentLateFee As Decimal = 0
    Private mStatementLateFeeType As LateFeeTypes = LateFeeTypes.Fixed
    Private mFYStartMonth As Integer = 1
    Private mForceCostCenters As Boolean = False
    ''' <summary>
    ''' Defaults used for a new client, and for a stub row that does not carry these columns.
    ''' </summary>
    Private mClientClosingDay As Integer = 31
    Private mForceBudgetedGL As OptionalSettingSecurity = 0
    'NP Settings
    Private mNPComplianceID As Integer
    ''' <summary>
    ''' The compliance and delinquency names have no initializer and stay Nothing unless a row
    ''' carries them. LoadDBParams sends only the two IDs, so the names are never written back.
    ''' </summary>
    Private mNPComplianceName As String
    Private mNPDelinquencyID As Integer
    Private mNPDelinquencyName As String
    Private mReopenViolation As Boolean = False
    ''' <summary>
    ''' The 90-day default applies to a new client and to stub rows. Full rows require
    ''' ReopenViolationDays and replace it.
    ''' </summary>
    Private mReopenViolationDays As Integer = 90
    Private mReopenViolationFrom As ReopenViolationFromTypes = ReopenViolationFromTypes.DateClosed
    Private mEnableGPS As Boolean
    Private mTrackInspectorRoutes As Boolean
    Private mAppealDays As Integer
    Private mCompliancePostingCode As PostingCode
    Private mComplianceTransactionAccount As TransactionAccount
    ''' <summary>
    ''' These two IDs are the saved form of the compliance posting code and transaction account. The
    ''' matching object fields start as Nothing and are resolved from the IDs on first read.
    ''' </summary>
    Private mCompliancePostingCodeID As Integer
    Private mComplianceTransactionAccountID As Integer
    Private mComplianceCostCenterID As Integer
    ''' <summary>
    ''' Has no initializer, so Website is Nothing until it is loaded or set. LoadDBParams passes it
    ''' through sNull before binding.
    ''' </summary>
    Private mWebsite As String
    Private mTrackUnitMaintenance As Boolean = True
    Private mAllowAdHoc As Boolean = True
    ''' <summary>
    ''' A new client starts at 14 days. Both load paths read WOPastDueDays only when the column
    ''' exists, and the row constructor does so even for stub rows.
    ''' </summary>
    Private mWOPastDueDays As Integer = 14
    Private mVendors As New ArrayList
    Private mContactWebSetting As ClientWebSetting
    Private mBoardWebSetting As ClientWebSetting
    Private mVendorWebSetting As ClientWebSetting
    Private mSendToResident As Boolean = False
    ''' <summary>
    ''' Default label for a new client and for rows without ResidentLabel. LoadDBParams sends it
    ''' with a declared size of 50.
    ''' </summary>
    Private mResidentLabel As String = "Resident"
    Private mDocuments As New ArrayList
    Private mMobileSettings As MobileSettings
    'VR
    Private mVRPaymentIsLate As Boolean
    Private mVRPaymentDaysLate As Integer
    Private mVRMinimum As Decimal
    ''' <summary>
    ''' Both VR code lists are held as plain strings and sent as long text through sNull. This class
    ''' never parses their contents.
    ''' </summary>
    Private mVRTransAccounts As String
    Private mVRPostingCodes As String
    Private mVRComplianceOpen As Boolean
    Private mVRComplianceOption As VRComplianceOptions
    Private mVRStageID As Integer
    Private mVRComplianceOpenDays As Integer
    Private mFirstSignerID As Integer
    ''' <summary>
    ''' Each signer is an ID paired with a SignerTypes value. Both pairs are read only when their
    ''' columns exist and are saved as four separate integer parameters.
    ''' </summary>
    Private mFirstSignerType As SignerTypes
    Private mSecondSignerID As Integer
    Private mSecondSignerType As SignerTypes
    ''' <summary>
    ''' UnitCount and CommonAreaCount come only from rows. LoadDBParams does not send them, so a
    ''' value set through their setters is not saved.
    ''' </summary>
    Private mUnitCount As Integer
    Private mCommonAreaCount As Integer
    Private mCheckNameOption As CheckNameOptions = 0
    Private mCheckNameOther As String
    ''' <summary>
    ''' Only LoadFull fills this, from the SigCount column. Save does not send it.
    ''' </summary>
    Private mSigCount As Integer
    Private mWorkingCapital As Decimal
    Private mIsTrainingClient As Boolean = False
    'Retained Earnings
    Private mRetainedEarningsReserveGLAccountID As Integer = 0
    Private mRetainedEarningsOperatingGLAccountID As Integer = 0
    Private mIncludePriorAccountNumbers As Boolean = False
    ''' <summary>
    ''' Loaded from AccountNumbersRun when the column exists. Save also sets it on a first save
    ''' after it requests account-number generation.
    ''' </summary>
    Private mAccountNumbersRun As Boolean = False
    Private mOwnerOccupiedPercent As Decimal = 0
    ''' <summary>
    ''' Both constructors reset Clients and Groups to empty lists. PostingCodes starts as Nothing,
    ''' and its getter creates it.
    ''' </summary>
    Private mClients As ArrayList
    Private mGroups As ArrayList
    Private mPostingCodes As ArrayList
    ''' <summary>
    ''' Loaded from and sent as AppliedPaymentSortType. DateThenPostingCode remains for a new client
    ''' and for a row without that column.
    ''' </summary>
    Private mAutoApplicationSortType As AppliedPaymentSorting = AppliedPaymentSorting.DateThenPostingCode
    Private mRunAutoApplicationThroughToday As Boolean = False
    Private mEnableCentralDisbursing As Boolean = False
    Private mUseCaliberWeb2 As Boolean = False
    Private mUseSpecifiedRemitAddress As Boolean = False
    ''' <summary>
    ''' Nothing until LoadRemitAddress runs, which the first SpecifiedRemitAddress read triggers.
    ''' Save does not write this address.
    ''' </summary>
    Private mRemitAddress As CommonClasses.Address
    ''' <summary>
    ''' Default description for a new client. It is replaced from ACHDescription when a row carries
    ''' that column.
    ''' </summary>
    Private mACHDesc As String = "HOA Dues"
    Private mMaxUnits As Integer
    ''' <summary>
    ''' Nothing until LoadFull runs or APGLSetting is first read. A row-built client that is never
    ''' fully loaded therefore gets the empty default on first read, and LoadDBParams sends "" for
    ''' it.
    ''' </summary>
    Private mAPGLSetting As CashAPGLPostSettings = Nothing
    ''' <summary>
    ''' Stays 0 until a row or LoadFull supplies MainModule. Save consults it only on a client's
    ''' first save.
    ''' </summary>
    Private mMainModule As CaliberMainModules = 0
    ''' <summary>
    ''' The work-order template flag and ID are read in the stub section of the row constructor, so
    ''' even stub rows carry them. LoadFull does not read either one and leaves both unchanged.
    ''' </summary>
    Private mOverrideDefaultWOTemplate As Boolean = False
    Private mOverrideTemplateID As Integer = 0

    ''' <summary>
    ''' Loaded on first read and cached. A stored value of 0 counts as not loaded, so a client whose
    ''' true share is 0% queries again on each read. The result has one decimal place: 37.5 gives
    ''' "37.5%" and 12.34 gives "12.3%".
    ''' </summary>
    ReadOnly Property OwnerOccupiedPercent As String
        Get
            If mOwnerOccupiedPercent = 0 Then
                ' The query passes mClientID, so for an unsaved client it asks about ID 0, and the
                ' result is cached like any other nonzero value.
                mOwnerOccupiedPercent = LoadOwnerOccupiedPercent()
            End If
            Return Format(mOwnerOccupiedPercent, "0.0") & "%"
        End Get
    End Property

    Property IsActive As Boolean
        Get
            Return mIsActive
        End Get
        Set(ByVal Value As Boolean)
            mIsActive = Value
        End Set
    End Property

    Property CheckNameOption As CheckNameOptions
        Get
            Return mCheckNameOption
        End Get
        Set(ByVal Value As CheckNameOptions)
            mCheckNameOption = Value
        End Set
    End Property

    Property CheckNameOther As String
        Get
            Return mCheckNameOther
        End Get
        Set(ByVal Value As String)
            mCheckNameOther = Value
        End Set
    End Property

    ''' <summary>
    ''' ClientName gives Name and Other gives CheckNameOther, which can be Nothing because that
    ''' field has no initializer. Any other option, including an unset 0, falls back to LegalName.
    ''' </summary>
    ReadOnly Property CheckName As String
        Get
            Select Case mCheckNameOption
                Case CheckNameOptions.ClientName
                    Return mName
                Case CheckNameOptions.Other
                    Return mCheckNameOther
                Case Else
                    Return mLegalName
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The public name differs from both the field and the AppliedPaymentSortType column it loads
    ''' from, so searches for the column name will not find this property.
    ''' </summary>
    Public Property AutoApplicationSortMode() As AppliedPaymentSorting
        Get
            Return mAutoApplicationSortType
        End Get
        Set(ByVal value As AppliedPaymentSorting)
            mAutoApplicationSortType = value
        End Set
    End Property

    Public Property RunAutoApplicationThroughToday() As Boolean
        Get
            Return mRunAutoApplicationThroughToday
        End Get
        Set(ByVal value As Boolean)
            mRunAutoApplicationThroughToday = value
        End Set
    End Property
    'Maintenance
    Public Property TrackUnitMaintenance() As Boolean
        Get
            Return mTrackUnitMaintenance
        End Get
        Set(value As Boolean)
            mTrackUnitMaintenance = value
        End Set
    End Property

    ''' <summary>
    ''' Starts True. Full rows require the AllowAdHoc column, while LoadFull reads it only when
    ''' present. It is sent as an integer parameter through iNull.
    ''' </summary>
    Public Property AllowAdHoc As Boolean
        Get
            Return mAllowAdHoc
        End Get
        Set(value As Boolean)
            mAllowAdHoc = value
        End Set
    End Property
    Public Property WOPastDueDays As Integer
        Get
            Return mWOPastDueDays
        End Get
        Set(value As Integer)
            mWOPastDueDays = value
        End Set
    End Property
    'Inspections
    Public Property EnableGPS As Boolean
        Get
            Return mEnableGPS
        End Get
        Set(value As Boolean)
            mEnableGPS = value
        End Set
    End Property
    Public Property TrackInspectorRoutes As Boolean
        Get
            Return mTrackInspectorRoutes
        End Get
        Set(value As Boolean)
            mTrackInspectorRoutes = value
        End Set
    End Property

    ''' <summary>
    ''' The flag, the day count and the starting point are stored as three independent parameters.
    ''' Nothing here ties them together, so a day count is saved even while ReopenViolation is
    ''' False.
    ''' </summary>
    Public Property ReopenViolation As Boolean
        Get
            Return mReopenViolation
        End Get
        Set(value As Boolean)
            mReopenViolation = value
        End Set
    End Property

    Public Property ReopenViolationDays As Integer
        Get
            Return mReopenViolationDays
        End Get
        Set(value As Integer)
            mReopenViolationDays = value
        End Set
    End Property

    Public Property ReopenViolationFrom As ReopenViolationFromTypes
        Get
            Return mReopenViolationFrom
        End Get
        Set(value As ReopenViolationFromTypes)
            mReopenViolationFrom = value
        End Set
    End Property

    ''' <summary>
    ''' The blank constructor creates the field with ID 0, but the row constructor leaves it
    ''' Nothing. For a row-built client this getter therefore creates it with the ClientID loaded
    ''' from the row.
    ''' </summary>
    Public Property EmployeeAssignments As EmployeeAssignmentsToObject
        Get
            ' Created lazily with the ClientID of that moment. If it is created before a new
            ' client is saved, it keeps ID 0.
            If mEmployeeAssignments Is Nothing Then mEmployeeAssignments = New EmployeeAssignmentsToObject(ObjectTypes.Client, mClientID)
            Return mEmployeeAssignments
        End Get
        Set(value As EmployeeAssignmentsToObject)
            mEmployeeAssignments = value
        End Set
    End Property

    ''' <summary>
    ''' The getter overwrites the stored ID with the assigned manager's ID whenever one exists. A
    ''' value set through the setter survives only while EmployeeAssignments has no manager.
    ''' </summary>
    Public Property ManagerID As Integer
        Get
            ' Goes through the property, not the field, so reading ManagerID creates the
            ' assignments object if it is missing. LoadDBParams sends the field rather than this
            ' getter, so a manager ID taken from the assignments reaches the save only if
            ' ManagerID was read before Save.
            If EmployeeAssignments IsNot Nothing AndAlso EmployeeAssignments.Manager IsNot Nothing Then
                mManagerID = EmployeeAssignments.Manager.EmployeeID
            End If
            Return mManagerID
        End Get
        Set(value As Integer)
            mManagerID = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as ManagerID: an assigned manager's name replaces any value set here.
    ''' </summary>
    Public Property ManagerName As String
        Get
            ' Follows the same path as ManagerID. LoadDBParams never sends the manager name, so
            ' this value is not saved by Save.
            If EmployeeAssignments IsNot Nothing AndAlso EmployeeAssignments.Manager IsNot Nothing Then
                mManagerName = EmployeeAssignments.Manager.EmployeeName
            End If
            Return mManagerName
        End Get
        Set(value As String)
            mManagerName = value
        End Set
    End Property

    Property ClientTypeText As String
        Get
            Return mClientTypeText
        End Get
        Set(value As String)
            mClientTypeText = value
        End Set
    End Property

    Property StatsLoaded As Boolean
        Get
            Return mStatsLoaded
        End Get
        Set(Value As Boolean)
            mStatsLoaded = Value
        End Set
    End Property

    Public Property Score As Integer
        Get
            Return mScore
        End Get
        Set(ByVal Value As Integer)
            mScore = Value
        End Set
    End Property

    Public Property AssignedUsers As ArrayList
        Get
            Return mAssignedUsers
        End Get
        Set(ByVal value As ArrayList)
            mAssignedUsers = value
        End Set
    End Property

    Public Property SubAssignedUsers As ArrayList
        Get
            Return mSubAssignedUsers
        End Get
        Set(ByVal value As ArrayList)
            mSubAssignedUsers = value
        End Set
    End Property

    Public ReadOnly Property NumGroups As Integer
        Get
            Return mNumGroups
        End Get
    End Property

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

    Public ReadOnly Property NumOpenIssues As Integer
        Get
            Return mNumOpenIssues
        End Get
    End Property

    ''' <summary>
    ''' LoadNotes clears and refills this same list. A reference taken earlier from this getter
    ''' therefore sees the reloaded notes, unless the setter has since replaced the list.
    ''' </summary>
    Public Property Notes As ArrayList
        Get
            Return mNotes
        End Get
        Set(ByVal value As ArrayList)
            mNotes = value
        End Set
    End Property

    ''' <summary>
    ''' ReloadContacts clears and refills the list in place. Save does not write contacts.
    ''' </summary>
    Public Property Contacts As ArrayList
        Get
            Return mContacts
        End Get
        Set(ByVal value As ArrayList)
            mContacts = value
        End Set
    End Property

    Public Property IncludePriorAccountNumbersForLockbox As Boolean
        Get
            Return mIncludePriorAccountNumbers
        End Get
        Set(ByVal value As Boolean)
            mIncludePriorAccountNumbers = value
        End Set
    End Property

    Property RetainedEarningsOperatingGLAccountID As Integer
        Get
            Return mRetainedEarningsOperatingGLAccountID
        End Get
        Set(ByVal value As Integer)
            mRetainedEarningsOperatingGLAccountID = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded from, and sent as, ReserveRetainedEarningsGLAccountID.
    ''' </summary>
    Property RetainedEarningsReserveGLAccountID As Integer
        Get
            Return mRetainedEarningsReserveGLAccountID
        End Get
        Set(ByVal value As Integer)
            mRetainedEarningsReserveGLAccountID = value
        End Set
    End Property

    Property SameAs As SameAsTypes
        Get
            Return mSameAs
        End Get
        Set(ByVal Value As SameAsTypes)
            mSameAs = Value
        End Set
    End Property

    ''' <summary>
    ''' A new value redirects every later query in this class. Objects created lazily before the
    ''' change, such as EmployeeAssignments, MobileSettings or a blank remit address, keep the ID
    ''' they were built with. A filled PostingCodes list or a nonzero owner-occupied share is not
    ''' reloaded either.
    ''' </summary>
    Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Property LegalName() As String
        Get
            Return mLegalName
        End Get
        Set(ByVal Value As String)
            mLegalName = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by mType. It is read from the ClientType column, which every row must carry, stub
    ''' rows included.
    ''' </summary>
    Property ClientTypeID() As Integer
        Get
            Return mType
        End Get
        Set(ByVal Value As Integer)
            mType = Value
        End Set
    End Property

    Property Code() As String
        Get
            Return mCode
        End Get
        Set(ByVal Value As String)
            mCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Every row must carry EIN, stub rows included. LoadDBParams sends it with a declared size of
    ''' 250.
    ''' </summary>
    Property EIN() As String
        Get
            Return mEIN
        End Get
        Set(ByVal Value As String)
            mEIN = Value
        End Set
    End Property

    ''' <summary>
    ''' Both load paths read StateTaxID only when the column exists, so other rows keep "". It is
    ''' sent with a declared size of 40.
    ''' </summary>
    Property StateTaxID() As String
        Get
            Return mStateTaxID
        End Get
        Set(ByVal Value As String)
            mStateTaxID = Value
        End Set
    End Property

    Property OfficialAddress1() As String
        Get
            Return mOfficialAddress1
        End Get
        Set(ByVal Value As String)
            mOfficialAddress1 = Value
        End Set
    End Property

    Property OfficialAddress2() As String
        Get
            Return mOfficialAddress2
        End Get
        Set(ByVal Value As String)
            mOfficialAddress2 = Value
        End Set
    End Property

    Property OfficialAddress3() As String
        Get
            Return mOfficialAddress3
        End Get
        Set(ByVal Value As String)
            mOfficialAddress3 = Value
        End Set
    End Property

    Property OfficialCity() As String
        Get
            Return mOfficialCity
        End Get
        Set(ByVal Value As String)
            mOfficialCity = Value
        End Set
    End Property

    Property OfficialState() As String
        Get
            Return mOfficialState
        End Get
        Set(ByVal Value As String)
            mOfficialState = Value
        End Set
    End Property

    Property OfficialZip() As String
        Get
            Return mOfficialZip
        End Get
        Set(ByVal Value As String)
            mOfficialZip = Value
        End Set
    End Property

    Property OfficialCounty() As String
        Get
            Return mOfficialCounty
        End Get
        Set(ByVal Value As String)
            mOfficialCounty = Value
        End Set
    End Property

    Property OfficialCountry() As String
        Get
            Return mOfficialCountry
        End Get
        Set(ByVal Value As String)
            mOfficialCountry = Value
        End Set
    End Property

    Property OfficialPhone() As String
        Get
            Return mOfficialPhone
        End Get
        Set(ByVal Value As String)
            mOfficialPhone = Value
        End Set
    End Property

    Property OfficialFax() As String
        Get
            Return mOfficialFax
        End Get
        Set(ByVal Value As String)
            mOfficialFax = Value
        End Set
    End Property

    Property ParentID() As Integer
        Get
            Return mParentID
        End Get
        Set(ByVal Value As Integer)
            mParentID = Value
        End Set
    End Property

    ''' <summary>
    ''' LoadDBParams saves ObjectTypes.None as 0 and passes any other value through iNull.
    ''' </summary>
    Property ParentType() As ObjectTypes
        Get
            Return mParentType
        End Get
        Set(ByVal Value As ObjectTypes)
            mParentType = Value
        End Set
    End Property

    Property BillingAddress1() As String
        Get
            Return mBillingAddress1
        End Get
        Set(ByVal Value As String)
            mBillingAddress1 = Value
        End Set
    End Property

    Property BillingAddress2() As String
        Get
            Return mBillingAddress2
        End Get
        Set(ByVal Value As String)
            mBillingAddress2 = Value
        End Set
    End Property

    Property BillingAddress3() As String
        Get
            Return mBillingAddress3
        End Get
        Set(ByVal Value As String)
            mBillingAddress3 = Value
        End Set
    End Property

    Property BillingCity() As String
        Get
            Return mBillingCity
        End Get
        Set(ByVal Value As String)
            mBillingCity = Value
        End Set
    End Property

    Property BillingState() As String
        Get
            Return mBillingState
        End Get
        Set(ByVal Value As String)
            mBillingState = Value
        End Set
    End Property

    Property BillingZip() As String
        Get
            Return mBillingZip
        End Get
        Set(ByVal Value As String)
            mBillingZip = Value
        End Set
    End Property

    Property BillingCountry() As String
        Get
            Return mBillingCountry
        End Get
        Set(ByVal Value As String)
            mBillingCountry = Value
        End Set
    End Property

    Property BillingPhone() As String
        Get
            Return mBillingPhone
        End Get
        Set(ByVal Value As String)
            mBillingPhone = Value
        End Set
    End Property

    Property BillingFax() As String
        Get
            Return mBillingFax
        End Get
        Set(ByVal Value As String)
            mBillingFax = Value
        End Set
    End Property

    ''' <summary>
    ''' Has no As clause, so the property is typed Object. The getter returns the Boolean field
    ''' boxed, and the setter converts whatever value it receives into that Boolean field.
    ''' </summary>
    Public Property ExtendAddressToUnits()
        Get
            Return mExtendAddressToUnits
        End Get
        Set(value)
            mExtendAddressToUnits = value
        End Set
    End Property

    ''' <summary>
    ''' Full rows require AccountNumberSetting, and LoadFull reads it when present. Save sends it
    ''' through iNull as an integer.
    ''' </summary>
    Public Property AccountNumberSetting() As AccountNumberSettings
        Get
            Return mAccountNumberSetting
        End Get
        Set(ByVal value As AccountNumberSettings)
            mAccountNumberSetting = value
        End Set
    End Property

    Public Property AccountNumberMinLength() As Integer
        Get
            Return mAccountNumberMinLength
        End Get
        Set(ByVal value As Integer)
            mAccountNumberMinLength = value
        End Set
    End Property

    ''' <summary>
    ''' Returns "" whenever UseDelimiter is off, whatever mAccountNumberDelimiter holds.
    ''' </summary>
    Public ReadOnly Property AccountNumberDelimiter() As String
        Get
            If mUseDelimiter Then
                Return mAccountNumberDelimiter
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter resets the delimiter to "-" or "". Loads write mUseDelimiter directly and leave
    ''' the delimiter alone, which is why the getter checks the flag itself.
    ''' </summary>
    Public Property UseDelimiter() As Boolean
        Get
            Return mUseDelimiter
        End Get
        Set(ByVal value As Boolean)
            mUseDelimiter = value

            If mUseDelimiter Then
                mAccountNumberDelimiter = "-"
            Else
                mAccountNumberDelimiter = ""
            End If
        End Set
    End Property

    Public Property UseSuffix() As Boolean
        Get
            Return mUseSuffix
        End Get
        Set(ByVal value As Boolean)
            mUseSuffix = value
        End Set
    End Property

    ''' <summary>
    ''' CheckSettingID and APGLAccountID are required in full rows but read under column checks in
    ''' LoadFull.
    ''' </summary>
    Public Property CheckSettingID() As Integer
        Get
            Return mCheckSettingID
        End Get
        Set(ByVal value As Integer)
            mCheckSettingID = value
        End Set
    End Property


    Public Property APGLAccountID() As Integer
        Get
            Return mAPGLAccountID
        End Get
        Set(ByVal value As Integer)
            mAPGLAccountID = value
        End Set
    End Property

    ''' <summary>
    ''' When nothing was loaded, the getter creates an empty setting with ClientID 0. LoadDBParams
    ''' treats ClientID 0 as "no own setting" and saves "".
    ''' </summary>
    Public Property APGLSetting() As CashAPGLPostSettings
        Get
            ' The created default is kept, so later reads return that same instance until LoadFull
            ' or the setter replaces it.
            If mAPGLSetting Is Nothing Then
                mAPGLSetting = New CashAPGLPostSettings
                mAPGLSetting.ClientID = 0
            End If
            Return mAPGLSetting
        End Get
        Set(value As CashAPGLPostSettings)
            mAPGLSetting = value
        End Set
    End Property


    ''' <summary>
    ''' Both accounting bases are sent through iNull as integer parameters.
    ''' </summary>
    Public Property APBasis() As AccountingBasis
        Get
            Return mAPBasis
        End Get
        Set(ByVal value As AccountingBasis)
            mAPBasis = value
        End Set
    End Property

    Public Property ARBasis() As AccountingBasis
        Get
            Return mARBasis
        End Get
        Set(ByVal value As AccountingBasis)
            mARBasis = value
        End Set
    End Property

    ''' <summary>
    ''' The row constructor reads DivisionID only when the column exists, but LoadFull reads it
    ''' without a check, so LoadFull_Client must return it.
    ''' </summary>
    Public Property DivisionID() As Integer
        Get
            Return mDivisionID
        End Get
        Set(ByVal value As Integer)
            mDivisionID = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until LoadPaymentWorkflowDefinition runs or a value is assigned. Save skips the
    ''' definition while it is Nothing.
    ''' </summary>
    Public Property PaymentWorkflowDef() As PaymentWorkflowDefinition
        Get
            Return mPaymentWorkflowDef
        End Get
        Set(ByVal value As PaymentWorkflowDefinition)
            mPaymentWorkflowDef = value
        End Set
    End Property

    ''' <summary>
    ''' LoadDBParams saves only this flag. The address object behind SpecifiedRemitAddress is not
    ''' written by Save.
    ''' </summary>
    Public Property UseSpecifiedRemitAddress() As Boolean
        Get
            Return mUseSpecifiedRemitAddress
        End Get
        Set(ByVal value As Boolean)
            mUseSpecifiedRemitAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded on first read. After a load that raises no exception, the value is never Nothing: a
    ''' client without a stored address gets a blank one.
    ''' </summary>
    Public Property SpecifiedRemitAddress() As CommonClasses.Address
        Get
            ' If LoadRemitAddress hits an exception before it assigns the field, the field stays
            ' Nothing, and the next read runs the load again.
            If mRemitAddress Is Nothing Then
                LoadRemitAddress()
            End If
            Return mRemitAddress
        End Get
        Set(ByVal value As CommonClasses.Address)
            mRemitAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Tests the field without triggering the lazy load that SpecifiedRemitAddress performs.
    ''' </summary>
    Public ReadOnly Property RemitAddressIsNothing As Boolean
        Get
            If mRemitAddress Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    'Statement Settings

    Public Property UseDefaultStatementSettings() As Boolean
        Get
            Return mUseDefaultStatementSettings
        End Get
        Set(ByVal value As Boolean)
            mUseDefaultStatementSettings = value
        End Set
    End Property


    ''' <summary>
    ''' CombineTAccts, GroupSubTotal, ZeroBalanceStatements and ACHStatements are each required in
    ''' full rows and each sent as its own bit parameter.
    ''' </summary>
    Public Property CombineTAccts() As Boolean
        Get
            Return mCombineTAccts
        End Get
        Set(ByVal value As Boolean)
            mCombineTAccts = value
        End Set
    End Property

    Public Property GroupSubTotal() As Boolean
        Get
            Return mGroupSubTotal
        End Get
        Set(ByVal value As Boolean)
            mGroupSubTotal = value
        End Set
    End Property

    Public Property ZeroBalanceStatements() As Boolean
        Get
            Return mZeroBalanceStatements
        End Get
        Set(ByVal value As Boolean)
            mZeroBalanceStatements = value
        End Set
    End Property

    Public Property ACHStatements() As Boolean
        Get
            Return mACHStatements
        End Get
        Set(ByVal value As Boolean)
            mACHStatements = value
        End Set
    End Property

    ''' <summary>
    ''' Sent as long text, so LoadDBParams sets no size limit on the note.
    ''' </summary>
    Public Property StatementNote() As String
        Get
            Return mStatementNote
        End Get
        Set(ByVal value As String)
            mStatementNote = value
        End Set
    End Property

    ''' <summary>
    ''' Neither StatementFrequency nor StatementDay is range-checked, so any integer set here is
    ''' sent as it is.
    ''' </summary>
    Public Property StatementFrequency() As Integer
        Get
            Return mStatementFrequency
        End Get
        Set(ByVal value As Integer)
            mStatementFrequency = value

        End Set
    End Property

    Public Property StatementDay() As Integer
        Get
            Return mStatementDay
        End Get
        Set(ByVal value As Integer)
            mStatementDay = value

        End Set
    End Property

    Public Property StatementLateDays() As Integer
        Get
            Return mStatementLateDays
        End Get
        Set(ByVal value As Integer)
            mStatementLateDays = value

        End Set
    End Property

    Public Property LateFeeType() As LateFeeTypes
        Get
            Return mStatementLateFeeType
        End Get
        Set(ByVal value As LateFeeTypes)
            mStatementLateFeeType = value
        End Set
    End Property

    Public Property StatementFixedLateFee() As Decimal
        Get
            Return mStatementFixedLateFee
        End Get
        Set(ByVal value As Decimal)
            mStatementFixedLateFee = value
        End Set
    End Property

    ''' <summary>
    ''' Both load paths read StatementLateFeePercentage only when the column exists, so a row
    ''' without it leaves 0.
    ''' </summary>
    Public Property StatementPercentLateFee() As Decimal
        Get
            Return mStatementPercentLateFee
        End Get
        Set(ByVal value As Decimal)
            mStatementPercentLateFee = value
        End Set
    End Property

    Public Property FYStartMonth() As Integer
        Get
            Return mFYStartMonth
        End Get
        Set(ByVal value As Integer)
            mFYStartMonth = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded from and sent as CostCenters rather than under this property's name.
    ''' </summary>
    Public Property ForceCostCenters() As Boolean
        Get
            Return mForceCostCenters
        End Get
        Set(ByVal value As Boolean)
            mForceCostCenters = value
        End Set
    End Property
    ''' <summary>
    ''' Full rows must carry ClientClosingDay, which replaces the default of 31.
    ''' </summary>
    Public Property ClientClosingDay() As Integer
        Get
            Return mClientClosingDay
        End Get
        Set(ByVal value As Integer)
            mClientClosingDay = value
        End Set
    End Property

    Public Property ForceBudgetedGL() As OptionalSettingSecurity
        Get
            Return mForceBudgetedGL
        End Get
        Set(ByVal value As OptionalSettingSecurity)
            mForceBudgetedGL = value
        End Set
    End Property

    ''' <summary>
    ''' Full rows require NPComplianceID, while NPDelinquencyID is read only when its column exists.
    ''' </summary>
    Public Property NPComplianceID() As Integer
        Get
            Return mNPComplianceID
        End Get
        Set(ByVal value As Integer)
            mNPComplianceID = value
        End Set
    End Property

    Public Property NPComplianceName() As String
        Get
            Return mNPComplianceName
        End Get
        Set(ByVal value As String)
            mNPComplianceName = value
        End Set
    End Property

    Public Property NPDelinquencyID() As Integer
        Get
            Return mNPDelinquencyID
        End Get
        Set(ByVal value As Integer)
            mNPDelinquencyID = value
        End Set
    End Property

    Public Property NPDelinquencyName() As String
        Get
            Return mNPDelinquencyName
        End Get
        Set(ByVal value As String)
            mNPDelinquencyName = value
        End Set
    End Property

    Public Property AppealDays() As Integer
        Get
            Return mAppealDays
        End Get
        Set(ByVal value As Integer)
            mAppealDays = value
        End Set
    End Property
    ''' <summary>
    ''' Resolved lazily from PostingCodes when an ID above 0 is stored. If no code matches, it stays
    ''' Nothing and the search repeats on every read.
    ''' </summary>
    Public Property CompliancePostingCode() As PostingCode
        Get
            ' GetCompliancePostingCode walks the PostingCodes property, so a first read here can
            ' also trigger LoadPostingCodes.
            If mCompliancePostingCode Is Nothing And mCompliancePostingCodeID > 0 Then GetCompliancePostingCode()
            Return mCompliancePostingCode
        End Get
        Set(ByVal value As PostingCode)
            ' Keeps CompliancePostingCodeID in step with the object. Assigning Nothing leaves the
            ' old ID in place, so the next read looks that code up again.
            mCompliancePostingCode = value
            If mCompliancePostingCode IsNot Nothing Then mCompliancePostingCodeID = mCompliancePostingCode.ID
        End Set
    End Property

    ''' <summary>
    ''' Resolved lazily when an ID above 0 is stored. Each attempt that finds no match queries the
    ''' database again.
    ''' </summary>
    Public Property ComplianceTransactionAccount() As TransactionAccount
        Get
            ' Each call of LoadTransactionAccount fetches the client's whole account list only to
            ' find one match.
            If mComplianceTransactionAccount Is Nothing And mComplianceTransactionAccountID > 0 Then LoadTransactionAccount()
            Return mComplianceTransactionAccount
        End Get
        Set(ByVal value As TransactionAccount)
            mComplianceTransactionAccount = value
            If mComplianceTransactionAccount IsNot Nothing Then mComplianceTransactionAccountID = mComplianceTransactionAccount.TAcctID
        End Set
    End Property

    ''' <summary>
    ''' A loaded object's ID takes precedence over the stored ID.
    ''' </summary>
    Public Property CompliancePostingCodeID() As Integer
        Get
            ' For example, with a stored ID of 5 and a loaded code whose ID is 7, this returns 7
            ' and stores 7, so a Save that follows sends 7.
            If mCompliancePostingCode IsNot Nothing Then mCompliancePostingCodeID = mCompliancePostingCode.ID
            Return mCompliancePostingCodeID
        End Get
        Set(ByVal value As Integer)
            mCompliancePostingCodeID = value
        End Set
    End Property

    ''' <summary>
    ''' A loaded account's TAcctID takes precedence over the stored ID.
    ''' </summary>
    Public Property ComplianceTransactionAccountID() As Integer
        Get
            If mComplianceTransactionAccount IsNot Nothing Then mComplianceTransactionAccountID = mComplianceTransactionAccount.TAcctID
            Return mComplianceTransactionAccountID
        End Get
        Set(ByVal value As Integer)
            mComplianceTransactionAccountID = value
        End Set
    End Property

    ''' <summary>
    ''' Only the ID is kept and saved. Unlike the posting code and the account, no object is
    ''' resolved for the cost center.
    ''' </summary>
    Public Property ComplianceCostCenterID() As Integer
        Get
            Return mComplianceCostCenterID
        End Get
        Set(ByVal value As Integer)
            mComplianceCostCenterID = value
        End Set
    End Property

    Public Property Website() As String
        Get
            Return mWebsite
        End Get
        Set(ByVal value As String)
            mWebsite = value
        End Set
    End Property

    Public Property Vendors As ArrayList
        Get
            Return mVendors
        End Get
        Set(value As ArrayList)
            mVendors = value
        End Set
    End Property

    ''' <summary>
    ''' LoadWebSettings fills all three web settings, and Save writes each one that is not Nothing.
    ''' Until a load or an assignment, they are Nothing and Save skips them.
    ''' </summary>
    Public Property ContactWebSetting() As ClientWebSetting
        Get
            Return mContactWebSetting
        End Get
        Set(ByVal value As ClientWebSetting)
            mContactWebSetting = value
        End Set
    End Property

    Public Property BoardWebSetting() As ClientWebSetting
        Get
            Return mBoardWebSetting
        End Get
        Set(ByVal value As ClientWebSetting)
            mBoardWebSetting = value
        End Set
    End Property

    Public Property VendorWebSetting() As ClientWebSetting
        Get
            Return mVendorWebSetting
        End Get
        Set(ByVal value As ClientWebSetting)
            mVendorWebSetting = value
        End Set
    End Property

    Public Property SendToResident() As Boolean
        Get
            Return mSendToResident
        End Get
        Set(ByVal value As Boolean)
            mSendToResident = value
        End Set
    End Property

    ''' <summary>
    ''' Sent through sNull with a declared size of 50.
    ''' </summary>
    Public Property ResidentLabel() As String
        Get
            Return mResidentLabel
        End Get
        Set(ByVal value As String)
            mResidentLabel = value
        End Set
    End Property

    Public Property Documents() As ArrayList
        Get
            Return mDocuments
        End Get
        Set(ByVal value As ArrayList)
            mDocuments = value
        End Set
    End Property

    Public Property EnableCentralDisbursing() As Boolean
        Get
            Return mEnableCentralDisbursing
        End Get
        Set(ByVal value As Boolean)
            mEnableCentralDisbursing = value
        End Set
    End Property

    Public Property ACHDescription() As String
        Get
            Return mACHDesc
        End Get
        Set(ByVal value As String)
            mACHDesc = value
        End Set
    End Property

    ''' <summary>
    ''' Save does not write the mobile settings. This class only holds the object.
    ''' </summary>
    Public Property MobileSettings() As MobileSettings
        Get
            ' Created lazily with the ClientID current at first read, with the same timing rule as
            ' EmployeeAssignments.
            If mMobileSettings Is Nothing Then mMobileSettings = New MobileSettings(mClientID)
            Return mMobileSettings
        End Get
        Set(ByVal value As MobileSettings)
            mMobileSettings = value
        End Set
    End Property

    Property VRPaymentIsLate() As Boolean
        Get
            Return mVRPaymentIsLate
        End Get
        Set(ByVal Value As Boolean)
            mVRPaymentIsLate = Value
        End Set
    End Property

    Property VRPaymentDaysLate() As Integer
        Get
            Return mVRPaymentDaysLate
        End Get
        Set(ByVal Value As Integer)
            mVRPaymentDaysLate = Value
        End Set
    End Property

    Property VRMinimum() As Decimal
        Get
            Return mVRMinimum
        End Get
        Set(ByVal Value As Decimal)
            mVRMinimum = Value
        End Set
    End Property

    Property VRTransAccounts() As String
        Get
            Return mVRTransAccounts
        End Get
        Set(ByVal Value As String)
            mVRTransAccounts = Value
        End Set
    End Property

    Property VRPostingCodes() As String
        Get
            Return mVRPostingCodes
        End Get
        Set(ByVal Value As String)
            mVRPostingCodes = Value
        End Set
    End Property

    Property VRComplianceOpen() As Boolean
        Get
            Return mVRComplianceOpen
        End Get
        Set(ByVal Value As Boolean)
            mVRComplianceOpen = Value
        End Set
    End Property

    Property VRComplianceOption() As VRComplianceOptions
        Get
            Return mVRComplianceOption
        End Get
        Set(ByVal Value As VRComplianceOptions)
            mVRComplianceOption = Value
        End Set
    End Property

    Property VRStageID() As Integer
        Get
            Return mVRStageID
        End Get
        Set(ByVal Value As Integer)
            mVRStageID = Value
        End Set
    End Property

    Property VRComplianceOpenDays() As Integer
        Get
            Return mVRComplianceOpenDays
        End Get
        Set(ByVal Value As Integer)
            mVRComplianceOpenDays = Value
        End Set
    End Property

    Property FirstSignerID() As Integer
        Get
            Return mFirstSignerID
        End Get
        Set(ByVal value As Integer)
            mFirstSignerID = value
        End Set
    End Property

    Property FirstSignerType() As SignerTypes
        Get
            Return mFirstSignerType
        End Get
        Set(ByVal value As SignerTypes)
            mFirstSignerType = value
        End Set
    End Property

    Property SecondSignerID() As Integer
        Get
            Return mSecondSignerID
        End Get
        Set(ByVal value As Integer)
            mSecondSignerID = value
        End Set
    End Property

    Property SecondSignerType() As SignerTypes
        Get
            Return mSecondSignerType
        End Get
        Set(ByVal value As SignerTypes)
            mSecondSignerType = value
        End Set
    End Property

    Public Property SigCount() As Integer
        Get
            Return mSigCount
        End Get
        Set(ByVal value As Integer)
            mSigCount = value
        End Set
    End Property

    Public Property UnitCount() As Integer
        Get
            Return mUnitCount
        End Get
        Set(ByVal value As Integer)
            mUnitCount = value
        End Set
    End Property

    Public Property CommonAreaCount() As Integer
        Get
            Return mCommonAreaCount
        End Get
        Set(ByVal value As Integer)
            mCommonAreaCount = value
        End Set
    End Property

    Public Property Clients() As ArrayList
        Get
            Return mClients
        End Get
        Set(ByVal value As ArrayList)
            mClients = value
        End Set
    End Property

    ''' <summary>
    ''' ClearChildUnitsRecursive iterates this list and treats each item as a Group.
    ''' </summary>
    Public Property Groups() As ArrayList
        Get
            Return mGroups
        End Get
        Set(ByVal value As ArrayList)
            mGroups = value
        End Set
    End Property

    ''' <summary>
    ''' An empty list triggers a load. A client with no posting codes therefore queries again on
    ''' every read.
    ''' </summary>
    Public ReadOnly Property PostingCodes() As ArrayList
        Get
            ' Creating the list first lets the Count test below run even when the field was never
            ' set.
            If mPostingCodes Is Nothing Then mPostingCodes = New ArrayList
            If mPostingCodes.Count = 0 Then LoadPostingCodes()
            Return mPostingCodes
        End Get
    End Property

    Public Property IsTrainingClient() As Boolean
        Get
            Return mIsTrainingClient
        End Get
        Set(ByVal value As Boolean)
            mIsTrainingClient = value
        End Set
    End Property

    Public Property AccountNumbersRun() As Boolean
        Get
            Return mAccountNumbersRun
        End Get
        Set(ByVal value As Boolean)
            mAccountNumbersRun = value
        End Set
    End Property


#Region "Properties Not Set Manually"
    ''' <summary>
    ''' Backed by a list created with the object. ClearChildUnitsRecursive calls Clear on it, so
    ''' assigning Nothing here would make that call fail.
    ''' </summary>
    Public Property Units As ArrayList
        Get
            Return mUnits
        End Get
        Set(value As ArrayList)
            mUnits = value
        End Set
    End Property

    ''' <summary>
    ''' Kept in memory only. No load path here reads it and Save does not send it.
    ''' </summary>
    Public Property NodeKey As String
        Get
            Return mNodeKey
        End Get
        Set(value As String)
            mNodeKey = value
        End Set
    End Property
    Public Property WorkingCapital() As Decimal
        Get
            Return mWorkingCapital
        End Get
        Set(ByVal value As Decimal)
            mWorkingCapital = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded from the UseCaliberWeb column. LoadDBParams does not send it, so a value set here is
    ''' not saved.
    ''' </summary>
    Public Property UseCaliberWeb2 As Boolean
        Get
            Return mUseCaliberWeb2
        End Get
        Set(value As Boolean)
            mUseCaliberWeb2 = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Removes only the first contact with the ID and does nothing when none matches. Every item
    ''' must cast to CommonClasses.ClientContact, or the loop throws.
    ''' </summary>
    Public Sub RemoveContactByID(id As Integer)
        Dim oWRK As CommonClasses.ClientContact = Nothing
        For i As Integer = 0 To mContacts.Count - 1
            If CType(mContacts(i), CommonClasses.ClientContact).ClientContactID = id Then
                oWRK = mContacts(i)
                Exit For
            End If
        Next
        ' The removal happens after the loop has ended, so the list is never changed while it is
        ' being indexed.
        If oWRK IsNot Nothing Then mContacts.Remove(oWRK)
    End Sub

    Public Property MaxUnits() As Integer
        Get
            Return mMaxUnits
        End Get
        Set(ByVal value As Integer)
            mMaxUnits = value
        End Set
    End Property

    ''' <summary>
    ''' After LoadFull, -1 marks a null stored fee. The row constructor reads the column with
    ''' decNull only, so it makes no such distinction.
    ''' </summary>
    Public Property NSFFee() As Decimal
        Get
            Return mNSFFee
        End Get
        Set(ByVal value As Decimal)
            mNSFFee = value
        End Set
    End Property

    ''' <summary>
    ''' Code that turns a client into text, such as a list box that shows it, displays the Name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function
    Public Property OverrideDefaultWOTemplate() As Boolean
        Get
            Return mOverrideDefaultWOTemplate
        End Get
        Set(ByVal value As Boolean)
            mOverrideDefaultWOTemplate = value
        End Set
    End Property

    Public Property OverrideTemplateID() As Integer
        Get
            Return mOverrideTemplateID
        End Get
        Set(ByVal value As Integer)
            mOverrideTemplateID = value
        End Set
    End Property

    ''' <summary>
    ''' SendStatementsAllPrimary and IncludeQRCodeStatements are read only by LoadFull. A row-built
    ''' client that is saved without LoadFull sends False for both.
    ''' </summary>
    Public Property SendStatementsAllPrimary As Boolean
        Get
            Return mSendStatementsAllPrimary
        End Get
        Set(ByVal value As Boolean)
            mSendStatementsAllPrimary = value
        End Set
    End Property

    Public Property IncludeQRCodeStatements As Boolean
        Get
            Return mIncludeQRCodeStatements
        End Get
        Set(value As Boolean)
            mIncludeQRCodeStatements = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by LoadFull, from the DefaultGLAccountID column. LoadDBParams does not send it.
    ''' </summary>
    Public Property DefaultApAccountId As Integer
        Get
            Return mDefaultApAccountId
        End Get
        Set(ByVal value As Integer)
            mDefaultApAccountId = value
        End Set
    End Property

    ''' <summary>
    ''' The violation-close template ID and flag are read only by LoadFull, yet both are sent on
    ''' every save. A row-built client therefore sends 0 and False for them unless LoadFull ran
    ''' first.
    ''' </summary>
    Public Property OnViolationCloseTemplateId As Integer
        Get
            Return mOnViolationCloseTemplateId
        End Get
        Set(ByVal value As Integer)
            mOnViolationCloseTemplateId = value
        End Set
    End Property

    Public Property SendLetterOnViolationClose As Boolean
        Get
            Return mSendLetterOnViolationClose
        End Get
        Set(ByVal value As Boolean)
            mSendLetterOnViolationClose = value
        End Set
    End Property


#Region "New Code"
#Region "Object Construction and Link to DB"
    ''' <summary>
    ''' One connection per Client, created in both constructors and disposed in Dispose. Every
    ''' method below needs it.
    ''' </summary>
    Dim lDT As CaliberData.Data
    Private mUserID As Integer
    ''' <summary>
    ''' Sets the shared global user, not a field of this object. It affects every object that reads
    ''' Globals.gUsr, including the notes built by LoadNotes.
    ''' </summary>
    Public WriteOnly Property User As Usr
        Set(value As Usr)
            SharedObjects.Globals.gUsr = value
        End Set
    End Property
    Public Property MainModule As CaliberMainModules
        Get
            Return mMainModule
        End Get
        Set(value As CaliberMainModules)
            mMainModule = value
        End Set
    End Property

    ''' <summary>
    ''' Creates a blank client with ID 0. Save treats any ID of 0 or below as a new record.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        ' Passes the construction time to DataObjectBase.
        MyBase.New(Date.Now)
        ' Builds this client's own data object from the connection string, web service URL and
        ' connection type. Dispose is the only place that releases it.
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        ' clear out arrays used
        mClients = New ArrayList
        mGroups = New ArrayList
        ' Created with ID 0. It is not rebuilt after Save assigns the real ID.
        mEmployeeAssignments = New EmployeeAssignmentsToObject(ObjectTypes.Client, 0)
    End Sub

    ''' <summary>
    ''' Builds a client from a list or detail row. The columns read without a Contains check must
    ''' exist, or the DataRow indexer throws. With bStubOnly the second block is skipped, and those
    ''' fields keep their declared defaults.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer, Optional ByVal bStubOnly As Boolean = False)

        MyBase.New(Date.Now)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        ' clear out arrays used
        mClients = New ArrayList
        mGroups = New ArrayList

        ' ClientID has to be read before the Active check further down, because that check
        ' compares the decrypted text with it.
        mClientID = iNull(dr("ClientID"))
        mName = sNull(dr("ClientName"))
        mCode = sNull(dr("ClientCode"))
        mType = iNull(dr("ClientType"))
        ' A ManagerID taken from the row can still be replaced later by the ManagerID getter when
        ' the assignments object has a manager.
        If dr.Table.Columns.Contains("ManagerID") Then mManagerID = iNull(dr("ManagerID"))
        If dr.Table.Columns.Contains("ManagerName") Then mManagerName = sNull(dr("ManagerName"))
        mEIN = sNull(dr("EIN"))
        If dr.Table.Columns.Contains("StateTaxID") Then mStateTaxID = sNull(dr("StateTaxID"))
        ' Integer columns are stored into the enum fields by implicit conversion, so a number that
        ' matches no member is kept as it is.
        If dr.Table.Columns.Contains("ParentType") Then mParentType = iNull(dr("ParentType"))
        If dr.Table.Columns.Contains("ParentID") Then mParentID = iNull(dr("ParentID"))
        If dr.Table.Columns.Contains("DivisionID") Then mDivisionID = iNull(dr("DivisionID"))
        mLegalName = sNull(dr("LegalName"))
        mOfficialAddress1 = sNull(dr("OfficialAddress1"))
        mOfficialAddress2 = sNull(dr("OfficialAddress2"))
        mOfficialCity = sNull(dr("OfficialCity"))
        mOfficialState = sNull(dr("OfficialState"))
        mOfficialZip = sNull(dr("OfficialZip"))
        mOfficialCountry = sNull(dr("OfficialCountry"))
        mBillingAddress1 = sNull(dr("BillingAddress1"))
        mBillingAddress2 = sNull(dr("BillingAddress2"))
        mBillingCity = sNull(dr("BillingCity"))
        mBillingState = sNull(dr("BillingState"))
        mBillingZip = sNull(dr("BillingZip"))
        mBillingCountry = sNull(dr("BillingCountry"))
        ' APBasis and ARBasis are read without a check, so every row passed here must carry both
        ' columns.
        mAPBasis = iNull(dr("APBasis"))
        mARBasis = iNull(dr("ARBasis"))
        If dr.Table.Columns.Contains("UnitCount") Then mUnitCount = iNull(dr("UnitCount"))
        If dr.Table.Columns.Contains("CommonAreaCount") Then mCommonAreaCount = iNull(dr("CommonAreaCount"))
        ' The field starts as True, but a loaded row starts from False. A row with no Active
        ' column, or an empty one, therefore loads as inactive.
        mIsActive = False
        If dr.Table.Columns.Contains("Active") Then
            If sNull(dr("Active")) <> "" Then
                ' A client is active only when the decrypted text is exactly its own ID followed
                ' by "|yes". For client 42 that is "42|yes". A value copied from another client's
                ' row, a "|no" value or an empty column all leave it inactive.
                mIsActive = (DECRYPT64(sNull(dr("Active"))) = mClientID.ToString & "|yes")
            End If
        End If
        If dr.Table.Columns.Contains("IsTrainingClient") Then mIsTrainingClient = bNull(dr("IsTrainingClient"))
        If dr.Table.Columns.Contains("TrackUnitMaintenance") Then mTrackUnitMaintenance = bNull(dr("TrackUnitMaintenance"))
        ' MainModule decides in Save whether account numbers are generated for a new client.
        If dr.Table.Columns.Contains("MainModule") Then mMainModule = iNull(dr("MainModule"))
        ' The UseCaliberWeb column fills mUseCaliberWeb2, a field whose name differs from the
        ' column.
        If dr.Table.Columns.Contains("UseCaliberWeb") Then mUseCaliberWeb2 = bNull(dr("UseCaliberWeb"))
        If dr.Table.Columns.Contains("WOPastDueDays") Then mWOPastDueDays = iNull(dr("WOPastDueDays"))
        If dr.Table.Columns.Contains("OverrideDefaultWOTemplate") Then mOverrideDefaultWOTemplate = bNull(dr("OverrideDefaultWOTemplate"))
        If dr.Table.Columns.Contains("OverrideTemplateID") Then mOverrideTemplateID = iNull(dr("OverrideTemplateID"))

        ' The full-row block. Every column read here without a Contains check is required when
        ' bStubOnly is False.
        If Not bStubOnly Then
            mOfficialAddress3 = sNull(dr("OfficialAddress3"))
            If dr.Table.Columns.Contains("OfficialCounty") Then mOfficialCounty = sNull(dr("OfficialCounty"))
            mOfficialPhone = sNull(dr("OfficialPhone"))
            mOfficialFax = sNull(dr("OfficialFax"))
            mSameAs = iNull(dr("SameAs"))
            mBillingAddress3 = sNull(dr("BillingAddress3"))
            mBillingPhone = sNull(dr("BillingPhone"))
            mBillingFax = sNull(dr("BillingFax"))
            If dr.Table.Columns.Contains("ClientTypeText") Then mClientTypeText = sNull(dr("ClientTypeText"))
            mExtendAddressToUnits = bNull(dr("ExtendAddressToUnits"))

            mAccountNumberSetting = iNull(dr("AccountNumberSetting"))
            mAccountNumberMinLength = iNull(dr("AccountNumberMinLength"))
            ' Writes the flag without going through the setter. For a row whose
            ' AccountNumberUseDelimiter is False, UseDelimiter reads False and
            ' AccountNumberDelimiter reads "", while the stored string is still "-".
            mUseDelimiter = bNull(dr("AccountNumberUseDelimiter"))
            mUseSuffix = bNull(dr("AccountNumberUseSuffix"))
            mAPGLAccountID = iNull(dr("APGLAccountID"))
            mCheckSettingID = iNull(dr("CheckSettingID"))
            If dr.Table.Columns.Contains("StatementLayoutID") Then mStatementLayoutID = iNull(dr("StatementLayoutID"))
            mUseDefaultStatementSettings = bNull(dr("UseDefaultStatementSettings"))
            mCombineTAccts = bNull(dr("CombineTAccts"))
            mGroupSubTotal = bNull(dr("GroupSubTotal"))
            mZeroBalanceStatements = bNull(dr("ZeroBalanceStatements"))
            mACHStatements = bNull(dr("ACHStatements"))
            mStatementNote = sNull(dr("StatementNote"))
            mStatementFrequency = iNull(dr("StatementFrequency"))
            mStatementDay = iNull(dr("StatementDay"))
            mStatementLateDays = iNull(dr("StatementLateDays"))
            mStatementFixedLateFee = decNull(dr("StatementLateFee"))
            If dr.Table.Columns.Contains("StatementLateFeePercentage") Then mStatementPercentLateFee = decNull(dr("StatementLateFeePercentage"))
            If dr.Table.Columns.Contains("StatementLateFeeType") Then mStatementLateFeeType = iNull(dr("StatementLateFeeType"))
            mFYStartMonth = iNull(dr("FYStartMonth"))
            mForceCostCenters = bNull(dr("CostCenters"))
            mClientClosingDay = iNull(dr("ClientClosingDay"))
            mForceBudgetedGL = iNull(dr("ForceBudgetedGL"))
            mNPComplianceID = iNull(dr("NPComplianceID"))
            If dr.Table.Columns.Contains("NPComplianceName") Then mNPComplianceName = sNull(dr("NPComplianceName"))
            If dr.Table.Columns.Contains("NPDelinquencyID") Then mNPDelinquencyID = iNull(dr("NPDelinquencyID"))
            If dr.Table.Columns.Contains("NPDelinquencyName") Then mNPDelinquencyName = sNull(dr("NPDelinquencyName"))
            mReopenViolation = bNull(dr("ReopenViolation"))
            mReopenViolationDays = iNull(dr("ReopenViolationDays"))
            mReopenViolationFrom = iNull(dr("ReopenViolationFrom"))
            mEnableGPS = bNull(dr("EnableGPS"))
            mTrackInspectorRoutes = bNull(dr("TrackInspectorRoutes"))
            mAppealDays = iNull(dr("AppealDays"))
            ' Only the two IDs are loaded here. The posting code and the account objects stay
            ' Nothing until their properties are first read.
            mCompliancePostingCodeID = iNull(dr("CompliancePostingCodeID"))
            mComplianceTransactionAccountID = iNull(dr("ComplianceTransactionAccountID"))
            If dr.Table.Columns.Contains("ComplianceCostCenterID") Then mComplianceCostCenterID = iNull(dr("ComplianceCostCenterID"))
            mWebsite = sNull(dr("Website"))
            ' Unlike the guarded read above, this read requires the column.
            mTrackUnitMaintenance = bNull(dr("TrackUnitMaintenance"))
            mAllowAdHoc = bNull(dr("AllowAdHoc"))
            If dr.Table.Columns.Contains("RetainedEarningsGLAccountID") Then mRetainedEarningsOperatingGLAccountID = iNull(dr("RetainedEarningsGLAccountID"))
            If dr.Table.Columns.Contains("ReserveRetainedEarningsGLAccountID") Then mRetainedEarningsReserveGLAccountID = iNull(dr("ReserveRetainedEarningsGLAccountID"))
            If dr.Table.Columns.Contains("UsePriorAccountNumbers") Then mIncludePriorAccountNumbers = bNull(dr("UsePriorAccountNumbers"))
            If dr.Table.Columns.Contains("SendToResident") Then mSendToResident = bNull(dr("SendToResident"))
            If dr.Table.Columns.Contains("ResidentLabel") Then mResidentLabel = sNull(dr("ResidentLabel"))

            If dr.Table.Columns.Contains("VRPaymentIsLate") Then mVRPaymentIsLate = bNull(dr("VRPaymentIsLate"))
            If dr.Table.Columns.Contains("VRPaymentDaysLate") Then mVRPaymentDaysLate = iNull(dr("VRPaymentDaysLate"))
            If dr.Table.Columns.Contains("VRMinimum") Then mVRMinimum = decNull(dr("VRMinimum"))
            If dr.Table.Columns.Contains("VRTransAccounts") Then mVRTransAccounts = sNull(dr("VRTransAccounts"))
            If dr.Table.Columns.Contains("VRPostingCodes") Then mVRPostingCodes = sNull(dr("VRPostingCodes"))
            If dr.Table.Columns.Contains("VRComplianceOpen") Then mVRComplianceOpen = bNull(dr("VRComplianceOpen"))
            If dr.Table.Columns.Contains("VRComplianceOption") Then mVRComplianceOption = iNull(dr("VRComplianceOption"))
            If dr.Table.Columns.Contains("VRStageID") Then mVRStageID = iNull(dr("VRStageID"))
            If dr.Table.Columns.Contains("VRComplianceOpenDays") Then mVRComplianceOpenDays = iNull(dr("VRComplianceOpenDays"))
            If dr.Table.Columns.Contains("AppliedPaymentSortType") Then mAutoApplicationSortType = iNull(dr("AppliedPaymentSortType"))
            If dr.Table.Columns.Contains("FirstSignerID") Then mFirstSignerID = iNull(dr("FirstSignerID"))
            If dr.Table.Columns.Contains("FirstSignerType") Then mFirstSignerType = iNull(dr("FirstSignerType"))
            If dr.Table.Columns.Contains("SecondSignerID") Then mSecondSignerID = iNull(dr("SecondSignerID"))
            If dr.Table.Columns.Contains("SecondSignerType") Then mSecondSignerType = iNull(dr("SecondSignerType"))
            ' Also read in the stub section above. Reading it again here has no effect beyond
            ' repeating the value.
            If dr.Table.Columns.Contains("CommonAreaCount") Then mCommonAreaCount = iNull(dr("CommonAreaCount"))
            If dr.Table.Columns.Contains("CheckNameOption") Then mCheckNameOption = iNull(dr("CheckNameOption"))
            If dr.Table.Columns.Contains("CheckNameOther") Then mCheckNameOther = sNull(dr("CheckNameOther"))
            If dr.Table.Columns.Contains("AccountNumbersRun") Then mAccountNumbersRun = bNull(dr("AccountNumbersRun"))
            If dr.Table.Columns.Contains("WorkingCapital") Then mWorkingCapital = decNull(dr("WorkingCapital"))
            If dr.Table.Columns.Contains("EnableCentralDisbursing") Then mEnableCentralDisbursing = bNull(dr("EnableCentralDisbursing"))
            If dr.Table.Columns.Contains("UseSpecifiedRemitAddress") Then mUseSpecifiedRemitAddress = bNull(dr("UseSpecifiedRemitAddress"))
            If dr.Table.Columns.Contains("ACHDescription") Then mACHDesc = sNull(dr("ACHDescription"))
            If dr.Table.Columns.Contains("MaxUnits") Then mMaxUnits = iNull(dr("MaxUnits"))
            If dr.Table.Columns.Contains("RunAutoApplicationThroughToday") Then mRunAutoApplicationThroughToday = bNull(dr("RunAutoApplicationThroughToday"))
            If dr.Table.Columns.Contains("NSFFee") Then mNSFFee = decNull(dr("NSFFee"))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds the parameter list for SaveClient. OleDb binds stored-procedure parameters by
    ''' position, not by name, so a parameter added, dropped or moved here shifts every value after
    ''' it into the wrong column. The "#" labels at line ends are not a dense count; only the
    ''' position in this list matters.
    ''' </summary>
    Private Function LoadDBParams() As OleDbParameter()
        ' The parameters are gathered in an ArrayList and turned into a typed array at the end.
        Dim pArray As ArrayList
        ' WARNING!!! THESE ARE IN EXACT ORDER OF THE STORED PROC!!!!!
        pArray = New ArrayList From {
            BuildParam(OleDbType.Integer, mClientID, "@ClientID"),                      ' #1  - INT
            BuildParam(OleDbType.Integer, mDivisionID, "@DivisionID"),                  ' #2  - INT
            BuildParam(OleDbType.VarChar, mName, "@ClientName", ParameterDirection.Input, 200),                  '#3  - VARCHAR
            BuildParam(OleDbType.Integer, mParentID, "@ParentID"),                      ' #4  - INT
            BuildParam(OleDbType.Integer, If(mParentType = ObjectTypes.None, 0, iNull(mParentType)), "@ParentType"),        ' #5  - INT
            BuildParam(OleDbType.VarChar, mEIN, "@EIN", ParameterDirection.Input, 250),                          ' #6  - VARCHAR
            BuildParam(OleDbType.VarChar, mLegalName, "@LegalName", ParameterDirection.Input, 200),                ' #7  - VARCHAR
            BuildParam(OleDbType.Integer, mType, "@ClientType"),                 ' #8  - INT
            BuildParam(OleDbType.VarChar, mCode, "@ClientCode", ParameterDirection.Input, 200),                   ' #9  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialAddress1, "@OfficialAddress1", ParameterDirection.Input, 200),        '#10  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialAddress2, "@OfficialAddress2", ParameterDirection.Input, 200),        '#11  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialAddress3, "@OfficialAddress3", ParameterDirection.Input, 200),        '#12  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialCity, "@OfficialCity", ParameterDirection.Input, 200),            '#13  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialState, "@OfficialState", ParameterDirection.Input, 200),           '#14  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialZip, "@OfficialZip", ParameterDirection.Input, 200),             '#15  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialCounty, "@OfficialCounty", ParameterDirection.Input, 100),         '#16  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialCountry, "@OfficialCountry", ParameterDirection.Input, 200),       '#17  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialPhone, "@OfficialPhone", ParameterDirection.Input, 200),          ' #18  - VARCHAR
            BuildParam(OleDbType.VarChar, mOfficialFax, "@OfficialFax", ParameterDirection.Input, 200),             ' #19  - VARCHAR
            BuildParam(OleDbType.Integer, mSameAs, "@SameAs"),                       ' #20  - INT
            BuildParam(OleDbType.VarChar, mBillingAddress1, "@BillingAddress1", ParameterDirection.Input, 200),       '#21  - VARCHAR
            BuildParam(OleDbType.VarChar, mBillingAddress2, "@BillingAddress2", ParameterDirection.Input, 200),      '#22  - VARCHAR
            BuildParam(OleDbType.VarChar, mBillingAddress3, "@BillingAddress3", ParameterDirection.Input, 200),       '#23  - VARCHAR
            BuildParam(OleDbType.VarChar, mBillingCity, "@BillingCity", ParameterDirection.Input, 200),              '#24  - VARCHAR
            BuildParam(OleDbType.VarChar, mBillingState, "@BillingState", ParameterDirection.Input, 200),              '#25  - VARCHAR
            BuildParam(OleDbType.VarChar, mBillingZip, "@BillingZip", ParameterDirection.Input, 200),                '#26  - VARCHAR
            BuildParam(OleDbType.VarChar, mBillingCountry, "@BillingCountry", ParameterDirection.Input, 200),        '#27  - VARCHAR
            BuildParam(OleDbType.VarChar, mBillingPhone, "@BillingPhone", ParameterDirection.Input, 50),             ' #28  - VARCHAR
            BuildParam(OleDbType.VarChar, mBillingFax, "@BillingFax", ParameterDirection.Input, 50),                ' #29  - VARCHAR
            BuildParam(OleDbType.Integer, mUserID, "@UserID"),                 ' #30  - INT
            BuildParam(OleDbType.Integer, mManagerID, "@ManagerID"),                 ' #31  - INT
            BuildParam(OleDbType.Boolean, mExtendAddressToUnits, "@ExtendAddressToUnits"),  ' #32  - BIT
            BuildParam(OleDbType.Integer, iNull(mAccountNumberSetting), "@AccountNumberSetting"),  ' #33  - INT
            BuildParam(OleDbType.Integer, mAccountNumberMinLength, "@AccountNumberMinLength"),  ' #34  - INT
            BuildParam(OleDbType.Boolean, mUseDelimiter, "@AccountNumberUseDelimiter"),  ' #35  - BIT
            BuildParam(OleDbType.Boolean, mUseSuffix, "@AccountNumberUseSuffix"),  ' #36  - BIT
            BuildParam(OleDbType.Integer, mAPGLAccountID, "@APGLAccountID"),  ' #37  - INT
            BuildParam(OleDbType.Integer, iNull(mAPBasis), "@APBasis"),          ' #38  - INT
            BuildParam(OleDbType.Integer, iNull(mARBasis), "@ARBasis"),          ' #39  - INT
            BuildParam(OleDbType.Integer, mCheckSettingID, "@CheckSettingID"),  '#40  - INT
            BuildParam(OleDbType.Integer, mStatementLayoutID, "@StatementLayoutID"), ' #41  - INT
            BuildParam(OleDbType.Boolean, mUseDefaultStatementSettings, "@UseDefaultStatementSettings"), ' #42  - BIT
            BuildParam(OleDbType.Boolean, mCombineTAccts, "@CombineTAccts"),     '#43  - BIT
            BuildParam(OleDbType.Boolean, mGroupSubTotal, "@GroupSubTotal"),     '#44  - BIT
            BuildParam(OleDbType.Boolean, mZeroBalanceStatements, "@ZeroBalanceStatements"),    ' #45 - BIT
            BuildParam(OleDbType.Boolean, mACHStatements, "@ACHStatements"),     ' #46 - BIT
            BuildParam(OleDbType.LongVarChar, mStatementNote, "@StatementNote"),  ' #47 - LONG VARCHAR
            BuildParam(OleDbType.Integer, mStatementFrequency, "@StatementFrequency"),  '#48  - INT
            BuildParam(OleDbType.Integer, mStatementDay, "@StatementDay"),       ' #49 - INT
            BuildParam(OleDbType.Integer, mStatementLateDays, "@StatementLateDays"),  ' #50 - INT
            BuildParam(OleDbType.Decimal, mStatementFixedLateFee, "@StatementLateFee"), ' #51 - DEC
            BuildParam(OleDbType.Decimal, mStatementPercentLateFee, "@StatementLateFeePercentage"), ' #51.5 - DEC
            BuildParam(OleDbType.Integer, mStatementLateFeeType, "@StatementLateFeeType"),
            BuildParam(OleDbType.Integer, iNull(mClientClosingDay), "@ClientClosingDay"), ' #52  - INT
            BuildParam(OleDbType.Boolean, iNull(mForceCostCenters), "@CostCenters"),   ' #53  - BIT
            BuildParam(OleDbType.Integer, mForceBudgetedGL, "@ForceBudgetedGL"), ' #54  - INT
            BuildParam(OleDbType.Integer, iNull(mNPComplianceID), "@NPComplianceID"),  ' #55  - INT
            BuildParam(OleDbType.Integer, iNull(mNPDelinquencyID), "@NPDelinquencyID"),  ' #56 - INT
            BuildParam(OleDbType.Boolean, iNull(mReopenViolation), "@ReopenViolation"),  ' #57 - BIT
            BuildParam(OleDbType.Integer, iNull(mReopenViolationDays), "@ReopenViolationDays"),  ' #58  - INT
            BuildParam(OleDbType.Integer, iNull(mReopenViolationFrom), "@ReopenViolationFrom"),  ' #59 - BIT
            BuildParam(OleDbType.Boolean, iNull(mEnableGPS), "@EnableGPS"),  ' #60  - BIT
            BuildParam(OleDbType.Boolean, iNull(mTrackInspectorRoutes), "@TrackInspectorRoutes"),  ' #62  - BIT
            BuildParam(OleDbType.Integer, iNull(mFYStartMonth), "@FYStartMonth"),  ' #63  - INT
            BuildParam(OleDbType.Integer, iNull(mAppealDays), "@AppealDays"), ' #65  - INT
            BuildParam(OleDbType.Integer, iNull(mCompliancePostingCodeID), "@CompliancePostingCodeID"), ' #66  - INT
            BuildParam(OleDbType.Integer, iNull(mComplianceTransactionAccountID), "@ComplianceTransactionAccountID"), ' #67  - INT
            BuildParam(OleDbType.Integer, iNull(mComplianceCostCenterID), "@ComplianceCostCenterID"), ' #68  - INT
            BuildParam(OleDbType.VarChar, sNull(mWebsite), "@Website", ParameterDirection.Input, 250),  ' #69 - VARCHAR
            BuildParam(OleDbType.Integer, iNull(mTrackUnitMaintenance), "@TrackUnitMaintenance"), ' #70 - BIT
            BuildParam(OleDbType.Integer, iNull(mAllowAdHoc), "@AllowAdHoc"), ' #73  - BIT
            BuildParam(OleDbType.Integer, iNull(mWOPastDueDays), "@WOPastDueDays"), ' #74 - INT
            BuildParam(OleDbType.Integer, iNull(mRetainedEarningsOperatingGLAccountID), "@REGLAccountID"), ' #75 - INT
            BuildParam(OleDbType.Integer, iNull(mRetainedEarningsReserveGLAccountID), "@ReserveRetainedEarningsGLAccountID"), ' #76 - INT
            BuildParam(OleDbType.Boolean, iNull(mIncludePriorAccountNumbers), "@UsePriorAccountNumbers"), ' #77 - BIT
            BuildParam(OleDbType.Boolean, iNull(mSendToResident), "@SendToResident"), ' #78 - Bit
            BuildParam(OleDbType.VarChar, sNull(mResidentLabel), "@ResidentLabel", ParameterDirection.Input, 50), ' #79 - VarChar(50)
            BuildParam(OleDbType.Boolean, iNull(mVRPaymentIsLate), "@VRPaymentIsLate"), ' #80 - Bit
            BuildParam(OleDbType.Integer, iNull(mVRPaymentDaysLate), "@VRPaymentDaysLate") ' #81 - Int
        }
        ' The collection initializer ends at @VRPaymentDaysLate, and the rest are appended one by
        ' one. Both parts form one ordered list, so the positional rule applies across the
        ' boundary.
        pArray.Add(BuildParam(OleDbType.Decimal, mVRMinimum, "@VRMinimum")) ' #82 - Decimal
        pArray.Add(BuildParam(OleDbType.LongVarChar, sNull(mVRTransAccounts), "@VRTransAccounts"))  ' #83 - LongVarChar
        pArray.Add(BuildParam(OleDbType.LongVarChar, sNull(mVRPostingCodes), "@VRPostingCodes"))            ' #84 - LongVarChar
        pArray.Add(BuildParam(OleDbType.Boolean, iNull(mVRComplianceOpen), "@VRComplianceOpen")) ' #85 - Bit
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mVRComplianceOption), "@VRComplianceOption")) ' #86 - Int
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mVRStageID), "@VRStageID")) ' #87 - Int
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mVRComplianceOpenDays), "@VRComplianceOpenDays")) ' #88 - Int
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mAutoApplicationSortType), "@AppliedPaymentSortType")) ' #89 - Int
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mFirstSignerID), "@FirstSignerID")) ' #90 - Int
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mFirstSignerType), "@FirstSignerType")) ' #91 - Int
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mSecondSignerID), "@SecondSignerID")) ' #92 - Int
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mSecondSignerType), "@SecondSignerType")) ' #93 - Int
        pArray.Add(BuildParam(OleDbType.Integer, iNull(mCheckNameOption), "@CheckNameOption")) ' #94 - Int
        pArray.Add(BuildParam(OleDbType.VarChar, sNull(mCheckNameOther), "@CheckNameOther", ParameterDirection.Input, 200)) ' #95 - VarChar(200)
        ' Active is stored encrypted as "<ClientID>|yes" or "<ClientID>|no". For client 42 marked
        ' active, the value is ENCRYPT64("42|yes"). On a first save mClientID is still 0 here, so
        ' the value carries 0; Save rewrites it once the real ID is known.
        pArray.Add(BuildParam(OleDbType.VarChar, sNull(ENCRYPT64(mClientID & "|" & IIf(mIsActive, "yes", "no"))), "@Active", ParameterDirection.Input, 100)) ' #96 - VarChar(100)
        pArray.Add(BuildParam(OleDbType.Decimal, mWorkingCapital, "@WorkingCapital")) ' #97 - Decimal
        pArray.Add(BuildParam(OleDbType.Boolean, mEnableCentralDisbursing, "@EnableCentralDisbursing")) ' #98 - Boolean
        pArray.Add(BuildParam(OleDbType.Boolean, mIsTrainingClient, "@IsTrainingClient")) ' #99 - Boolean
        ' Sends only the flag. The remit address itself is not part of this call.
        pArray.Add(BuildParam(OleDbType.Boolean, mUseSpecifiedRemitAddress, "@UseSpecifiedRemitAddress")) ' #100
        ' Sent alongside the encrypted @Active as the plain negation of IsActive.
        pArray.Add(BuildParam(OleDbType.Boolean, Not mIsActive, "@InActive")) ' #101 - BIT
        ' The default "HOA Dues" is 8 characters, within the declared size of 10.
        pArray.Add(BuildParam(OleDbType.VarChar, mACHDesc, "@ACHDescription", ParameterDirection.Input, 10)) ' #102
        pArray.Add(BuildParam(OleDbType.Integer, mMaxUnits, "@MaxUnits")) ' #103 - INTEGER
        ' A setting whose ClientID is 0 belongs to no client of its own: it is the default, or one
        ' copied from the master setting in LoadFull. It is sent as "", so the client never stores
        ' the master value as its own.
        pArray.Add(BuildParam(OleDbType.VarChar, IIf(APGLSetting.ClientID = 0, "", APGLSetting.GetDBValueString), "@APGLSetting")) ' #104 - varchar
        pArray.Add(BuildParam(OleDbType.Boolean, mRunAutoApplicationThroughToday, "@RunAutoApplicationThroughToday")) ' #105 - BIT
        pArray.Add(BuildParam(OleDbType.Integer, mMainModule, "@MainModule")) 'INT  #106
        ' Sends mNSFFee as is, including the -1 that LoadFull sets for a null value.
        pArray.Add(BuildParam(OleDbType.Decimal, mNSFFee, "@NSFFee")) ' #107 - DECIMAL
        ' Both work-order template values come only from the row constructor. After a LoadFull
        ' they still hold whatever the object had before.
        pArray.Add(BuildParam(OleDbType.Boolean, mOverrideDefaultWOTemplate, "@OverrideDefaultWOTemplate")) ' #109 - BIT
        pArray.Add(BuildParam(OleDbType.Integer, mOverrideTemplateID, "@OverrideTemplateID")) ' #110 - INT
        ' StateTaxID is sent with a declared size of 40, smaller than the 250 used for EIN.
        pArray.Add(BuildParam(OleDbType.VarChar, mStateTaxID, "@StateTaxID", ParameterDirection.Input, 40)) ' #111
        pArray.Add(BuildParam(OleDbType.Boolean, mSendLetterOnViolationClose, "@SendLetterOnViolationClose")) ' #112
        pArray.Add(BuildParam(OleDbType.Integer, mOnViolationCloseTemplateId, "@OnViolationCloseTemplateId")) ' #113
        pArray.Add(BuildParam(OleDbType.Boolean, mSendStatementsAllPrimary, "@SendStatementsAllPrimary")) ' #118
        pArray.Add(BuildParam(OleDbType.Boolean, mIncludeQRCodeStatements, "@IncludeQRCodeStatements")) ' #119 
        ' Must stay the final entry. Save reads the new ClientID from oParams(oParams.Length - 1),
        ' so anything appended after it would be read as the ID instead.
        pArray.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)) ' the LAST parameter
        ' ToArray with the element type builds a true OleDbParameter array, which ExecuteSP then
        ' receives in Save.
        Return pArray.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' The list is cleared first, so a reload replaces it rather than adding duplicates.
    ''' </summary>
    Private Sub LoadPostingCodes()
        Dim ds As DataSet
        Dim cWRK As String
        Dim eMSG As String = ""
        Dim pc As PostingCode

        mPostingCodes.Clear()
        ds = New DataSet
        cWRK = ""
        cWRK = "EXEC LoadPostingCodes " & iNull(mClientID)
        lDT.SelectFill(cWRK, "PC", ds, eMSG)
        For Each dr As DataRow In ds.Tables("PC").Rows
            ' Each row becomes one PostingCode, kept in the order the procedure returns the rows.
            ' When an ID repeats, that order decides which code a search finds first.
            pc = New PostingCode(dr)
            mPostingCodes.Add(pc)
        Next
    End Sub




    ''' <summary>
    ''' Leaves mCompliancePostingCode as Nothing when no code matches.
    ''' </summary>
    Private Sub GetCompliancePostingCode()
        ' Goes through the PostingCodes property, so an empty cache is loaded before the search.
        ' The first code with the stored ID wins.
        For Each pc As PostingCode In PostingCodes
            If pc.ID = mCompliancePostingCodeID Then
                mCompliancePostingCode = pc
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The scalar is written into the function's own return variable through the ByRef argument. If
    ''' the call sets nothing, the result is 0.
    ''' </summary>
    Private Function LoadOwnerOccupiedPercent() As Decimal
        Dim eMsg As String = ""
        Dim cWRK As String = "EXEC GetOwnerOccupiedPercent " & iNull(mClientID)
        lDT.SelectScalarObject(cWRK, LoadOwnerOccupiedPercent, "dec", eMsg)
    End Function

    ''' <summary>
    ''' Loads the posting codes on first use. Returns Nothing when no code has the ID.
    ''' </summary>
    Public Function GetPostingCodeFromID(ByVal id As Integer) As PostingCode
        ' Uses the same first-match rule as GetCompliancePostingCode. An id of 0 matches only a
        ' code whose ID is 0.
        For Each pc As PostingCode In PostingCodes
            If pc.ID = id Then
                Return pc
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Fetches all of the client's transaction accounts and keeps only the first row whose TAcctID
    ''' matches. It leaves the field Nothing when none does.
    ''' </summary>
    Private Sub LoadTransactionAccount()
        Dim cWRK As String = ""
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim tacct As TransactionAccount

        cWRK = "EXEC LoadClientTransactionAccounts " & mClientID
        lDT.SelectFill(cWRK, "TA", ds, eMsg)
        For Each dr As DataRow In ds.Tables("TA").Rows
            ' For example, with a stored ID of 12 and rows whose TAcctID values are 7, 12 and 15,
            ' the second row is used and the loop stops.
            If iNull(dr("TAcctID")) = mComplianceTransactionAccountID Then
                mComplianceTransactionAccount = New TransactionAccount(dr)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads only customer notes attached to this client. Each note receives connection parameters
    ''' that include the global user, so set User first.
    ''' </summary>
    Public Sub LoadNotes()
        Dim dsWRK As DataSet
        Dim cWRK As String = ""
        Dim eMsg As String
        Dim oWRK As CommonClasses.Note

        ' The three arguments are the object type, this client's ID and the note type, each turned
        ' into an integer inside the EXEC text.
        cWRK = "EXEC LoadNotes " & iNull(ObjectTypes.Client) & ", " & iNull(mClientID) & ", " & iNull(NoteTypes.Client)

        dsWRK = New DataSet
        lDT.SelectFill(cWRK, "ON", dsWRK, eMsg)
        ' The list is cleared only after the query returns, so the old notes stay in place while
        ' it runs and are then replaced.
        mNotes.Clear()
        For Each dr As DataRow In dsWRK.Tables("ON").Rows
            ' Each note gets its own ConnectionParameters, copied from this client's connection
            ' string, URL and type plus the global user, instead of sharing lDT.
            oWRK = New CommonClasses.Note(New CaliberData.ConnectionParameters(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, SharedObjects.Globals.gUsr), dr)
            mNotes.Add(oWRK)
        Next
    End Sub

    ''' <summary>
    ''' Runs two queries. Each list is cleared just before its own fill, so the direct and
    ''' sub-assigned lists are replaced independently. Text holds the user's full name and Value the
    ''' EmployeeID.
    ''' </summary>
    Public Sub LoadAssignedUsers()
        Dim dsWRK As DataSet
        Dim cWRK As String = ""
        Dim eMsg As String
        Dim oWRK As ListItem

        ' Direct assignments come from LoadClientAssignedUsers and fill mAssignedUsers.
        cWRK = "EXEC LoadClientAssignedUsers " & iNull(mClientID)

        dsWRK = New DataSet
        lDT.SelectFill(cWRK, "ON", dsWRK, eMsg)
        mAssignedUsers.Clear()
        For Each dr As DataRow In dsWRK.Tables("ON").Rows
            oWRK = New ListItem
            oWRK.Text = sNull(dr("FullUserName"))
            oWRK.Value = iNull(dr("EmployeeID"))
            mAssignedUsers.Add(oWRK)
        Next


        ' The second query runs into a fresh DataSet under the same table name, so its rows never
        ' mix with the first result.
        cWRK = "EXEC LoadSubClientAssignedUsers " & iNull(mClientID)

        dsWRK = New DataSet
        lDT.SelectFill(cWRK, "ON", dsWRK, eMsg)
        mSubAssignedUsers.Clear()
        For Each dr As DataRow In dsWRK.Tables("ON").Rows
            oWRK = New ListItem
            oWRK.Text = sNull(dr("FullUserName"))
            oWRK.Value = iNull(dr("EmployeeID"))
            mSubAssignedUsers.Add(oWRK)
        Next

    End Sub

    ''' <summary>
    ''' The list is cleared before the table check, so a failed query leaves it empty rather than
    ''' stale.
    ''' </summary>
    Public Sub ReloadContacts()
        Dim dsWRK As DataSet
        Dim cWRK As String = ""
        Dim eMsg As String
        Dim oWRK As ClientContactXXX

        ' The procedure receives the client ID and a fixed second argument of 0.
        cWRK = "EXEC LoadClientContacts " & iNull(mClientID) & ", 0"

        dsWRK = New DataSet
        lDT.SelectFill(cWRK, "CC", dsWRK, eMsg)
        mContacts.Clear()
        If dsWRK.Tables("CC") IsNot Nothing Then
            For Each dr As DataRow In dsWRK.Tables("CC").Rows
                ' Each row becomes a ClientContactXXX object.
                oWRK = New ClientContactXXX(dr)
                mContacts.Add(oWRK)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clears this client's units, then recurses into each group. Units and Groups must hold lists;
    ''' Groups must hold Group items.
    ''' </summary>
    Public Sub ClearChildUnitsRecursive()
        Dim gWRK As Group

        Units.Clear()
        For Each gWRK In Groups
            gWRK.ClearChildUnitsRecursive()
        Next

    End Sub

    ''' <summary>
    ''' The invoiceID is passed to the procedure with a default of 0. Only the first returned row is
    ''' used. When none is returned, a new definition is tied to this ClientID, so Save has
    ''' something to write.
    ''' </summary>
    Public Sub LoadPaymentWorkflowDefinition(Optional ByVal invoiceID As Integer = 0)
        Dim dsWRK As DataSet
        Dim cWRK As String = ""
        Dim eMsg As String

        ' Cleared first so a definition from an earlier call is never kept. It is replaced either
        ' by the first returned row or by a new blank definition.
        mPaymentWorkflowDef = Nothing
        cWRK = "EXEC LoadPaymentWorkflowDefinition " & iNull(mClientID) & ", " & iNull(invoiceID)

        dsWRK = New DataSet
        lDT.SelectFill(cWRK, "WF", dsWRK, eMsg)
        If dsWRK.Tables("WF") IsNot Nothing Then
            For Each dr As DataRow In dsWRK.Tables("WF").Rows
                mPaymentWorkflowDef = New PaymentWorkflowDefinition(dr)
                Exit For
            Next
        End If
        If mPaymentWorkflowDef Is Nothing Then
            mPaymentWorkflowDef = New PaymentWorkflowDefinition
            ' For an unsaved client this ID is 0. Save later changes only mClientID, not this
            ' object's ClientID.
            mPaymentWorkflowDef.ClientID = mClientID
        End If

        cWRK = "EXEC LoadBoardAdvancedOptions " & iNull(mClientID)

        ' The same DataSet is reused under a new table name. If several board-option rows come
        ' back, the last one replaces the earlier ones.
        If lDT.SelectFill(cWRK, "BA", dsWRK, eMsg) Then
            For Each dr As DataRow In dsWRK.Tables("BA").Rows
                mPaymentWorkflowDef.BoardAdvOptions = New BoardAdvancedOptions(dr)
            Next
        End If

    End Sub

    ''' <summary>
    ''' UserType 1 is the contact setting, 2 the vendor setting and 3 the board setting; other types
    ''' are ignored. A later row of the same type replaces an earlier one. The fields are not reset
    ''' first, so a reload keeps an earlier object when its row no longer comes back.
    ''' </summary>
    Public Sub LoadWebSettings()
        Dim dsWRK As DataSet
        Dim cWRK As String = ""
        Dim eMsg As String

        cWRK = "EXEC LoadClientWebSetting " & iNull(mClientID)

        dsWRK = New DataSet
        lDT.SelectFill(cWRK, "WS", dsWRK, eMsg)
        For Each dr As DataRow In dsWRK.Tables("WS").Rows
            Select Case iNull(dr("UserType"))
                Case 1
                    mContactWebSetting = New ClientWebSetting(dr)
                Case 2
                    mVendorWebSetting = New ClientWebSetting(dr)
                Case 3
                    mBoardWebSetting = New ClientWebSetting(dr)
            End Select
        Next
        ' Each missing setting is created with its UserType and the current ClientID, so all three
        ' are present after a load.
        If mContactWebSetting Is Nothing Then
            mContactWebSetting = New ClientWebSetting
            mContactWebSetting.ClientID = mClientID
            mContactWebSetting.UserType = 1
        End If
        If mVendorWebSetting Is Nothing Then
            mVendorWebSetting = New ClientWebSetting
            mVendorWebSetting.ClientID = mClientID
            mVendorWebSetting.UserType = 2
        End If
        If mBoardWebSetting Is Nothing Then
            mBoardWebSetting = New ClientWebSetting
            mBoardWebSetting.ClientID = mClientID
            mBoardWebSetting.UserType = 3
        End If
    End Sub

    ''' <summary>
    ''' The cached logo, plus a flag that records that a download was attempted.
    ''' </summary>
    Private mLogo As Bitmap
    Private mLogoLoaded As Boolean
    ''' <summary>
    ''' The logo is read once. mLogoLoaded is set even when the download fails or returns nothing,
    ''' so later reads return Nothing without trying again.
    ''' </summary>
    Public ReadOnly Property ClientLogo() As Bitmap
        Get
            If Not mLogoLoaded Then
                Dim eMsg As String = ""
                Dim thisimage() As Byte = Nothing

                ' Downloads the ClientLogo column from ClientDetails for the row whose ClientID
                ' matches this client.
                If lDT.DownloadObject(thisimage, "ClientDetails", "ClientID", "ClientLogo", mClientID, eMsg) Then
                    If thisimage IsNot Nothing Then
                        Dim pic As New System.IO.MemoryStream
                        pic.Write(thisimage, 0, thisimage.Length)
                        ' Rewinds the stream after writing, because Bitmap reads from the stream's
                        ' current position.
                        pic.Position = 0
                        Dim picture As Bitmap
                        ' A Bitmap built from a stream needs that stream to stay open. The image
                        ' is therefore copied into a second Bitmap and the stream-bound one is
                        ' disposed, which lets the stream be closed below.
                        Using src As New Bitmap(pic)
                            picture = New Bitmap(src)
                        End Using
                        pic.Flush()
                        pic.Close()
                        pic.Dispose()
                        mLogo = picture
                    End If
                End If
                mLogoLoaded = True
            End If
            Return mLogo
        End Get
    End Property

    ''' <summary>
    ''' Returns False only when SaveClient itself fails, after showing eMsg in a message box. The
    ''' follow-up statements after a successful SaveClient write their errors into eMsg but never
    ''' change the True result, so eMsg can hold text even when this returns True.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim cWRK As String = ""

        Dim oParams() As OleDbParameter

        ' Built fresh on every save, so each call sends the current field values, including the
        ' Active text encrypted with the ID held at that moment.
        oParams = LoadDBParams()
        ' On failure the message box shows eMsg, no follow-up statement runs and mClientID keeps
        ' its old value.
        If Not lDT.ExecuteSP("SaveClient", oParams, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' added to allow unlimited objects on trial data
            ' shell out individual ID#s for tacct initialization, return ID of data saved
            If mClientID <= 0 Then
                ' This has to happen before the statements below, because each of them passes
                ' mClientID and would otherwise pass 0 or a negative value.
                mClientID = iNull(oParams(oParams.Length - 1).Value)

                ' Replaces the Active value written by SaveClient, which was encrypted with ID 0.
                ' Because this always writes "|yes", a newly created client is always saved as
                ' active, whatever IsActive held.
                cWRK = "UPDATE Clients SET Active = " & sNull(ENCRYPT64(mClientID & "|yes"), 1) & " WHERE ClientID = " & iNull(mClientID)
                ' The results of these ExecuteSQL calls are not checked, and all of them share
                ' eMsg, so a later error text can replace an earlier one.
                lDT.ExecuteSQL(cWRK, eMsg)

                ' Runs only on the first save. Later saves do not repeat the account setup.
                cWRK = "EXEC [SetInitialClientTAccts] " & iNull(mClientID)
                lDT.ExecuteSQL(cWRK, eMsg)

                ' Only PropertyMaxx clients get account numbers generated at creation.
                ' AccountNumbersRun is set even if the call reports an error in eMsg.
                If mMainModule = CaliberMainModules.PropertyMaxx Then
                    ' The user reference here comes from Globals.DT, not from mUserID.
                    cWRK = "EXEC [GenerateAccountNumbers] " & iNull(mClientID) & ", 0, 0, 1, 0, 0, 23," & iNull(Globals.DT.GetUsrRefID)
                    lDT.ExecuteSQL(cWRK, eMsg)
                    mAccountNumbersRun = True
                End If

            End If

            ' Runs on every save, including when mStatementLayoutID is 0.
            lDT.ExecuteSQL("EXEC AssignStatementLayoutToClient " & iNull(mStatementLayoutID) & ", " & iNull(mClientID), eMsg)

            ' Writes to a shared settings object, not to this record, so the value reaches it only
            ' through Save.
            SharedObjects.Globals.CCSettings.SetAppliedPaymentRunThroughToday(ClientID, mRunAutoApplicationThroughToday)
            ' Each web setting is saved only if it was loaded or assigned. A setting created by
            ' LoadWebSettings keeps the ClientID it was given at that moment.
            If mContactWebSetting IsNot Nothing Then mContactWebSetting.Save(eMsg)
            If mVendorWebSetting IsNot Nothing Then mVendorWebSetting.Save(eMsg)
            If mBoardWebSetting IsNot Nothing Then mBoardWebSetting.Save(eMsg)

            ' Saved only when LoadPaymentWorkflowDefinition ran or a definition was assigned.
            If mPaymentWorkflowDef IsNot Nothing Then mPaymentWorkflowDef.Save(eMsg)

            Return True
        End If
    End Function

    ''' <summary>
    ''' These fields back properties declared earlier. Apart from the initialized units list, they
    ''' keep their type defaults until a load path fills them.
    ''' </summary>
    Dim mUnits As New ArrayList
    Dim mNodeKey As String
    Dim mNSFFee As Decimal
    Dim mSendLetterOnViolationClose As Boolean
    Dim mOnViolationCloseTemplateId As Integer
    Private mSendStatementsAllPrimary As Boolean
    Private mIncludeQRCodeStatements As Boolean
    Private mDefaultApAccountId As Integer

    ''' <summary>
    ''' If several rows come back, the last one wins. Errors are shown in a message box and not
    ''' rethrown, so the caller cannot tell that the load failed.
    ''' </summary>
    Public Sub LoadRemitAddress()
        Dim ds As DataSet
        Dim cWRK As String
        Dim eMsg As String = ""

        Try
            ds = New DataSet
            cWRK = ""
            cWRK = "EXEC [LoadClientRemitAddress] " & iNull(mClientID)
            lDT.SelectFill(cWRK, "RA", ds, eMsg)
            For Each dr As DataRow In ds.Tables("RA").Rows
                mRemitAddress = New CommonClasses.Address(dr)
            Next
            ' A blank address is tied to this client through RefID and RefType, so saving it later
            ' attaches it to the right record.
            If mRemitAddress Is Nothing Then
                mRemitAddress = New CommonClasses.Address
                mRemitAddress.RefID = mClientID
                mRemitAddress.RefType = ObjectTypes.Client
            End If
        Catch ex As Exception
            ' The title uses the global brand name. Because the exception is not passed on,
            ' mRemitAddress may still be Nothing after this returns.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub
#End Region

#Region "IDisposable Pattern"

    ''' <summary>
    ''' Disposes the connection only once and only from Dispose(True). Errors from that dispose are
    ''' swallowed, so disposal never throws.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue stops repeat calls, so a second Dispose does nothing.
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If Not lDT Is Nothing Then
                        lDT.Dispose()
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        Me.disposedValue = True
    End Sub

#End Region

#Region "Client Object Refactor - AP"

    ''' <summary>
    ''' Maps the base class's CreationDate onto ObjectCreationDate.
    ''' </summary>
    Public Overrides Property CreationDate As Object
        Get
            Return ObjectCreationDate
        End Get
        Set(value As Object)
            ObjectCreationDate = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by FullyLoaded, which LoadFull sets only after it applies a row.
    ''' </summary>
    Public Overrides Property IsFullyLoaded As Boolean
        Get
            Return FullyLoaded
        End Get
        Set(value As Boolean)
            FullyLoaded = value
        End Set
    End Property

    ''' <summary>
    ''' Refreshes this object from the single row returned by LoadFull_Client. It returns False when
    ''' the query fails or returns no row, and then no field is touched. Columns the procedure
    ''' leaves out keep their current values. The unconditional reads (ManagerID, ParentType,
    ''' DivisionID, TrackUnitMaintenance and the rest) need their columns present.
    ''' </summary>
    Public Overrides Function LoadFull(Optional ByRef erMsg As String = "") As Boolean
        Dim ds As New DataSet
        Dim cWRK As String = ""

        cWRK = "EXEC LoadFull_Client " & iNull(mClientID)
        ' Stores the fill result in the function name, which is also the value returned when
        ' nothing below changes it.
        LoadFull = lDT.SelectFill(cWRK, "Client", ds, erMsg)
        ' AndAlso stops before Tables("Client") is touched when the fill failed, so no table
        ' lookup runs on an empty DataSet.
        If LoadFull AndAlso ds.Tables("Client").Rows.Count > 0 Then

            With ds.Tables("Client").Rows(0)
                ' ClientID is refreshed from the row first, so the Active check below compares the
                ' decrypted text with the ID this row carries.
                mClientID = iNull(.Item("ClientID"))
                mName = sNull(.Item("ClientName"))
                mCode = sNull(.Item("ClientCode"))
                mType = iNull(.Item("ClientType"))
                ' ManagerID, ManagerName, ParentType, ParentID and DivisionID are read without
                ' checks here, unlike in the row constructor, so LoadFull_Client must return them
                ' all.
                mManagerID = iNull(.Item("ManagerID"))
                mManagerName = sNull(.Item("ManagerName"))
                mEIN = sNull(.Item("EIN"))
                If .Table.Columns.Contains("StateTaxID") Then mStateTaxID = sNull(.Item("StateTaxID"))
                mParentType = iNull(.Item("ParentType"))
                mParentID = iNull(.Item("ParentID"))
                mDivisionID = iNull(.Item("DivisionID"))
                mLegalName = sNull(.Item("LegalName"))
                mOfficialAddress1 = sNull(.Item("OfficialAddress1"))
                mOfficialAddress2 = sNull(.Item("OfficialAddress2"))
                mOfficialCity = sNull(.Item("OfficialCity"))
                mOfficialState = sNull(.Item("OfficialState"))
                mOfficialZip = sNull(.Item("OfficialZip"))
                mOfficialCountry = sNull(.Item("OfficialCountry"))
                mBillingAddress1 = sNull(.Item("BillingAddress1"))
                mBillingAddress2 = sNull(.Item("BillingAddress2"))
                mBillingCity = sNull(.Item("BillingCity"))
                mBillingState = sNull(.Item("BillingState"))
                mBillingZip = sNull(.Item("BillingZip"))
                mBillingCountry = sNull(.Item("BillingCountry"))
                mAPBasis = iNull(.Item("APBasis"))
                mARBasis = iNull(.Item("ARBasis"))
                If .Table.Columns.Contains("UnitCount") Then mUnitCount = iNull(.Item("UnitCount"))
                If .Table.Columns.Contains("CommonAreaCount") Then mCommonAreaCount = iNull(.Item("CommonAreaCount"))
                ' As in the row constructor, a missing or empty Active value makes the client
                ' inactive.
                mIsActive = False
                If .Table.Columns.Contains("Active") Then
                    If sNull(.Item("Active")) <> "" Then
                        mIsActive = (DECRYPT64(sNull(.Item("Active"))) = mClientID.ToString & "|yes")
                    End If
                End If
                If .Table.Columns.Contains("IsTrainingClient") Then mIsTrainingClient = bNull(.Item("IsTrainingClient"))
                ' Read without a column check, so the column is required here, even though it is
                ' read again under a check further down.
                mTrackUnitMaintenance = bNull(.Item("TrackUnitMaintenance"))
                If .Table.Columns.Contains("MainModule") Then mMainModule = iNull(.Item("MainModule"))
                If .Table.Columns.Contains("UseCaliberWeb") Then mUseCaliberWeb2 = bNull(.Item("UseCaliberWeb"))
                If .Table.Columns.Contains("OfficialAddress3") Then mOfficialAddress3 = sNull(.Item("OfficialAddress3"))
                If .Table.Columns.Contains("OfficialCounty") Then mOfficialCounty = sNull(.Item("OfficialCounty"))
                If .Table.Columns.Contains("OfficialPhone") Then mOfficialPhone = sNull(.Item("OfficialPhone"))
                If .Table.Columns.Contains("OfficialFax") Then mOfficialFax = sNull(.Item("OfficialFax"))
                If .Table.Columns.Contains("SameAs") Then mSameAs = iNull(.Item("SameAs"))
                If .Table.Columns.Contains("BillingAddress3") Then mBillingAddress3 = sNull(.Item("BillingAddress3"))
                If .Table.Columns.Contains("BillingPhone") Then mBillingPhone = sNull(.Item("BillingPhone"))
                If .Table.Columns.Contains("BillingFax") Then mBillingFax = sNull(.Item("BillingFax"))
                If .Table.Columns.Contains("ClientTypeText") Then mClientTypeText = sNull(.Item("ClientTypeText"))
                If .Table.Columns.Contains("ExtendAddressToUnits") Then mExtendAddressToUnits = bNull(.Item("ExtendAddressToUnits"))
                If .Table.Columns.Contains("AccountNumberSetting") Then mAccountNumberSetting = iNull(.Item("AccountNumberSetting"))
                If .Table.Columns.Contains("AccountNumberMinLength") Then mAccountNumberMinLength = iNull(.Item("AccountNumberMinLength"))
                ' Writes the flag directly, as the row constructor does, and leaves the delimiter
                ' string unchanged.
                If .Table.Columns.Contains("AccountNumberUseDelimiter") Then mUseDelimiter = bNull(.Item("AccountNumberUseDelimiter"))
                If .Table.Columns.Contains("AccountNumberUseSuffix") Then mUseSuffix = bNull(.Item("AccountNumberUseSuffix"))
                If .Table.Columns.Contains("APGLAccountID") Then mAPGLAccountID = iNull(.Item("APGLAccountID"))
                If .Table.Columns.Contains("CheckSettingID") Then mCheckSettingID = iNull(.Item("CheckSettingID"))
                If .Table.Columns.Contains("StatementLayoutID") Then mStatementLayoutID = iNull(.Item("StatementLayoutID"))
                If .Table.Columns.Contains("UseDefaultStatementSettings") Then mUseDefaultStatementSettings = bNull(.Item("UseDefaultStatementSettings"))
                If .Table.Columns.Contains("CombineTAccts") Then mCombineTAccts = bNull(.Item("CombineTAccts"))
                If .Table.Columns.Contains("GroupSubTotal") Then mGroupSubTotal = bNull(.Item("GroupSubTotal"))
                If .Table.Columns.Contains("ZeroBalanceStatements") Then mZeroBalanceStatements = bNull(.Item("ZeroBalanceStatements"))
                If .Table.Columns.Contains("ACHStatements") Then mACHStatements = bNull(.Item("ACHStatements"))
                If .Table.Columns.Contains("StatementNote") Then mStatementNote = sNull(.Item("StatementNote"))
                If .Table.Columns.Contains("StatementFrequency") Then mStatementFrequency = iNull(.Item("StatementFrequency"))
                If .Table.Columns.Contains("StatementDay") Then mStatementDay = iNull(.Item("StatementDay"))
                If .Table.Columns.Contains("StatementLateDays") Then mStatementLateDays = iNull(.Item("StatementLateDays"))
                If .Table.Columns.Contains("StatementLateFee") Then mStatementFixedLateFee = decNull(.Item("StatementLateFee"))
                If .Table.Columns.Contains("StatementLateFeePercentage") Then mStatementPercentLateFee = decNull(.Item("StatementLateFeePercentage"))
                If .Table.Columns.Contains("StatementLateFeeType") Then mStatementLateFeeType = iNull(.Item("StatementLateFeeType"))
                If .Table.Columns.Contains("FYStartMonth") Then mFYStartMonth = iNull(.Item("FYStartMonth"))
                If .Table.Columns.Contains("CostCenters") Then mForceCostCenters = bNull(.Item("CostCenters"))
                If .Table.Columns.Contains("ClientClosingDay") Then mClientClosingDay = iNull(.Item("ClientClosingDay"))
                If .Table.Columns.Contains("ForceBudgetedGL") Then mForceBudgetedGL = iNull(.Item("ForceBudgetedGL"))
                If .Table.Columns.Contains("NPComplianceID") Then mNPComplianceID = iNull(.Item("NPComplianceID"))
                If .Table.Columns.Contains("NPComplianceName") Then mNPComplianceName = sNull(.Item("NPComplianceName"))
                If .Table.Columns.Contains("NPDelinquencyID") Then mNPDelinquencyID = iNull(.Item("NPDelinquencyID"))
                If .Table.Columns.Contains("NPDelinquencyName") Then mNPDelinquencyName = sNull(.Item("NPDelinquencyName"))
                If .Table.Columns.Contains("ReopenViolation") Then mReopenViolation = bNull(.Item("ReopenViolation"))
                If .Table.Columns.Contains("ReopenViolationDays") Then mReopenViolationDays = iNull(.Item("ReopenViolationDays"))
                If .Table.Columns.Contains("ReopenViolationFrom") Then mReopenViolationFrom = iNull(.Item("ReopenViolationFrom"))
                If .Table.Columns.Contains("EnableGPS") Then mEnableGPS = bNull(.Item("EnableGPS"))
                If .Table.Columns.Contains("TrackInspectorRoutes") Then mTrackInspectorRoutes = bNull(.Item("TrackInspectorRoutes"))
                If .Table.Columns.Contains("AppealDays") Then mAppealDays = iNull(.Item("AppealDays"))
                If .Table.Columns.Contains("CompliancePostingCodeID") Then mCompliancePostingCodeID = iNull(.Item("CompliancePostingCodeID"))
                If .Table.Columns.Contains("ComplianceTransactionAccountID") Then mComplianceTransactionAccountID = iNull(.Item("ComplianceTransactionAccountID"))
                If .Table.Columns.Contains("ComplianceCostCenterID") Then mComplianceCostCenterID = iNull(.Item("ComplianceCostCenterID"))
                If .Table.Columns.Contains("Website") Then mWebsite = sNull(.Item("Website"))
                If .Table.Columns.Contains("TrackUnitMaintenance") Then mTrackUnitMaintenance = bNull(.Item("TrackUnitMaintenance"))
                If .Table.Columns.Contains("AllowAdHoc") Then mAllowAdHoc = bNull(.Item("AllowAdHoc"))
                If .Table.Columns.Contains("WOPastDueDays") Then mWOPastDueDays = iNull(.Item("WOPastDueDays"))
                If .Table.Columns.Contains("RetainedEarningsGLAccountID") Then mRetainedEarningsOperatingGLAccountID = iNull(.Item("RetainedEarningsGLAccountID"))
                If .Table.Columns.Contains("ReserveRetainedEarningsGLAccountID") Then mRetainedEarningsReserveGLAccountID = iNull(.Item("ReserveRetainedEarningsGLAccountID"))
                If .Table.Columns.Contains("UsePriorAccountNumbers") Then mIncludePriorAccountNumbers = bNull(.Item("UsePriorAccountNumbers"))
                If .Table.Columns.Contains("SendToResident") Then mSendToResident = bNull(.Item("SendToResident"))
                If .Table.Columns.Contains("ResidentLabel") Then mResidentLabel = sNull(.Item("ResidentLabel"))
                If .Table.Columns.Contains("VRPaymentIsLate") Then mVRPaymentIsLate = bNull(.Item("VRPaymentIsLate"))
                If .Table.Columns.Contains("VRPaymentDaysLate") Then mVRPaymentDaysLate = iNull(.Item("VRPaymentDaysLate"))
                If .Table.Columns.Contains("VRMinimum") Then mVRMinimum = decNull(.Item("VRMinimum"))
                If .Table.Columns.Contains("VRTransAccounts") Then mVRTransAccounts = sNull(.Item("VRTransAccounts"))
                If .Table.Columns.Contains("VRPostingCodes") Then mVRPostingCodes = sNull(.Item("VRPostingCodes"))
                If .Table.Columns.Contains("VRComplianceOpen") Then mVRComplianceOpen = bNull(.Item("VRComplianceOpen"))
                If .Table.Columns.Contains("VRComplianceOption") Then mVRComplianceOption = iNull(.Item("VRComplianceOption"))
                If .Table.Columns.Contains("VRStageID") Then mVRStageID = iNull(.Item("VRStageID"))
                If .Table.Columns.Contains("VRComplianceOpenDays") Then mVRComplianceOpenDays = iNull(.Item("VRComplianceOpenDays"))
                If .Table.Columns.Contains("AppliedPaymentSortType") Then mAutoApplicationSortType = iNull(.Item("AppliedPaymentSortType"))
                If .Table.Columns.Contains("FirstSignerID") Then mFirstSignerID = iNull(.Item("FirstSignerID"))
                If .Table.Columns.Contains("FirstSignerType") Then mFirstSignerType = iNull(.Item("FirstSignerType"))
                If .Table.Columns.Contains("SecondSignerID") Then mSecondSignerID = iNull(.Item("SecondSignerID"))
                If .Table.Columns.Contains("SecondSignerType") Then mSecondSignerType = iNull(.Item("SecondSignerType"))
                If .Table.Columns.Contains("CommonAreaCount") Then mCommonAreaCount = iNull(.Item("CommonAreaCount"))
                If .Table.Columns.Contains("CheckNameOption") Then mCheckNameOption = iNull(.Item("CheckNameOption"))
                If .Table.Columns.Contains("CheckNameOther") Then mCheckNameOther = sNull(.Item("CheckNameOther"))
                ' SigCount is filled only here, never by the row constructor.
                If .Table.Columns.Contains("SigCount") Then mSigCount = iNull(.Item("SigCount"))
                If .Table.Columns.Contains("AccountNumbersRun") Then mAccountNumbersRun = bNull(.Item("AccountNumbersRun"))
                If .Table.Columns.Contains("WorkingCapital") Then mWorkingCapital = decNull(.Item("WorkingCapital"))
                If .Table.Columns.Contains("EnableCentralDisbursing") Then mEnableCentralDisbursing = bNull(.Item("EnableCentralDisbursing"))
                If .Table.Columns.Contains("ACHDescription") Then mACHDesc = sNull(.Item("ACHDescription"))
                If .Table.Columns.Contains("UseSpecifiedRemitAddress") Then mUseSpecifiedRemitAddress = bNull(.Item("UseSpecifiedRemitAddress"))
                If .Table.Columns.Contains("MaxUnits") Then mMaxUnits = iNull(.Item("MaxUnits"))
                If .Table.Columns.Contains("RunAutoApplicationThroughToday") Then mRunAutoApplicationThroughToday = bNull(.Item("RunAutoApplicationThroughToday"))
                ' A null NSFFee loads as -1, so a missing fee can be told apart from a fee of 0.
                ' That -1 is what LoadDBParams then sends back.
                If .Table.Columns.Contains("NSFFee") Then
                    If IsDBNull(.Item("NSFFee")) Then
                        mNSFFee = -1
                    Else
                        mNSFFee = decNull(.Item("NSFFee"))
                    End If
                End If
                ' The order of precedence is the client's own setting, then the master setting
                ' with ClientID 0, then an empty default with ClientID 0. MasterAPGLSetting is
                ' read only inside this branch, so that column must exist whenever APGLSetting
                ' does.
                If .Table.Columns.Contains("APGLSetting") Then
                    If sNull(.Item("APGLSetting")) <> "" Then
                        mAPGLSetting = New CashAPGLPostSettings(sNull(.Item("APGLSetting")))
                        ' Tagged with this client's ID so that LoadDBParams treats it as the
                        ' client's own setting and sends its string back.
                        mAPGLSetting.ClientID = mClientID
                    ElseIf sNull(.Item("MasterAPGLSetting")) <> "" Then
                        mAPGLSetting = New CashAPGLPostSettings(sNull(.Item("MasterAPGLSetting")))
                        mAPGLSetting.ClientID = 0
                    End If
                    ' Reached when both strings are empty. If an earlier load or assignment left a
                    ' setting in place, that object is kept rather than reset.
                    If mAPGLSetting Is Nothing Then
                        mAPGLSetting = New CashAPGLPostSettings
                        mAPGLSetting.ClientID = 0
                    End If
                Else
                    ' Without the column the setting is always reset to the empty default, and any
                    ' earlier one is discarded.
                    mAPGLSetting = New CashAPGLPostSettings
                    mAPGLSetting.ClientID = 0
                End If
                If .Table.Columns.Contains("SendLetterOnViolationClose") Then mSendLetterOnViolationClose = bNull(.Item("SendLetterOnViolationClose"))
                If .Table.Columns.Contains("OnViolationCloseTemplateId") Then mOnViolationCloseTemplateId = iNull(.Item("OnViolationCloseTemplateId"))
                If .Table.Columns.Contains("SendStatementsAllPrimary") Then mSendStatementsAllPrimary = bNull(.Item("SendStatementsAllPrimary"))
                If .Table.Columns.Contains("IncludeQRCodeStatements") Then mIncludeQRCodeStatements = bNull(.Item("IncludeQRCodeStatements"))
                ' The DefaultGLAccountID column fills the field behind DefaultApAccountId.
                If .Table.Columns.Contains("DefaultGLAccountID") Then mDefaultApAccountId = iNull(.Item("DefaultGLAccountID"))
                ' Set only when a row was actually applied.
                IsFullyLoaded = True
            End With
        Else
            ' Covers a successful fill that returned no row. IsFullyLoaded is left as it was.
            LoadFull = False
        End If

    End Function

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime that finalization is not needed once Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
