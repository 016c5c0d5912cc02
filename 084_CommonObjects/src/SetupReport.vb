' Holds two plain data carriers that only store values. SetupReport collects a long list of yes/no
' setup checks. Its row constructor reads each check from the DataRow column with the same name,
' passes the value to bNull with 0 and True, and converts the result with CBool.
' StatementLayoutAssignment links a layout ID to one item, identified by an object type and an ID,
' and keeps an assignment state and a Changed flag. Neither class validates, cross-checks or
' derives any value, so any rule that ties two flags or states together lives in the code that
' fills or reads them.
Imports AlmeVo.xNullFunctions

''' <summary>
''' Every property maps to one private field and one DataRow column, all with the same base name.
''' The setters store the value without raising events or touching any other field, so a caller can
''' overwrite one check after loading and leave the rest as they are.
''' </summary>
Public Class SetupReport

#Region "Private Fields"

    ''' <summary>
    ''' All fields here are Boolean, so each starts False. An instance built with the parameterless
    ''' constructor keeps them False until a setter assigns them. The only link between these fields
    ''' and the source columns is the name string used in the DataRow constructor.
    ''' </summary>
    Private mMasterChartOfAccounts As Boolean
    Private mClientChartOfAccounts As Boolean
    Private mHasBankAccount As Boolean
    ''' <summary>
    ''' Stored as a plain Boolean. Nothing in this class says which basis True stands for, and the
    ''' HasAPIfAccrual flag next to it is read from its own column rather than computed from this
    ''' one.
    ''' </summary>
    Private mAPBasis As Boolean
    ''' <summary>
    ''' Loaded independently of mAPBasis, so the two can disagree if the source row says so. This
    ''' class never reconciles them.
    ''' </summary>
    Private mHasAPIfAccrual As Boolean
    ''' <summary>
    ''' Mirrors mAPBasis for the receivables side. It is also a raw column copy, and nothing here
    ''' relates it to mHasARIfAccrual.
    ''' </summary>
    Private mARBasis As Boolean
    Private mHasARIfAccrual As Boolean
    Private mHasIncomeAccount As Boolean
    Private mHasExpenseAccount As Boolean
    Private mHasEquityAccount As Boolean
    ''' <summary>
    ''' The bank flags that follow are each copied from a separate column, and none is implied by
    ''' another here. For example, BankHasRoutingNumber can be True while HasAtLeastOneAssignedBank
    ''' is False if the row reports it that way.
    ''' </summary>
    Private mHasAtLeastOneAssignedBank As Boolean
    Private mPrimaryBankLinkAssigned As Boolean
    Private mBankHasRoutingNumber As Boolean
    Private mPrimaryBankLinkHasActiveAccountNumber As Boolean
    Private mCheckStartingNumberSet As Boolean
    Private mHasACHAccount As Boolean
    ''' <summary>
    ''' HasAcctCategories and UsesAcctCategories are loaded separately and never combined in this
    ''' class. Any check that needs both must read both properties.
    ''' </summary>
    Private mHasAcctCategories As Boolean
    Private mUsesAcctCategories As Boolean
    Private mBankHasName As Boolean
    Private mBankHasMgmtCoID As Boolean
    Private mBankHasRemitAddr As Boolean
    ''' <summary>
    ''' The lockbox flag and PaymentPostingCodeHasLockboxCode below come from different columns. A
    ''' True in one does not force the other.
    ''' </summary>
    Private mHasLockboxSetup As Boolean
    Private mHasTransactionAccount As Boolean
    Private mHasChargePostingCode As Boolean
    Private mHasPaymentPostingCode As Boolean
    Private mPaymentPostingCodeHasLockboxCode As Boolean
    Private mChargePostingCodeHasACHFlag As Boolean
    Private mHasFinePostingCode As Boolean
    ''' <summary>
    ''' The delinquency and interest flags are independent copies. HasDelinquencyStage is not tied
    ''' to HasDelinquencyProcessAssigned here.
    ''' </summary>
    Private mHasDelinquencyProcessAssigned As Boolean
    Private mHasDelinquencyStage As Boolean
    Private mHasInterestProcess As Boolean
    Private mHasClientVendors As Boolean
    Private mVendorAddressesAreGood As Boolean
    Private mHasVendorTaxIDs As Boolean
    Private mHasVendorActivityTypes As Boolean
    Private mAllVendorsAssignedToActivityType As Boolean
    ''' <summary>
    ''' The billing flags form a sequence by name only. The class never enforces that a current
    ''' record implies a record, or that coverage implies a current record.
    ''' </summary>
    Private mHasBillingRecord As Boolean
    Private mHasCurrentBillingRecord As Boolean
    Private mCurrentBillingRecordsCoverAllUnits As Boolean
    Private mForcedBudgetsHaveBudgets As Boolean
    ''' <summary>
    ''' The group, unit, unit-account and contact flags are each a single column value. None is
    ''' calculated by walking groups or units in this code.
    ''' </summary>
    Private mClientHasGroup As Boolean
    Private mGroupsHaveUnits As Boolean
    Private mUnitsHaveCurrentUnitAccounts As Boolean
    Private mUnitAccountsHavePrimaryOwners As Boolean
    Private mUnitAccountsHaveAcctNumbers As Boolean
    Private mContactsHaveMailingAddresses As Boolean
    Private mUnitsHaveAddresses As Boolean
    Private mHasLegalName As Boolean
    Private mClientHasOfficialAddress As Boolean
    Private mClientHasBillingAddress As Boolean
    ''' <summary>
    ''' Arrives as one combined column value. Unlike mAPBasis and mHasAPIfAccrual, this class
    ''' performs no AND of its own to produce it.
    ''' </summary>
    Private mIsAccrualAndHasAPGLAccount As Boolean
    Private mHasRetainedEarningsGLAccount As Boolean
    Private mHasCostCentersIfForced As Boolean
    ''' <summary>
    ''' The compliance, violation and notification flags at the end of the list follow the same
    ''' pattern. Each one is read once from its column and has no dependency on the others.
    ''' </summary>
    Private mHasNPComplianceID As Boolean
    Private mHasCompliancePostingCode As Boolean
    Private mHasComplianceTransactionAccount As Boolean
    Private mHasViolationTemplates As Boolean
    Private mHasViolationTemplatesForClient As Boolean
    Private mHasNotificationProcess As Boolean
    Private mAllHaveNotificationStages As Boolean

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Each property from here on is a bare get/set pair over the field with the same name plus an
    ''' m prefix. Reading one before any load or set returns False.
    ''' </summary>
    Public Property MasterChartOfAccounts As Boolean
        Get
            Return mMasterChartOfAccounts
        End Get
        Set(value As Boolean)
            mMasterChartOfAccounts = value
        End Set
    End Property

    Public Property ClientChartOfAccounts As Boolean
        Get
            Return mClientChartOfAccounts
        End Get
        Set(value As Boolean)
            mClientChartOfAccounts = value
        End Set
    End Property

    Public Property HasBankAccount As Boolean
        Get
            Return mHasBankAccount
        End Get
        Set(value As Boolean)
            mHasBankAccount = value
        End Set
    End Property

    Public Property APBasis As Boolean
        Get
            Return mAPBasis
        End Get
        Set(value As Boolean)
            mAPBasis = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the stored flag unchanged. Setting it does not update APBasis or
    ''' IsAccrualAndHasAPGLAccount, so callers that change one must keep related flags consistent
    ''' themselves.
    ''' </summary>
    Public Property HasAPIfAccrual As Boolean
        Get
            Return mHasAPIfAccrual
        End Get
        Set(value As Boolean)
            mHasAPIfAccrual = value
        End Set
    End Property

    Public Property ARBasis As Boolean
        Get
            Return mARBasis
        End Get
        Set(value As Boolean)
            mARBasis = value
        End Set
    End Property

    Public Property HasARIfAccrual As Boolean
        Get
            Return mHasARIfAccrual
        End Get
        Set(value As Boolean)
            mHasARIfAccrual = value
        End Set
    End Property

    Public Property HasIncomeAccount As Boolean
        Get
            Return mHasIncomeAccount
        End Get
        Set(value As Boolean)
            mHasIncomeAccount = value
        End Set
    End Property

    Public Property HasExpenseAccount As Boolean
        Get
            Return mHasExpenseAccount
        End Get
        Set(value As Boolean)
            mHasExpenseAccount = value
        End Set
    End Property

    Public Property HasEquityAccount As Boolean
        Get
            Return mHasEquityAccount
        End Get
        Set(value As Boolean)
            mHasEquityAccount = value
        End Set
    End Property

    ''' <summary>
    ''' The setter changes only this flag. PrimaryBankLinkAssigned and the other bank checks keep
    ''' whatever values they already had.
    ''' </summary>
    Public Property HasAtLeastOneAssignedBank As Boolean
        Get
            Return mHasAtLeastOneAssignedBank
        End Get
        Set(value As Boolean)
            mHasAtLeastOneAssignedBank = value
        End Set
    End Property

    Public Property PrimaryBankLinkAssigned As Boolean
        Get
            Return mPrimaryBankLinkAssigned
        End Get
        Set(value As Boolean)
            mPrimaryBankLinkAssigned = value
        End Set
    End Property

    Public Property BankHasRoutingNumber As Boolean
        Get
            Return mBankHasRoutingNumber
        End Get
        Set(value As Boolean)
            mBankHasRoutingNumber = value
        End Set
    End Property

    Public Property PrimaryBankLinkHasActiveAccountNumber As Boolean
        Get
            Return mPrimaryBankLinkHasActiveAccountNumber
        End Get
        Set(value As Boolean)
            mPrimaryBankLinkHasActiveAccountNumber = value
        End Set
    End Property

    Public Property CheckStartingNumberSet As Boolean
        Get
            Return mCheckStartingNumberSet
        End Get
        Set(value As Boolean)
            mCheckStartingNumberSet = value
        End Set
    End Property

    Public Property HasACHAccount As Boolean
        Get
            Return mHasACHAccount
        End Get
        Set(value As Boolean)
            mHasACHAccount = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the loaded value as is. A caller deciding whether categories matter has to read
    ''' UsesAcctCategories as well.
    ''' </summary>
    Public Property HasAcctCategories As Boolean
        Get
            Return mHasAcctCategories
        End Get
        Set(value As Boolean)
            mHasAcctCategories = value
        End Set
    End Property

    Public Property UsesAcctCategories As Boolean
        Get
            Return mUsesAcctCategories
        End Get
        Set(value As Boolean)
            mUsesAcctCategories = value
        End Set
    End Property

    Public Property BankHasName As Boolean
        Get
            Return mBankHasName
        End Get
        Set(value As Boolean)
            mBankHasName = value
        End Set
    End Property

    Public Property BankHasMgmtCoID As Boolean
        Get
            Return mBankHasMgmtCoID
        End Get
        Set(value As Boolean)
            mBankHasMgmtCoID = value
        End Set
    End Property

    Public Property BankHasRemitAddr As Boolean
        Get
            Return mBankHasRemitAddr
        End Get
        Set(value As Boolean)
            mBankHasRemitAddr = value
        End Set
    End Property

    Public Property HasLockboxSetup As Boolean
        Get
            Return mHasLockboxSetup
        End Get
        Set(value As Boolean)
            mHasLockboxSetup = value
        End Set
    End Property

    Public Property HasTransactionAccount As Boolean
        Get
            Return mHasTransactionAccount
        End Get
        Set(value As Boolean)
            mHasTransactionAccount = value
        End Set
    End Property

    Public Property HasChargePostingCode As Boolean
        Get
            Return mHasChargePostingCode
        End Get
        Set(value As Boolean)
            mHasChargePostingCode = value
        End Set
    End Property

    Public Property HasPaymentPostingCode As Boolean
        Get
            Return mHasPaymentPostingCode
        End Get
        Set(value As Boolean)
            mHasPaymentPostingCode = value
        End Set
    End Property

    Public Property PaymentPostingCodeHasLockboxCode As Boolean
        Get
            Return mPaymentPostingCodeHasLockboxCode
        End Get
        Set(value As Boolean)
            mPaymentPostingCodeHasLockboxCode = value
        End Set
    End Property

    Public Property ChargePostingCodeHasACHFlag As Boolean
        Get
            Return mChargePostingCodeHasACHFlag
        End Get
        Set(value As Boolean)
            mChargePostingCodeHasACHFlag = value
        End Set
    End Property

    Public Property HasFinePostingCode As Boolean
        Get
            Return mHasFinePostingCode
        End Get
        Set(value As Boolean)
            mHasFinePostingCode = value
        End Set
    End Property

    Public Property HasDelinquencyProcessAssigned As Boolean
        Get
            Return mHasDelinquencyProcessAssigned
        End Get
        Set(value As Boolean)
            mHasDelinquencyProcessAssigned = value
        End Set
    End Property

    Public Property HasDelinquencyStage As Boolean
        Get
            Return mHasDelinquencyStage
        End Get
        Set(value As Boolean)
            mHasDelinquencyStage = value
        End Set
    End Property

    Public Property HasInterestProcess As Boolean
        Get
            Return mHasInterestProcess
        End Get
        Set(value As Boolean)
            mHasInterestProcess = value
        End Set
    End Property

    Public Property HasClientVendors As Boolean
        Get
            Return mHasClientVendors
        End Get
        Set(value As Boolean)
            mHasClientVendors = value
        End Set
    End Property

    Public Property VendorAddressesAreGood As Boolean
        Get
            Return mVendorAddressesAreGood
        End Get
        Set(value As Boolean)
            mVendorAddressesAreGood = value
        End Set
    End Property

    Public Property HasVendorTaxIDs As Boolean
        Get
            Return mHasVendorTaxIDs
        End Get
        Set(value As Boolean)
            mHasVendorTaxIDs = value
        End Set
    End Property

    Public Property HasVendorActivityTypes As Boolean
        Get
            Return mHasVendorActivityTypes
        End Get
        Set(value As Boolean)
            mHasVendorActivityTypes = value
        End Set
    End Property

    Public Property AllVendorsAssignedToActivityType As Boolean
        Get
            Return mAllVendorsAssignedToActivityType
        End Get
        Set(value As Boolean)
            mAllVendorsAssignedToActivityType = value
        End Set
    End Property

    ''' <summary>
    ''' Billing checks are exposed individually, so a caller can tell which step of the billing
    ''' setup is missing rather than getting one combined result.
    ''' </summary>
    Public Property HasBillingRecord As Boolean
        Get
            Return mHasBillingRecord
        End Get
        Set(value As Boolean)
            mHasBillingRecord = value
        End Set
    End Property

    Public Property HasCurrentBillingRecord As Boolean
        Get
            Return mHasCurrentBillingRecord
        End Get
        Set(value As Boolean)
            mHasCurrentBillingRecord = value
        End Set
    End Property

    Public Property CurrentBillingRecordsCoverAllUnits As Boolean
        Get
            Return mCurrentBillingRecordsCoverAllUnits
        End Get
        Set(value As Boolean)
            mCurrentBillingRecordsCoverAllUnits = value
        End Set
    End Property

    Public Property ForcedBudgetsHaveBudgets As Boolean
        Get
            Return mForcedBudgetsHaveBudgets
        End Get
        Set(value As Boolean)
            mForcedBudgetsHaveBudgets = value
        End Set
    End Property

    Public Property ClientHasGroup As Boolean
        Get
            Return mClientHasGroup
        End Get
        Set(value As Boolean)
            mClientHasGroup = value
        End Set
    End Property

    Public Property GroupsHaveUnits As Boolean
        Get
            Return mGroupsHaveUnits
        End Get
        Set(value As Boolean)
            mGroupsHaveUnits = value
        End Set
    End Property

    Public Property UnitsHaveCurrentUnitAccounts As Boolean
        Get
            Return mUnitsHaveCurrentUnitAccounts
        End Get
        Set(value As Boolean)
            mUnitsHaveCurrentUnitAccounts = value
        End Set
    End Property

    Public Property UnitAccountsHavePrimaryOwners As Boolean
        Get
            Return mUnitAccountsHavePrimaryOwners
        End Get
        Set(value As Boolean)
            mUnitAccountsHavePrimaryOwners = value
        End Set
    End Property

    Public Property UnitAccountsHaveAcctNumbers As Boolean
        Get
            Return mUnitAccountsHaveAcctNumbers
        End Get
        Set(value As Boolean)
            mUnitAccountsHaveAcctNumbers = value
        End Set
    End Property

    Public Property ContactsHaveMailingAddresses As Boolean
        Get
            Return mContactsHaveMailingAddresses
        End Get
        Set(value As Boolean)
            mContactsHaveMailingAddresses = value
        End Set
    End Property

    Public Property UnitsHaveAddresses As Boolean
        Get
            Return mUnitsHaveAddresses
        End Get
        Set(value As Boolean)
            mUnitsHaveAddresses = value
        End Set
    End Property

    Public Property HasLegalName As Boolean
        Get
            Return mHasLegalName
        End Get
        Set(value As Boolean)
            mHasLegalName = value
        End Set
    End Property

    Public Property ClientHasOfficialAddress As Boolean
        Get
            Return mClientHasOfficialAddress
        End Get
        Set(value As Boolean)
            mClientHasOfficialAddress = value
        End Set
    End Property

    Public Property ClientHasBillingAddress As Boolean
        Get
            Return mClientHasBillingAddress
        End Get
        Set(value As Boolean)
            mClientHasBillingAddress = value
        End Set
    End Property

    ''' <summary>
    ''' The combined condition is whatever the source column held. Reading APBasis and
    ''' HasAPIfAccrual separately can give a different picture, because nothing here recomputes this
    ''' value from them.
    ''' </summary>
    Public Property IsAccrualAndHasAPGLAccount As Boolean
        Get
            Return mIsAccrualAndHasAPGLAccount
        End Get
        Set(value As Boolean)
            mIsAccrualAndHasAPGLAccount = value
        End Set
    End Property

    Public Property HasRetainedEarningsGLAccount As Boolean
        Get
            Return mHasRetainedEarningsGLAccount
        End Get
        Set(value As Boolean)
            mHasRetainedEarningsGLAccount = value
        End Set
    End Property

    Public Property HasCostCentersIfForced As Boolean
        Get
            Return mHasCostCentersIfForced
        End Get
        Set(value As Boolean)
            mHasCostCentersIfForced = value
        End Set
    End Property

    Public Property HasNPComplianceID As Boolean
        Get
            Return mHasNPComplianceID
        End Get
        Set(value As Boolean)
            mHasNPComplianceID = value
        End Set
    End Property

    Public Property HasCompliancePostingCode As Boolean
        Get
            Return mHasCompliancePostingCode
        End Get
        Set(value As Boolean)
            mHasCompliancePostingCode = value
        End Set
    End Property

    Public Property HasComplianceTransactionAccount As Boolean
        Get
            Return mHasComplianceTransactionAccount
        End Get
        Set(value As Boolean)
            mHasComplianceTransactionAccount = value
        End Set
    End Property

    Public Property HasViolationTemplates As Boolean
        Get
            Return mHasViolationTemplates
        End Get
        Set(value As Boolean)
            mHasViolationTemplates = value
        End Set
    End Property

    Public Property HasViolationTemplatesForClient As Boolean
        Get
            Return mHasViolationTemplatesForClient
        End Get
        Set(value As Boolean)
            mHasViolationTemplatesForClient = value
        End Set
    End Property

    Public Property HasNotificationProcess As Boolean
        Get
            Return mHasNotificationProcess
        End Get
        Set(value As Boolean)
            mHasNotificationProcess = value
        End Set
    End Property

    ''' <summary>
    ''' The last check in the list. Like the others, it is a simple stored Boolean with no side
    ''' effects on get or set.
    ''' </summary>
    Public Property AllHaveNotificationStages As Boolean
        Get
            Return mAllHaveNotificationStages
        End Get
        Set(value As Boolean)
            mAllHaveNotificationStages = value
        End Set
    End Property

#End Region

#Region "Public Constructors"

    ''' <summary>
    ''' Leaves every check at its Boolean default of False. A report built this way reads as if no
    ''' check passed until setters change the flags.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Fills every field from dr in declaration order. Each column is looked up by name, so dr must
    ''' come from a table that contains every listed column. DataRow raises ArgumentException at the
    ''' first missing column, and the constructor then stops without returning an instance. A null
    ''' dr raises NullReferenceException at the first lookup.
    ''' </summary>
    Public Sub New(dr As DataRow)
        ' bNull receives the raw column value together with 0 and True, and CBool then turns its
        ' result into a flag. A numeric 0 gives False and any other number gives True. For
        ' example, a column holding 1 sets the field True, and one holding 0 sets it False. A
        ' result CBool cannot convert, such as a string other than True or False, raises
        ' InvalidCastException.
        mMasterChartOfAccounts = CBool(bNull(dr("MasterChartOfAccounts"), 0, True))
        mClientChartOfAccounts = CBool(bNull(dr("ClientChartOfAccounts"), 0, True))
        mHasBankAccount = CBool(bNull(dr("HasBankAccount"), 0, True))
        ' As on every line here, the basis flag is taken straight from its column. It is not
        ' checked against HasAPIfAccrual, which is read on the line right after it.
        mAPBasis = CBool(bNull(dr("APBasis"), 0, True))
        mHasAPIfAccrual = CBool(bNull(dr("HasAPIfAccrual"), 0, True))
        mARBasis = CBool(bNull(dr("ARBasis"), 0, True))
        mHasARIfAccrual = CBool(bNull(dr("HasARIfAccrual"), 0, True))
        mHasIncomeAccount = CBool(bNull(dr("HasIncomeAccount"), 0, True))
        mHasExpenseAccount = CBool(bNull(dr("HasExpenseAccount"), 0, True))
        mHasEquityAccount = CBool(bNull(dr("HasEquityAccount"), 0, True))
        mHasAtLeastOneAssignedBank = CBool(bNull(dr("HasAtLeastOneAssignedBank"), 0, True))
        mPrimaryBankLinkAssigned = CBool(bNull(dr("PrimaryBankLinkAssigned"), 0, True))
        mBankHasRoutingNumber = CBool(bNull(dr("BankHasRoutingNumber"), 0, True))
        ' Copied with the same conversion as the other bank checks. The constructor does not
        ' require PrimaryBankLinkAssigned to be True first.
        mPrimaryBankLinkHasActiveAccountNumber = CBool(bNull(dr("PrimaryBankLinkHasActiveAccountNumber"), 0, True))
        mCheckStartingNumberSet = CBool(bNull(dr("CheckStartingNumberSet"), 0, True))
        mHasACHAccount = CBool(bNull(dr("HasACHAccount"), 0, True))
        mHasAcctCategories = CBool(bNull(dr("HasAcctCategories"), 0, True))
        mUsesAcctCategories = CBool(bNull(dr("UsesAcctCategories"), 0, True))
        mBankHasName = CBool(bNull(dr("BankHasName"), 0, True))
        mBankHasMgmtCoID = CBool(bNull(dr("BankHasMgmtCoID"), 0, True))
        mBankHasRemitAddr = CBool(bNull(dr("BankHasRemitAddr"), 0, True))
        mHasLockboxSetup = CBool(bNull(dr("HasLockboxSetup"), 0, True))
        mHasTransactionAccount = CBool(bNull(dr("HasTransactionAccount"), 0, True))
        mHasChargePostingCode = CBool(bNull(dr("HasChargePostingCode"), 0, True))
        mHasPaymentPostingCode = CBool(bNull(dr("HasPaymentPostingCode"), 0, True))
        ' Read as given. A row can report a lockbox code on the payment posting code even when
        ' HasPaymentPostingCode is False.
        mPaymentPostingCodeHasLockboxCode = CBool(bNull(dr("PaymentPostingCodeHasLockboxCode"), 0, True))
        mChargePostingCodeHasACHFlag = CBool(bNull(dr("ChargePostingCodeHasACHFlag"), 0, True))
        mHasFinePostingCode = CBool(bNull(dr("HasFinePostingCode"), 0, True))
        mHasDelinquencyProcessAssigned = CBool(bNull(dr("HasDelinquencyProcessAssigned"), 0, True))
        mHasDelinquencyStage = CBool(bNull(dr("HasDelinquencyStage"), 0, True))
        mHasInterestProcess = CBool(bNull(dr("HasInterestProcess"), 0, True))
        mHasClientVendors = CBool(bNull(dr("HasClientVendors"), 0, True))
        mVendorAddressesAreGood = CBool(bNull(dr("VendorAddressesAreGood"), 0, True))
        mHasVendorTaxIDs = CBool(bNull(dr("HasVendorTaxIDs"), 0, True))
        mHasVendorActivityTypes = CBool(bNull(dr("HasVendorActivityTypes"), 0, True))
        mAllVendorsAssignedToActivityType = CBool(bNull(dr("AllVendorsAssignedToActivityType"), 0, True))
        mHasBillingRecord = CBool(bNull(dr("HasBillingRecord"), 0, True))
        mHasCurrentBillingRecord = CBool(bNull(dr("HasCurrentBillingRecord"), 0, True))
        ' The constructor never compares this flag to HasCurrentBillingRecord, so the row alone
        ' decides whether coverage can be True when no current record exists.
        mCurrentBillingRecordsCoverAllUnits = CBool(bNull(dr("CurrentBillingRecordsCoverAllUnits"), 0, True))
        mForcedBudgetsHaveBudgets = CBool(bNull(dr("ForcedBudgetsHaveBudgets"), 0, True))
        mClientHasGroup = CBool(bNull(dr("ClientHasGroup"), 0, True))
        mGroupsHaveUnits = CBool(bNull(dr("GroupsHaveUnits"), 0, True))
        mUnitsHaveCurrentUnitAccounts = CBool(bNull(dr("UnitsHaveCurrentUnitAccounts"), 0, True))
        mUnitAccountsHavePrimaryOwners = CBool(bNull(dr("UnitAccountsHavePrimaryOwners"), 0, True))
        mUnitAccountsHaveAcctNumbers = CBool(bNull(dr("UnitAccountsHaveAcctNumbers"), 0, True))
        mContactsHaveMailingAddresses = CBool(bNull(dr("ContactsHaveMailingAddresses"), 0, True))
        mUnitsHaveAddresses = CBool(bNull(dr("UnitsHaveAddresses"), 0, True))
        mHasLegalName = CBool(bNull(dr("HasLegalName"), 0, True))
        mClientHasOfficialAddress = CBool(bNull(dr("ClientHasOfficialAddress"), 0, True))
        mClientHasBillingAddress = CBool(bNull(dr("ClientHasBillingAddress"), 0, True))
        ' One column supplies the already combined condition. The two AP flags read earlier are
        ' not consulted.
        mIsAccrualAndHasAPGLAccount = CBool(bNull(dr("IsAccrualAndHasAPGLAccount"), 0, True))
        mHasRetainedEarningsGLAccount = CBool(bNull(dr("HasRetainedEarningsGLAccount"), 0, True))
        mHasCostCentersIfForced = CBool(bNull(dr("HasCostCentersIfForced"), 0, True))
        mHasNPComplianceID = CBool(bNull(dr("HasNPComplianceID"), 0, True))
        mHasCompliancePostingCode = CBool(bNull(dr("HasCompliancePostingCode"), 0, True))
        mHasComplianceTransactionAccount = CBool(bNull(dr("HasComplianceTransactionAccount"), 0, True))
        mHasViolationTemplates = CBool(bNull(dr("HasViolationTemplates"), 0, True))
        mHasViolationTemplatesForClient = CBool(bNull(dr("HasViolationTemplatesForClient"), 0, True))
        mHasNotificationProcess = CBool(bNull(dr("HasNotificationProcess"), 0, True))
        ' The last column read. Adding a new check means adding a field, a property and a matching
        ' line here with the exact column name. Otherwise the new flag stays False even when the
        ' row carries it.
        mAllHaveNotificationStages = CBool(bNull(dr("AllHaveNotificationStages"), 0, True))
    End Sub

#End Region

End Class

''' <summary>
''' Pairs a layout ID with one item, identified by ItemType plus ItemID, and an assignment state.
''' Nothing here checks that the IDs exist or are positive. A default instance holds 0 for both IDs,
''' the zero member of ObjectTypes and Unassigned.
''' </summary>
Public Class StatementLayoutAssignment

#Region "Private Fields"

    Private mLayoutID As Integer
    ''' <summary>
    ''' Uses the shared AlmeVo.Enums.ObjectTypes enum. A default instance holds that enum's zero
    ''' value until a constructor argument or the setter replaces it.
    ''' </summary>
    Private mItemType As AlmeVo.Enums.ObjectTypes
    Private mItemID As Integer
    ''' <summary>
    ''' Starts as Unassigned, the enum's zero value, unless the four-argument constructor or the
    ''' setter provides another state.
    ''' </summary>
    Private mAssignState As AssignStates
    ''' <summary>
    ''' Only the four-argument constructor sets this flag to True. The setters for the other fields
    ''' leave it unchanged, so code that edits an assignment through them must set Changed itself if
    ''' it relies on the flag.
    ''' </summary>
    Private mChanged As Boolean

#End Region

#Region "Public Enums"

    ''' <summary>
    ''' The values are fixed at 0, 1 and 2, so a state stored as an integer maps back to the same
    ''' member. Renumbering them would change what stored numbers mean. Only Unassigned, being 0, is
    ''' what a new instance or a cast from 0 yields, which sets it apart from DoNotAssign.
    ''' </summary>
    Public Enum AssignStates
        Unassigned = 0
        DoNotAssign = 1
        Assigned = 2
    End Enum

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Stores any integer without range checks. The parameterless constructor leaves it 0.
    ''' </summary>
    Public Property LayoutID As Integer
        Get
            Return mLayoutID
        End Get
        Set(value As Integer)
            mLayoutID = value
        End Set
    End Property

    ''' <summary>
    ''' Together with ItemID, this names the item the layout applies to. Changing it does not mark
    ''' the assignment as changed.
    ''' </summary>
    Public Property ItemType As AlmeVo.Enums.ObjectTypes
        Get
            Return mItemType
        End Get
        Set(value As AlmeVo.Enums.ObjectTypes)
            mItemType = value
        End Set
    End Property

    Public Property ItemID As Integer
        Get
            Return mItemID
        End Get
        Set(value As Integer)
            mItemID = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any AssignStates value, including integers cast to the enum outside 0 to 2, since
    ''' Visual Basic enums do not reject undefined values.
    ''' </summary>
    Public Property AssignState As AssignStates
        Get
            Return mAssignState
        End Get
        Set(value As AssignStates)
            mAssignState = value
        End Set
    End Property

    ''' <summary>
    ''' A plain flag with no automatic tracking. Setting LayoutID, ItemType, ItemID or AssignState
    ''' never changes it, and nothing in this class resets it to False.
    ''' </summary>
    Public Property Changed As Boolean
        Get
            Return mChanged
        End Get
        Set(value As Boolean)
            mChanged = value
        End Set
    End Property

#End Region

#Region "Public Constructors"

    ''' <summary>
    ''' Leaves Changed False, unlike the other constructor. An instance built here and then filled
    ''' through setters is not marked as changed.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies all four arguments without validation and marks the instance as changed, even when
    ''' its state matches an earlier one. For example, New(5, t, 12, AssignStates.Assigned) yields
    ''' LayoutID 5, ItemID 12, state 2 and Changed True.
    ''' </summary>
    Public Sub New(lID As Integer,
                   typ As AlmeVo.Enums.ObjectTypes,
                   iID As Integer,
                   aState As AssignStates)
        mLayoutID = lID
        mItemType = typ
        mItemID = iID
        mAssignState = aState
        ' Set last and without conditions, so the flag is True whatever the arguments were,
        ' including a state of Unassigned.
        mChanged = True
    End Sub

#End Region

End Class
