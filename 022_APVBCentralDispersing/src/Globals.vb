' Holds the program's shared state: plain module fields for flags and version settings, and
' properties that forward to one lazily created MiniGlobals instance. Each forwarding property
' goes through MIN. The first access to any of them builds MiniGlobals with its defaults. KillDT
' discards that instance, and the next access starts again from defaults. The connection DT is
' also created on first use inside MiniGlobals, and it is the one the phone type list, the
' customer ID and the alert engine query. MiniGlobals also listens for GL posting events on that
' connection and turns each one into an alert.
Imports APApplicationLayer.CalculationFunctions.InvestmentCalculationFunctions
Imports APApplicationLayer.VendorLoad
Imports Common_Objects

Friend Module Globals

#Region " Global Variables "

    Public gWordVersion As AlmeVo.Enums.OfficeVersions
    Public gExcelVersion As AlmeVo.Enums.OfficeVersions
    Public gOutputValue As Integer
    Public gSearchUnit As Common_Objects.Unit
    Public gSearchUnitAccountID As Integer 'OWNER ACCOUNT THE GLACCOUNTID (UNIT) MAY BE IN USE WITH

    ' OLD CONSTANTS HAVE TO BE OBJECTS
    Public gKillSwitchDate As Date = "6/1/2099"
    Public gEnableSnapping As Boolean = True
    ''' <summary>
    ''' Separate from MiniGlobals.gRectOffset; changing one does not change the other.
    ''' </summary>
    Public gRectOffset As Integer = 8
    Public DivisionNodeForeColor As Color = Color.Green
    Public DivisionNodeBackColor As Color = Color.Green
    Public gCanUseWord As Boolean = False
    Public gCanUseExcel As Boolean = False
    Public gUseWordX As Boolean = False
    Public gUseExcelX As Boolean = False

    Public Const FPM As Decimal = 6076.1154855643D
    Public Const FNP As Decimal = 324000

    'THESE TWO GLOBALS ARE THERE TO HELP WITH RECONCILIATION...
    'THE MSFLEXGRIDS FIRST COLUMN CONTENTS ARE COMPARED...
    'AMOUNT OF OUTSTANDING CHECKS AND AMOUNT OF DEPOSITS IN TRANSIT
    Public gInvoiceCheckedButHidden As Boolean = False
    Public gDepositCheckedButHidden As Boolean = False
    Public gSearching As Boolean = False
    Public gLockIcon As Bitmap = Nothing
    Public gUnlockIcon As Bitmap = Nothing

    Public gCustomerType As AlmeVo.Enums.CustomerTypes = AlmeVo.Enums.CustomerTypes.Owner
    Public gShowInactiveClients As Boolean = False

    ' OBJECT DECLARATIONS
    Private mg As MiniGlobals

    ''' <summary>
    ''' Backing field for RecurringACHRunning, kept in the module itself, so it survives KillDT
    ''' unlike the MiniGlobals-backed properties.
    ''' </summary>
    Private mBRecurringACHRunning As Boolean = False

    Public gErrorLoggingIsOn As Boolean = True

#End Region

    ''' <summary>
    ''' Creates the shared MiniGlobals on first use; every forwarding property below reads or writes
    ''' through here, so none of them meets a null holder.
    ''' </summary>
    Private ReadOnly Property MIN As MiniGlobals
        Get
            If mg Is Nothing Then
                mg = New MiniGlobals
            End If
            Return mg
        End Get
    End Property
    ''' <summary>
    ''' Reading creates a new CaliberData.Data inside MiniGlobals when none is held, so the getter
    ''' does not return Nothing.
    ''' </summary>
    Public Property DT As CaliberData.Data
        Get
            Return MIN.DT
        End Get
        Set(value As CaliberData.Data)
            MIN.DT = value
        End Set
    End Property

    '///////////////////////////////////////////////////////////////////////////////
    '
    '  Function: KillDT()
    '
    '     Calls: Dispose()
    '
    '///////////////////////////////////////////////////////////////////////////////
    Public Sub KillDT()

        ' Going through MIN here also guarantees mg is non-null for the next line; the current
        ' connection is disposed and dropped before the holder is released.
        If MIN.DT IsNot Nothing Then MIN.DT.Dispose() : MIN.DT = Nothing

        ' MiniGlobals.Dispose clears only its core and settings references; every other value held
        ' there resets because the next MIN access builds a fresh instance.
        mg.Dispose() : mg = Nothing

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

    Public Property RecurringACHRunning As Boolean
        Get
            Return mBRecurringACHRunning
        End Get
        Set(Value As Boolean)
            mBRecurringACHRunning = Value
        End Set
    End Property

    ''' <summary>
    ''' Cache for gPhoneTypes; stays Nothing until a query returns at least one row.
    ''' </summary>
    Private mPhoneTypes As String() = Nothing
    ''' <summary>
    ''' Loads phone type names once, ordered by PhoneTypeID, then returns the cached array; if the
    ''' query fails or returns no rows the result is Nothing and the next read queries again.
    ''' </summary>
    Public ReadOnly Property gPhoneTypes As String()
        Get
            Dim sSQL As String = ""
            If mPhoneTypes Is Nothing Then
                Dim dsPhone As New DataSet
                Dim sError As String = String.Empty
                sSQL = "SELECT * FROM PhoneTypes ORDER BY PhoneTypeID"
                If DT.SelectFill(sSQL, "PT", dsPhone, sError) Then
                    For Each rwPhone As DataRow In dsPhone.Tables("PT").Rows
                        ' Grows the array by one slot per row: ReDim (0) gives length 1, then
                        ' ReDim Preserve to the current length adds one, so three rows give
                        ' lengths 1, 2, 3 with each name written at the last index.
                        If mPhoneTypes Is Nothing Then ReDim mPhoneTypes(0) Else ReDim Preserve mPhoneTypes(mPhoneTypes.Length)
                        mPhoneTypes(mPhoneTypes.Length - 1) = AlmeVo.xNullFunctions.sNull(rwPhone("PhoneType"),, True)
                    Next rwPhone
                End If
            End If

            Return mPhoneTypes
        End Get
    End Property

    ''' <summary>
    ''' Reading may run a stored procedure and writing always does; see MiniGlobals.CustomerID.
    ''' </summary>
    Public Property CustomerID As String
        Get
            Return MIN.CustomerID
        End Get
        Set(value As String)
            MIN.CustomerID = value
        End Set
    End Property

    Public Property gCaliberExpress As Boolean
        Get
            Return MIN.gCaliberExpress
        End Get
        Set(value As Boolean)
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
        Set(value As ArrayList)
            MIN.gAllDataUsers = value
        End Set
    End Property

    ''' <summary>
    ''' The current connection is passed, but the engine is built only on the first read, so later
    ''' connections are not used by it.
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

    Public Property arTransactionTypes As ArrayList
        Get
            Return MIN.arTransactionTypes
        End Get
        Set(value As ArrayList)
            MIN.arTransactionTypes = value
        End Set
    End Property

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

End Module

#Region " Declarations For New Global Variables "

    ''' <summary>
    ''' Holds the mutable values behind the Globals module so KillDT can discard them as one object.
    ''' </summary>
    Public Class MiniGlobals
        Implements IDisposable
        Public gCore As DataCore.Core

        Private mCDSettings As CDSettings

        Public gCaliberExpress As Boolean = False
        Public gUserLoggedin As Boolean = False
        Public gAssignedGroupsWhereClause As String = ""
        Public gAssignedCustWhereClause As String = ""
        Public gUnitNameSingular As String = "Unit"
        Public gUnitNamePlural As String = "Units"

        Public gps As GPSSettings
        Public arTransactionTypes As New ArrayList
        ''' <summary>
        ''' Declared WithEvents so DT_GLEntriesPosted follows whichever connection is currently
        ''' assigned, including one replaced through the DT setter.
        ''' </summary>
        Private WithEvents gdt As CaliberData.Data
        Public gAllDataUsers As New ArrayList

        Public gDashboardForeColor As Color = Color.DarkGray
        Public gDashboardShadowColor As Color = Color.DarkGreen

        Public gDefaultAPBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.Incurred
        Public gDefaultARBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.Paid
        Public gRectOffset As Integer = 8
        Public gMgmtCo As MgmtCo
        Private gExtProps As SharedObjects.ExtendedProperties
        Public gRegistryBaseKey As String = "Software\IxdeNix\Caliber"
        Friend gDocumentManagementOption As DocumentStorageOption
        Friend gArchiveOptions As ArchiveOptions
        Public pfc As New System.Drawing.Text.PrivateFontCollection


        ''' <summary>
        ''' Creates a default CDSettings on first read; assigning Nothing makes the next read create
        ''' a fresh one.
        ''' </summary>
        Public Property CentralDisbursingSettings As CDSettings
            Get

                If mCDSettings Is Nothing Then
                    mCDSettings = New CDSettings
                End If

                Return mCDSettings
            End Get
            Set(value As CDSettings)
                mCDSettings = value
            End Set
        End Property


        Public Property GlobalExtProps As SharedObjects.ExtendedProperties
            Get
                Return gExtProps
            End Get
            Set(value As SharedObjects.ExtendedProperties)
                gExtProps = value
            End Set
        End Property

        Private mGroupUnitListSettings As GroupUnitListSettings
        ''' <summary>
        ''' Creates and loads the settings on first read only; an object assigned from outside is
        ''' returned as it is without Load being called.
        ''' </summary>
        Public Property gGroupUnitListSettings As GroupUnitListSettings
            Get
                If mGroupUnitListSettings Is Nothing Then
                    mGroupUnitListSettings = New GroupUnitListSettings
                    mGroupUnitListSettings.Load()
                End If
                Return mGroupUnitListSettings
            End Get
            Set(ByVal Value As GroupUnitListSettings)
                mGroupUnitListSettings = Value
            End Set
        End Property

        ''' <summary>
        ''' The value NONE marks the ID as not yet loaded, so the getter queries until it holds
        ''' something else.
        ''' </summary>
        Private mCustomerID As String = "NONE"
        Public Property CustomerID As String
            Get
                Dim sSQL As String = String.Empty
                ' Uses this class's own DT, creating the connection if needed; the stored value is
                ' decrypted before caching, and if the decrypted text is itself NONE the next read
                ' queries again.
                If mCustomerID = "NONE" Then
                    Dim sResponse As String = String.Empty
                    sSQL = "EXEC LoadCustomerID "
                    DT.SelectScalarString(sSQL, sResponse, "")
                    mCustomerID = SharedObjects.Functions.DECRYPT64(sResponse)
                End If
                Return mCustomerID
            End Get
            Set(value As String)

                Dim sSQL As String = String.Empty
                ' The plain value is cached first, and then its encrypted form is stored through
                ' SaveCustomerID; the ExecuteSQL result is not checked, so the cache changes even
                ' if the save fails.
                mCustomerID = value
                Dim sValue As String = ""
                sValue = SharedObjects.Functions.ENCRYPT64(mCustomerID)
                sSQL = "EXEC SaveCustomerID " & AlmeVo.xNullFunctions.sNull(sValue, 1, True)
                DT.ExecuteSQL(sSQL, "")
            End Set
        End Property
        Private mCurUsersEmailAddress As String = ""
        Private bUsersEmailAddressSet As Boolean = False

        Public gDepositSettings As DepositSettings


        ''' <summary>
        ''' Creates a connection on first read. Setting Nothing disposes the current connection
        ''' before dropping it. Setting another object replaces the current one without disposing
        ''' it.
        ''' </summary>
        Public Property DT As CaliberData.Data
            Get
                If gdt Is Nothing Then
                    gdt = New CaliberData.Data
                End If
                Return gdt
            End Get
            Set(value As CaliberData.Data)
                If value Is Nothing AndAlso gdt IsNot Nothing Then
                    gdt.Dispose()
                End If
                gdt = value
            End Set
        End Property

        ''' <summary>
        ''' The parameter is untyped, so its connection members are resolved late; the engine is
        ''' built from the first argument only and is reused for every later call, whatever is
        ''' passed.
        ''' </summary>
        Default Public ReadOnly Property AlertEngine(ByVal ldt) As Alerts.AlertEngine
            Get
                If gAlertEngine Is Nothing Then
                    gAlertEngine = New Alerts.AlertEngine(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)
                End If
                Return gAlertEngine
            End Get
        End Property

        Private gAlertEngine As Alerts.AlertEngine
        ''' <summary>
        ''' Runs on each GL posting raised by the connection: builds the engine from that connection
        ''' if AlertEngine has not been read yet, then sends a GL posting alert dated today carrying
        ''' the account ID and amount.
        ''' </summary>
        Private Sub DT_GLEntriesPosted(ByVal AccountID As Integer, ByVal Amount As Decimal) Handles gdt.GLEntriesPosted
            If gAlertEngine Is Nothing Then
                gAlertEngine = New Alerts.AlertEngine(gdt.ConnectionString, gdt.URL, gdt.ConnectionType)
            End If
            Dim alrt As New Alerts.Alert
            alrt.AlertDate = Date.Today
            alrt.AlertEventType = AlmeVo.Enums.AlertEventTypes.GLPosting
            alrt.AlertParameters.Add(New Alerts.AlertExecuteParameter("AccountID", AccountID))
            alrt.Amount = Amount
            gAlertEngine.ProcessAlert(alrt, False)
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls
        ''' <summary>
        ''' Clears only the core and central disbursing settings references; KillDT disposes DT
        ''' itself before calling this.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    gCore = Nothing
                    mCDSettings = Nothing
                End If
            End If
            ' Set regardless of the branch, so a second call skips the cleanup.
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class

#End Region
