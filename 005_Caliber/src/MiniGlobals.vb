' Holds per-session application state shared across the program: the data-access object, lazily
' created settings objects, the stored customer ID, alert raising and email settings. Most members
' create their object on first read and cache it, so later reads skip the database. When the data
' object raises GLEntriesPosted, the handler turns it into an alert that goes to a shared alert
' engine. Email templates are read once from the database, and any template type the local
' settings lack is filled from the global settings. CustomerID and the email loaders call gdt
' directly, so DT must have been read or assigned before they are used.
Imports System.IO
Imports System.Drawing.Text
Public Class MiniGlobals
    Implements IDisposable
    Public gCore As DataCore.Core
    Private mCDSettings As CDSettings
    ''' <summary>
    ''' Creates the settings object on first read; assigning Nothing makes the next read create a
    ''' fresh one.
    ''' </summary>
    Public Property CentralDisbursingSettings() As CDSettings
        Get
            If mCDSettings Is Nothing Then
                mCDSettings = New CDSettings
            End If
            Return mCDSettings
        End Get
        Set(ByVal Val As CDSettings)
            mCDSettings = Val
        End Set
    End Property
    Public gCaliberExpress As Boolean = False
    Public gUserLoggedin As Boolean = False
    Public gAssignedGroupsWhereClause As String = ""
    Public gAssignedCustWhereClause As String = ""
    Public gUnitNameSingular As String = "Unit"
    Public gUnitNamePlural As String = "Units"

    Public gps As Common_Objects.GPSSettings

    Public arTransactionTypes As New ArrayList

    ''' <summary>
    ''' Declared WithEvents so DT_GLEntriesPosted stays attached to whatever instance is assigned;
    ''' replacing it through DT moves the handler to the new object.
    ''' </summary>
    Private WithEvents gdt As CaliberData.Data

    Public gAllDataUsers As New ArrayList

    Public gDashboardForeColor As Color = Color.DarkGray
    Public gDashboardShadowColor As Color = Color.FromArgb(Convert.ToInt32("FF51772D", 16))
    Public gDashboardTitleFont = New Font("Calibri", 24, FontStyle.Bold Or FontStyle.Underline)

    Public gDefaultAPBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.CashBasis
    Public gDefaultARBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.AccrualBasis

    'Rounding offset for most of the drawings that happen on the app
    Public gRectOffset As Integer = 8

    ''' <summary>
    ''' Built on first use, either by the event handler or by the AlertEngine property, from the
    ''' connection details available at that moment; it is then reused even if gdt is later
    ''' replaced.
    ''' </summary>
    Private gAlertEngine As Alerts.AlertEngine

    ' **********************************************************************************************
    ' Alert Event GLEntriesPosted is raised from the Post Procedure of the Data Layer
    ' **********************************************************************************************
    Private Sub DT_GLEntriesPosted(AccountID As Integer, Amount As Decimal) Handles gdt.GLEntriesPosted
        If gAlertEngine Is Nothing Then
            gAlertEngine = New Alerts.AlertEngine(gdt.ConnectionString, gdt.URL, gdt.ConnectionType)
        End If
        ' Each posting produces one alert dated today, carrying the posted amount and the account
        ' as an "AccountID" parameter.
        Dim lAlert As Alerts.Alert = New Alerts.Alert
        lAlert.AlertDate = Date.Today
        lAlert.AlertEventType = AlmeVo.Enums.AlertEventTypes.GLEntriesPosted
        lAlert.AlertParameters.Add(New Alerts.AlertExecuteParameter("AccountID", AccountID))
        lAlert.Amount = Amount
        gAlertEngine.ProcessAlert(lAlert, False)
    End Sub


    Public gMgmtCo As Common_Objects.MgmtCo

    Private gExtProps As SharedObjects.ExtendedProperties
    Public Property GlobalExtProps() As SharedObjects.ExtendedProperties
        Get
            Return gExtProps
        End Get
        Set(ByVal Val As SharedObjects.ExtendedProperties)
            gExtProps = Val
        End Set
    End Property

    Private mGroupUnitListSettings As Common_Objects.GroupUnitListSettings
    ''' <summary>
    ''' The first read creates the settings object and calls Load; assigning Nothing forces a reload
    ''' on the next read.
    ''' </summary>
    Public Property gGroupUnitListSettings() As Common_Objects.GroupUnitListSettings
        Get
            If mGroupUnitListSettings Is Nothing Then
                mGroupUnitListSettings = New Common_Objects.GroupUnitListSettings
                mGroupUnitListSettings.Load()
            End If
            Return mGroupUnitListSettings
        End Get
        Set(ByVal Val As Common_Objects.GroupUnitListSettings)
            mGroupUnitListSettings = Val
        End Set
    End Property

    ''' <summary>
    ''' "NONE" marks the value as not yet loaded; any other value, including an empty string, is
    ''' cached and returned without another query.
    ''' </summary>
    Private mCustomerID As String = "NONE"

    Public Property CustomerID() As String
        Get
            Dim sSQL As String = ""
            ' The first read runs LoadCustomerID and decrypts the result; every later read returns
            ' the cached plain value.
            If mCustomerID = "NONE" Then
                Dim strResult As String = ""
                sSQL = "EXEC LoadCustomerID "
                gdt.SelectScalarString(sSQL, strResult)
                mCustomerID = SharedObjects.Functions.DECRYPT64(strResult)
            End If
            Return mCustomerID
        End Get
        Set(ByVal Val As String)
            Dim sSQL As String = ""
            ' Caches the plain value but stores only its ENCRYPT64 form, which the getter reverses
            ' with DECRYPT64.
            mCustomerID = Val
            Dim strCustID As String
            strCustID = SharedObjects.Functions.ENCRYPT64(mCustomerID)
            sSQL = "EXEC SaveCustomerID " & AlmeVo.xNullFunctions.sNull(strCustID, 1, True)
            gdt.ExecuteSQL(sSQL, "")
        End Set
    End Property

    Public Property DT() As CaliberData.Data
        Get
            ' Creates the data object on first read, which also attaches the GLEntriesPosted
            ' handler.
            If gdt Is Nothing Then
                gdt = New CaliberData.Data
            End If
            Return gdt
        End Get
        Set(ByVal Val As CaliberData.Data)
            ' The old instance is disposed only when the property is cleared with Nothing; a
            ' non-Nothing value simply replaces the reference.
            If Val Is Nothing Then
                If Not gdt Is Nothing Then
                    gdt.Dispose()
                End If
            End If
            gdt = Val
        End Set
    End Property

    ''' <summary>
    ''' The ldt argument is used only if the engine has not been built yet; after that it is ignored
    ''' and the cached engine is returned.
    ''' </summary>
    Public ReadOnly Property AlertEngine(ldt) As Alerts.AlertEngine
        Get
            If gAlertEngine Is Nothing Then
                gAlertEngine = New Alerts.AlertEngine(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)
            End If
            Return gAlertEngine
        End Get
    End Property

    Public gRegistryBaseKey As String = "Software\IxdeNix\Caliber"

    Friend gDocumentManagementOption As Common_Objects.DocumentStorageOption
    Friend gArchiveOptions As Common_Objects.ArchiveOptions

    Public pfc As New PrivateFontCollection


    Public fIBox As kwInputBox

    ''' <summary>
    ''' Caches the current user's address for GetLocalEmailAddress; the separate flag lets an empty
    ''' result still count as loaded.
    ''' </summary>
    Private mCurUsersEmailAddress As String = ""
    Private bUsersEmailAddressSet As Boolean = False


    Public gDepositSettings As Common_Objects.DepositSettings

    'START: emailSettings

    Private mGlobalEmailSetting As EmailFactory.Email = Nothing

    Private mLocalEmailSetting As EmailFactory.Email = Nothing

    ''' <summary>
    ''' Also hands the same object to CaliberPrinting so printing uses these settings instead of
    ''' loading its own.
    ''' </summary>
    Public Sub SetGlobalEmailSetting(eml As EmailFactory.Email)
        mGlobalEmailSetting = eml
        CaliberPrinting.Functions.SetGlobalEmailSetting(eml)
    End Sub

    Public Sub SetLocalEmailSetting(eml As EmailFactory.Email)
        mLocalEmailSetting = eml

        CaliberPrinting.Functions.SetLocalEmailSetting(eml)
    End Sub

    Public Function GlobalEmailSetting() As EmailFactory.Email
        ' Loaded once: first the SMTP host key, then the settings blob from the row with the
        ' highest ID in GlobalEmailSettings.
        If mGlobalEmailSetting Is Nothing Then
            Dim SMTPEmailKey As String = ""
            Dim strSQL As String = ""

            gdt.SelectScalarString("EXEC GetEmailSMTPHost", SMTPEmailKey)
            ' all empty fields will be taken from the email settings table
            mGlobalEmailSetting = New EmailFactory.Email(False)
            Dim strResult As String = ""
            Dim lRet As Integer = 0

            strSQL = "SELECT Max(ID) FROM GlobalEmailSettings"
            gdt.SelectScalarInteger(strSQL, lRet, strResult)

            Dim ary() As Byte = Nothing

            ' When the query yields no positive ID, ary stays Nothing and LoadGlobal receives a
            ' Nothing stream along with the key.
            If lRet > 0 Then
                DT.DownloadObject(ary, "GlobalEmailSettings",
                                  "ID", "SettingBlob", lRet, strResult)
            End If

            Dim ms As MemoryStream = Nothing
            If Not ary Is Nothing Then
                ms = New MemoryStream(ary)
                ms.Position = 0
            End If
            mGlobalEmailSetting.LoadGlobal(SMTPEmailKey, ms)

            ' The stream is disposed right after LoadGlobal returns, so LoadGlobal has to finish
            ' reading it during that call.
            If Not ms Is Nothing Then
                ms.Dispose()
            End If
            ms = Nothing

        End If
        Return mGlobalEmailSetting
    End Function

    Public Function LocalEmailSetting() As EmailFactory.Email

        If mLocalEmailSetting Is Nothing Then
            Dim SMTPEmailKey As String = ""

            'Global DB will have a key which points to the Caliber mail server
            gdt.SelectScalarString("EXEC GetEmailSMTPHost", SMTPEmailKey)

            mLocalEmailSetting = New EmailFactory.Email(False)
            mLocalEmailSetting.Load(SMTPEmailKey)
            ' With no local templates, the connection fields and a copy of every global template
            ' are taken from the global settings.
            If mLocalEmailSetting.Settings.Count = 0 Then
                'this may happen when:
                'when a new customer is getting setup
                '     we wouldn't have setup all the email templates
                '     instead we will just copy over empty email settings templates from 
                '     GlobalEmailSettings table in group DB
                mLocalEmailSetting.Password = GlobalEmailSetting.Password
                mLocalEmailSetting.PortNumber = GlobalEmailSetting.PortNumber
                mLocalEmailSetting.RequiresAuth = GlobalEmailSetting.RequiresAuth
                mLocalEmailSetting.SMTPServer = GlobalEmailSetting.SMTPServer
                mLocalEmailSetting.SSLSetting = GlobalEmailSetting.SSLSetting
                mLocalEmailSetting.TLS = GlobalEmailSetting.TLS
                mLocalEmailSetting.UserName = GlobalEmailSetting.UserName

                For Each lEmlSet As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                    mLocalEmailSetting.Settings.Add(lEmlSet.Copy())
                Next
            Else
                ' Only a lower count triggers the merge. Example: global has types A, B and C and
                ' local has A and C, so a copy of B is added. A local set with the same count but
                ' different types gets nothing added.
                If mLocalEmailSetting.Settings.Count < GlobalEmailSetting.Settings.Count Then
                    'This may happen when:
                    'sometimes during PM we add new feature in red center which requires email Templates.
                    'that time for existing customers we copy over a new email template from 
                    'global email setting.                    
                    'another reason could be customer has some how deleted a setting from local.
                    'so we can copy it over from global setting to local
                    For Each lEmlSet As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                        ' Starts True and flips to False when the local set already has this type,
                        ' so True here means the type is missing locally.
                        Dim bFound As Boolean = True
                        For Each les As EmailFactory.Email.Setting In mLocalEmailSetting.Settings
                            If les.Type = lEmlSet.Type Then bFound = False
                        Next
                        If bFound Then
                            mLocalEmailSetting.Settings.Add(lEmlSet.Copy())
                        End If
                    Next
                End If
            End If
        End If

        Return mLocalEmailSetting
    End Function


    Public Function GetLocalSMTPServer() As String
        ' Each of these getters goes through LocalEmailSetting, so the first call loads and merges
        ' the settings from the database.
        If Not LocalEmailSetting() Is Nothing Then
            Return LocalEmailSetting.SMTPServer
        End If
        Return ""
    End Function

    Public Function GetLocalEmailUserName() As String
        If Not LocalEmailSetting() Is Nothing Then
            Return LocalEmailSetting.UserName
        End If
        Return ""
    End Function

    Public Function GetLocalEmailSMTPSSLSetting() As Boolean
        If Not LocalEmailSetting() Is Nothing Then
            Return LocalEmailSetting.SSLSetting
        End If
        Return False
    End Function

    Public Function GetLocalEmailSMTPTLS() As Boolean
        If Not LocalEmailSetting() Is Nothing Then
            Return LocalEmailSetting.TLS
        End If
        Return False
    End Function

    Public Function GetLocalEmailRequiresAuth() As Boolean
        If Not LocalEmailSetting() Is Nothing Then
            Return LocalEmailSetting.RequiresAuth
        End If
        Return ""
    End Function

    Public Function GetLocalEmailPortNumber() As String
        If Not LocalEmailSetting() Is Nothing Then
            Return LocalEmailSetting.PortNumber
        End If
        Return ""
    End Function

    Public Function GetLocalEmailPassword() As String
        If Not LocalEmailSetting() Is Nothing Then
            Return LocalEmailSetting.Password
        End If
        Return ""
    End Function


    ''' <summary>
    ''' Looks up the local template of the given type. If it is missing, or if all six text fields
    ''' are empty, the global template of that type is used instead. If neither exists, a new blank
    ''' Setting is returned. The global object is the cached instance, not a copy.
    ''' </summary>
    Private Function GetEmailSettingByType(est As EmailFactory.Email.Setting.EmailSettingTypes) As EmailFactory.Email.Setting
        Dim lEmlSetting As EmailFactory.Email.Setting = Nothing
        For Each les As EmailFactory.Email.Setting In LocalEmailSetting.Settings
            If les.Type = est Then
                lEmlSetting = les
                Exit For
            End If
        Next
        Dim bReplace As Boolean = False
        If lEmlSetting Is Nothing Then
            bReplace = True
        Else
            ' A local template with any single text field filled is kept. For example, one with
            ' only a Subject wins over the global template even though its Body is empty.
            If lEmlSetting.Body = "" And lEmlSetting.CCAddresses = "" And
              lEmlSetting.FromAddress = "" And lEmlSetting.FromDisplayName = "" And
              lEmlSetting.ReplyToAddress = "" And lEmlSetting.Subject = "" Then
                bReplace = True
            End If
        End If
        If bReplace Then
            For Each les As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                If les.Type = est Then
                    lEmlSetting = les
                    Exit For
                End If
            Next
        End If
        If lEmlSetting Is Nothing Then
            lEmlSetting = New EmailFactory.Email.Setting
        End If
        Return lEmlSetting
    End Function

    Public Function GetLocalEmailBody(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        ' Any exception during lookup is swallowed, and the caller gets "" instead.
        Try
            Return GetEmailSettingByType(est).Body
        Catch ex As Exception

        End Try

        Return ""
    End Function

    Public Function GetLocalEmailCCAddressess(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Return GetEmailSettingByType(est).CCAddresses
        Catch ex As Exception

        End Try

        Return ""
    End Function

    Public Function GetLocalEmailUseManagerEmailSetting(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Try
            Return GetEmailSettingByType(est).UseManagerEmailAddress
        Catch ex As Exception

        End Try
        Return False
    End Function


    Public Function GetLocalEmailUseUserEmailAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Try
            Return GetEmailSettingByType(est).UseUsersEmailAddress
        Catch ex As Exception

        End Try
        Return False
    End Function


    Public Function GetLocalEmailReplyToAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Return GetEmailSettingByType(est).ReplyToAddress
        Catch ex As Exception

        End Try

        Return ""
    End Function

    Public Function GetLocalEmailReturnReceipt(est As EmailFactory.Email.Setting.EmailSettingTypes) As Boolean
        Try
            Return GetEmailSettingByType(est).ReturnReceipt
        Catch ex As Exception

        End Try

        Return False
    End Function


    Public Function GetLocalEmailSubject(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Return GetEmailSettingByType(est).Subject
        Catch ex As Exception

        End Try

        Return ""
    End Function

    Public Function GetLocalEmailFromName(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim lEmlSetting As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            ' When the template says to use the user's address, the sender name is the current
            ' user's display name rather than the stored name.
            If lEmlSetting.UseUsersEmailAddress Then
                Return SharedObjects.Globals.gUsr.DisplayFL
            Else
                Return lEmlSetting.FromDisplayName
            End If
        Catch ex As Exception

        End Try

        Return ""
    End Function

    Public Function GetLocalEmailAddress(est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim lEmlSetting As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            If lEmlSetting.UseUsersEmailAddress Then
                'need to get users email address
                If Not bUsersEmailAddressSet Then
                    gdt.SelectScalarString("EXEC [GetEmployeeEmailAddress] " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), mCurUsersEmailAddress)
                    bUsersEmailAddressSet = True
                End If
                Return mCurUsersEmailAddress
            ElseIf lEmlSetting.UseManagerEmailAddress Then
                'Manager email address stuff is handled in printing functions 
            Else
                Return lEmlSetting.FromAddress
            End If
        Catch ex As Exception

        End Try

        Return ""
    End Function

    ''' <summary>
    ''' The next LocalEmailSetting call reloads and re-merges from the database; the cached global
    ''' settings are kept.
    ''' </summary>
    Public Sub ClearLocalEmailSettings()
        mLocalEmailSetting = Nothing
    End Sub
    'END: emailSettings

    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only clears the gCore and mCDSettings references; gdt, the alert engine and the email
        ' settings are left as they are.
        If Not disposedValue Then
            If disposing Then
                gCore = Nothing
                mCDSettings = Nothing
            End If
        End If
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(disposing:=True)
        ' Tells the garbage collector not to run a finalizer for this object after an explicit
        ' Dispose.
        GC.SuppressFinalize(Me)
    End Sub

End Class
