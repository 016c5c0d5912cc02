' Holds application-wide state as module members, so every form shares one copy. Plain fields are
' set when the module loads: the version string, the executable and settings paths, the OS major
' version and default flags. Most object settings, such as DT, gCore and the email settings, are
' forwarding properties over one MiniGlobals instance that the private MIN property creates on
' first use. KillDT disposes that instance, and the next access starts a fresh one without any of
' the earlier values. The Suite Manager URLs are worked out on each read from the override flag,
' and gPhoneTypes is loaded from the database on first read.
Imports System.Net.Mail
Imports Caliber.Classes
Imports Caliber.Common_Objects
Imports Caliber.DataImport
Imports Caliber.FileOps
Imports DevExpress.XtraVerticalGrid
Imports AlmeVo
Imports DevExpress.Utils.Svg
Imports ArcClasses

Module Globals
    ''' <summary>
    ''' Backing instance for MIN; it is Nothing until first use and again after KillDT.
    ''' </summary>
    Private mg As MiniGlobals

    'Office 2019 write performance issues.
    Public gWordVersion As Enums.OfficeVersions
    Public gExcelVersion As Enums.OfficeVersions

    Public gOutputValue As Integer

    Public gSearchUnit As Unit
    Public gSearchUnitAccountID As Integer

    Public fMain As frmMain

    Public gSuiteManagerToken As String
    Public gSuiteManagerRefreshToken As String

    Public gRefreshTokenRelativeUri As String
    ''' <summary>
    ''' Picks gConfigOverrideSuiteManagerUrl when gUseConfigOverride is True and
    ''' gSettingSuiteManagerUrl otherwise. It is read afresh each time, so changing either field or
    ''' the flag takes effect on the next call.
    ''' </summary>
    Public ReadOnly Property gSuiteManagerUrl As String
        Get
            If gUseConfigOverride = True Then Return gConfigOverrideSuiteManagerUrl
            Return gSettingSuiteManagerUrl
        End Get
    End Property


    ''' <summary>
    ''' Plain concatenation adds no separator, so either gSuiteManagerUrl or
    ''' gRefreshTokenRelativeUri must supply the slash between them. If either one is Nothing, the
    ''' result is just the other.
    ''' </summary>
    Public ReadOnly Property gSuiteManagerRefreshTokenUrl As String
        Get
            Return gSuiteManagerUrl & gRefreshTokenRelativeUri
        End Get
    End Property


    Public gisCloudHosted As Boolean
    Public gConfigOverrideSuiteManagerUrl As String
    Public gSettingSuiteManagerUrl As String

    Public gSuiteManagerSSOUrlEnding As String

    Public gKillSwitchDate As Date = CDate("6/1/2099")

    Public gAppName As String = My.Application.Info.AssemblyName
    Public gVersionFull As Version = My.Application.Info.Version
    ''' <summary>
    ''' Pads minor and build to two digits, so version 5.3.7 gives "5.03.07" while a build of 123
    ''' stays "123"; the revision number is dropped.
    ''' </summary>
    Public gVersion As String = gVersionFull.Major & "." & gVersionFull.Minor.ToString("0#") & "." & gVersionFull.Build.ToString("0#")


    Public gExePath As String = Application.ExecutablePath
    ''' <summary>
    ''' Ends with a backslash so file names can be appended directly.
    ''' </summary>
    Public gPrimaryAppPath As String = Application.StartupPath & "\"
    ''' <summary>
    ''' Points to the roaming AppData Caliber folder and ends with a backslash, which
    ''' MergeLetterAndStatementPDF relies on when it appends "temp\".
    ''' </summary>
    Public gUserSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Caliber\"
    ''' <summary>
    ''' Keeps only the major OS version number.
    ''' </summary>
    Public gOSVersion As Integer = Environment.OSVersion.Version.Major

    Public gEnableSnapping As Boolean = True
    Public gRectOffset As Integer = 8
    Public DivisionNodeForeColor As Color = Color.Green
    Public DivisionNodeBackColor As Color = Color.Green

    Public gCanUseWord As Boolean = False
    Public gCanUseExcel As Boolean = False

    Public gUseWordX As Boolean = False
    Public gUseExcelX As Boolean = False

    Public Const FPM As Decimal = 6076.1154855643D
    Public Const FNP As Decimal = 324000

    Public gInvoiceCheckedButHidden As Boolean = False
    Public gDepositCheckedButHidden As Boolean = False

    Public gSearching As Boolean = False

    Public gLockIcon As Drawing.Bitmap = Nothing
    Public gUnlockIcon As Drawing.Bitmap = Nothing

    Public gCustomerType As Enums.CustomerTypes = Enums.CustomerTypes.ARTrust

    Public gShowInactiveClients As Boolean = False

    Public gSSOTokenFound As Boolean = False
    Public gSSOAccessToken As String = String.Empty
    Public gSSORefreshToken As String = String.Empty
    Public gRestartedAfterCrash As Boolean = False

#Region "PhoneTypes"

    ''' <summary>
    ''' Backing field for RecurringACHRunning. It lives in this module rather than in MiniGlobals,
    ''' so KillDT does not reset it.
    ''' </summary>
    Private mBRecurringACHRunning As Boolean = False

    Private mPhoneTypes() As String = Nothing
    ''' <summary>
    ''' On the first read, queries PhoneTypes ordered by PhoneTypeID and caches the PhoneType
    ''' values, so index i matches the i-th row; for example, three rows give a three-element array.
    ''' If the query fails or returns no rows, the cache stays Nothing, the property returns
    ''' Nothing, and the next read queries again.
    ''' </summary>
    Public ReadOnly Property gPhoneTypes() As String()
        Get
            Dim sql As String = ""
            If mPhoneTypes Is Nothing Then
                Dim ds As New DataSet
                Dim eMsg As String = ""
                sql = "SELECT * FROM PhoneTypes ORDER BY PhoneTypeID"
                If DT.SelectFill(sql, "PT", ds, eMsg) Then
                    For Each row As DataRow In ds.Tables("PT").Rows
                        If mPhoneTypes Is Nothing Then
                            ReDim mPhoneTypes(0)
                        Else
                            ' ReDim Preserve with the old length as the new upper bound grows the
                            ' array by one, e.g. from 2 elements (bounds 0-1) to 3 (bounds 0-2),
                            ' and the row's value goes in the new last slot.
                            ReDim Preserve mPhoneTypes(mPhoneTypes.Length)
                        End If
                        mPhoneTypes(mPhoneTypes.Length - 1) = xNullFunctions.sNull(row.Item("PhoneType"), 0, True)
                    Next
                End If
            End If
            Return mPhoneTypes
        End Get
    End Property

#End Region

#Region "Error Logging"

    Public gErrorLoggingIsOn As Boolean = True

#End Region


    ''' <summary>
    ''' Read by gSuiteManagerUrl to choose the override URL.
    ''' </summary>
    Public gUseConfigOverride As Boolean = False

#Region "MiniGlobals Support"

    ' begin region properties to interface with MiniGlobals class
    Private ReadOnly Property MIN As MiniGlobals
        Get
            ' Creates the MiniGlobals instance lazily, so every forwarding property below works
            ' before any setup call and also after KillDT, returning whatever a new MiniGlobals
            ' holds.
            If mg Is Nothing Then mg = New MiniGlobals
            Return mg
        End Get
    End Property

    ''' <summary>
    ''' Each forwarding property in this region reads and writes through MIN, so its value lasts
    ''' only as long as the current MiniGlobals instance.
    ''' </summary>
    Public Property DT As CaliberData.Data
        Get
            Return MIN.DT
        End Get
        Set(value As CaliberData.Data)
            MIN.DT = value
        End Set
    End Property

    ''' <summary>
    ''' Disposes the data object, if there is one, and then the MiniGlobals instance. Reading MIN in
    ''' the first test creates mg if it was Nothing, so the later mg.Dispose always has an instance.
    ''' Clearing mg makes the next access build a fresh one.
    ''' </summary>
    Public Sub KillDT()
        If Not MIN.DT Is Nothing Then
            MIN.DT.Dispose()
            MIN.DT = Nothing
        End If
        mg.Dispose()
        mg = Nothing
    End Sub

    Public Property gCore As DataCore.Core
        Get
            Return MIN.gCore
        End Get
        Set(value As DataCore.Core)
            MIN.gCore = value
        End Set
    End Property

    Public Property CentralDisbursingSettings As CDSettings
        Get
            Return MIN.CentralDisbursingSettings
        End Get
        Set(value As CDSettings)
            MIN.CentralDisbursingSettings = value
        End Set
    End Property

    Public Property gMgmtCO As Common_Objects.MgmtCo
        Get
            Return MIN.gMgmtCo
        End Get
        Set(value As Common_Objects.MgmtCo)
            MIN.gMgmtCo = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbours, this property uses a module field rather than MiniGlobals.
    ''' </summary>
    Public Property RecurringACHRunning() As Boolean
        Get
            Return mBRecurringACHRunning
        End Get
        Set(ByVal value As Boolean)
            mBRecurringACHRunning = value
        End Set
    End Property

    Public Property CustomerID() As String
        Get
            Return MIN.CustomerID
        End Get
        Set(ByVal value As String)
            MIN.CustomerID = value
        End Set
    End Property

    Public Property gCaliberExpress() As Boolean
        Get
            Return MIN.gCaliberExpress
        End Get
        Set(ByVal value As Boolean)
            MIN.gCaliberExpress = value
        End Set
    End Property

    Public Property gGroupUnitListSettings As GroupUnitListSettings
        Get
            Return MIN.gGroupUnitListSettings
        End Get
        Set(value As GroupUnitListSettings)
            MIN.gGroupUnitListSettings = value
        End Set
    End Property

    Public Property gArchiveOptions As ArchiveOptions
        Get
            Return MIN.gArchiveOptions
        End Get
        Set(value As ArchiveOptions)
            MIN.gArchiveOptions = value
        End Set
    End Property

    Public Property gDepositSettings As DepositSettings
        Get
            Return MIN.gDepositSettings
        End Get
        Set(value As DepositSettings)
            MIN.gDepositSettings = value
        End Set
    End Property

    Public Property gAllDataUsers As ArrayList
        Get
            Return MIN.gAllDataUsers
        End Get
        Set(Value As ArrayList)
            MIN.gAllDataUsers = Value
        End Set
    End Property


    ''' <summary>
    ''' Hands the current DT to MiniGlobals on every read. DT itself goes through MIN, so both refer
    ''' to the same instance.
    ''' </summary>
    Public ReadOnly Property AlertEngine As Alerts.AlertEngine
        Get
            Return MIN.AlertEngine(DT)
        End Get
    End Property

    Public Property gDocumentManagementOption As DocumentStorageOption
        Get
            Return MIN.gDocumentManagementOption
        End Get
        Set(value As DocumentStorageOption)
            MIN.gDocumentManagementOption = value
        End Set
    End Property

#Region "Local/Global Email Settings"

    ''' <summary>
    ''' The email members below only forward to the global and local email settings held by
    ''' MiniGlobals. The Local getters that take an EmailSettingTypes value read the entry for that
    ''' setting type.
    ''' </summary>
    Public Sub SetGlobalEmailSetting(eml As EmailFactory.Email)
        MIN.SetGlobalEmailSetting(eml)
    End Sub

    Public Sub SetLocalEmailSetting(eml As EmailFactory.Email)
        MIN.SetLocalEmailSetting(eml)
    End Sub

    Public Function GlobalEmailSetting() As EmailFactory.Email
        Return MIN.GlobalEmailSetting()
    End Function

    Public Function LocalEmailSetting() As EmailFactory.Email
        Return MIN.LocalEmailSetting()
    End Function

#Region "rather than return an entire email object, probably should provide these methods"

    Public Function GetLocalSMTPServer() As String
        Return MIN.GetLocalSMTPServer()
    End Function

    Public Function GetLocalEmailUserName() As String
        Return MIN.GetLocalEmailUserName()
    End Function

    Public Function GetLocalEmailSMTPTLSSetting() As Boolean
        Return MIN.GetLocalEmailSMTPTLS()
    End Function

    Public Function GetLocalEmailSMTPSSLSetting() As Boolean
        Return MIN.GetLocalEmailSMTPSSLSetting()
    End Function

    Public Function GetLocalEmailRequiresAuth() As Boolean
        Return MIN.GetLocalEmailRequiresAuth()
    End Function

    Public Function GetLocalEmailPortNumber() As String
        Return MIN.GetLocalEmailPortNumber()
    End Function

    Public Function GetLocalEmailPassword() As String
        Return MIN.GetLocalEmailPassword()
    End Function

    Public Function GetLocalEmailBody(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Return MIN.GetLocalEmailBody(est)
    End Function

    Public Function GetLocalEmailCCAddressess(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Return MIN.GetLocalEmailCCAddressess(est)
    End Function

    Public Function GetLocalEmailUseManagerEmailSetting(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Return MIN.GetLocalEmailUseManagerEmailSetting(est)
    End Function

    Public Function GetLocalEmailUseUserEmailAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Return MIN.GetLocalEmailUseUserEmailAddress(est)
    End Function

    Public Function GetLocalEmailReplyToAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Return MIN.GetLocalEmailReplyToAddress(est)
    End Function

    Public Function GetLocalEmailReturnReceipt(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Return MIN.GetLocalEmailReturnReceipt(est)
    End Function

    Public Function GetLocalEmailSubject(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Return MIN.GetLocalEmailSubject(est)
    End Function

    Public Function GetLocalEmailFromName(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Return MIN.GetLocalEmailFromName(est)
    End Function

    Public Function GetLocalEmailAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Return MIN.GetLocalEmailAddress(est)
    End Function

#End Region

    Public Sub ClearLocalEmailSettings()
        MIN.ClearLocalEmailSettings()
    End Sub

#End Region


    ''' <summary>
    ''' Login state lives in MiniGlobals, so it is lost when KillDT replaces the instance.
    ''' </summary>
    Public Property gUserLoggedIn As Boolean
        Get
            Return MIN.gUserLoggedin
        End Get
        Set(value As Boolean)
            MIN.gUserLoggedin = value
        End Set
    End Property

    Public Property GlobalExtProps As SharedObjects.ExtendedProperties
        Get
            Return MIN.GlobalExtProps
        End Get
        Set(value As SharedObjects.ExtendedProperties)
            MIN.GlobalExtProps = value
        End Set
    End Property


    Public Property gRegistryBaseKey As String
        Get
            Return MIN.gRegistryBaseKey
        End Get
        Set(value As String)
            MIN.gRegistryBaseKey = value
        End Set
    End Property

    Public Property fIBox As kwInputBox
        Get
            Return MIN.fIBox
        End Get
        Set(value As kwInputBox)
            MIN.fIBox = value
        End Set
    End Property

    Public Property arTransactionTypes As ArrayList
        Get
            Return MIN.arTransactionTypes
        End Get
        Set(value As ArrayList)
            MIN.arTransactionTypes = value
        End Set
    End Property

    ''' <summary>
    ''' The dashboard colour and font members share the MiniGlobals lifetime, so KillDT drops any
    ''' values set here.
    ''' </summary>
    Public Property gDashboardShadowColor As Color
        Get
            Return MIN.gDashboardShadowColor
        End Get
        Set(value As Color)
            MIN.gDashboardShadowColor = value
        End Set
    End Property

    Public Property gDashboardForeColor As Color
        Get
            Return MIN.gDashboardForeColor
        End Get
        Set(value As Color)
            MIN.gDashboardForeColor = value
        End Set
    End Property

    Public Property gDashboardTitleFont As Font
        Get
            Return MIN.gDashboardTitleFont
        End Get
        Set(value As Font)
            MIN.gDashboardTitleFont = value
        End Set
    End Property

#End Region

    ' The program's files call these through this Globals module while they stand in
    ' SharedObjects.Globals (gUsr, Favicon) and AlmeVo.Globals (gBrandName); each hands the call on.
    Friend Property gUsr As SharedObjects.Usr
        Get
            Return SharedObjects.Globals.gUsr
        End Get
        Set(value As SharedObjects.Usr)
            SharedObjects.Globals.gUsr = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only here, so the icon can only be set through SharedObjects.Globals.
    ''' </summary>
    Friend ReadOnly Property Favicon As System.Drawing.Icon
        Get
            Return SharedObjects.Globals.Favicon
        End Get
    End Property

    Friend Property gBrandName As String
        Get
            Return AlmeVo.Globals.gBrandName
        End Get
        Set(value As String)
            AlmeVo.Globals.gBrandName = value
        End Set
    End Property

    ''' <summary>
    ''' The PostingCodeType number of a finance charge fee on company billing (MCB) transactions, which
    ''' carry 0 for invoices and 1 for payments (frmMCBTransactionAccount.3). Not a nested
    ''' PostingCodeTypes class: a module's members reach the whole namespace, and that name would hide
    ''' AlmeVo.Enums.PostingCodeTypes from every file.
    ''' </summary>
    Public Const iFinanceChargePostingCodeType As Integer = 2

End Module
