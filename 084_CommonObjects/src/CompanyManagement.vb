' Models one client's record and settings: identity, official and billing addresses,
' account-number rules, statement and late-fee options, compliance, violation-refresh, signer and
' web settings. Fields are filled either from a list DataRow in the second constructor, where
' bStubOnly limits the read, or from the LoadFull_Client query in LoadFull. Related lists and
' objects are fetched on demand by lazy getters or explicit Load calls, each keyed by the ClientID
' held at that moment. These include posting codes, the compliance transaction account, notes,
' contacts, assigned users, web settings, remit address, logo and payment workflow. Save sends the
' fields through LoadDBParams to SaveClient, takes a new client's ID from the trailing output
' parameter, then runs the follow-up procedures and saves any loaded child settings. Database
' calls in this class go through lDT, apart from the user lookup on Globals.DT in Save.
Imports AlmeVo.xNullFunctions
Imports xNullFunctions = AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports SharedObjects
Imports CaliberData
Imports CommonClasses
Imports CaliberData.PostingCode
Imports OptionalSettingSecurity = AlmeVo.Enums.OptionalSettingSecurity
Imports ObjectTypes = AlmeVo.Enums.ObjectTypes
Imports System.Reflection
Imports System.IO
Imports System.Drawing

''' <summary>
''' Holds one client's settings. Fields come either from a DataRow in the constructor or from
''' LoadFull. Child lists load on demand through the Load methods and the lazy properties. Save
''' writes everything through SaveClient and then runs the follow-up steps. Dispose releases the
''' data object.
''' </summary>
Public Class CompanyManagement
  Inherits DataObjectBase
  Implements IDisposable

#Region "   Current Object Variables"
  Private mIsActive As Boolean = True
  Private mClientID As Integer = 0
  Private mDivisionID As Integer = 0
  Private mEIN As String = ""
  Private mName As String = ""
  Private mLegalName As String = ""
  Private mType As Integer ' Client Type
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
  ''' Stored and saved only as an integer. The SameAs setter copies no address fields, so mirroring
  ''' one address into the other is left to whoever sets it.
  ''' </summary>
  Private mSameAs As SameAsTypes
  ''' <summary>
  ''' Filled by ReloadContacts and pruned by RemoveContactByID, both working on this same list
  ''' object. The public setter can swap in another list, and later calls then act on the
  ''' replacement.
  ''' </summary>
  Private mContacts As New ArrayList
  Private mNotes As New ArrayList
  Private mNumGroups As Integer             ' Number of child groups
  Private mNumUnits As Integer              ' Number of child units
  Private mNumActiveUnits As Integer              ' Number of child units
  Private mNumCommonAreas As Integer
  Private mNumOpenViolations As Integer
  Private mNumPastDueViolations As Integer
  Private mNumMonitoredViolations As Integer
  Private mNumOpenIssues As Integer
  ''' <summary>
  ''' Filled by LoadAssignedUsers. The setter can replace the list object, and later loads then
  ''' clear and fill the replacement instead of the old list.
  ''' </summary>
  Private mAssignedUsers As New ArrayList
  ''' <summary>
  ''' Filled the same way as mAssignedUsers, but from the separate LoadSubClientAssignedUsers query.
  ''' </summary>
  Private mSubAssignedUsers As New ArrayList
  Private arChildGroupIDs As New ArrayList
  Private ChildGroupWC As String = ""
  Private mScore As Integer
  Private mStatsLoaded As Boolean = False

  ''' <summary>
  ''' Built with ID 0 by the first constructor. For objects made from a DataRow it is created on
  ''' first read of EmployeeAssignments. ManagerID and ManagerName copy the assigned manager out of
  ''' it when one exists.
  ''' </summary>
  Private mEmployeeAssignments As EmployeeAssignmentsToObject
  Private mManagerID As Integer
  Private mManagerName As String = ""

  ''' <summary>
  ''' Loaded from ClientTypeText on the full read or by LoadFull. It is display text only and is not
  ''' written back by Save.
  ''' </summary>
  Private mClientTypeText As String = ""
  Private mExtendAddressToUnits As Boolean
  Private mAccountNumberSetting As AccountNumberSettings
  Private mAccountNumberMinLength As Integer
  Private mAccountNumberDelimiter As String = "-"
  Private mUseDelimiter As Boolean = True
  Private mUseSuffix As Boolean = False
  Private mCheckSettingID As Integer
  Private mAPGLAccountID As Integer
  Private mAPBasis As AccountingBasis = 0
  Private mARBasis As AccountingBasis = 0
  Private mParentID As Integer = 0
  ''' <summary>
  ''' LoadDBParams writes this default value as 0.
  ''' </summary>
  Private mParentType As ObjectTypes = ObjectTypes.None
  ''' <summary>
  ''' Nothing until LoadPaymentWorkflowDefinition or the setter fills it. Save calls the
  ''' definition's own Save only when this is set.
  ''' </summary>
  Private mPaymentWorkflowDef As PaymentWorkflowDefinition
  Private mStatementLayoutID As Integer
  Private mUseDefaultStatementSettings As Boolean = True
  Private mCombineTAccts As Boolean
  Private mGroupSubTotal As Boolean
  Private mZeroBalanceStatements As Boolean
  Private mACHStatements As Boolean
  Private mStatementNote As String = ""
  Private mStatementFrequency As Integer
  Private mStatementDay As Integer
  ''' <summary>
  ''' Defaults to 1 for a new client; loads overwrite it with the StatementLateDays column.
  ''' </summary>
  Private mStatementLateDays As Integer = 1
  ''' <summary>
  ''' The fixed and percentage fees are kept side by side, and both are always saved. LateFeeType
  ''' says which one applies. Changing it through the setter leaves the other amount as it was.
  ''' </summary>
  Private mStatementFixedLateFee As Decimal = 0.0D
  Private mStatementPercentLateFee As Decimal = 0.0D
  Private mStatementLateFeeType As LateFeeTypes = LateFeeTypes.Fixed
  Private mFYStartMonth As Integer = 1
  Private mForceCostCenters As Boolean = False
  ''' <summary>
  ''' Defaults to 31 for a new client until a load replaces it from ClientClosingDay.
  ''' </summary>
  Private mClientClosingDay As Integer = 31
  Private mForceBudgetedGL As OptionalSettingSecurity = 0
  Private mNPComplianceID As Integer
  ''' <summary>
  ''' Has no initial value, so it stays Nothing when a load row lacks NPComplianceName. Only the IDs
  ''' are saved. LoadDBParams sends neither this name nor the delinquency name.
  ''' </summary>
  Private mNPComplianceName As String
  Private mNPDelinquencyID As Integer
  Private mNPDelinquencyName As String
  Private mReopenViolation As Boolean = False
  ''' <summary>
  ''' Defaults to 90 days for a new client until a load replaces it.
  ''' </summary>
  Private mReopenViolationDays As Integer = 90
  Private mReopenViolationFrom As ReopenViolationFromTypes = ReopenViolationFromTypes.DateClosed
  Private mEnableGPS As Boolean
  Private mTrackInspectorRoutes As Boolean
  Private mAppealDays As Integer
  ''' <summary>
  ''' Cached object for mCompliancePostingCodeID. The CompliancePostingCode and
  ''' CompliancePostingCodeID accessors keep the two in step, and LoadDBParams saves only the ID.
  ''' </summary>
  Private mCompliancePostingCode As CaliberData.PostingCode
  ''' <summary>
  ''' Cached object for mComplianceTransactionAccountID, built by LoadTransactionAccount. As with
  ''' the posting code, only its ID is saved.
  ''' </summary>
  Private mComplianceTransactionAccount As TransactionAccount
  Private mCompliancePostingCodeID As Integer
  Private mComplianceTransactionAccountID As Integer
  Private mComplianceCostCenterID As Integer
  Private mWebsite As String
  Private mTrackUnitMaintenance As Boolean = True
  Private mAllowAdHoc As Boolean = True
  ''' <summary>
  ''' Defaults to 14 days. The DataRow constructor reads WOPastDueDays only when that column is
  ''' present, for stubs as well as full reads.
  ''' </summary>
  Private mWOPastDueDays As Integer = 14
  Private mVendors As New ArrayList
  ''' <summary>
  ''' The three web settings stay Nothing until LoadWebSettings or a setter fills them. Save writes
  ''' each one only when it is set.
  ''' </summary>
  Private mContactWebSetting As ClientWebSetting
  Private mBoardWebSetting As ClientWebSetting
  Private mVendorWebSetting As ClientWebSetting
  Private mSendToResident As Boolean = False
  ''' <summary>
  ''' Default label for a new client. Loads replace it only when a ResidentLabel column is present.
  ''' </summary>
  Private mResidentLabel As String = "Resident"
  Private mDocuments As New ArrayList
  ''' <summary>
  ''' Built on first read of MobileSettings from the ClientID at that moment. Save does not write
  ''' it.
  ''' </summary>
  Private mMobileSettings As MobileSettings

#Region "Violation Refresh"
  ''' <summary>
  ''' These violation-refresh values are loaded only when their columns exist, and LoadDBParams
  ''' writes all of them back. The two String fields go out as LongVarChar text.
  ''' </summary>
  Private mVRPaymentIsLate As Boolean
  Private mVRPaymentDaysLate As Integer
  Private mVRMinimum As Decimal
  Private mVRTransAccounts As String
  Private mVRPostingCodes As String
  Private mVRComplianceOpen As Boolean
  Private mVRComplianceOption As VRComplianceOptions
  Private mVRStageID As Integer
  Private mVRComplianceOpenDays As Integer
#End Region

  ''' <summary>
  ''' Each signer is an ID plus a SignerTypes value saying whether the ID refers to an employee or
  ''' to a client contact. Both pairs load only when their columns exist.
  ''' </summary>
  Private mFirstSignerID As Integer
  Private mFirstSignerType As SignerTypes
  Private mSecondSignerID As Integer
  Private mSecondSignerType As SignerTypes
  Private mUnitCount As Integer
  Private mCommonAreaCount As Integer
  Private mCheckNameOption As CheckNameOptions = 0
  Private mCheckNameOther As String
  ''' <summary>
  ''' Filled only by LoadFull from the SigCount column. The DataRow constructor does not read it,
  ''' and LoadDBParams does not send it.
  ''' </summary>
  Private mSigCount As Integer
  Private mWorkingCapital As Decimal
  Private mIsTrainingClient As Boolean = False
  ''' <summary>
  ''' The two retained-earnings accounts load from RetainedEarningsGLAccountID and
  ''' ReserveRetainedEarningsGLAccountID.
  ''' </summary>
  Private mRetainedEarningsReserveGLAccountID As Integer = 0
  Private mRetainedEarningsOperatingGLAccountID As Integer = 0
  Private mIncludePriorAccountNumbers As Boolean = False
  ''' <summary>
  ''' Set by Save after it runs GenerateAccountNumbers for a new client, or by a load from
  ''' AccountNumbersRun. LoadDBParams does not send it.
  ''' </summary>
  Private mAccountNumbersRun As Boolean = False
  ''' <summary>
  ''' Zero here means not yet loaded, and the OwnerOccupiedPercent getter relies on that.
  ''' </summary>
  Private mOwnerOccupiedPercent As Decimal = 0.0D
  ''' <summary>
  ''' Both constructors create mClients and mGroups, so they are not Nothing unless a caller assigns
  ''' Nothing through the setters. ClearChildUnitsRecursive walks mGroups.
  ''' </summary>
  Private mClients As ArrayList
  Private mGroups As ArrayList
  ''' <summary>
  ''' Created and filled on first read of PostingCodes, and cleared before every reload.
  ''' </summary>
  Private mPostingCodes As ArrayList
  Private mAutoApplicationSortType As AppliedPaymentSorting = 0
  ''' <summary>
  ''' Saved as a column. After each successful Save it is also handed to the shared CCSettings
  ''' through SetAppliedPaymentRunThroughToday, keyed by ClientID.
  ''' </summary>
  Private mRunAutoApplicationThroughToday As Boolean = False
  Private mEnableCentralDisbursing As Boolean = False
  ''' <summary>
  ''' Loaded from the UseCaliberWeb column; LoadDBParams has no parameter for it.
  ''' </summary>
  Private mUseCaliberWeb2 As Boolean = False
  Private mUseSpecifiedRemitAddress As Boolean = False
  ''' <summary>
  ''' Nothing until SpecifiedRemitAddress, LoadRemitAddress or the setter fills it.
  ''' RemitAddressIsNothing checks it without loading.
  ''' </summary>
  Private mRemitAddress As CommonClasses.Address
  ''' <summary>
  ''' Default ACH description for a new client, kept until a load reads an ACHDescription column.
  ''' </summary>
  Private mACHDesc As String = "HOA Dues"
  Private mMaxUnits As Integer
  ''' <summary>
  ''' Stays Nothing for objects built from a DataRow, and the APGLSetting getter then supplies a
  ''' blank setting. LoadFull leaves a setting in place whenever it finds a row.
  ''' </summary>
  Private mAPGLSetting As CashAPGLPostSettings = Nothing
  Private mMainModule As CaliberMainModules = 0
  Private mOverrideDefaultWOTemplate As Boolean = False
  Private mOverrideTemplateID As Integer = 0
#End Region
#Region "   Searchable Object Variables"
  ''' <summary>
  ''' The data-access object behind this class's queries, logo download and saves. Each constructor
  ''' builds its own, and Dispose releases it.
  ''' </summary>
  Private lDT As CaliberData.Data
#End Region
  Private mUserID As Integer
  Private mUnits As New ArrayList
  Private mNodeKey As String
  Private mNSFFee As Decimal
  Private mLogo As Bitmap
  Private mLogoLoaded As Boolean = False
  ''' <summary>
  ''' Has no getter and keeps no copy in this object. Reading the current user means reading
  ''' SharedObjects.Globals.gUsr directly.
  ''' </summary>
  Public WriteOnly Property User As Usr
    Set(value As Usr)
      ' Writes the application-wide user, not a field of this object. It changes the user that
      ' every other object sees, including the notes LoadNotes builds.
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
  ''' Returns formatted text rather than a number. The value comes from LoadOwnerOccupiedPercent,
  ''' which runs GetOwnerOccupiedPercent for the current ClientID.
  ''' </summary>
  Public ReadOnly Property OwnerOccupiedPercent() As String
    Get
      ' Zero doubles as "not loaded", so a client whose real share is 0% queries the database on
      ' every read.
      If mOwnerOccupiedPercent = 0.0D Then mOwnerOccupiedPercent = LoadOwnerOccupiedPercent()
      ' One decimal place: 62.5 gives "62.5%", 33.333 gives "33.3%", and 0 gives "0.0%".
      Return Format(mOwnerOccupiedPercent, "0.0") & "%"
    End Get
  End Property

  ''' <summary>
  ''' Stage is stored as 0 and Days as 1. The load paths assign the raw integer column, so a stored
  ''' value outside these two passes through unchecked.
  ''' </summary>
  Public Enum VRComplianceOptions
    Stage
    Days
  End Enum

  ''' <summary>
  ''' Chooses which of StatementFixedLateFee and StatementPercentLateFee applies. Fixed is the
  ''' default for a new client.
  ''' </summary>
  Public Enum LateFeeTypes
    Fixed
    Percentage
  End Enum

  ''' <summary>
  ''' Paired with ReopenViolation and ReopenViolationDays. DateClosed, value 0, is the default for a
  ''' new client.
  ''' </summary>
  Public Enum ReopenViolationFromTypes
    DateClosed
    ViolationDate
  End Enum

  ''' <summary>
  ''' [Nothing] is bracketed because Nothing is a Visual Basic keyword. It has value 0, which is
  ''' also the field's default.
  ''' </summary>
  Public Enum SameAsTypes
    [Nothing]
    OfficialAddress
    ManagementCompanyAddress
  End Enum

  ''' <summary>
  ''' Used by FirstSignerType and SecondSignerType. Employee is stored as 0 and ClientContact as 1
  ''' in the signer type columns.
  ''' </summary>
  Public Enum SignerTypes
    Employee
    ClientContact
  End Enum

#Region " Constants "
#End Region

#Region "   Primary Object Properties"
  Public Property IsActive() As Boolean
    Get
      Return mIsActive
    End Get
    Set(ByVal Value As Boolean)
      mIsActive = Value
    End Set
  End Property
  Public Property CheckNameOption() As CheckNameOptions
    Get
      Return mCheckNameOption
    End Get
    Set(ByVal value As CheckNameOptions)
      mCheckNameOption = value
    End Set
  End Property
  ''' <summary>
  ''' Declared without an initial value, so it is Nothing until loaded or set. CheckName returns it
  ''' unchanged when the Other option is chosen.
  ''' </summary>
  Public Property CheckNameOther() As String
    Get
      Return mCheckNameOther
    End Get
    Set(ByVal value As String)
      mCheckNameOther = value
    End Set
  End Property

  Public ReadOnly Property CheckName() As String
    Get
      ' Any option other than PrimaryName and OtherName, including an unset one, prints the legal
      ' name.
      Select Case mCheckNameOption
        ' ClientName returns the short client name, and Other returns CheckNameOther, which may be
        ' Nothing. Every remaining option falls through to the legal name below.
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
  ''' Loaded from AppliedPaymentSortType and saved under that name, not under the property's name.
  ''' </summary>
  Public Property AutoApplicationSortMode() As AppliedPaymentSorting
    Get
      Return mAutoApplicationSortType
    End Get
    Set(ByVal vData As AppliedPaymentSorting)
      mAutoApplicationSortType = vData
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

  ''' <summary>
  ''' A new client starts with this on. A stub read takes the column only when present, while the
  ''' full DataRow read requires it.
  ''' </summary>
  Public Property TrackUnitMaintenance() As Boolean
    Get
      Return mTrackUnitMaintenance
    End Get
    Set(ByVal value As Boolean)
      mTrackUnitMaintenance = value
    End Set
  End Property

  Public Property AllowAdHoc() As Boolean
    Get
      Return mAllowAdHoc
    End Get
    Set(ByVal value As Boolean)
      mAllowAdHoc = value
    End Set
  End Property

  Public Property WOPastDueDays() As Integer
    Get
      Return mWOPastDueDays
    End Get
    Set(ByVal value As Integer)
      mWOPastDueDays = value
    End Set
  End Property

  Public Property EnableGPS() As Boolean
    Get
      Return mEnableGPS
    End Get
    Set(ByVal Value As Boolean)
      mEnableGPS = Value
    End Set
  End Property

  Public Property TrackInspectorRoutes() As Boolean
    Get
      Return mTrackInspectorRoutes
    End Get
    Set(ByVal Value As Boolean)
      mTrackInspectorRoutes = Value
    End Set
  End Property

  ''' <summary>
  ''' ReopenViolation, ReopenViolationDays and ReopenViolationFrom load and save together. On the
  ''' full DataRow read all three columns are required.
  ''' </summary>
  Public Property ReopenViolation() As Boolean
    Get
      Return mReopenViolation
    End Get
    Set(ByVal vData As Boolean)
      mReopenViolation = vData
    End Set
  End Property

  Public Property ReopenViolationDays() As Integer
    Get
      Return mReopenViolationDays
    End Get
    Set(ByVal vData As Integer)
      mReopenViolationDays = vData
    End Set
  End Property

  Public Property ReopenViolationFrom() As ReopenViolationFromTypes
    Get
      Return mReopenViolationFrom
    End Get
    Set(ByVal vData As ReopenViolationFromTypes)
      mReopenViolationFrom = vData
    End Set
  End Property

  Public Property EmployeeAssignments As EmployeeAssignmentsToObject
    Get
      ' Created on first read with the ClientID held at that moment. A later change to ClientID
      ' does not reach an instance that already exists.
      If mEmployeeAssignments Is Nothing Then
        mEmployeeAssignments = New EmployeeAssignmentsToObject(ObjectTypes.Client, mClientID)
      End If
      Return mEmployeeAssignments
    End Get
    Set(value As EmployeeAssignmentsToObject)
      mEmployeeAssignments = value
    End Set
  End Property

  Public Property ManagerID() As Integer
    Get
      ' When the assignments name a manager, that manager's ID replaces whatever was set or
      ' loaded. A value from the setter only survives when there is no assigned manager.
      If Not EmployeeAssignments Is Nothing Then
        If Not EmployeeAssignments.Manager Is Nothing Then
          mManagerID = EmployeeAssignments.Manager.EmployeeID
        End If
      End If
      Return mManagerID
    End Get
    Set(ByVal vData As Integer)
      mManagerID = vData
    End Set
  End Property


  Public Property ManagerName() As String
    Get
      ' When the assignments name a manager, that name replaces whatever was set or loaded. A
      ' value from the setter only survives when there is no assigned manager.
      If Not EmployeeAssignments Is Nothing Then
        If Not EmployeeAssignments.Manager Is Nothing Then
          mManagerName = EmployeeAssignments.Manager.EmployeeName
        End If
      End If
      Return mManagerName
    End Get
    Set(ByVal vData As String)
      mManagerName = vData
    End Set
  End Property

  Public Property ClientTypeText() As String
    Get
      Return mClientTypeText
    End Get
    Set(ByVal vData As String)
      mClientTypeText = vData
    End Set
  End Property

  ''' <summary>
  ''' A plain flag for callers; no load in this class reads or sets it.
  ''' </summary>
  Public Property StatsLoaded() As Boolean
    Get
      Return mStatsLoaded
    End Get
    Set(ByVal vData As Boolean)
      mStatsLoaded = vData
    End Set
  End Property

  Public Property Score() As Integer
    Get
      Return mScore
    End Get
    Set(ByVal Value As Integer)
      mScore = Value
    End Set
  End Property

  Public Property AssignedUsers() As ArrayList
    Get
      Return mAssignedUsers
    End Get
    Set(ByVal vData As ArrayList)
      mAssignedUsers = vData
    End Set
  End Property

  Public Property SubAssignedUsers() As ArrayList
    Get
      Return mSubAssignedUsers
    End Get
    Set(ByVal vData As ArrayList)
      mSubAssignedUsers = vData
    End Set
  End Property

  Public ReadOnly Property NumGroups() As Integer
    Get
      Return mNumGroups
    End Get
  End Property

  Public ReadOnly Property NumUnits() As Integer
    Get
      Return mNumUnits
    End Get
  End Property

  Public ReadOnly Property NumCommonAreas() As Integer
    Get
      Return mNumCommonAreas
    End Get
  End Property

  Public ReadOnly Property NumOpenViolations() As Integer
    Get
      Return mNumOpenViolations
    End Get
  End Property

  Public ReadOnly Property NumPastDueViolations() As Integer
    Get
      Return mNumPastDueViolations
    End Get
  End Property

  Public ReadOnly Property NumMonitoredViolations() As Integer
    Get
      Return mNumMonitoredViolations
    End Get
  End Property

  Public ReadOnly Property NumOpenIssues() As Integer
    Get
      Return mNumOpenIssues
    End Get
  End Property

  ''' <summary>
  ''' Filled by LoadNotes. Replacing the list through the setter means the next LoadNotes clears and
  ''' fills the new list.
  ''' </summary>
  Public Property Notes() As ArrayList
    Get
      Return mNotes
    End Get
    Set(ByVal vData As ArrayList)
      mNotes = vData
    End Set
  End Property

  Public Property Contacts() As ArrayList
    Get
      Return mContacts
    End Get
    Set(ByVal vData As ArrayList)
      mContacts = vData
    End Set
  End Property

  ''' <summary>
  ''' The public name differs from both the field and the UsePriorAccountNumbers column and
  ''' parameter it maps to.
  ''' </summary>
  Public Property IncludePriorAccountNumbersForLockbox() As Boolean
    Get
      Return mIncludePriorAccountNumbers
    End Get
    Set(ByVal vData As Boolean)
      mIncludePriorAccountNumbers = vData
    End Set
  End Property

  Public Property RetainedEarningsOperatingGLAccountID() As Integer
    Get
      Return mRetainedEarningsOperatingGLAccountID
    End Get
    Set(ByVal value As Integer)
      mRetainedEarningsOperatingGLAccountID = value
    End Set
  End Property

  Public Property RetainedEarningsReserveGLAccountID() As Integer
    Get
      Return mRetainedEarningsReserveGLAccountID
    End Get
    Set(ByVal value As Integer)
      mRetainedEarningsReserveGLAccountID = value
    End Set
  End Property
  Public Property SameAs() As SameAsTypes
    Get
      Return mSameAs
    End Get
    Set(ByVal vData As SameAsTypes)
      mSameAs = vData
    End Set
  End Property
  ''' <summary>
  ''' Changing it reloads nothing. Lazily created objects already built, and lists already loaded,
  ''' keep what they were built or loaded from until they are reloaded.
  ''' </summary>
  Public Property ClientID() As Integer
    '   used
    Get
      Return mClientID
    End Get
    Set(ByVal Value As Integer)
      mClientID = Value
    End Set
  End Property

  Public Property Name() As String
    '   used
    Get
      Return mName
    End Get
    Set(ByVal Value As String)
      mName = Value
    End Set
  End Property
  Public Property LegalName() As String
    '   used
    Get
      Return mLegalName
    End Get
    Set(ByVal Value As String)
      mLegalName = Value
    End Set
  End Property

  Public Property ClientTypeID() As Integer
    '   used
    Get
      Return mType
    End Get
    Set(ByVal Value As Integer)
      mType = Value
    End Set
  End Property

  Public Property Code() As String
    '   used
    Get
      Return mCode
    End Get
    Set(ByVal Value As String)
      mCode = Value
    End Set
  End Property

  Public Property EIN() As String
    Get
      Return mEIN
    End Get
    Set(ByVal Value As String)
      mEIN = Value
    End Set
  End Property

  Public Property OfficialAddress1() As String
    '   used
    Get
      Return mOfficialAddress1
    End Get
    Set(ByVal Value As String)
      mOfficialAddress1 = Value
    End Set
  End Property

  Public Property OfficialAddress2() As String
    '   used
    Get
      Return mOfficialAddress2
    End Get
    Set(ByVal Value As String)
      mOfficialAddress2 = Value
    End Set
  End Property

  Public Property OfficialAddress3() As String
    '   used
    Get
      Return mOfficialAddress3
    End Get
    Set(ByVal Value As String)
      mOfficialAddress3 = Value
    End Set
  End Property

  Public Property OfficialCity() As String
    '   used
    Get
      Return mOfficialCity
    End Get
    Set(ByVal Value As String)
      mOfficialCity = Value
    End Set
  End Property

  Public Property OfficialState() As String
    '   used
    Get
      Return mOfficialState
    End Get
    Set(ByVal Value As String)
      mOfficialState = Value
    End Set
  End Property

  Public Property OfficialZip() As String
    '   used
    Get
      Return mOfficialZip
    End Get
    Set(ByVal Value As String)
      mOfficialZip = Value
    End Set
  End Property
  Public Property OfficialCounty() As String
    Get
      Return mOfficialCounty
    End Get
    Set(ByVal Value As String)
      mOfficialCounty = Value
    End Set
  End Property
  Public Property OfficialCountry() As String
    '   used
    Get
      Return mOfficialCountry
    End Get
    Set(ByVal Value As String)
      mOfficialCountry = Value
    End Set
  End Property

  Public Property OfficialPhone() As String
    '   used
    Get
      Return mOfficialPhone
    End Get
    Set(ByVal Value As String)
      mOfficialPhone = Value
    End Set
  End Property

  Public Property OfficialFax() As String
    '   used
    Get
      Return mOfficialFax
    End Get
    Set(ByVal Value As String)
      mOfficialFax = Value
    End Set
  End Property

  Public Property ParentID() As Integer
    Get
      Return mParentID
    End Get
    Set(ByVal vData As Integer)
      mParentID = vData
    End Set
  End Property

  Public Property ParentType() As ObjectTypes
    Get
      Return mParentType
    End Get
    Set(ByVal vData As ObjectTypes)
      mParentType = vData
    End Set
  End Property
  Public Property BillingAddress1() As String
    '   used
    Get
      Return mBillingAddress1
    End Get
    Set(ByVal Value As String)
      mBillingAddress1 = Value
    End Set
  End Property

  Public Property BillingAddress2() As String
    '   used
    Get
      Return mBillingAddress2
    End Get
    Set(ByVal Value As String)
      mBillingAddress2 = Value
    End Set
  End Property

  Public Property BillingAddress3() As String
    '   used
    Get
      Return mBillingAddress3
    End Get
    Set(ByVal Value As String)
      mBillingAddress3 = Value
    End Set
  End Property

  Public Property BillingCity() As String
    '   used
    Get
      Return mBillingCity
    End Get
    Set(ByVal Value As String)
      mBillingCity = Value
    End Set
  End Property

  Public Property BillingState() As String
    '   used
    Get
      Return mBillingState
    End Get
    Set(ByVal Value As String)
      mBillingState = Value
    End Set
  End Property

  Public Property BillingZip() As String
    '   used
    Get
      Return mBillingZip
    End Get
    Set(ByVal Value As String)
      mBillingZip = Value
    End Set
  End Property

  Public Property BillingCountry() As String
    '   used
    Get
      Return mBillingCountry
    End Get
    Set(ByVal Value As String)
      mBillingCountry = Value
    End Set
  End Property

  Public Property BillingPhone() As String
    '   used
    Get
      Return mBillingPhone
    End Get
    Set(ByVal Value As String)
      mBillingPhone = Value
    End Set
  End Property

  Public Property BillingFax() As String
    '   used
    Get
      Return mBillingFax
    End Get
    Set(ByVal Value As String)
      mBillingFax = Value
    End Set
  End Property

  ''' <summary>
  ''' The setter assigns the incoming Object to a Boolean field, so the value must convert to
  ''' Boolean. The getter returns that Boolean boxed.
  ''' </summary>
  Public Property ExtendAddressToUnits() As Object
    'Used
    Get
      Return mExtendAddressToUnits
    End Get
    Set(ByVal Value As Object)
      mExtendAddressToUnits = Value
    End Set
  End Property
  Public Property AccountNumberSetting() As AccountNumberSettings
    'Used
    Get
      Return mAccountNumberSetting
    End Get
    Set(ByVal Value As AccountNumberSettings)
      mAccountNumberSetting = Value
    End Set
  End Property
  Public Property AccountNumberMinLength() As Integer
    'used
    Get
      Return mAccountNumberMinLength
    End Get
    Set(ByVal Value As Integer)
      mAccountNumberMinLength = Value
    End Set
  End Property
  ''' <summary>
  ''' Read-only; the delimiter text changes only through the UseDelimiter setter.
  ''' </summary>
  Public ReadOnly Property AccountNumberDelimiter() As String
    'Used
    Get
      ' With UseDelimiter off, the delimiter is always "", whatever mAccountNumberDelimiter holds.
      If mUseDelimiter Then
        Return mAccountNumberDelimiter
      Else
        Return ""
      End If

    End Get
  End Property
  Public Property UseDelimiter() As Boolean
    'Used
    Get
      Return mUseDelimiter
    End Get
    Set(ByVal Value As Boolean)
      mUseDelimiter = Value
      ' Switching the delimiter back on always restores "-"; this class offers no way to set any
      ' other delimiter.
      If mUseDelimiter Then
        mAccountNumberDelimiter = "-"
      Else
        mAccountNumberDelimiter = ""
      End If

    End Set
  End Property
  Public Property UseSuffix() As Boolean
    'Used
    Get
      Return mUseSuffix
    End Get
    Set(ByVal Value As Boolean)
      mUseSuffix = Value

    End Set
  End Property

  Public Property CheckSettingID() As Integer
    Get
      Return mCheckSettingID
    End Get
    Set(ByVal Value As Integer)
      mCheckSettingID = Value
    End Set
  End Property
  Public Property APGLAccountID() As Integer
    '   used
    Get
      Return mAPGLAccountID
    End Get
    Set(ByVal Value As Integer)
      mAPGLAccountID = Value
    End Set
  End Property

  Public Property APGLSetting() As CashAPGLPostSettings
    Get
      ' Defaults to a blank setting with ClientID 0, which LoadDBParams writes as an empty string.
      If mAPGLSetting Is Nothing Then
        mAPGLSetting = New CashAPGLPostSettings
        mAPGLSetting.ClientID = 0
      End If
      Return mAPGLSetting
    End Get
    Set(ByVal Value As CashAPGLPostSettings)
      mAPGLSetting = Value
    End Set
  End Property

  Public Property APBasis() As AccountingBasis
    Get
      Return mAPBasis
    End Get
    Set(ByVal vData As AccountingBasis)
      mAPBasis = vData
    End Set
  End Property
  Public Property ARBasis() As AccountingBasis
    Get
      Return mARBasis
    End Get
    Set(ByVal vData As AccountingBasis)
      mARBasis = vData
    End Set
  End Property

  Public Property DivisionID() As Integer
    '   used
    Get
      Return mDivisionID
    End Get
    Set(ByVal Value As Integer)
      mDivisionID = Value
    End Set
  End Property

  Public Property PaymentWorkflowDef() As PaymentWorkflowDefinition
    Get
      Return mPaymentWorkflowDef
    End Get
    Set(ByVal value As PaymentWorkflowDefinition)
      mPaymentWorkflowDef = value
    End Set
  End Property
  ''' <summary>
  ''' Only a flag. SpecifiedRemitAddress loads the address whether or not this is set.
  ''' </summary>
  Public Property UseSpecifiedRemitAddress() As Boolean
    Get
      Return mUseSpecifiedRemitAddress
    End Get
    Set(ByVal Value As Boolean)
      mUseSpecifiedRemitAddress = Value
    End Set
  End Property
  ''' <summary>
  ''' Reading this can run LoadRemitAddress, which queries the database and shows a message box if
  ''' that fails.
  ''' </summary>
  Public Property SpecifiedRemitAddress() As CommonClasses.Address
    Get
      ' A failed load leaves mRemitAddress as Nothing, so the next read tries again.
      If mRemitAddress Is Nothing Then
        LoadRemitAddress()
      End If
      Return mRemitAddress
    End Get
    Set(ByVal Value As CommonClasses.Address)
      mRemitAddress = Value
    End Set
  End Property
  Public ReadOnly Property RemitAddressIsNothing As Boolean
    Get
      ' Checks only the field, without triggering the lazy load that SpecifiedRemitAddress
      ' performs.
      If mRemitAddress Is Nothing Then Return True Else Return False
    End Get
  End Property

  ''' <summary>
  ''' Loaded from UseDefaultStatementSettings. A new client starts with this on.
  ''' </summary>
  Public Property UseDefaultStatementSettings() As Boolean
    Get
      Return mUseDefaultStatementSettings
    End Get
    Set(ByVal Value As Boolean)
      mUseDefaultStatementSettings = Value
    End Set
  End Property

  Public Property CombineTAccts() As Boolean
    Get
      Return mCombineTAccts
    End Get
    Set(ByVal Value As Boolean)
      mCombineTAccts = Value
    End Set
  End Property
  Public Property GroupSubTotal() As Boolean
    Get
      Return mGroupSubTotal
    End Get
    Set(ByVal Value As Boolean)
      mGroupSubTotal = Value
    End Set
  End Property

  Public Property ZeroBalanceStatements() As Boolean
    Get
      Return mZeroBalanceStatements
    End Get
    Set(ByVal Value As Boolean)
      mZeroBalanceStatements = Value
    End Set
  End Property

  Public Property ACHStatements() As Boolean
    Get
      Return mACHStatements
    End Get
    Set(ByVal Value As Boolean)
      mACHStatements = Value
    End Set
  End Property

  Public Property StatementNote() As String
    Get
      Return mStatementNote
    End Get
    Set(ByVal Value As String)
      mStatementNote = Value
    End Set
  End Property

  ''' <summary>
  ''' StatementFrequency and StatementDay default to 0 for a new client and are required columns on
  ''' the full DataRow read.
  ''' </summary>
  Public Property StatementFrequency() As Integer
    '   used
    Get
      Return mStatementFrequency
    End Get
    Set(ByVal Value As Integer)
      mStatementFrequency = Value
    End Set
  End Property

  Public Property StatementDay() As Integer
    '   used
    Get
      Return mStatementDay
    End Get
    Set(ByVal Value As Integer)
      mStatementDay = Value
    End Set
  End Property

  Public Property StatementLateDays() As Integer
    '   used
    Get
      Return mStatementLateDays
    End Get
    Set(ByVal Value As Integer)
      mStatementLateDays = Value
    End Set
  End Property

  Public Property LateFeeType() As LateFeeTypes
    'used
    Get
      Return mStatementLateFeeType
    End Get
    Set(ByVal Value As LateFeeTypes)
      mStatementLateFeeType = Value
    End Set
  End Property
  Public Property StatementFixedLateFee() As Decimal
    '   used
    Get
      Return mStatementFixedLateFee
    End Get
    Set(ByVal Value As Decimal)
      mStatementFixedLateFee = Value
    End Set
  End Property
  Public Property StatementPercentLateFee() As Decimal
    'used
    Get
      Return mStatementPercentLateFee
    End Get
    Set(ByVal Value As Decimal)
      mStatementPercentLateFee = Value
    End Set
  End Property

  ''' <summary>
  ''' Defaults to 1 for a new client and is passed through iNull when saved.
  ''' </summary>
  Public Property FYStartMonth() As Integer
    'used
    Get
      Return mFYStartMonth
    End Get
    Set(ByVal Value As Integer)
      mFYStartMonth = Value
    End Set
  End Property
  Public Property ForceCostCenters() As Boolean
    Get
      Return mForceCostCenters
    End Get
    Set(ByVal Value As Boolean)
      mForceCostCenters = Value
    End Set
  End Property

  Public Property ClientClosingDay() As Integer
    Get
      Return mClientClosingDay
    End Get
    Set(ByVal Value As Integer)
      mClientClosingDay = Value
    End Set
  End Property

  Public Property ForceBudgetedGL() As OptionalSettingSecurity
    Get
      Return mForceBudgetedGL
    End Get
    Set(ByVal Value As OptionalSettingSecurity)
      mForceBudgetedGL = Value
    End Set
  End Property
  ''' <summary>
  ''' Only the ID is saved; NPComplianceName is loaded alongside it for display.
  ''' </summary>
  Public Property NPComplianceID() As Integer
    Get
      Return mNPComplianceID
    End Get
    Set(ByVal Value As Integer)
      mNPComplianceID = Value
    End Set
  End Property

  Public Property NPComplianceName() As String
    Get
      Return mNPComplianceName
    End Get
    Set(ByVal Value As String)
      mNPComplianceName = Value
    End Set
  End Property

  Public Property NPDelinquencyID() As Integer
    Get
      Return mNPDelinquencyID
    End Get
    Set(ByVal Value As Integer)
      mNPDelinquencyID = Value
    End Set
  End Property

  Public Property NPDelinquencyName() As String
    Get
      Return mNPDelinquencyName
    End Get
    Set(ByVal Value As String)
      mNPDelinquencyName = Value
    End Set
  End Property
  Public Property AppealDays() As Integer
    Get
      Return mAppealDays
    End Get
    Set(ByVal Value As Integer)
      mAppealDays = Value
    End Set
  End Property

  Public Property CompliancePostingCode() As CaliberData.PostingCode
    Get
      ' Loads lazily, and only when an ID above 0 is known.
      If mCompliancePostingCode Is Nothing And mCompliancePostingCodeID > 0 Then
        ' GetCompliancePostingCode goes through PostingCodes, so the first read may load every
        ' posting code of the client.
        GetCompliancePostingCode()
      End If

      Return mCompliancePostingCode
    End Get
    Set(ByVal value As CaliberData.PostingCode)
      ' Assigning Nothing keeps the previous ID, so the getter looks that code up again on its
      ' next read.
      mCompliancePostingCode = value
      If mCompliancePostingCode IsNot Nothing Then
        mCompliancePostingCodeID = mCompliancePostingCode.ID
      End If
    End Set
  End Property
  Public Property ComplianceTransactionAccount() As TransactionAccount
    Get
      ' Loads lazily, and only when an ID above 0 is known.
      If mComplianceTransactionAccount Is Nothing And mComplianceTransactionAccountID > 0 Then
        ' LoadTransactionAccount fetches all transaction accounts of the client and keeps only the
        ' one whose TAcctID matches.
        LoadTransactionAccount()
      End If
      Return mComplianceTransactionAccount
    End Get
    Set(ByVal value As TransactionAccount)
      ' Assigning Nothing keeps the previous ID, so the getter reloads that account on its next
      ' read.
      mComplianceTransactionAccount = value
      If mComplianceTransactionAccount IsNot Nothing Then
        mComplianceTransactionAccountID = mComplianceTransactionAccount.TAcctID
      End If
    End Set
  End Property
  Public Property CompliancePostingCodeID() As Integer
    Get
      ' A loaded object wins over a stored ID, so the ID read here always matches the object when
      ' one is held.
      If mCompliancePostingCode IsNot Nothing Then
        mCompliancePostingCodeID = mCompliancePostingCode.ID
      End If
      Return mCompliancePostingCodeID
    End Get
    Set(ByVal value As Integer)
      mCompliancePostingCodeID = value
    End Set
  End Property
  Public Property ComplianceTransactionAccountID() As Integer
    Get
      ' A loaded account wins over a stored ID, so the ID read here always matches the object when
      ' one is held.
      If mComplianceTransactionAccount IsNot Nothing Then
        mComplianceTransactionAccountID = mComplianceTransactionAccount.TAcctID
      End If
      Return mComplianceTransactionAccountID
    End Get
    Set(ByVal value As Integer)
      mComplianceTransactionAccountID = value
    End Set
  End Property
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

  Public Property Vendors() As ArrayList
    Get
      Return mVendors
    End Get
    Set(ByVal vData As ArrayList)
      mVendors = vData
    End Set
  End Property

  ''' <summary>
  ''' Filled by LoadWebSettings from rows with UserType 1 and saved by Save when set.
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
    Set(ByVal vData As Boolean)
      mSendToResident = vData
    End Set
  End Property

  Public Property ResidentLabel() As String
    Get
      Return mResidentLabel
    End Get
    Set(ByVal vData As String)
      mResidentLabel = vData
    End Set
  End Property
  Public Property Documents() As ArrayList
    Get
      Return mDocuments
    End Get
    Set(ByVal Value As ArrayList)
      mDocuments = Value
    End Set
  End Property

  Public Property EnableCentralDisbursing() As Boolean
    Get
      Return mEnableCentralDisbursing
    End Get
    Set(ByVal Value As Boolean)
      mEnableCentralDisbursing = Value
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
  ''' Created on first read with the ClientID held at that moment.
  ''' </summary>
  Public Property MobileSettings() As MobileSettings
    Get
      If mMobileSettings Is Nothing Then
        mMobileSettings = New MobileSettings(mClientID)
      End If
      Return mMobileSettings
    End Get
    Set(value As MobileSettings)
      mMobileSettings = value
    End Set
  End Property

#Region "Violation Refresh"
  Public Property VRPaymentIsLate() As Boolean
    Get
      Return mVRPaymentIsLate
    End Get
    Set(ByVal Value As Boolean)
      mVRPaymentIsLate = Value
    End Set
  End Property

  Public Property VRPaymentDaysLate() As Integer
    Get
      Return mVRPaymentDaysLate
    End Get
    Set(ByVal Value As Integer)
      mVRPaymentDaysLate = Value
    End Set
  End Property

  Public Property VRMinimum() As Decimal
    Get
      Return mVRMinimum
    End Get
    Set(ByVal Value As Decimal)
      mVRMinimum = Value
    End Set
  End Property

  Public Property VRTransAccounts() As String
    Get
      Return mVRTransAccounts
    End Get
    Set(ByVal Value As String)
      mVRTransAccounts = Value
    End Set
  End Property

  Public Property VRPostingCodes() As String
    Get
      Return mVRPostingCodes
    End Get
    Set(ByVal Value As String)
      mVRPostingCodes = Value
    End Set
  End Property

  Public Property VRComplianceOpen() As Boolean
    Get
      Return mVRComplianceOpen
    End Get
    Set(ByVal Value As Boolean)
      mVRComplianceOpen = Value
    End Set
  End Property

  Public Property VRComplianceOption() As VRComplianceOptions
    Get
      Return mVRComplianceOption
    End Get
    Set(ByVal Value As VRComplianceOptions)
      mVRComplianceOption = Value
    End Set
  End Property

  Public Property VRStageID() As Integer
    Get
      Return mVRStageID
    End Get
    Set(ByVal Value As Integer)
      mVRStageID = Value
    End Set
  End Property

  Public Property VRComplianceOpenDays() As Integer
    Get
      Return mVRComplianceOpenDays
    End Get
    Set(ByVal Value As Integer)
      mVRComplianceOpenDays = Value
    End Set
  End Property
#End Region

  Public Property FirstSignerID() As Integer
    Get
      Return mFirstSignerID
    End Get
    Set(ByVal value As Integer)
      mFirstSignerID = value
    End Set
  End Property

  Public Property FirstSignerType() As SignerTypes
    Get
      Return mFirstSignerType
    End Get
    Set(ByVal value As SignerTypes)
      mFirstSignerType = value
    End Set
  End Property

  Public Property SecondSignerID() As Integer
    Get
      Return mSecondSignerID
    End Get
    Set(ByVal value As Integer)
      mSecondSignerID = value
    End Set
  End Property

  Public Property SecondSignerType() As SignerTypes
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

  ''' <summary>
  ''' UnitCount and CommonAreaCount load only when their columns are present. LoadDBParams saves
  ''' neither.
  ''' </summary>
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
  ''' <summary>
  ''' Created empty by both constructors; this class only stores the list.
  ''' </summary>
  Public Property Clients() As ArrayList
    '   used
    Get
      Return mClients
    End Get
    Set(ByVal vData As ArrayList)
      mClients = vData
    End Set
  End Property
  ''' <summary>
  ''' Walked by ClearChildUnitsRecursive, which casts each entry to Common_Objects.Group.
  ''' </summary>
  Public Property Groups() As ArrayList
    Get
      Return mGroups
    End Get
    Set(ByVal Value As ArrayList)
      mGroups = Value
    End Set
  End Property

  ''' <summary>
  ''' Never returns Nothing; the list is created on first read.
  ''' </summary>
  Public ReadOnly Property PostingCodes() As ArrayList
    '   used
    Get
      ' Creating the list here keeps the Count check below from failing on a client whose list was
      ' never read.
      If mPostingCodes Is Nothing Then
        mPostingCodes = New ArrayList
      End If
      ' An empty list is treated as not loaded, so a client with no posting codes reruns the query
      ' on every access.
      If mPostingCodes.Count = 0 Then
        LoadPostingCodes()
      End If
      Return mPostingCodes
    End Get
  End Property

  ''' <summary>
  ''' Set True by Save after generating account numbers for a new CompanyManagement client.
  ''' </summary>
  Public Property AccountNumbersRun() As Boolean
    Get
      Return mAccountNumbersRun
    End Get
    Set(ByVal Value As Boolean)
      mAccountNumbersRun = Value
    End Set
  End Property

#End Region
  ''' <summary>
  ''' Cleared by ClearChildUnitsRecursive. This class does not fill it; callers do.
  ''' </summary>
  Public Property Units() As ArrayList
    Get
      Return mUnits
    End Get
    Set(ByVal value As ArrayList)
      mUnits = value
    End Set
  End Property

  Public Property NodeKey() As String
    Get
      Return mNodeKey
    End Get
    Set(ByVal Value As String)
      mNodeKey = Value
    End Set
  End Property

  Public Property WorkingCapital() As Decimal
    Get
      Return mWorkingCapital
    End Get
    Set(ByVal vData As Decimal)
      mWorkingCapital = vData
    End Set
  End Property

  Public Property UseCaliberWeb2() As Boolean
    Get
      Return mUseCaliberWeb2
    End Get
    Set(ByVal Value As Boolean)
      mUseCaliberWeb2 = Value
    End Set
  End Property

  Public Property IsTrainingClient() As Boolean
    Get
      Return mIsTrainingClient
    End Get
    Set(ByVal Value As Boolean)
      mIsTrainingClient = Value
    End Set
  End Property

  Public Property MaxUnits() As Integer
    Get
      Return mMaxUnits
    End Get
    Set(ByVal Value As Integer)
      mMaxUnits = Value
    End Set
  End Property

  Public Property NSFFee() As Decimal
    Get
      Return mNSFFee
    End Get
    Set(ByVal value As Decimal)
      mNSFFee = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the client name, so controls that display items through ToString show it.
  ''' </summary>
  Public Overrides Function ToString() As String
    ' Returns the short name, not LegalName. A client whose name was never set shows as empty
    ' text.
    Return mName
  End Function

  Public Property OverrideDefaultWOTemplate() As Boolean
    Get
      Return mOverrideDefaultWOTemplate
    End Get
    Set(ByVal Value As Boolean)
      mOverrideDefaultWOTemplate = Value
    End Set
  End Property

  ''' <summary>
  ''' Saved together with OverrideDefaultWOTemplate. Both load for stubs too when their columns
  ''' exist.
  ''' </summary>
  Public Property OverrideTemplateID() As Integer
    Get
      Return mOverrideTemplateID
    End Get
    Set(ByVal Value As Integer)
      mOverrideTemplateID = Value
    End Set
  End Property

  ''' <summary>
  ''' Constructor for a new client. It performs no database read, and ClientID stays 0 until Save
  ''' assigns one.
  ''' </summary>
  Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
    ' Passes the current time to the base class. CreationDate reads and writes the base's
    ' ObjectCreationDate.
    MyBase.New(Date.Now)
    ' Every later query, download and save of this object goes through this data object, which
    ' Dispose releases.
    lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
    ' Kept for @UserID in LoadDBParams.
    mUserID = UserID
    ' Created here so Clients and Groups are not Nothing. ClearChildUnitsRecursive walks Groups.
    mClients = New ArrayList
    mGroups = New ArrayList
    ' Built here with ID 0 because a new client has none yet, so the lazy creation in
    ' EmployeeAssignments does not run for objects made this way.
    mEmployeeAssignments = New EmployeeAssignmentsToObject(ObjectTypes.Client, 0)
  End Sub

  ''' <summary>
  ''' Builds a client from a list row. With bStubOnly, only identity, addresses, counts and a few
  ''' flags are read, and every settings field keeps its declared default. Columns read without a
  ''' Contains check must be present in the row, or DataRow.Item throws.
  ''' </summary>
  Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes,
                 ByVal UserID As Integer, Optional ByVal bStubOnly As Boolean = False)
    MyBase.New(Date.Now)

    lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
    mUserID = UserID

    mClients = New ArrayList
    mGroups = New ArrayList

    ' Read first because the Active check further down compares the decoded text with this ID.
    mClientID = iNull(dr.Item("ClientID"), 0)
    mName = sNull(dr.Item("ClientName"), 0)
    mCode = sNull(dr.Item("ClientCode"), 0)
    mType = iNull(dr.Item("ClientType"), 0)
    ' Taken straight from the row. Once EmployeeAssignments is read, the ManagerID and ManagerName
    ' getters may overwrite these with the assigned manager.
    mManagerID = iNull(dr.Item("ManagerID"), 0)
    mManagerName = sNull(dr.Item("ManagerName"), 0)
    mEIN = sNull(dr.Item("EIN"), 0)

    ' The integer column goes into the ObjectTypes field. LoadDBParams writes None back as 0.
    mParentType = iNull(dr.Item("ParentType"), 0)
    mParentID = iNull(dr.Item("ParentID"), 0)

    mDivisionID = iNull(dr.Item("DivisionID"), 0)

    mLegalName = sNull(dr.Item("LegalName"), 0)

    mOfficialAddress1 = sNull(dr.Item("OfficialAddress1"), 0)
    mOfficialAddress2 = sNull(dr.Item("OfficialAddress2"), 0)
    mOfficialCity = sNull(dr.Item("OfficialCity"), 0)
    mOfficialState = sNull(dr.Item("OfficialState"), 0)
    mOfficialZip = sNull(dr.Item("OfficialZip"), 0)
    mOfficialCountry = sNull(dr.Item("OfficialCountry"), 0)

    mBillingAddress1 = sNull(dr.Item("BillingAddress1"), 0)
    mBillingAddress2 = sNull(dr.Item("BillingAddress2"), 0)
    mBillingCity = sNull(dr.Item("BillingCity"), 0)
    mBillingState = sNull(dr.Item("BillingState"), 0)
    mBillingZip = sNull(dr.Item("BillingZip"), 0)
    mBillingCountry = sNull(dr.Item("BillingCountry"), 0)

    ' Both accounting bases are required columns, read for stubs as well.
    mAPBasis = iNull(dr.Item("APBasis"), 0)
    mARBasis = iNull(dr.Item("ARBasis"), 0)

    ' Optional columns: when one is absent, the field keeps its declared default. For example,
    ' WOPastDueDays stays 14.
    If dr.Table.Columns.Contains("UnitCount") Then
      mUnitCount = iNull(dr.Item("UnitCount"), 0)
    End If
    If dr.Table.Columns.Contains("CommonAreaCount") Then
      mCommonAreaCount = iNull(dr.Item("CommonAreaCount"), 0)
    End If

    ' Inactive unless the Active column proves otherwise.
    mIsActive = False
    If dr.Table.Columns.Contains("Active") Then
      If sNull(dr.Item("Active"), 0) <> "" Then
        ' Active is stored encoded. The client counts as active only when the decoded text is
        ' exactly its own ClientID followed by "|yes", for example "42|yes" for client 42. A
        ' missing or blank column leaves the client inactive.
        mIsActive = (SharedObjects.Functions.DECRYPT64(sNull(dr.Item("Active"), 0)) = mClientID & "|yes")
      End If
    End If
    If dr.Table.Columns.Contains("IsTrainingClient") Then
      mIsTrainingClient = bNull(dr.Item("IsTrainingClient"), 0)
    End If

    ' A stub read tolerates a missing TrackUnitMaintenance column; the full read needs it.
    If dr.Table.Columns.Contains("TrackUnitMaintenance") Then
      mTrackUnitMaintenance = bNull(dr.Item("TrackUnitMaintenance"), 0)
    End If

    ' Read for stubs too. Save consults MainModule when it creates a client.
    If dr.Table.Columns.Contains("MainModule") Then
      mMainModule = iNull(dr.Item("MainModule"), 0)
    End If

    ' The UseCaliberWeb column feeds the UseCaliberWeb2 property.
    If dr.Table.Columns.Contains("UseCaliberWeb") Then
      mUseCaliberWeb2 = bNull(dr.Item("UseCaliberWeb"), 0)
    End If

    If dr.Table.Columns.Contains("WOPastDueDays") Then
      mWOPastDueDays = iNull(dr.Item("WOPastDueDays"), 0)
    End If

    If dr.Table.Columns.Contains("OverrideDefaultWOTemplate") Then
      mOverrideDefaultWOTemplate = bNull(dr.Item("OverrideDefaultWOTemplate"), 0)
    End If

    If dr.Table.Columns.Contains("OverrideTemplateID") Then
      mOverrideTemplateID = iNull(dr.Item("OverrideTemplateID"), 0)
    End If

    ' Full read. Every column here that is not guarded by Contains is required.
    If Not bStubOnly Then
      mOfficialAddress3 = sNull(dr.Item("OfficialAddress3"), 0)
      If dr.Table.Columns.Contains("OfficialCounty") Then mOfficialCounty = sNull(dr.Item("OfficialCounty"), 0)
      mOfficialPhone = sNull(dr.Item("OfficialPhone"), 0)
      mOfficialFax = sNull(dr.Item("OfficialFax"), 0)

      ' The SameAs integer is stored into the SameAsTypes field. 0 maps to [Nothing], 1 to
      ' OfficialAddress and 2 to ManagementCompanyAddress.
      mSameAs = iNull(dr.Item("SameAs"), 0)
      mBillingAddress3 = sNull(dr.Item("BillingAddress3"), 0)
      mBillingPhone = sNull(dr.Item("BillingPhone"), 0)
      mBillingFax = sNull(dr.Item("BillingFax"), 0)

      mClientTypeText = sNull(dr.Item("ClientTypeText"), 0)

      ' A required column. Its value goes into the Boolean field behind ExtendAddressToUnits.
      mExtendAddressToUnits = bNull(dr.Item("ExtendAddressToUnits"), 0)
      mAccountNumberSetting = iNull(dr.Item("AccountNumberSetting"), 0)
      mAccountNumberMinLength = iNull(dr.Item("AccountNumberMinLength"), 0)
      ' Sets the flag directly and skips the UseDelimiter setter, so mAccountNumberDelimiter keeps
      ' whatever it held. After loading a client with delimiters off, the field can still hold
      ' "-", and only the AccountNumberDelimiter getter's flag check hides it.
      mUseDelimiter = bNull(dr.Item("AccountNumberUseDelimiter"), 0)
      mUseSuffix = bNull(dr.Item("AccountNumberUseSuffix"), 0)
      mAPGLAccountID = iNull(dr.Item("APGLAccountID"), 0)
      mCheckSettingID = iNull(dr.Item("CheckSettingID"), 0)
      mStatementLayoutID = iNull(dr.Item("StatementLayoutID"), 0)
      mUseDefaultStatementSettings = bNull(dr.Item("UseDefaultStatementSettings"), 0)
      mCombineTAccts = bNull(dr.Item("CombineTAccts"), 0)
      mGroupSubTotal = bNull(dr.Item("GroupSubTotal"), 0)
      mZeroBalanceStatements = bNull(dr.Item("ZeroBalanceStatements"), 0)
      mACHStatements = bNull(dr.Item("ACHStatements"), 0)
      mStatementNote = sNull(dr.Item("StatementNote"), 0)
      mStatementFrequency = iNull(dr.Item("StatementFrequency"), 0)
      mStatementDay = iNull(dr.Item("StatementDay"), 0)
      mStatementLateDays = iNull(dr.Item("StatementLateDays"), 0)
      ' The StatementLateFee column fills the fixed fee. The percentage and the fee type have
      ' their own optional columns below.
      mStatementFixedLateFee = decNull(dr.Item("StatementLateFee"), 0)
      If dr.Table.Columns.Contains("StatementLateFeePercentage") Then
        mStatementPercentLateFee = decNull(dr.Item("StatementLateFeePercentage"), 0)
      End If
      If dr.Table.Columns.Contains("StatementLateFeeType") Then
        ' Whatever value is read here is stored into the LateFeeTypes field, where 0 is Fixed and
        ' 1 is Percentage.
        mStatementLateFeeType = decNull(dr.Item("StatementLateFeeType"), 0)
      End If

      ' FYStartMonth and ClientClosingDay replace their new-client defaults of 1 and 31 with the
      ' row values.
      mFYStartMonth = iNull(dr.Item("FYStartMonth"), 0)
      mForceCostCenters = bNull(dr.Item("CostCenters"), 0)
      mClientClosingDay = iNull(dr.Item("ClientClosingDay"), 0)
      mForceBudgetedGL = iNull(dr.Item("ForceBudgetedGL"), 0)

      ' The compliance ID is required, while the compliance name and both delinquency columns are
      ' optional.
      mNPComplianceID = iNull(dr.Item("NPComplianceID"), 0)
      If dr.Table.Columns.Contains("NPComplianceName") Then mNPComplianceName = sNull(dr.Item("NPComplianceName"), 0)
      If dr.Table.Columns.Contains("NPDelinquencyID") Then mNPDelinquencyID = iNull(dr.Item("NPDelinquencyID"), 0)
      If dr.Table.Columns.Contains("NPDelinquencyName") Then mNPDelinquencyName = sNull(dr.Item("NPDelinquencyName"), 0)
      mReopenViolation = bNull(dr.Item("ReopenViolation"), 0)
      mReopenViolationDays = iNull(dr.Item("ReopenViolationDays"), 0)
      mReopenViolationFrom = iNull(dr.Item("ReopenViolationFrom"), 0)
      mEnableGPS = bNull(dr.Item("EnableGPS"), 0)
      mTrackInspectorRoutes = bNull(dr.Item("TrackInspectorRoutes"), 0)
      mAppealDays = iNull(dr.Item("AppealDays"), 0)
      ' Only the IDs are read. The posting code and transaction account objects are built on first
      ' access through their properties.
      mCompliancePostingCodeID = iNull(dr.Item("CompliancePostingCodeID"), 0)
      mComplianceTransactionAccountID = iNull(dr.Item("ComplianceTransactionAccountID"), 0)
      If dr.Table.Columns.Contains("ComplianceCostCenterID") Then mComplianceCostCenterID = iNull(dr.Item("ComplianceCostCenterID"), 0)
      mWebsite = sNull(dr.Item("Website"), 0)
      ' Read again here without a Contains check, overwriting the guarded value read above.
      mTrackUnitMaintenance = bNull(dr.Item("TrackUnitMaintenance"), 0)
      mAllowAdHoc = bNull(dr.Item("AllowAdHoc"), 0)

      If dr.Table.Columns.Contains("RetainedEarningsGLAccountID") Then
        mRetainedEarningsOperatingGLAccountID = iNull(dr.Item("RetainedEarningsGLAccountID"), 0)
      End If
      If dr.Table.Columns.Contains("ReserveRetainedEarningsGLAccountID") Then
        mRetainedEarningsReserveGLAccountID = iNull(dr.Item("ReserveRetainedEarningsGLAccountID"), 0)
      End If
      If dr.Table.Columns.Contains("UsePriorAccountNumbers") Then mIncludePriorAccountNumbers = bNull(dr.Item("UsePriorAccountNumbers"), 0)

      If dr.Table.Columns.Contains("SendToResident") Then mSendToResident = bNull(dr.Item("SendToResident"), 0)
      If dr.Table.Columns.Contains("ResidentLabel") Then mResidentLabel = sNull(dr.Item("ResidentLabel"), 0)

      ' Each violation-refresh column is optional, so a row without them leaves the declared
      ' defaults in place.
      If dr.Table.Columns.Contains("VRPaymentIsLate") Then
        mVRPaymentIsLate = bNull(dr.Item("VRPaymentIsLate"), 0)
      End If

      If dr.Table.Columns.Contains("VRPaymentDaysLate") Then
        mVRPaymentDaysLate = iNull(dr.Item("VRPaymentDaysLate"), 0)
      End If

      If dr.Table.Columns.Contains("VRMinimum") Then
        mVRMinimum = decNull(dr.Item("VRMinimum"), 0)
      End If

      If dr.Table.Columns.Contains("VRTransAccounts") Then
        mVRTransAccounts = sNull(dr.Item("VRTransAccounts"), 0)
      End If

      If dr.Table.Columns.Contains("VRPostingCodes") Then
        mVRPostingCodes = sNull(dr.Item("VRPostingCodes"), 0)
      End If

      If dr.Table.Columns.Contains("VRComplianceOpen") Then
        mVRComplianceOpen = bNull(dr.Item("VRComplianceOpen"), 0)
      End If

      If dr.Table.Columns.Contains("VRComplianceOption") Then
        mVRComplianceOption = iNull(dr.Item("VRComplianceOption"), 0)
      End If

      If dr.Table.Columns.Contains("VRStageID") Then
        mVRStageID = iNull(dr.Item("VRStageID"), 0)
      End If

      If dr.Table.Columns.Contains("VRComplianceOpenDays") Then
        mVRComplianceOpenDays = iNull(dr.Item("VRComplianceOpenDays"), 0)
      End If

      If dr.Table.Columns.Contains("AppliedPaymentSortType") Then
        mAutoApplicationSortType = iNull(dr.Item("AppliedPaymentSortType"), 0)
      End If

      ' The signer columns are optional. When one is missing, its ID stays 0 and its type stays
      ' Employee, the enum's zero value.
      If dr.Table.Columns.Contains("FirstSignerID") Then
        mFirstSignerID = iNull(dr.Item("FirstSignerID"), 0)
      End If
      If dr.Table.Columns.Contains("FirstSignerType") Then
        mFirstSignerType = iNull(dr.Item("FirstSignerType"), 0)
      End If
      If dr.Table.Columns.Contains("SecondSignerID") Then
        mSecondSignerID = iNull(dr.Item("SecondSignerID"), 0)
      End If
      If dr.Table.Columns.Contains("SecondSignerType") Then
        mSecondSignerType = iNull(dr.Item("SecondSignerType"), 0)
      End If
      If dr.Table.Columns.Contains("CheckNameOption") Then
        mCheckNameOption = iNull(dr.Item("CheckNameOption"), 0)
      End If
      If dr.Table.Columns.Contains("CheckNameOther") Then
        mCheckNameOther = sNull(dr.Item("CheckNameOther"), 0)
      End If
      If dr.Table.Columns.Contains("AccountNumbersRun") Then
        mAccountNumbersRun = bNull(dr.Item("AccountNumbersRun"), 0)
      End If
      If dr.Table.Columns.Contains("WorkingCapital") Then
        mWorkingCapital = decNull(dr.Item("WorkingCapital"), 0)
      End If

      If dr.Table.Columns.Contains("EnableCentralDisbursing") Then
        mEnableCentralDisbursing = bNull(dr.Item("EnableCentralDisbursing"), 0)
      End If

      If dr.Table.Columns.Contains("UseSpecifiedRemitAddress") Then
        mUseSpecifiedRemitAddress = bNull(dr.Item("UseSpecifiedRemitAddress"), 0)
      End If

      If dr.Table.Columns.Contains("ACHDescription") Then
        mACHDesc = sNull(dr.Item("ACHDescription"), 0)
      End If

      If dr.Table.Columns.Contains("MaxUnits") Then
        mMaxUnits = iNull(dr.Item("MaxUnits"), 0)
      End If

      If dr.Table.Columns.Contains("RunAutoApplicationThroughToday") Then
        mRunAutoApplicationThroughToday = bNull(dr.Item("RunAutoApplicationThroughToday"), 0)
      End If

      If dr.Table.Columns.Contains("NSFFee") Then
        mNSFFee = decNull(dr.Item("NSFFee"), 0)
      End If

    End If

  End Sub
  ''' <summary>
  ''' Builds the SaveClient parameter array from the current fields, in a fixed order. It queries
  ''' nothing itself, but reading APGLSetting may create a blank setting on the fly.
  ''' </summary>
  Private Function LoadDBParams() As OleDb.OleDbParameter()
    Dim al As New ArrayList
    ' Sends 0 for a client that has not been saved yet.
    al.Add(BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mDivisionID, "@DivisionID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mName, "@ClientName", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mParentID, "@ParentID", ParameterDirection.Input))
    ' A ParentType of None, which is the field's default, is written as 0.
    al.Add(BuildParam(OleDb.OleDbType.Integer, IIf(mParentType = ObjectTypes.None, 0, xNullFunctions.iNull(mParentType, 0)), "@ParentType", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mEIN, "@EIN", ParameterDirection.Input, 250))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mLegalName, "@LegalName", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mType, "@ClientType", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mCode, "@ClientCode", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialAddress1, "@OfficialAddress1", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialAddress2, "@OfficialAddress2", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialAddress3, "@OfficialAddress3", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialCity, "@OfficialCity", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialState, "@OfficialState", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialZip, "@OfficialZip", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialCounty, "@OfficialCounty", ParameterDirection.Input, 100))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialCountry, "@OfficialCountry", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialPhone, "@OfficialPhone", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mOfficialFax, "@OfficialFax", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mSameAs, "@SameAs", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingAddress1, "@BillingAddress1", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingAddress2, "@BillingAddress2", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingAddress3, "@BillingAddress3", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingCity, "@BillingCity", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingState, "@BillingState", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingZip, "@BillingZip", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingCountry, "@BillingCountry", ParameterDirection.Input, 200))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingPhone, "@BillingPhone", ParameterDirection.Input, 50))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mBillingFax, "@BillingFax", ParameterDirection.Input, 50))
    ' The constructor's UserID, not the global user.
    al.Add(BuildParam(OleDb.OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input))
    ' Sends the cached field. It holds the assigned manager only if the ManagerID getter ran after
    ' the assignments changed.
    al.Add(BuildParam(OleDb.OleDbType.Integer, mManagerID, "@ManagerID", ParameterDirection.Input))


    al.Add(BuildParam(OleDb.OleDbType.Boolean, mExtendAddressToUnits, "@ExtendAddressToUnits", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mAccountNumberSetting, 0), "@AccountNumberSetting", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mAccountNumberMinLength, "@AccountNumberMinLength", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mUseDelimiter, "@AccountNumberUseDelimiter", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mUseSuffix, "@AccountNumberUseSuffix", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mAPGLAccountID, "@APGLAccountID", ParameterDirection.Input))

    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mAPBasis, 0), "@APBasis", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mARBasis, 0), "@ARBasis", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mCheckSettingID, "@CheckSettingID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mStatementLayoutID, "@StatementLayoutID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mUseDefaultStatementSettings, "@UseDefaultStatementSettings", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mCombineTAccts, "@CombineTAccts", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mGroupSubTotal, "@GroupSubTotal", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mZeroBalanceStatements, "@ZeroBalanceStatements", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mACHStatements, "@ACHStatements", ParameterDirection.Input))
    ' The statement note goes out as LongVarChar with no size given, unlike most text parameters
    ' here.
    al.Add(BuildParam(OleDb.OleDbType.LongVarChar, mStatementNote, "@StatementNote", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mStatementFrequency, "@StatementFrequency", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mStatementDay, "@StatementDay", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mStatementLateDays, "@StatementLateDays", ParameterDirection.Input))
    ' Both fee amounts and the fee type are sent together on every save.
    al.Add(BuildParam(OleDb.OleDbType.Decimal, mStatementFixedLateFee, "@StatementLateFee", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Decimal, mStatementPercentLateFee, "@StatementLateFeePercentage", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mStatementLateFeeType, "@StatementLateFeeType", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mClientClosingDay, 0), "@ClientClosingDay", ParameterDirection.Input))
    ' ForceCostCenters goes out as @CostCenters, matching the load column name.
    al.Add(BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(mForceCostCenters, 0), "@CostCenters", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mForceBudgetedGL, "@ForceBudgetedGL", ParameterDirection.Input))

    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mNPComplianceID, 0), "@NPComplianceID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mNPDelinquencyID, 0), "@NPDelinquencyID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(mReopenViolation, 0), "@ReopenViolation", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mReopenViolationDays, 0), "@ReopenViolationDays", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mReopenViolationFrom, 0), "@ReopenViolationFrom", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(mEnableGPS, 0), "@EnableGPS", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(mTrackInspectorRoutes, 0), "@TrackInspectorRoutes", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mFYStartMonth, 0), "@FYStartMonth", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mAppealDays, 0), "@AppealDays", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mCompliancePostingCodeID, 0), "@CompliancePostingCodeID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mComplianceTransactionAccountID, 0), "@ComplianceTransactionAccountID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mComplianceCostCenterID, 0), "@ComplianceCostCenterID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mWebsite, 0), "@Website", ParameterDirection.Input, 250))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.bNull(mTrackUnitMaintenance, 0), "@TrackUnitMaintenance", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.bNull(mAllowAdHoc, 0), "@AllowAdHoc", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mWOPastDueDays, 0), "@WOPastDueDays", ParameterDirection.Input))
    ' The operating retained-earnings account travels as @REGLAccountID, although it loads from
    ' RetainedEarningsGLAccountID.
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mRetainedEarningsOperatingGLAccountID, 0), "@REGLAccountID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mRetainedEarningsReserveGLAccountID, 0), "@ReserveRetainedEarningsGLAccountID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.iNull(mIncludePriorAccountNumbers, 0), "@UsePriorAccountNumbers", ParameterDirection.Input))

    al.Add(BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(mSendToResident, 0), "@SendToResident", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mResidentLabel, 0), "@ResidentLabel", ParameterDirection.Input, 50))

    al.Add(BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(mVRPaymentIsLate, 0), "@VRPaymentIsLate", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mVRPaymentDaysLate, 0), "@VRPaymentDaysLate", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Decimal, xNullFunctions.decNull(mVRMinimum, 0), "@VRMinimum", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(mVRTransAccounts, 0), "@VRTransAccounts", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(mVRPostingCodes, 0), "@VRPostingCodes", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(mVRComplianceOpen, 0), "@VRComplianceOpen", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mVRComplianceOption, 0), "@VRComplianceOption", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mVRStageID, 0), "@VRStageID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mVRComplianceOpenDays, 0), "@VRComplianceOpenDays", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mAutoApplicationSortType, 0), "@AppliedPaymentSortType", ParameterDirection.Input))

    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mFirstSignerID, 0), "@FirstSignerID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mFirstSignerType, 0), "@FirstSignerType", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mSecondSignerID, 0), "@SecondSignerID", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mSecondSignerType, 0), "@SecondSignerType", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mCheckNameOption, 0), "@CheckNameOption", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(mCheckNameOther, 0), "@CheckNameOther", ParameterDirection.Input, 200))
    ' Encodes "<ClientID>|yes" or "<ClientID>|no". For an unsaved client the ID part is 0, and
    ' Save rewrites this value after the insert.
    al.Add(BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(SharedObjects.Functions.ENCRYPT64(mClientID & "|" & IIf(mIsActive, "yes", "no")), 0), "@Active", ParameterDirection.Input, 100))
    ''Working Capital
    al.Add(BuildParam(OleDb.OleDbType.Decimal, mWorkingCapital, "@WorkingCapital", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mEnableCentralDisbursing, "@EnableCentralDisbursing", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mIsTrainingClient, "@IsTrainingClient", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Boolean, mUseSpecifiedRemitAddress, "@UseSpecifiedRemitAddress", ParameterDirection.Input))

    ''A/R Apartment reverse logic
    al.Add(BuildParam(OleDb.OleDbType.Boolean, Not mIsActive, "@InActive", ParameterDirection.Input))
    ''Add other deposit 11/13
    al.Add(BuildParam(OleDb.OleDbType.VarChar, mACHDesc, "@ACHDescription", ParameterDirection.Input, 10))

    ' MaxUnits, the APGL setting, the auto-application flag, MainModule, NSFFee and the template
    ' override follow in this order, ahead of the output parameter.
    al.Add(BuildParam(OleDb.OleDbType.Integer, mMaxUnits, "@MaxUnits", ParameterDirection.Input))

    ' A setting whose ClientID is 0 is the master fallback or a blank default, so an empty string
    ' is written and the client keeps no setting of its own.
    al.Add(BuildParam(OleDb.OleDbType.VarChar, IIf(APGLSetting.ClientID = 0, "", APGLSetting.GetDBValueString), "@APGLSetting", ParameterDirection.Input))

    al.Add(BuildParam(OleDb.OleDbType.Boolean, mRunAutoApplicationThroughToday, "@RunAutoApplicationThroughToday", ParameterDirection.Input))

    al.Add(BuildParam(OleDb.OleDbType.Integer, mMainModule, "@MainModule", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Decimal, mNSFFee, "@NSFFee", ParameterDirection.Input))

    al.Add(BuildParam(OleDb.OleDbType.Boolean, mOverrideDefaultWOTemplate, "@OverrideDefaultWOTemplate", ParameterDirection.Input))
    al.Add(BuildParam(OleDb.OleDbType.Integer, mOverrideTemplateID, "@OverrideTemplateID", ParameterDirection.Input))

    ' Must remain the last parameter, because Save reads the new ID from the final array slot.
    al.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

    ' Converted to a typed array so Save can index its last element to read @NewID.
    Return CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
  End Function
  ''' <summary>
  ''' Removes only the first contact with this ID; no match does nothing. Every item in Contacts
  ''' must be a CommonClasses.ClientContact, or the cast throws.
  ''' </summary>
  Public Sub RemoveContactByID(ByVal id As Integer)
    ' The match is found first and removed after the loop, so the list is not changed while the
    ' index loop runs.
    Dim cc2Remove As CommonClasses.ClientContact = Nothing
    For cnt As Integer = 0 To mContacts.Count - 1
      If DirectCast(mContacts(cnt), CommonClasses.ClientContact).ClientContactID = id Then
        cc2Remove = DirectCast(mContacts(cnt), CommonClasses.ClientContact)
        Exit For
      End If
    Next
    If cc2Remove IsNot Nothing Then
      ' ArrayList.Remove drops the first entry equal to this object, which is the one found above.
      mContacts.Remove(cc2Remove)
    End If
  End Sub

#Region "Properties"

#Region " Private Methods "
  ''' <summary>
  ''' Runs the LoadPostingCodes procedure for this client and wraps each returned row in a
  ''' PostingCode. The PostingCodes getter calls it whenever the list is empty.
  ''' </summary>
  Private Sub LoadPostingCodes()
    Dim ds As DataSet = New DataSet()
    Dim errMsg As String = ""
    Dim sql As String = ""

    ' Cleared before the query, so the list never holds codes from an earlier load.
    mPostingCodes.Clear()

    ' The client ID is concatenated into the statement text as a number.
    sql = "EXEC LoadPostingCodes " & xNullFunctions.iNull(mClientID, 1)
    lDT.SelectFill(sql, "PC", ds, errMsg)

    ' Rows come from the table named PC in the local DataSet.
    For Each dr As DataRow In ds.Tables("PC").Rows
      mPostingCodes.Add(New CaliberData.PostingCode(dr))
    Next
  End Sub

  ''' <summary>
  ''' Scans the posting codes, loading them through the PostingCodes getter when the list is empty,
  ''' and caches the first one whose ID matches mCompliancePostingCodeID.
  ''' </summary>
  Private Sub GetCompliancePostingCode()
    ' If no code matches, mCompliancePostingCode stays Nothing and the next CompliancePostingCode
    ' read scans again.
    For Each pc As CaliberData.PostingCode In PostingCodes
      If pc.ID = mCompliancePostingCodeID Then
        mCompliancePostingCode = pc
        Return
      End If
    Next
  End Sub
  ''' <summary>
  ''' Asks GetOwnerOccupiedPercent for one decimal value for this client. d starts at 0 and is
  ''' returned after SelectScalarObject runs with the "dec" type tag.
  ''' </summary>
  Private Function LoadOwnerOccupiedPercent() As Decimal
    Dim d As Decimal = 0.0D
    Dim errMsg As String = ""

    Dim sql As String = "EXEC GetOwnerOccupiedPercent " & xNullFunctions.iNull(mClientID, 1)
    lDT.SelectScalarObject(sql, d, "dec", errMsg)
    Return d
  End Function

  ''' <summary>
  ''' Goes through PostingCodes, so the first call may load the list from the database. Returns
  ''' Nothing when no code has the ID.
  ''' </summary>
  Public Function GetPostingCodeFromID(ByVal id As Integer) As CaliberData.PostingCode
    ' Linear scan; the first code with a matching ID is returned, so later duplicates are never
    ' reached.
    For Each pc As CaliberData.PostingCode In PostingCodes
      If pc.ID = id Then Return pc
    Next
    Return Nothing
  End Function
  ''' <summary>
  ''' Runs LoadClientTransactionAccounts for the whole client and keeps only the account named by
  ''' mComplianceTransactionAccountID.
  ''' </summary>
  Private Sub LoadTransactionAccount()
    Dim ds As DataSet = New DataSet()
    Dim errMsg As String = ""
    Dim sql As String = ""

    sql = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(mClientID, 1)
    lDT.SelectFill(sql, "TA", ds, errMsg)

    ' Only the row whose TAcctID matches is kept. With no match the field stays Nothing, and the
    ' next read queries again.
    For Each dr As DataRow In ds.Tables("TA").Rows
      If xNullFunctions.iNull(dr.Item("TAcctID"), 0) = mComplianceTransactionAccountID Then
        mComplianceTransactionAccount = New TransactionAccount(dr)
        Return
      End If
    Next
  End Sub
#End Region

#Region "   Child Object Load Functions"
  ''' <summary>
  ''' Replaces the client notes. Each note gets connection parameters carrying the global user
  ''' current at load time.
  ''' </summary>
  Public Sub LoadNotes()
    ' Runs LoadNotes with the client object type, this ClientID and the client note type, in that
    ' order.
    Dim ds As DataSet = New DataSet()
    Dim errMsg As String = ""
    Dim sql As String = ""

    sql = "EXEC LoadNotes " & xNullFunctions.iNull(ObjectTypes.Client, 1) & ", " & xNullFunctions.iNull(mClientID, 1) & ", " & xNullFunctions.iNull(NoteTypes.Client, 1)
    lDT.SelectFill(sql, "ON", ds, errMsg)

    ' Cleared only after the query has run, then refilled from its rows.
    mNotes.Clear()
    For Each dr As DataRow In ds.Tables("ON").Rows
      mNotes.Add(New Note(New ConnectionParameters(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, SharedObjects.Globals.gUsr), dr))
    Next
  End Sub

  ''' <summary>
  ''' Fills both the primary and the sub-assigned lists. Each item's Text is the user's full name
  ''' and its Value is the EmployeeID.
  ''' </summary>
  Public Sub LoadAssignedUsers()
    ' Runs two queries in a row: LoadClientAssignedUsers for the primary list and
    ' LoadSubClientAssignedUsers for the sub list, each into a table named ON.
    Dim ds As DataSet = New DataSet()
    Dim errMsg As String = ""
    Dim sql As String = ""

    'Primary
    sql = "EXEC LoadClientAssignedUsers " & xNullFunctions.iNull(mClientID, 1)
    lDT.SelectFill(sql, "ON", ds, errMsg)

    ' Cleared in place rather than replaced, so a reference to this list obtained earlier through
    ' AssignedUsers sees the new entries.
    mAssignedUsers.Clear()
    For Each dr As DataRow In ds.Tables("ON").Rows
      Dim li As New ListItem
      li.Text = xNullFunctions.sNull(dr.Item("FullUserName"), 0)
      li.Value = xNullFunctions.iNull(dr.Item("EmployeeID"), 0)
      mAssignedUsers.Add(li)
    Next

    'Sub Usr

    ds = New DataSet()
    ' The DataSet was replaced just above, so these rows do not mix with the primary users already
    ' held in the first one.
    sql = "EXEC LoadSubClientAssignedUsers " & xNullFunctions.iNull(mClientID, 1)
    lDT.SelectFill(sql, "ON", ds, errMsg)

    ' The sub-assigned list is refilled in place in the same way.
    mSubAssignedUsers.Clear()
    For Each dr As DataRow In ds.Tables("ON").Rows
      Dim li As New ListItem
      li.Text = xNullFunctions.sNull(dr.Item("FullUserName"), 0)
      li.Value = xNullFunctions.iNull(dr.Item("EmployeeID"), 0)
      mSubAssignedUsers.Add(li)
    Next
  End Sub

  ''' <summary>
  ''' Replaces the list with a fresh read. A missing result table leaves the list empty.
  ''' </summary>
  Public Sub ReloadContacts()
    ' Runs LoadClientContacts for this client with a fixed second argument of 0, then rebuilds the
    ' contact list from the CC table.
    Dim ds As DataSet = New DataSet()
    Dim errMsg As String = ""
    Dim sql As String = ""

    sql = "EXEC LoadClientContacts " & xNullFunctions.iNull(mClientID, 1) & ", 0"
    lDT.SelectFill(sql, "CC", ds, errMsg)

    mContacts.Clear()
    If ds.Tables("CC") IsNot Nothing Then
      For Each dr As DataRow In ds.Tables("CC").Rows
        ' Rows become ClientContactXXX objects, while RemoveContactByID casts entries to
        ' CommonClasses.ClientContact. Removal after a reload therefore relies on the first type
        ' being usable as the second.
        mContacts.Add(New ClientContactXXX(dr))
      Next
    End If
  End Sub
  ''' <summary>
  ''' Needs Groups to be non-Nothing; both constructors create it.
  ''' </summary>
  Public Sub ClearChildUnitsRecursive()
    ' Clears this client's own units first, then asks each group to clear its children in turn.
    Units.Clear()
    For Each grp As Common_Objects.Group In Groups
      grp.ClearChildUnitsRecursive()
    Next
  End Sub
  ''' <summary>
  ''' Always leaves PaymentWorkflowDef set, either to the first returned row or to a blank
  ''' definition bound to this client.
  ''' </summary>
  Public Sub LoadPaymentWorkflowDefinition(Optional ByVal invoiceID As Integer = 0)
    Dim ds As New DataSet
    Dim errMsg As String = ""
    ' Reset first, so a failed or empty query ends in the blank definition below instead of
    ' keeping an older one.
    mPaymentWorkflowDef = Nothing

    ' invoiceID defaults to 0 and is passed through iNull like the ClientID.
    Dim sql As String = "EXEC LoadPaymentWorkflowDefinition " & iNull(mClientID, 1) & ", " & iNull(invoiceID, 1)
    lDT.SelectFill(sql, "WF", ds, errMsg)

    If ds.Tables("WF") IsNot Nothing Then
      ' Only the first row is used.
      For Each dr As DataRow In ds.Tables("WF").Rows
        mPaymentWorkflowDef = New PaymentWorkflowDefinition(dr)
        Exit For
      Next
    End If
    If mPaymentWorkflowDef Is Nothing Then
      ' Only the ClientID is set on the blank definition. Its other values are whatever the
      ' parameterless constructor gives.
      mPaymentWorkflowDef = New PaymentWorkflowDefinition()
      mPaymentWorkflowDef.ClientID = mClientID
    End If

    sql = "EXEC LoadBoardAdvancedOptions " & xNullFunctions.iNull(mClientID, 1)
    ' Board options are attached only when that query succeeds. With several rows, the last one
    ' wins.
    If (lDT.SelectFill(sql, "BA", ds, errMsg)) Then
      For Each dr As DataRow In ds.Tables("BA").Rows
        mPaymentWorkflowDef.BoardAdvOptions = New BoardAdvancedOptions(dr)
      Next
    End If

  End Sub

  ''' <summary>
  ''' UserType 1 is the contact setting, 2 is vendor and 3 is board; any other value is ignored.
  ''' </summary>
  Public Sub LoadWebSettings()
    ' Runs LoadClientWebSetting for this client. Rows with the same UserType overwrite one
    ' another, so the last row of each type wins.
    Dim ds As New DataSet
    Dim errMsg As String = ""

    Dim sql As String = "EXEC LoadClientWebSetting " & xNullFunctions.iNull(mClientID, 1)
    lDT.SelectFill(sql, "WS", ds, errMsg)

    For Each dr As DataRow In ds.Tables("WS").Rows
      ' The fields are not cleared first, so a type missing from this result keeps any setting
      ' loaded earlier.
      Select Case xNullFunctions.iNull(dr.Item("UserType"), 0)
        Case 1 : mContactWebSetting = New ClientWebSetting(dr)
        Case 2 : mVendorWebSetting = New ClientWebSetting(dr)
        Case 3 : mBoardWebSetting = New ClientWebSetting(dr)
      End Select
    Next

    ' Each missing type gets a blank setting tagged with this client and its UserType, so Save
    ' always has all three to write.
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
#End Region

  ''' <summary>
  ''' Downloads the ClientLogo column of the ClientDetails row for this ClientID through lDT and
  ''' turns the bytes into a Bitmap.
  ''' </summary>
  Public ReadOnly Property ClientLogo As Bitmap
    Get
      If Not mLogoLoaded Then
        Dim errMsg As String = ""
        Dim fb() As Byte = Nothing

        ' The download is tried once. mLogoLoaded is set even when it fails or finds no image, so
        ' from then on ClientLogo returns Nothing without asking the database again.
        If lDT.DownloadObject(fb, "ClientDetails", "ClientID", "ClientLogo", ClientID, errMsg) Then
          If Not fb Is Nothing Then
            Dim ms As New MemoryStream
            ms.Write(fb, 0, fb.Length)
            ms.Position = 0
            ' The decoded image is copied into a second Bitmap and the first one disposed. A
            ' Bitmap read from a stream needs that stream to stay open, and the copy lets the
            ' stream be closed below.
            Dim src As Bitmap = New Bitmap(ms)
            Dim bm As Bitmap = New Bitmap(src)
            src.Dispose()
            ms.Flush()
            ms.Close()
            ms.Dispose()
            mLogo = bm
          End If
        End If
        mLogoLoaded = True
      End If

      Return mLogo
    End Get
  End Property

  ''' <summary>
  ''' Writes every field through SaveClient. A ClientID of 0 or less means a new client and triggers
  ''' the creation steps below.
  ''' </summary>
  Public Function Save(ByRef eMsg As String) As Boolean
    Dim sql As String = ""
    ' Built from the current fields. The same array goes to ExecuteSP so the @NewID output can be
    ' read from it afterwards.
    Dim pa() As OleDb.OleDbParameter = LoadDBParams()
    ' On failure the message is shown to the user and also left in eMsg for the caller.
    If Not lDT.ExecuteSP("SaveClient", pa, eMsg) Then
      MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
      Return False
    Else
      ' This class does not pass a new ID on to objects already created with ID 0. Examples are
      ' the EmployeeAssignments from the first constructor, and web settings or a workflow
      ' definition loaded before the first save.
      If mClientID <= 0 Then
        ' The @NewID output parameter is read from the last slot of the array, so it must stay the
        ' last parameter LoadDBParams adds. Only a client with a ClientID of 0 or less takes its
        ' ID from it.
        mClientID = xNullFunctions.iNull(pa(pa.Length - 1).Value, 0)
        ' The @Active value was encoded before the new ID existed, so it holds 0 as its ID part.
        ' It would not match "<ClientID>|yes" on the next load, and the client would read as
        ' inactive. It is rewritten here with the new ID. A new client is always stored as active,
        ' whatever IsActive held.
        sql = "UPDATE Clients SET Active = " & xNullFunctions.sNull(SharedObjects.Functions.ENCRYPT64(mClientID & "|" & "yes"), 1) & " WHERE ClientID = " & xNullFunctions.iNull(mClientID, 1)
        lDT.ExecuteSQL(sql, eMsg, Nothing)


        ''Initialize Entity T Accts
        sql = "EXEC [SetInitialClientTAccts] " & xNullFunctions.iNull(mClientID, 1)
        ' Runs SetInitialClientTAccts once the new ID is known, before account numbers are
        ' generated.
        lDT.ExecuteSQL(sql, eMsg, Nothing)
        ''generate account Numbers
        If mMainModule = CaliberMainModules.CompanyManagement Then
          ' The fixed arguments after the client ID are passed as written, followed by the current
          ' user's reference ID from Globals.DT.
          sql = "EXEC [GenerateAccountNumbers] " & xNullFunctions.iNull(mClientID, 1) & ", " & "0, 0, 1, 0, 0, 23," & xNullFunctions.iNull(Globals.DT.GetUsrRefID(), 1)
          lDT.ExecuteSQL(sql, eMsg, Nothing)
          ' Set after the call whether or not it reported an error.
          mAccountNumbersRun = True
        End If
      End If

      'Set Statement Layout
      lDT.ExecuteSQL("EXEC AssignStatementLayoutToClient " & xNullFunctions.iNull(mStatementLayoutID, 1) & ", " & xNullFunctions.iNull(mClientID, 1), eMsg, Nothing)

      ''Driven from Real Estate Module. not in OM but do not want to reload gCMSetting for each ckd
      SharedObjects.Globals.CCSettings.SetAppliedPaymentRunThroughToday(ClientID, mRunAutoApplicationThroughToday)

      ' These steps run on every successful save. Their errors are written into eMsg, but the
      ' method still returns True once SaveClient has succeeded. Web settings and the workflow
      ' definition are saved only if they were loaded or assigned first.
      If mContactWebSetting IsNot Nothing Then
        ' Each child save receives eMsg, and none of their results changes what Save returns.
        mContactWebSetting.Save(eMsg)
      End If
      If mVendorWebSetting IsNot Nothing Then
        mVendorWebSetting.Save(eMsg)
      End If
      If mBoardWebSetting IsNot Nothing Then
        mBoardWebSetting.Save(eMsg)
      End If
      If mPaymentWorkflowDef IsNot Nothing Then
        ' The workflow definition is saved last, after the three web settings.
        mPaymentWorkflowDef.Save(eMsg)
      End If

      ' True means SaveClient succeeded; eMsg may still hold an error from one of the later steps.
      Return True
    End If
  End Function
#Region "Remit Address"
  ''' <summary>
  ''' Runs LoadClientRemitAddress for this client. mRemitAddress is not reset first, so when the
  ''' query returns no row an address already held stays in place. The blank address below is made
  ''' only when none is held.
  ''' </summary>
  Public Sub LoadRemitAddress()
    Try
      Dim selectString As String = ""
      Dim RAds As DataSet = New DataSet
      Dim errMsg As String = ""

      '' Load From ObjectAddresses
      selectString = "EXEC [LoadClientRemitAddress] " & xNullFunctions.iNull(mClientID, 1)
      lDT.SelectFill(selectString, "RA", RAds, errMsg)
      ' With several rows, the last one wins.
      For Each dr1 As DataRow In RAds.Tables("RA").Rows
        mRemitAddress = New CommonClasses.Address(dr1)
      Next
      ' With no stored row, a blank address bound to this client is created, so callers always get
      ' an object they can fill and save.
      If mRemitAddress Is Nothing Then
        mRemitAddress = New CommonClasses.Address
        mRemitAddress.RefID = mClientID
        mRemitAddress.RefType = ObjectTypes.Client
      End If
    Catch ex As Exception
      ' Errors are shown to the user and swallowed; the caller gets no failure signal.
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End Try
  End Sub
#End Region
#Region "   Object Inherited Properties/Methods"
  ''' <summary>
  ''' Passes straight through to the base class's ObjectCreationDate.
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
  ''' Passes through to the base class's FullyLoaded, which LoadFull sets when it finds a row.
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
  ''' Loads every column from the first row only. Returns the query result, so True with no rows
  ''' still leaves the fields untouched and IsFullyLoaded unchanged.
  ''' </summary>
  Public Overrides Function LoadFull(Optional ByRef erMsg As String = "") As Boolean
    Dim rc As Boolean = False
    Dim ds As New DataSet
    Dim selectString As String = ""

    ' Keyed by the ClientID held before the call. The row's ClientID then replaces it at the top
    ' of the copy, ahead of the Active check that compares against it.
    selectString = "EXEC LoadFull_Client " & xNullFunctions.iNull(mClientID, 1)

    rc = lDT.SelectFill(selectString, "Client", ds, erMsg)
    If rc Then
      If ds.Tables("Client").Rows.Count > 0 Then
        Dim dr As DataRow

        dr = ds.Tables("Client").Rows(0)

        mClientID = xNullFunctions.iNull(dr.Item("ClientID"), 0)
        mName = xNullFunctions.sNull(dr.Item("ClientName"), 0)
        mCode = xNullFunctions.sNull(dr.Item("ClientCode"), 0)
        mType = xNullFunctions.iNull(dr.Item("ClientType"), 0)
        mManagerID = xNullFunctions.iNull(dr.Item("ManagerID"), 0)
        mManagerName = xNullFunctions.sNull(dr.Item("ManagerName"), 0)
        mEIN = xNullFunctions.sNull(dr.Item("EIN"), 0)

        mParentType = xNullFunctions.iNull(dr.Item("ParentType"), 0)
        mParentID = xNullFunctions.iNull(dr.Item("ParentID"), 0)

        mDivisionID = xNullFunctions.iNull(dr.Item("DivisionID"), 0)

        mLegalName = xNullFunctions.sNull(dr.Item("LegalName"), 0)

        mOfficialAddress1 = xNullFunctions.sNull(dr.Item("OfficialAddress1"), 0)
        mOfficialAddress2 = xNullFunctions.sNull(dr.Item("OfficialAddress2"), 0)
        mOfficialCity = xNullFunctions.sNull(dr.Item("OfficialCity"), 0)
        mOfficialState = xNullFunctions.sNull(dr.Item("OfficialState"), 0)
        mOfficialZip = xNullFunctions.sNull(dr.Item("OfficialZip"), 0)
        mOfficialCountry = xNullFunctions.sNull(dr.Item("OfficialCountry"), 0)

        mBillingAddress1 = xNullFunctions.sNull(dr.Item("BillingAddress1"), 0)
        mBillingAddress2 = xNullFunctions.sNull(dr.Item("BillingAddress2"), 0)
        mBillingCity = xNullFunctions.sNull(dr.Item("BillingCity"), 0)
        mBillingState = xNullFunctions.sNull(dr.Item("BillingState"), 0)
        mBillingZip = xNullFunctions.sNull(dr.Item("BillingZip"), 0)
        mBillingCountry = xNullFunctions.sNull(dr.Item("BillingCountry"), 0)

        mAPBasis = xNullFunctions.iNull(dr.Item("APBasis"), 0)
        mARBasis = xNullFunctions.iNull(dr.Item("ARBasis"), 0)

        If dr.Table.Columns.Contains("UnitCount") Then mUnitCount = xNullFunctions.iNull(dr.Item("UnitCount"), 0)
        If dr.Table.Columns.Contains("CommonAreaCount") Then mCommonAreaCount = xNullFunctions.iNull(dr.Item("CommonAreaCount"), 0)
        ' Reset first, so a missing or blank Active column marks the client inactive instead of
        ' keeping the earlier state.
        mIsActive = False
        If dr.Table.Columns.Contains("Active") Then
          If xNullFunctions.sNull(dr.Item("Active"), 0) <> "" Then
            mIsActive = (SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(dr.Item("Active"), 0)) = mClientID & "|yes")
          End If
        End If
        If dr.Table.Columns.Contains("IsTrainingClient") Then mIsTrainingClient = xNullFunctions.bNull(dr.Item("IsTrainingClient"), 0)

        ' Read without a Contains check, unlike the guarded read further down.
        mTrackUnitMaintenance = xNullFunctions.bNull(dr.Item("TrackUnitMaintenance"), 0)

        If dr.Table.Columns.Contains("MainModule") Then
          mMainModule = xNullFunctions.iNull(dr.Item("MainModule"), 0)
        End If

        If dr.Table.Columns.Contains("UseCaliberWeb") Then mUseCaliberWeb2 = xNullFunctions.bNull(dr.Item("UseCaliberWeb"), 0)

        ' From here on nearly every column is optional. A column missing from the result leaves
        ' that field with whatever it held before LoadFull ran.
        If dr.Table.Columns.Contains("OfficialAddress3") Then mOfficialAddress3 = xNullFunctions.sNull(dr.Item("OfficialAddress3"), 0)
        If dr.Table.Columns.Contains("OfficialCounty") Then mOfficialCounty = xNullFunctions.sNull(dr.Item("OfficialCounty"), 0)
        If dr.Table.Columns.Contains("OfficialPhone") Then mOfficialPhone = xNullFunctions.sNull(dr.Item("OfficialPhone"), 0)
        If dr.Table.Columns.Contains("OfficialFax") Then mOfficialFax = xNullFunctions.sNull(dr.Item("OfficialFax"), 0)

        If dr.Table.Columns.Contains("SameAs") Then mSameAs = xNullFunctions.iNull(dr.Item("SameAs"), 0)
        If dr.Table.Columns.Contains("BillingAddress3") Then mBillingAddress3 = xNullFunctions.sNull(dr.Item("BillingAddress3"), 0)
        If dr.Table.Columns.Contains("BillingPhone") Then mBillingPhone = xNullFunctions.sNull(dr.Item("BillingPhone"), 0)
        If dr.Table.Columns.Contains("BillingFax") Then mBillingFax = xNullFunctions.sNull(dr.Item("BillingFax"), 0)

        If dr.Table.Columns.Contains("ClientTypeText") Then mClientTypeText = xNullFunctions.sNull(dr.Item("ClientTypeText"), 0)

        If dr.Table.Columns.Contains("ExtendAddressToUnits") Then mExtendAddressToUnits = xNullFunctions.bNull(dr.Item("ExtendAddressToUnits"), 0)
        If dr.Table.Columns.Contains("AccountNumberSetting") Then mAccountNumberSetting = xNullFunctions.iNull(dr.Item("AccountNumberSetting"), 0)
        If dr.Table.Columns.Contains("AccountNumberMinLength") Then mAccountNumberMinLength = xNullFunctions.iNull(dr.Item("AccountNumberMinLength"), 0)
        If dr.Table.Columns.Contains("AccountNumberUseDelimiter") Then mUseDelimiter = xNullFunctions.bNull(dr.Item("AccountNumberUseDelimiter"), 0)
        If dr.Table.Columns.Contains("AccountNumberUseSuffix") Then mUseSuffix = xNullFunctions.bNull(dr.Item("AccountNumberUseSuffix"), 0)

        If dr.Table.Columns.Contains("APGLAccountID") Then mAPGLAccountID = xNullFunctions.iNull(dr.Item("APGLAccountID"), 0)
        If dr.Table.Columns.Contains("CheckSettingID") Then mCheckSettingID = xNullFunctions.iNull(dr.Item("CheckSettingID"), 0)
        If dr.Table.Columns.Contains("StatementLayoutID") Then mStatementLayoutID = xNullFunctions.iNull(dr.Item("StatementLayoutID"), 0)
        If dr.Table.Columns.Contains("UseDefaultStatementSettings") Then mUseDefaultStatementSettings = xNullFunctions.bNull(dr.Item("UseDefaultStatementSettings"), 0)
        If dr.Table.Columns.Contains("CombineTAccts") Then mCombineTAccts = xNullFunctions.bNull(dr.Item("CombineTAccts"), 0)
        If dr.Table.Columns.Contains("GroupSubTotal") Then mGroupSubTotal = xNullFunctions.bNull(dr.Item("GroupSubTotal"), 0)
        If dr.Table.Columns.Contains("ZeroBalanceStatements") Then mZeroBalanceStatements = xNullFunctions.bNull(dr.Item("ZeroBalanceStatements"), 0)
        If dr.Table.Columns.Contains("ACHStatements") Then mACHStatements = xNullFunctions.bNull(dr.Item("ACHStatements"), 0)
        If dr.Table.Columns.Contains("StatementNote") Then mStatementNote = xNullFunctions.sNull(dr.Item("StatementNote"), 0)
        If dr.Table.Columns.Contains("StatementFrequency") Then mStatementFrequency = xNullFunctions.iNull(dr.Item("StatementFrequency"), 0)
        If dr.Table.Columns.Contains("StatementDay") Then mStatementDay = xNullFunctions.iNull(dr.Item("StatementDay"), 0)
        If dr.Table.Columns.Contains("StatementLateDays") Then mStatementLateDays = xNullFunctions.iNull(dr.Item("StatementLateDays"), 0)
        If dr.Table.Columns.Contains("StatementLateFee") Then mStatementFixedLateFee = xNullFunctions.decNull(dr.Item("StatementLateFee"), 0)
        If dr.Table.Columns.Contains("StatementLateFeePercentage") Then mStatementPercentLateFee = xNullFunctions.decNull(dr.Item("StatementLateFeePercentage"), 0)
        If dr.Table.Columns.Contains("StatementLateFeeType") Then mStatementLateFeeType = xNullFunctions.iNull(dr.Item("StatementLateFeeType"), 0)
        If dr.Table.Columns.Contains("FYStartMonth") Then mFYStartMonth = xNullFunctions.iNull(dr.Item("FYStartMonth"), 0)
        If dr.Table.Columns.Contains("CostCenters") Then mForceCostCenters = xNullFunctions.bNull(dr.Item("CostCenters"), 0)
        If dr.Table.Columns.Contains("ClientClosingDay") Then mClientClosingDay = xNullFunctions.iNull(dr.Item("ClientClosingDay"), 0)
        If dr.Table.Columns.Contains("ForceBudgetedGL") Then mForceBudgetedGL = xNullFunctions.iNull(dr.Item("ForceBudgetedGL"), 0)
        If dr.Table.Columns.Contains("NPComplianceID") Then mNPComplianceID = xNullFunctions.iNull(dr.Item("NPComplianceID"), 0)
        If dr.Table.Columns.Contains("NPComplianceName") Then mNPComplianceName = xNullFunctions.sNull(dr.Item("NPComplianceName"), 0)
        If dr.Table.Columns.Contains("NPDelinquencyID") Then mNPDelinquencyID = xNullFunctions.iNull(dr.Item("NPDelinquencyID"), 0)
        If dr.Table.Columns.Contains("NPDelinquencyName") Then mNPDelinquencyName = xNullFunctions.sNull(dr.Item("NPDelinquencyName"), 0)
        If dr.Table.Columns.Contains("ReopenViolation") Then mReopenViolation = xNullFunctions.bNull(dr.Item("ReopenViolation"), 0)
        If dr.Table.Columns.Contains("ReopenViolationDays") Then mReopenViolationDays = xNullFunctions.iNull(dr.Item("ReopenViolationDays"), 0)
        If dr.Table.Columns.Contains("ReopenViolationFrom") Then mReopenViolationFrom = xNullFunctions.iNull(dr.Item("ReopenViolationFrom"), 0)
        If dr.Table.Columns.Contains("EnableGPS") Then mEnableGPS = xNullFunctions.bNull(dr.Item("EnableGPS"), 0)
        If dr.Table.Columns.Contains("TrackInspectorRoutes") Then mTrackInspectorRoutes = xNullFunctions.bNull(dr.Item("TrackInspectorRoutes"), 0)
        If dr.Table.Columns.Contains("AppealDays") Then mAppealDays = xNullFunctions.iNull(dr.Item("AppealDays"), 0)
        If dr.Table.Columns.Contains("CompliancePostingCodeID") Then mCompliancePostingCodeID = xNullFunctions.iNull(dr.Item("CompliancePostingCodeID"), 0)
        If dr.Table.Columns.Contains("ComplianceTransactionAccountID") Then mComplianceTransactionAccountID = xNullFunctions.iNull(dr.Item("ComplianceTransactionAccountID"), 0)
        If dr.Table.Columns.Contains("ComplianceCostCenterID") Then mComplianceCostCenterID = xNullFunctions.iNull(dr.Item("ComplianceCostCenterID"), 0)
        If dr.Table.Columns.Contains("Website") Then mWebsite = xNullFunctions.sNull(dr.Item("Website"), 0)
        If dr.Table.Columns.Contains("TrackUnitMaintenance") Then mTrackUnitMaintenance = xNullFunctions.bNull(dr.Item("TrackUnitMaintenance"), 0)
        If dr.Table.Columns.Contains("AllowAdHoc") Then mAllowAdHoc = xNullFunctions.bNull(dr.Item("AllowAdHoc"), 0)
        If dr.Table.Columns.Contains("WOPastDueDays") Then mWOPastDueDays = xNullFunctions.iNull(dr.Item("WOPastDueDays"), 0)

        If dr.Table.Columns.Contains("RetainedEarningsGLAccountID") Then
          mRetainedEarningsOperatingGLAccountID = xNullFunctions.iNull(dr.Item("RetainedEarningsGLAccountID"), 0)
        End If
        If dr.Table.Columns.Contains("ReserveRetainedEarningsGLAccountID") Then
          mRetainedEarningsReserveGLAccountID = xNullFunctions.iNull(dr.Item("ReserveRetainedEarningsGLAccountID"), 0)
        End If
        If dr.Table.Columns.Contains("UsePriorAccountNumbers") Then mIncludePriorAccountNumbers = xNullFunctions.bNull(dr.Item("UsePriorAccountNumbers"), 0)

        If dr.Table.Columns.Contains("SendToResident") Then mSendToResident = xNullFunctions.bNull(dr.Item("SendToResident"), 0)
        If dr.Table.Columns.Contains("ResidentLabel") Then mResidentLabel = xNullFunctions.sNull(dr.Item("ResidentLabel"), 0)

        If dr.Table.Columns.Contains("VRPaymentIsLate") Then mVRPaymentIsLate = xNullFunctions.bNull(dr.Item("VRPaymentIsLate"), 0)
        If dr.Table.Columns.Contains("VRPaymentDaysLate") Then mVRPaymentDaysLate = xNullFunctions.iNull(dr.Item("VRPaymentDaysLate"), 0)
        If dr.Table.Columns.Contains("VRMinimum") Then mVRMinimum = xNullFunctions.decNull(dr.Item("VRMinimum"), 0)
        If dr.Table.Columns.Contains("VRTransAccounts") Then mVRTransAccounts = xNullFunctions.sNull(dr.Item("VRTransAccounts"), 0)
        If dr.Table.Columns.Contains("VRPostingCodes") Then mVRPostingCodes = xNullFunctions.sNull(dr.Item("VRPostingCodes"), 0)
        If dr.Table.Columns.Contains("VRComplianceOpen") Then mVRComplianceOpen = xNullFunctions.bNull(dr.Item("VRComplianceOpen"), 0)
        If dr.Table.Columns.Contains("VRComplianceOption") Then mVRComplianceOption = xNullFunctions.iNull(dr.Item("VRComplianceOption"), 0)
        If dr.Table.Columns.Contains("VRStageID") Then mVRStageID = xNullFunctions.iNull(dr.Item("VRStageID"), 0)
        If dr.Table.Columns.Contains("VRComplianceOpenDays") Then mVRComplianceOpenDays = xNullFunctions.iNull(dr.Item("VRComplianceOpenDays"), 0)
        If dr.Table.Columns.Contains("AppliedPaymentSortType") Then
          mAutoApplicationSortType = xNullFunctions.iNull(dr.Item("AppliedPaymentSortType"), 0)
        End If

        If dr.Table.Columns.Contains("FirstSignerID") Then mFirstSignerID = xNullFunctions.iNull(dr.Item("FirstSignerID"), 0)
        If dr.Table.Columns.Contains("FirstSignerType") Then mFirstSignerType = xNullFunctions.iNull(dr.Item("FirstSignerType"), 0)
        If dr.Table.Columns.Contains("SecondSignerID") Then mSecondSignerID = xNullFunctions.iNull(dr.Item("SecondSignerID"), 0)
        If dr.Table.Columns.Contains("SecondSignerType") Then mSecondSignerType = xNullFunctions.iNull(dr.Item("SecondSignerType"), 0)
        ' UnitCount and CommonAreaCount are read a second time with the same guards, giving the
        ' same values as above.
        If dr.Table.Columns.Contains("UnitCount") Then mUnitCount = xNullFunctions.iNull(dr.Item("UnitCount"), 0)
        If dr.Table.Columns.Contains("CommonAreaCount") Then mCommonAreaCount = xNullFunctions.iNull(dr.Item("CommonAreaCount"), 0)
        If dr.Table.Columns.Contains("CheckNameOption") Then mCheckNameOption = xNullFunctions.iNull(dr.Item("CheckNameOption"), 0)
        If dr.Table.Columns.Contains("CheckNameOther") Then mCheckNameOther = xNullFunctions.sNull(dr.Item("CheckNameOther"), 0)
        If dr.Table.Columns.Contains("SigCount") Then mSigCount = xNullFunctions.iNull(dr.Item("SigCount"), 0)
        If dr.Table.Columns.Contains("AccountNumbersRun") Then mAccountNumbersRun = xNullFunctions.bNull(dr.Item("AccountNumbersRun"), 0)
        If dr.Table.Columns.Contains("WorkingCapital") Then mWorkingCapital = xNullFunctions.decNull(dr.Item("WorkingCapital"), 0)
        If dr.Table.Columns.Contains("EnableCentralDisbursing") Then mEnableCentralDisbursing = xNullFunctions.bNull(dr.Item("EnableCentralDisbursing"), 0)
        If dr.Table.Columns.Contains("ACHDescription") Then mACHDesc = xNullFunctions.sNull(dr.Item("ACHDescription"), 0)
        If dr.Table.Columns.Contains("UseSpecifiedRemitAddress") Then mUseSpecifiedRemitAddress = xNullFunctions.bNull(dr.Item("UseSpecifiedRemitAddress"), 0)
        If dr.Table.Columns.Contains("MaxUnits") Then mMaxUnits = xNullFunctions.iNull(dr.Item("MaxUnits"), 0)
        If dr.Table.Columns.Contains("RunAutoApplicationThroughToday") Then mRunAutoApplicationThroughToday = xNullFunctions.bNull(dr.Item("RunAutoApplicationThroughToday"), 0)
        If dr.Table.Columns.Contains("NSFFee") Then
          If IsDBNull(dr.Item("NSFFee")) Then
            ' NULL becomes -1, not 0, so callers can tell an unset fee from a fee of zero. The
            ' DataRow constructor has no -1 case.
            mNSFFee = -1
          Else
            mNSFFee = xNullFunctions.decNull(dr.Item("NSFFee"), 0)
          End If
        End If
        ' A client-level setting is tagged with this ClientID so it is written back on save. The
        ' master fallback is tagged 0 so it is used but never copied into the client row. After
        ' this block mAPGLSetting is never Nothing.
        If dr.Table.Columns.Contains("APGLSetting") Then
          ' The client's own setting wins. MasterAPGLSetting is read only when APGLSetting is
          ' empty, and without a Contains check, so that column must be present whenever
          ' APGLSetting is.
          If xNullFunctions.sNull(dr.Item("APGLSetting"), 0) <> "" Then
            mAPGLSetting = New CashAPGLPostSettings(xNullFunctions.sNull(dr.Item("APGLSetting"), 0))
            mAPGLSetting.ClientID = mClientID
          ElseIf xNullFunctions.sNull(dr.Item("MasterAPGLSetting"), 0) <> "" Then
            mAPGLSetting = New CashAPGLPostSettings(xNullFunctions.sNull(dr.Item("MasterAPGLSetting"), 0))
            mAPGLSetting.ClientID = 0
          End If
          ' When both columns are empty, a setting already held from an earlier load or assignment
          ' is kept. A blank one is created only when none is held.
          If mAPGLSetting Is Nothing Then
            '' we have other deposit but no setting-> now create it 
            mAPGLSetting = New CashAPGLPostSettings
            mAPGLSetting.ClientID = 0
          End If
        Else
          ' Without an APGLSetting column any earlier setting is replaced by a blank one tagged 0,
          ' so LoadDBParams then writes an empty @APGLSetting.
          mAPGLSetting = New CashAPGLPostSettings
          mAPGLSetting.ClientID = 0
        End If
        ' Set only when a row was found.
        Me.IsFullyLoaded = True
      End If
    End If
    Return rc

  End Function
#End Region

#Region " IDisposable Support "
  ''' <summary>
  ''' Guards Dispose so lDT is released at most once.
  ''' </summary>
  Private disposedValue As Boolean
  ''' <summary>
  ''' Releases only the data object. Any error from that is ignored, so disposal never throws, and a
  ''' second call does nothing.
  ''' </summary>
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    If Not disposedValue Then
      If disposing Then
        'Dispose of volatile objects
        Try
          If lDT IsNot Nothing Then lDT.Dispose()
        Catch ex As Exception

        End Try
      End If
    End If
    ' Set outside the disposing check. A call with disposing False also marks the object disposed,
    ' and a later Dispose(True) then does not release lDT.
    disposedValue = True
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Dispose(True)
    ' Tells the runtime not to run a finalizer for this instance once Dispose(True) has run.
    GC.SuppressFinalize(Me)
  End Sub
#End Region

#End Region


End Class
