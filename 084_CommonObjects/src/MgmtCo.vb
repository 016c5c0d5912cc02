' Holds one management company's settings in memory, reading them from the database when an
' instance is built and writing them back through Save. Each constructor first stores the caller's
' user, and optionally a data object, in shared globals, then LoadSettings reads the stored
' procedure result, a few named rows of the Settings table and the client closing data. Save sends
' every field through LoadDBParams to SaveMgmtCoSettings, then stores or clears the logo blob. The
' logo and the AP/GL description settings are created on first read rather than at load.
Imports System.Drawing.Imaging
Imports System.IO
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports LoggingService
Imports SharedObjects
Imports SharedObjects.Globals

Public Class MgmtCo

    Private mMgmtCoID As Integer
    Private mCustomerID As Integer
    Private mName As String = ""
    Private mAddress As New Address
    Private mPhone As String = ""
    Private mFax As String = ""
    ''' <summary>
    ''' Stays Nothing until Logo is read (which downloads it) or assigned, so an untouched instance
    ''' never carries image data.
    ''' </summary>
    Private mLogo As Bitmap
    ''' <summary>
    ''' Set only by the Logo setter. It lets Save tell an assignment of Nothing, which clears the
    ''' stored blob, apart from a logo that was never touched, which is left alone.
    ''' </summary>
    Private mLogoSet As Boolean = False

    ' Statment settings.
    Private mStatementCombineTAccts As Boolean
    Private mStatementGroupSubTotal As Boolean
    Private mStatementFrequency As Integer = 0
    ''' <summary>
    ''' Fallback when the procedure returns no rows; a loaded row overwrites it with whatever the
    ''' database holds, zero included.
    ''' </summary>
    Private mStatementDay As Integer = 15
    ''' <summary>
    ''' LoadSettings maps a stored 0 back to this same 15, so a zero late day never survives a load.
    ''' </summary>
    Private mDefaultStatementLateDay As Integer = 15
    Private mDefaultStatementFixedLateFee As Decimal = 0.00
    Private mDefaultStatementPercentageLateFee As Decimal = 0.00
    Private mLFType As Client.LateFeeTypes = Client.LateFeeTypes.Fixed
    Private mStatementZeroBalance As Boolean = True
    Private mStatementACH As Boolean = True
    Private mStatementNote As String = ""
    Private mStatementDelinquent As Boolean = True

    ' Payment acceptance settings
    Private mAcceptedPaymentTypes As Integer = 0
    ''' <summary>
    ''' Enum value 0 until LoadSettings copies the stored integer in.
    ''' </summary>
    Private mPeriodClosingType As PeriodClosingTypes = 0
    Private mUseDelimiter As Boolean = True
    Private mUseSuffix As Boolean = False
    Private mMaintenanceCompany As Boolean = False
    Private mDefaultSalesTaxOnLabor As Boolean = False
    Private mSalesTaxCode As String = ""
    Private mAchStatementNote As String = ""
    ''' <summary>
    ''' Used only when no row is loaded, since LoadSettings always overwrites it from
    ''' AccountNumberSetting.
    ''' </summary>
    Private mAccountNumberSetting As AccountNumberSettings = AccountNumberSettings.Modulus11
    Private mAccountNumberMinLength As Integer
    ''' <summary>
    ''' Kept in step with UseDelimiter by that property's setter ("-" or ""). LoadSettings writes
    ''' mUseDelimiter directly without touching this field, so AccountNumberDelimiter checks the
    ''' flag again.
    ''' </summary>
    Private mAccountNumberDelimiter As String = "-"
    ''' <summary>
    ''' Nothing until LoadSettings finds an APGLSettingID column or CashAPGLDescriptionSetting is
    ''' first read. The getter then creates a default instance.
    ''' </summary>
    Private mAPGLSettings As CashAPGLPostSettings

    ' Paylease integration
    Private mUsePaylease As Boolean = False
    Private mPayleaseMgmtCoID As String = ""

    Private mEnableCentralDisbursing As Boolean = False
    Private mEnableThirdPartyVendorPayments1 As Boolean = False
    Private mEnableDelinquencyInterest As Boolean = False

    Private mUseCaliberWeb2 As Boolean = False

    ' Actions
    Private mUseEscrowDocs As Boolean = True
    Private mTrackVendorInsurance As Boolean = True
    Private mNoInsuranceIsExpired As Boolean = True
    Private mUseWordPrintDialog As Boolean = False
    Private mUseRental As Boolean = False
    Private mUseOfficialAddress As Boolean = False
    Private mUseAbbreviatedStubInformation As Boolean = False
    ''' <summary>
    ''' Default window in days. LoadSettings also maps a stored NULL or 0 to 180, so a value of zero
    ''' never comes from the database.
    ''' </summary>
    Private mPostingLimitDays As Integer = 180
    Private mAPAppendLongDesc As Boolean = False
    Private mDoubleNamesForCouponsAndStatements As Boolean = False

    ' Client functionality settings
    Private mAssignUsersBasedOnCostCenters As Boolean

    ' Vendor Rating
    Private mPromptForVendorRating As Boolean = False

    ' Company Management Setting
    Private mbAllowCompanyMgmt As Boolean = False

    ' Corporate Accounting Setting
    Private mbAllowCorporateAccountingCharges As Boolean = False

    Private mbAllowMutualPay As Boolean = False
    Private mbAllowVeltalixPayAutomation As Boolean = False
    Private mbAllowAvidPayAutomation As Boolean = False

    ' APAutomation
    Private mAPAutomation_EnablePostToGL As Boolean = False
    Private mAPAutomation_PostToGLDate As APAutomationDate = APAutomationDate.CurrentDate

    Private mAPAutomation_EnableAPApproval As Boolean = False
    Private mAPAutomation_APApprovalDate As APAutomationDate = APAutomationDate.CurrentDate

    Private mAPAutomation_EnableManagerApproval As Boolean = False
    Private mAPAutomation_ManagerApprovalDate As APAutomationDate = APAutomationDate.CurrentDate

    ''' <summary>
    ''' Defaults to True, so a database without the OnlyShowLast4Digits column keeps this on.
    ''' </summary>
    Private mbOnlyShowLast4Digits As Boolean = True

    ' NSF fee
    Private mNSFFee As Decimal

    ' iColligo integration
    Private mUseiColligoIntegration As Boolean = False
    Private miColligoAlwaysGenerateNewMatters As Boolean = True

    ' Turn Back On import invoices
    Private mTurnBackOnImportInvoices As Boolean = False

    Private mAutoFines As Boolean = False

    Private mLogoLastChangeDate As Date

    Private mWebsite As String = ""

    Private mEnableSendLetterOnClose As Boolean
    Private mSendStatementsAllPrimary As Boolean = False
    Private mIncludeQRCodeStatements As Boolean = False

    Public Property AllowCorporateAccountingCharges() As Boolean
        Get
            Return mbAllowCorporateAccountingCharges
        End Get
        Set(ByVal value As Boolean)
            mbAllowCorporateAccountingCharges = value
        End Set
    End Property
    Public Property AllowCompanyMgmt() As Boolean
        Get
            Return mbAllowCompanyMgmt
        End Get
        Set(ByVal value As Boolean)
            mbAllowCompanyMgmt = value
        End Set
    End Property
    Public Property PromptForVendorRating() As Boolean
        Get
            Return mPromptForVendorRating
        End Get
        Set(ByVal Value As Boolean)
            mPromptForVendorRating = Value
        End Set
    End Property
    Public Property NSFFee() As Decimal
        Get
            Return mNSFFee
        End Get
        Set(ByVal Value As Decimal)
            mNSFFee = Value
        End Set
    End Property
    Public Property UseiColligoIntegration() As Boolean
        Get
            Return mUseiColligoIntegration
        End Get
        Set(ByVal Value As Boolean)
            mUseiColligoIntegration = Value
        End Set
    End Property

    Public Property iColligoAlwaysGenerateNewMatters() As Boolean
        Get
            Return miColligoAlwaysGenerateNewMatters
        End Get
        Set(ByVal Value As Boolean)
            miColligoAlwaysGenerateNewMatters = Value
        End Set
    End Property
    Public Property AssignUsersBasedOnCostCenters() As Boolean
        Get
            Return mAssignUsersBasedOnCostCenters
        End Get
        Set(ByVal Value As Boolean)
            mAssignUsersBasedOnCostCenters = Value
        End Set
    End Property
    Public Property APAppendLongDesc1() As Boolean
        Get
            Return mAPAppendLongDesc
        End Get
        Set(ByVal Value As Boolean)
            mAPAppendLongDesc = Value
        End Set
    End Property
    Public Property DoubleNamesForCouponsAndStatements() As Boolean
        Get
            Return mDoubleNamesForCouponsAndStatements
        End Get
        Set(ByVal Value As Boolean)
            mDoubleNamesForCouponsAndStatements = Value
        End Set
    End Property

    Public Property NoInsuranceIsExpired() As Boolean
        Get
            Return mNoInsuranceIsExpired
        End Get
        Set(ByVal Value As Boolean)
            mNoInsuranceIsExpired = Value
        End Set
    End Property
    Public Property UseWordPrintDialog() As Boolean
        Get
            Return mUseWordPrintDialog
        End Get
        Set(ByVal Value As Boolean)
            mUseWordPrintDialog = Value
        End Set
    End Property
    Public Property CustomerID As Integer
        Get
            Return mCustomerID
        End Get
        Set(ByVal Value As Integer)
            mCustomerID = Value
        End Set
    End Property
    Public Property PostingLimitDays As Integer
        Get
            Return mPostingLimitDays
        End Get
        Set(ByVal Value As Integer)
            mPostingLimitDays = Value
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
    Public ReadOnly Property UseResaleDocs() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Property UseRental() As Boolean
        Get
            Return mUseRental
        End Get
        Set(ByVal Value As Boolean)
            mUseRental = Value
        End Set
    End Property
    Public Property UseOfficialAddressOnChecks() As Boolean
        Get
            Return mUseOfficialAddress
        End Get
        Set(ByVal Value As Boolean)
            mUseOfficialAddress = Value
        End Set
    End Property
    Public Property UseAbbreviatedStubInformation() As Boolean
        Get
            Return mUseAbbreviatedStubInformation
        End Get
        Set(ByVal Value As Boolean)
            mUseAbbreviatedStubInformation = Value
        End Set
    End Property
    Public Property MgmtCoID() As Int32
        Get
            Return mMgmtCoID
        End Get
        Set(ByVal Value As Int32)
            mMgmtCoID = Value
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
    Public Property Address() As Address
        Get
            Return mAddress
        End Get
        Set(ByVal Value As Address)
            mAddress = Value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return mPhone
        End Get
        Set(ByVal Value As String)
            mPhone = Value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return mFax
        End Get
        Set(ByVal Value As String)
            mFax = Value
        End Set
    End Property

    Public Property AccountNumberSetting() As AccountNumberSettings
        Get
            Return mAccountNumberSetting
        End Get
        Set(ByVal Value As AccountNumberSettings)
            mAccountNumberSetting = Value
        End Set
    End Property

    Public Property AccountNumberMinLength() As Int32
        Get
            Return mAccountNumberMinLength
        End Get
        Set(ByVal Value As Int32)
            mAccountNumberMinLength = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only view that depends on two fields. With mUseDelimiter False it returns "" even if
    ''' the field still holds "-". With the flag True it returns the stored delimiter, normally "-".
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
    ''' Lazy getter that never returns Nothing. The first read after a load without an APGLSettingID
    ''' column builds a default CashAPGLPostSettings, and LoadDBParams relies on that when it calls
    ''' GetDBValueString.
    ''' </summary>
    Public Property CashAPGLDescriptionSetting() As CashAPGLPostSettings
        Get
            If IsNothing(mAPGLSettings) Then
                LoadAPGLSettings()
            End If
            Return mAPGLSettings
        End Get
        Set(ByVal value As CashAPGLPostSettings)
            mAPGLSettings = value
        End Set
    End Property
    ''' <summary>
    ''' Builds the default settings object through its parameterless constructor, unlike
    ''' LoadSettings, which passes the stored setting ID.
    ''' </summary>
    Private Sub LoadAPGLSettings()
        mAPGLSettings = New CashAPGLPostSettings
    End Sub

    ''' <summary>
    ''' The first read downloads the blob through LoadLogo. If the download fails, mLogo stays
    ''' Nothing, so each later read tries again. Assigning any value, Nothing included, marks the
    ''' logo as set for Save.
    ''' </summary>
    Public Property Logo() As Bitmap
        Get
            If IsNothing(mLogo) Then LoadLogo()
            Return mLogo
        End Get
        Set(ByVal Value As Bitmap)
            mLogo = Value
            mLogoSet = True
        End Set
    End Property

    ' Statements
    Public Property StatementCombineTAccts() As Boolean
        Get
            Return mStatementCombineTAccts
        End Get
        Set(ByVal Value As Boolean)
            mStatementCombineTAccts = Value
        End Set
    End Property
    Public Property StatementGroupSubTotal() As Boolean
        Get
            Return mStatementGroupSubTotal
        End Get
        Set(ByVal Value As Boolean)
            mStatementGroupSubTotal = Value
        End Set
    End Property
    Public Property StatementFrequency() As Int32
        Get
            Return mStatementFrequency
        End Get
        Set(ByVal Value As Int32)
            mStatementFrequency = Value
        End Set
    End Property
    Public Property StatementDay() As Int32
        Get
            Return mStatementDay
        End Get
        Set(ByVal Value As Int32)
            mStatementDay = Value
        End Set
    End Property
    Public Property DefaultStatementLateDay() As Int32
        Get
            Return mDefaultStatementLateDay
        End Get
        Set(ByVal Value As Int32)
            mDefaultStatementLateDay = Value
        End Set
    End Property
    Public Property AchStatementNote() As String
        Get
            Return mAchStatementNote
        End Get
        Set(ByVal Value As String)
            mAchStatementNote = Value
        End Set
    End Property
    Public Property LateFeeType() As Client.LateFeeTypes
        Get
            Return mLFType
        End Get
        Set(ByVal value As Client.LateFeeTypes)
            mLFType = value
        End Set
    End Property
    Public Property DefaultStatementFixedLateFee() As Decimal
        Get
            Return mDefaultStatementFixedLateFee
        End Get
        Set(ByVal Value As Decimal)
            mDefaultStatementFixedLateFee = Value
        End Set
    End Property
    Public Property DefaultStatementPercentageLateFee() As Decimal
        Get
            Return mDefaultStatementPercentageLateFee
        End Get
        Set(ByVal Value As Decimal)
            mDefaultStatementPercentageLateFee = Value
        End Set
    End Property
    Public Property StatementZeroBalance() As Boolean
        Get
            Return mStatementZeroBalance
        End Get
        Set(ByVal Value As Boolean)
            mStatementZeroBalance = Value
        End Set
    End Property
    Public Property StatementACH() As Boolean
        Get
            Return mStatementACH
        End Get
        Set(ByVal Value As Boolean)
            mStatementACH = Value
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
    Public Property StatementDelinquent() As Boolean
        Get
            Return mStatementDelinquent
        End Get
        Set(ByVal Value As Boolean)
            mStatementDelinquent = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter also copies the value into MgmtCoAllowedAPAccounts, which this class does not
    ''' declare and reaches through its imports. LoadSettings and UpdateAcceptedPaymentTypes go
    ''' through this property, not the field, so that copy is refreshed.
    ''' </summary>
    Public Property AcceptedPaymentTypes() As Integer
        Get
            Return mAcceptedPaymentTypes
        End Get
        Set(ByVal Value As Integer)
            mAcceptedPaymentTypes = Value
            MgmtCoAllowedAPAccounts = mAcceptedPaymentTypes
        End Set
    End Property
    Public Property PeriodClosingType() As PeriodClosingTypes
        Get
            Return mPeriodClosingType
        End Get
        Set(ByVal Value As PeriodClosingTypes)
            mPeriodClosingType = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the flag also resets the stored delimiter: True gives "-", False gives "". Any
    ''' custom delimiter is therefore replaced each time this property is assigned.
    ''' </summary>
    Public Property UseDelimiter() As Boolean
        Get
            Return mUseDelimiter
        End Get
        Set(ByVal Value As Boolean)
            mUseDelimiter = Value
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
        Set(ByVal Value As Boolean)
            mUseSuffix = Value
        End Set
    End Property
    Public Property MaintenanceCompany() As Boolean
        Get
            Return mMaintenanceCompany
        End Get
        Set(ByVal Value As Boolean)
            mMaintenanceCompany = Value
        End Set
    End Property
    Public Property DefaultSalesTaxOnLabor() As Boolean
        Get
            Return mDefaultSalesTaxOnLabor
        End Get
        Set(ByVal Value As Boolean)
            mDefaultSalesTaxOnLabor = Value
        End Set
    End Property
    Public Property SalesTaxCode() As String
        Get
            Return mSalesTaxCode
        End Get
        Set(ByVal Value As String)
            mSalesTaxCode = Value
        End Set
    End Property
    Public Property UsePaylease() As Boolean
        Get
            Return mUsePaylease
        End Get
        Set(ByVal Value As Boolean)
            mUsePaylease = Value
        End Set
    End Property
    Public Property PayleaseMgmtCoID() As String
        Get
            Return mPayleaseMgmtCoID
        End Get
        Set(ByVal Value As String)
            mPayleaseMgmtCoID = Value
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
    Public Property EnableThirdPartyVendorPayments1() As Boolean
        Get

            Return mEnableThirdPartyVendorPayments1

        End Get
        Set(ByVal Value As Boolean)
            mEnableThirdPartyVendorPayments1 = Value
        End Set
    End Property
    Public Property EnableDelinquencyInterest() As Boolean
        Get
            Return mEnableDelinquencyInterest
        End Get
        Set(ByVal Value As Boolean)
            mEnableDelinquencyInterest = Value
        End Set
    End Property
    Public Property TrackVendorInsurance() As Boolean
        Get
            Return mTrackVendorInsurance
        End Get
        Set(ByVal Value As Boolean)
            mTrackVendorInsurance = Value
        End Set
    End Property
    Public Property TurnBackOnImportInvoices() As Boolean
        Get
            Return mTurnBackOnImportInvoices
        End Get
        Set(ByVal Value As Boolean)
            mTurnBackOnImportInvoices = Value
        End Set
    End Property
    Public Property AutoFines() As Boolean
        Get
            Return mAutoFines
        End Get
        Set(ByVal value As Boolean)
            mAutoFines = value
        End Set
    End Property
    Public Property LogoLastChangeDate() As Date
        Get
            Return mLogoLastChangeDate
        End Get
        Set(ByVal value As Date)
            mLogoLastChangeDate = value
        End Set
    End Property

    Public Property Website() As String
        Get
            Return mWebsite
        End Get
        Set(value As String)
            mWebsite = value
        End Set
    End Property

    Public Property AllowMutualPay() As Boolean
        Get
            Return mbAllowMutualPay
        End Get
        Set(ByVal Value As Boolean)
            mbAllowMutualPay = Value
        End Set
    End Property

    Public Property AllowVeltalixPayAutomation() As Boolean
        Get
            Return mbAllowVeltalixPayAutomation
        End Get
        Set(ByVal Value As Boolean)
            mbAllowVeltalixPayAutomation = Value
        End Set
    End Property
    Public Property AllowAvidPayAutomation() As Boolean
        Get
            Return mbAllowAvidPayAutomation
        End Get
        Set(ByVal Value As Boolean)
            mbAllowAvidPayAutomation = Value
        End Set
    End Property


    Public Property APAutomation_EnablePostToGL() As Boolean
        Get
            Return mAPAutomation_EnablePostToGL
        End Get
        Set(ByVal value As Boolean)
            mAPAutomation_EnablePostToGL = value
        End Set
    End Property

    Public Property APAutomation_PostToGLDate() As APAutomationDate
        Get
            Return mAPAutomation_PostToGLDate
        End Get
        Set(ByVal value As APAutomationDate)
            mAPAutomation_PostToGLDate = value
        End Set
    End Property

    Public Property APAutomation_EnableAPApproval() As Boolean
        Get
            Return mAPAutomation_EnableAPApproval
        End Get
        Set(ByVal value As Boolean)
            mAPAutomation_EnableAPApproval = value
        End Set
    End Property

    Public Property APAutomation_APApprovalDate() As APAutomationDate
        Get
            Return mAPAutomation_APApprovalDate
        End Get
        Set(ByVal value As APAutomationDate)
            mAPAutomation_APApprovalDate = value
        End Set
    End Property

    Public Property APAutomation_EnableManagerApproval() As Boolean
        Get
            Return mAPAutomation_EnableManagerApproval
        End Get
        Set(ByVal value As Boolean)
            mAPAutomation_EnableManagerApproval = value
        End Set
    End Property

    Public Property APAutomation_ManagerApprovalDate() As APAutomationDate
        Get
            Return mAPAutomation_ManagerApprovalDate
        End Get
        Set(ByVal value As APAutomationDate)
            mAPAutomation_ManagerApprovalDate = value
        End Set
    End Property

    Public Property OnlyShowLast4Digits() As Boolean
        Get
            Return mbOnlyShowLast4Digits
        End Get
        Set(ByVal Value As Boolean)
            mbOnlyShowLast4Digits = Value
        End Set
    End Property

    Public Property BankingBeneficialOwner() As String

    Public Property EnableSendLetterOnClose() As Boolean
        Get
            Return mEnableSendLetterOnClose
        End Get
        Set(ByVal Value As Boolean)
            mEnableSendLetterOnClose = Value
        End Set
    End Property

    Public Property SendStatementsAllPrimary() As Boolean
        Get
            Return mSendStatementsAllPrimary
        End Get
        Set(ByVal Value As Boolean)
            mSendStatementsAllPrimary = Value
        End Set
    End Property

    Public Property IncludeQRCodeStatements() As Boolean
        Get
            Return mIncludeQRCodeStatements
        End Get
        Set(ByVal Value As Boolean)
            mIncludeQRCodeStatements = Value
        End Set
    End Property

    ''' <summary>
    ''' String conversions of an instance show the company name, which is "" after an empty load.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' The user must be stored in gUsr before LoadSettings runs, because the role check there reads
    ''' gUsr.AllowedRoleProperties. The existing global DT is used for all database work.
    ''' </summary>
    Public Sub New(ByRef u As Usr)

        SharedObjects.Globals.gUsr = u
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Replaces the global DT before loading, so this load and every later call that reads DT,
    ''' including the shared LoadCCSettings, use the data object passed in.
    ''' </summary>
    Public Sub New(ByRef u As Usr, dtdt As CaliberData.Data)

        Globals.DT = dtdt
        SharedObjects.Globals.gUsr = u
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Loads every field from LoadMgmtCoSettings. An empty result saves a fresh row built from the
    ''' field defaults. Otherwise the method copies the row values, applies the role override and
    ''' reads the named Settings rows. LoadCCSettings runs in both cases.
    ''' </summary>
    Private Sub LoadSettings()
        Dim ds As New DataSet()
        Dim eMsg As String = ""
        Dim sql As String = ""

        sql = "EXEC LoadMgmtCoSettings"
        ' The result table is named "Set" within the local DataSet. The error text goes into eMsg,
        ' but the return value is not checked before Rows is read.
        DT.SelectFill(sql, "Set", ds, eMsg)
        ' An empty result means no settings row exists yet. The name is reset to "" and Save
        ' writes all the in-memory defaults. The role override and the Settings table query are
        ' skipped on this path.
        If ds.Tables("Set").Rows.Count = 0 Then
            mName = ""
            Save(eMsg)
        Else
            ' Each row overwrites the same fields, so if the procedure ever returned several rows
            ' the last one would decide every value.
            For Each r As DataRow In ds.Tables("Set").Rows
                mMgmtCoID = iNull(r("MgmtCoID"))
                ' Columns.Contains guards let the procedure omit a column. A missing column keeps
                ' the field's declared default, whereas a present column is read with the
                ' null-handling helper.
                If r.Table.Columns.Contains("CustomerID") Then
                    mCustomerID = iNull(r("CustomerID"))
                End If
                mName = sNull(r("Name"))
                ' The first Address argument is passed as "", and the remaining six come from the
                ' row in order: Address1, Address2, City, State, ZipCode, Country.
                mAddress = New Address("", sNull(r("Address1")), sNull(r("Address2")), sNull(r("City")), sNull(r("State")), sNull(r("ZipCode")), sNull(r("Country")))
                mPhone = sNull(r("Phone"))
                mFax = sNull(r("Fax"))

                mStatementCombineTAccts = bNull(r("StatementCombineTAccts"))
                mStatementGroupSubTotal = bNull(r("StatementGroupSubTotal"))
                mStatementFrequency = iNull(r("StatementFrequency"))
                mStatementDay = iNull(r("StatementDay"))
                mDefaultStatementLateDay = iNull(r("StatementLateDay"))
                mDefaultStatementFixedLateFee = decNull(r("StatementLateFee"))
                If r.Table.Columns.Contains("StatementLateFeePercentage") Then
                    mDefaultStatementPercentageLateFee = decNull(r("StatementLateFeePercentage"))
                End If
                If r.Table.Columns.Contains("StatementLateFeeType") Then
                    ' The stored integer is converted straight into the Client.LateFeeTypes enum.
                    ' It is only read when the column exists; otherwise the Fixed default stays.
                    mLFType = iNull(r("StatementLateFeeType"))
                End If
                ' Runs after the late day is read, so a stored 0 becomes 15. For example,
                ' StatementLateDay = 0 gives a DefaultStatementLateDay of 15, while 20 stays 20.
                If mDefaultStatementLateDay = 0 Then mDefaultStatementLateDay = 15
                mStatementZeroBalance = bNull(r("StatementZeroBalance"))
                mStatementACH = bNull(r("StatementACH"))
                mStatementDelinquent = bNull(r("StatementDelinquent"))

                ' Assigned through the property rather than the field, so the shared
                ' MgmtCoAllowedAPAccounts copy is set during load as well.
                AcceptedPaymentTypes = iNull(r("AcceptedPaymentTypes"))
                mPeriodClosingType = iNull(r("PeriodClosingType"))

                mAccountNumberMinLength = iNull(r("AccountNumberMinLength"))
                mAccountNumberSetting = iNull(r("AccountNumberSetting"))
                If r.Table.Columns.Contains("ACHStatementNote") Then mAchStatementNote = sNull(r("ACHStatementNote"))
                If r.Table.Columns.Contains("StatementNote") Then mStatementNote = sNull(r("StatementNote"))
                If r.Table.Columns.Contains("AccountNumberUseDelimiter") Then mUseDelimiter = bNull(r("AccountNumberUseDelimiter"))
                If r.Table.Columns.Contains("AccountNumberUseSuffix") Then mUseSuffix = bNull(r("AccountNumberUseSuffix"))
                If r.Table.Columns.Contains("MaintenanceCompany") Then mMaintenanceCompany = bNull(r("MaintenanceCompany"))
                If r.Table.Columns.Contains("DefaultSalesTaxOnLabor") Then mDefaultSalesTaxOnLabor = bNull(r("DefaultSalesTaxOnLabor"))
                If r.Table.Columns.Contains("SalesTaxCode") Then mSalesTaxCode = sNull(r("SalesTaxCode"))
                If r.Table.Columns.Contains("UsePaylease") Then mUsePaylease = bNull(r("UsePaylease"))

                ' Builds the AP/GL settings from the stored ID string. When the column is absent
                ' the field stays Nothing, and the property getter creates a default later.
                If r.Table.Columns.Contains("APGLSettingID") Then mAPGLSettings = New CashAPGLPostSettings(sNull(r("APGLSettingID")))
                If r.Table.Columns.Contains("APAppendLongDesc") Then mAPAppendLongDesc = bNull(r("APAppendLongDesc"))
                If r.Table.Columns.Contains("DoubleNames") Then mDoubleNamesForCouponsAndStatements = bNull(r("DoubleNames"))
                If r.Table.Columns.Contains("AssignUsersBasedOnCostCenters") Then mAssignUsersBasedOnCostCenters = bNull(r("AssignUsersBasedOnCostCenters"))
                ' Three cases: a missing column keeps the 180 default, a NULL gives 180, and a
                ' stored 0 gives 180. Any other value, such as 90, is kept as read.
                If r.Table.Columns.Contains("PostingLimitDays") Then
                    If IsDBNull(r("PostingLimitDays")) Then
                        mPostingLimitDays = 180
                    Else
                        mPostingLimitDays = iNull(r("PostingLimitDays"))
                        If mPostingLimitDays = 0 Then
                            mPostingLimitDays = 180
                        End If
                    End If
                End If

                If r.Table.Columns.Contains("PayleaseMgmtCoID") Then mPayleaseMgmtCoID = sNull(r("PayleaseMgmtCoID"))

                If r.Table.Columns.Contains("EnableCentralDisbursing") Then mEnableCentralDisbursing = bNull(r("EnableCentralDisbursing"))
                If r.Table.Columns.Contains("UseCaliberWeb2") Then mUseCaliberWeb2 = bNull(r("UseCaliberWeb2"))
                If r.Table.Columns.Contains("EnableThirdPartyVendorPayments") Then mEnableThirdPartyVendorPayments1 = bNull(r("EnableThirdPartyVendorPayments"))
                If r.Table.Columns.Contains("EnableDelinquencyInterest") Then mEnableDelinquencyInterest = bNull(r("EnableDelinquencyInterest"))
                If r.Table.Columns.Contains("TrackVendorInsurance") Then mTrackVendorInsurance = bNull(r("TrackVendorInsurance"))
                If r.Table.Columns.Contains("NoInsuranceIsExpired") Then mNoInsuranceIsExpired = bNull(r("NoInsuranceIsExpired"))
                If r.Table.Columns.Contains("UseWordPrintDialog") Then mUseWordPrintDialog = bNull(r("UseWordPrintDialog"))
                If r.Table.Columns.Contains("UseRental") Then mUseRental = bNull(r("UseRental"))
                If r.Table.Columns.Contains("UseiColligoIntegration") Then mUseiColligoIntegration = bNull(r("UseiColligoIntegration"))
                If r.Table.Columns.Contains("iColligoAlwaysGenerateNewMatters") Then miColligoAlwaysGenerateNewMatters = bNull(r("iColligoAlwaysGenerateNewMatters"))
                If r.Table.Columns.Contains("UseOfficialAddress") Then mUseOfficialAddress = bNull(r("UseOfficialAddress"))
                If r.Table.Columns.Contains("AbbreviateStub") Then mUseAbbreviatedStubInformation = bNull(r("AbbreviateStub"))

                If r.Table.Columns.Contains("NSFFee") Then mNSFFee = decNull(r("NSFFee"))

                If r.Table.Columns.Contains("AutoFines") Then mAutoFines = bNull(r("AutoFines"))

                If r.Table.Columns.Contains("LogoLastChangeDate") Then mLogoLastChangeDate = dNull(r("LogoLastChangeDate"))
                ' A NULL here turns prompting on, whereas a missing column keeps the field default
                ' of False. A NULL value and an absent column therefore give opposite results.
                If r.Table.Columns.Contains("PromptForVendorRating") Then
                    If IsDBNull(r("PromptForVendorRating")) Then
                        mPromptForVendorRating = True
                    Else
                        mPromptForVendorRating = bNull(r("PromptForVendorRating"))
                    End If
                End If
                If r.Table.Columns.Contains("Website") Then
                    mWebsite = sNull(r("Website"))
                End If

                If r.Table.Columns.Contains("AllowCompanyMgmt") Then mbAllowCompanyMgmt = bNull(r("AllowCompanyMgmt"))

                If r.Table.Columns.Contains("AllowCorporateAccountingCharges") Then mbAllowCorporateAccountingCharges = bNull(r("AllowCorporateAccountingCharges"))

                If r.Table.Columns.Contains("AllowMutualPay") Then mbAllowMutualPay = bNull(r("AllowMutualPay"))
                ' Written through the auto-property, since BankingBeneficialOwner has no explicit
                ' backing field.
                If r.Table.Columns.Contains("BankingBeneficialOwnerName") Then BankingBeneficialOwner = sNull(r("BankingBeneficialOwnerName"))
                If r.Table.Columns.Contains("EnableSendLetterOnClose") Then mEnableSendLetterOnClose = bNull(r("EnableSendLetterOnClose"))

                If r.Table.Columns.Contains("SendStatementsAllPrimary") Then mSendStatementsAllPrimary = bNull(r("SendStatementsAllPrimary"))
                If r.Table.Columns.Contains("IncludeQRCodeStatements") Then mIncludeQRCodeStatements = bNull(r("IncludeQRCodeStatements"))

                If r.Table.Columns.Contains("AllowVeltalixPayAutomation") Then mbAllowVeltalixPayAutomation = bNull(r("AllowVeltalixPayAutomation"))
                If r.Table.Columns.Contains("AllowAvidPayAutomation") Then mbAllowAvidPayAutomation = bNull(r("AllowAvidPayAutomation"))

                If r.Table.Columns.Contains("OnlyShowLast4Digits") Then mbOnlyShowLast4Digits = bNull(r("OnlyShowLast4Digits"))

                If r.Table.Columns.Contains("APAutomation_EnablePostToGL") Then mAPAutomation_EnablePostToGL = bNull(r("APAutomation_EnablePostToGL"))
                If r.Table.Columns.Contains("APAutomation_PostToGLDate") Then mAPAutomation_PostToGLDate = iNull(r("APAutomation_PostToGLDate"))
                If r.Table.Columns.Contains("APAutomation_EnableAPApproval") Then mAPAutomation_EnableAPApproval = bNull(r("APAutomation_EnableAPApproval"))
                If r.Table.Columns.Contains("APAutomation_APApprovalDate") Then mAPAutomation_APApprovalDate = iNull(r("APAutomation_APApprovalDate"))
                If r.Table.Columns.Contains("APAutomation_EnableManagerApproval") Then mAPAutomation_EnableManagerApproval = bNull(r("APAutomation_EnableManagerApproval"))
                If r.Table.Columns.Contains("APAutomation_ManagerApprovalDate") Then mAPAutomation_ManagerApprovalDate = iNull(r("APAutomation_ManagerApprovalDate"))
            Next

            ' Users holding the Corporate Accounting Administrator role get company management
            ' turned on, whatever the stored AllowCompanyMgmt value. That flag is not among the
            ' Save parameters, so the override lives only in memory.
            If SharedObjects.Globals.gUsr.AllowedRoleProperties.Contains("Corporate Accounting Administrator") Then
                Me.AllowCompanyMgmt = True
            End If

            ' Setting names are compared in lower case below, so the casing of these strings and
            ' of the stored SettingName values does not matter for matching.
            Dim useCaliberWeb2SettingName As String = "UseCaliberWeb2"
            Dim useResaleDocsSettingName As String = "useResaleDocs"
            Dim turnBackOnImportInvoicesSettingName As String = "TurnBackOnImportINvoices"

            ' ISNULL turns a NULL SettingValue into '0' before the helper sees it. The query fills
            ' a second table, "Settings", in the same DataSet that already holds "Set".
            Dim settingsQuery As String = "SELECT ISNULL(SettingValue, '0') AS Value, SettingName FROM Settings 
                                         WHERE SettingName IN ('" & useCaliberWeb2SettingName & "', '" & useResaleDocsSettingName & "', '" & turnBackOnImportInvoicesSettingName & "')"

            DT.SelectFill(settingsQuery, "Settings", ds, eMsg)

            ' The table exists only if the fill succeeded. If it is missing, the three switches
            ' keep the values already set by the main row or by their field defaults.
            If ds.Tables.Contains("Settings") Then
                For Each row As DataRow In ds.Tables("Settings").Rows
                    Dim settingName = row("SettingName").ToString().ToLower()
                    Select Case settingName
                        Case useCaliberWeb2SettingName.ToLower()
                            ' A row here overrides the UseCaliberWeb2 column read from the main
                            ' result, because this query runs after that loop.
                            UseCaliberWeb2 = bNull(row("Value"))
                        Case useResaleDocsSettingName.ToLower()
                            Dim useResaleDocsValue As Boolean = bNull(row("Value"))
                        Case turnBackOnImportInvoicesSettingName.ToLower()
                            ' Assigned through the property. The main procedure result does not
                            ' carry this switch, so this row is its only source during load.
                            TurnBackOnImportInvoices = bNull(row("Value"))
                    End Select
                Next
            End If

        End If

        ' Runs after both load branches. Its Boolean result and any error text are ignored here,
        ' and because the method is Shared it fills shared state rather than fields of this
        ' instance.
        Dim erMsg As String = ""
        LoadCCSettings(erMsg)

    End Sub

    ''' <summary>
    ''' Returns False only when the stored procedure call fails, and in that case the logo is not
    ''' touched. Once the procedure succeeds the method returns True, whatever the logo upload or
    ''' clear does.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim SQL As String


        ' mMgmtCoID is handed to the scalar call along with the full parameter set from
        ' LoadDBParams, so the same key goes to the procedure both as @MgmtCoID and as this
        ' argument.
        If Not DT.ExecuteSPScalarInteger("SaveMgmtCoSettings", LoadDBParams(), mMgmtCoID, eMsg) Then
            Return False
        End If

        SQL = ""
        ' mLogo is filled only when Logo is read or set. LogoBLOB is written as NULL only when
        ' Logo was set to Nothing, so saving an instance whose Logo was never touched leaves it.
        If Not mLogo Is Nothing Then

            Dim img As Byte() = Nothing
            Using ms As New MemoryStream
                ' Copies the logo into a new Bitmap before encoding, so the stored blob is always
                ' JPEG, whatever format the assigned image had.
                Using bm As New Bitmap(mLogo)
                    bm.Save(ms, ImageFormat.Jpeg)
                End Using
                img = ms.ToArray
                ' Writes the encoded bytes into LogoBLOB on the row whose MgmtCoID matches. The
                ' upload result is not checked.
                DT.UploadObject(img, "MgmtCoSettings", "MgmtCoID", "LogoBLOB", mMgmtCoID, eMsg)
            End Using
        ElseIf mLogoSet Then
            ' Reached only when Logo was explicitly set to Nothing. It clears the blob column for
            ' this company's row.
            SQL = "UPDATE MgmtCoSettings SET LogoBLOB = NULL WHERE MgmtCoID = " & iNull(mMgmtCoID, 1)
            DT.ExecuteSQL(SQL, eMsg)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the SaveMgmtCoSettings parameter list from the fields. OleDb matches parameters by
    ''' position, so any column added or moved here must keep the same order as the procedure's
    ''' parameter list.
    ''' </summary>
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim params As New ArrayList

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mMgmtCoID, "@MgmtCoID"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCustomerID, "@CustomerID"))
        ' String parameters carry explicit sizes, such as 200 for Name and 50 for Phone, which
        ' bound what is sent for each column.
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 200))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Address1, "@Address1", ParameterDirection.Input, 200))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Address2, "@Address2", ParameterDirection.Input, 200))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.City, "@City", ParameterDirection.Input, 100))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.State, "@State", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Zip, "@ZipCode", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Country, "@Country", ParameterDirection.Input, 100))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPhone, "@Phone", ParameterDirection.Input, 50))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFax, "@Fax", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mStatementFrequency, "@StatementFrequency"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mStatementDay, "@StatementDay"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDefaultStatementLateDay, "@StatementLateDay"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, mDefaultStatementFixedLateFee, "@StatementLateFee"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, mDefaultStatementPercentageLateFee, "@StatementLateFeePercentage"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mLFType, "@StatementLateFeeType"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mStatementZeroBalance, "@StatementZeroBalance"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mStatementACH, "@StatementACH"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mStatementDelinquent, "@StatementDelinquent"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mStatementCombineTAccts, "@StatementCombineTAccts"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mStatementGroupSubTotal, "@StatementGroupSubTotal"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mStatementNote, "@StatementNote"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mAchStatementNote, "@ACHStatementNote"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAccountNumberSetting, "@AccountNumberSetting"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseDelimiter, "@AccountNumberUseDelimiter"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseSuffix, "@AccountNumberUseSuffix"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAccountNumberMinLength, "@AccountNumberMinLength"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPeriodClosingType, "@PeriodClosingType"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mMaintenanceCompany, "@MaintenanceCompany"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mDefaultSalesTaxOnLabor, "@DefaultSalesTaxOnLabor"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mSalesTaxCode, "@SalesTaxCode", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUsePaylease, "@UsePaylease"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPayleaseMgmtCoID, "@PayleaseMgmtCoID", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mEnableCentralDisbursing, "@EnableCentralDisbursing"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPostingLimitDays, "@PostingLimitDays"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseCaliberWeb2, "@UseCaliberWeb2"))
        ' Always sends True, matching the read-only UseResaleDocs property; no field feeds this
        ' parameter.
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, True, "@UseResaleDocs"))
        ' Reads the property rather than the field, so a missing setting is created first and
        ' GetDBValueString is never called on Nothing.
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, CashAPGLDescriptionSetting.GetDBValueString, "@APGLSettingID"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mEnableThirdPartyVendorPayments1, "@EnableThirdPartyVendorPayments"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mEnableDelinquencyInterest, "@EnableDelinquencyInterest"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mTrackVendorInsurance, "@TrackVendorInsurance"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mNoInsuranceIsExpired, "@NoInsuranceIsExpired"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseWordPrintDialog, "@UseWordPrintDialog"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAPAppendLongDesc, "@APAppendLongDesc"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mDoubleNamesForCouponsAndStatements, "@DoubleNames"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseRental, "@UseRental"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseOfficialAddress, "@UseOfficialAddress"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseAbbreviatedStubInformation, "@AbbreviateStub"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAssignUsersBasedOnCostCenters, "@AssignUsersBasedOnCostCenters"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseiColligoIntegration, "@UseiColligoIntegration"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, miColligoAlwaysGenerateNewMatters, "@iColligoAlwaysGenerateNewMatters"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, mNSFFee, "@NSFFee"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAutoFines, "@AutoFines"))
        ' If no LogoLastChangeDate column was loaded, the default Date value is sent.
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mLogoLastChangeDate, "@LogoLastChangeDate"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mPromptForVendorRating, "@PromptForVendorRating"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mWebsite, "@Website"))

        ' Sends the auto-property value, which is Nothing when the load found no beneficial owner
        ' column.
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, BankingBeneficialOwner, "@BeneficialOwner"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mEnableSendLetterOnClose, "@EnableSendLetterOnClose"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendStatementsAllPrimary, "@SendStatementsAllPrimary"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIncludeQRCodeStatements, "@IncludeQRCodeStatements"))

        'APAutomation
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, Me.mbAllowVeltalixPayAutomation, "@AllowVeltalixPayAutomation"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, Me.mbAllowAvidPayAutomation, "@AllowAvidPayAutomation"))

        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, Me.mAPAutomation_EnablePostToGL, "@APAutomation_EnablePostToGL"))
        ' The enum date choices are sent as integers, and LoadSettings reads them back with the
        ' integer helper, so both directions use the enum's numeric values.
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mAPAutomation_PostToGLDate, "@APAutomation_PostToGLDate"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, Me.mAPAutomation_EnableAPApproval, "@APAutomation_EnableAPApproval"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mAPAutomation_APApprovalDate, "@APAutomation_APApprovalDate"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, Me.mAPAutomation_EnableManagerApproval, "@APAutomation_EnableManagerApproval"))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mAPAutomation_ManagerApprovalDate, "@APAutomation_ManagerApprovalDate"))

        ' The ArrayList is converted to a typed array of OleDbParameter, which
        ' ExecuteSPScalarInteger receives.
        Return params.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Loads client closing settings into CCSettings, then the client list into shared lookups.
    ''' Each call is timed and logged. A failed closings query shows a message box and returns
    ''' False. A failed client query is skipped silently, and the method still returns True.
    ''' Exceptions are logged as faults and rethrown.
    ''' </summary>
    Public Shared Function LoadCCSettings(ByRef erMsg As String) As Boolean

        Dim logProgress As Boolean = False
        ' logProgress is False, and the incoming erMsg value is passed as the logged argument, so
        ' the log shows whatever text the caller had before the call.
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Closing Periods", New Object() {erMsg}, logProgress)
        Dim sTimer = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet()
            ' Uses the global DT, which the constructors may have replaced. The message box is
            ' raised here, so callers such as LoadSettings do not need to report this failure
            ' themselves.
            If Not DT.SelectFill("EXEC [LoadClientClosings] ", "ClientClosings", ds, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Return False
            End If
            CCSettings.LoadClientClosingSettings(ds)

            'Load clients for reference and use them in posting screens

            ds = New DataSet
            Dim clientMsg As String = ""
            ' Reuses the variable with a new DataSet so the client table does not mix with the
            ' closings table. LoadClientNames runs only when the select succeeds.
            If DT.SelectFill("SELECT ClientID,ClientName,ClientCode,ARBasis FROM Clients", "CC", ds, clientMsg) Then
                LoadClientNames(ds)
            End If

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Runs on success, on early return and on a rethrown exception alike, so every call
            ' logs its elapsed milliseconds.
            sTimer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sTimer.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Function

    ''' <summary>
    ''' Writes only the payment-types column, without a full Save. The SQL carries no filter, so it
    ''' sets the value on every row of MgmtCoSettings. The single "?" placeholder takes the one
    ''' parameter in the list.
    ''' </summary>
    Public Function UpdateAcceptedPaymentTypes(newAcceptedPaymentTypes As Integer) As Boolean
        Dim SQL As String = "UPDATE MgmtCoSettings SET AcceptedPaymentTypes = ?"
        Dim Params As New List(Of OleDb.OleDbParameter) From {
            New OleDb.OleDbParameter("@AcceptedPaymentTypes", newAcceptedPaymentTypes)
        }

        Dim ErrMsg As String = ""

        ' On failure the user sees the error and memory is left unchanged. On success the property
        ' setter updates both this instance and the shared MgmtCoAllowedAPAccounts value.
        If Not DT.ExecuteSQL(SQL, ErrMsg, Params) Then
            MsgBox(ErrMsg, MsgBoxStyle.Exclamation, gBrandName)
            Return False
        Else
            Me.AcceptedPaymentTypes = newAcceptedPaymentTypes
            Return True
        End If

    End Function

    ''' <summary>
    ''' Downloads LogoBLOB for this company's row. When the download reports failure, mLogo stays
    ''' Nothing and no exception is raised here.
    ''' </summary>
    Private Sub LoadLogo()
        Dim b As Byte() = Nothing
        Dim erMsg As String = ""

        If DT.DownloadObject(b, "MgmtCoSettings", "MgmtCoID", "LogoBLOB", mMgmtCoID, erMsg) Then
            'load this into the logo image
            Dim ms As New MemoryStream(b)

            ' A Bitmap built from a stream needs that stream for its lifetime. Copying into a new
            ' Bitmap lets both the temporary image and the memory stream be released while mLogo
            ' stays usable.
            Using bmTemp As New Bitmap(ms)
                mLogo = New Bitmap(bmTemp)
            End Using
            ms.Close()
            ms.Dispose()

        End If
    End Sub

End Class
