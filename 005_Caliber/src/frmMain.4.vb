' Runs the main form's post-login setup through three methods. AfterLoginProcess takes session
' state either from frmL or from a completed single sign-on, saving the web-service connection in
' the SSO case, and then hands off to AfterSuccessfulLogin. AfterSuccessfulLogin fills globals
' from the management company record and from one batch of central settings, builds the admin
' control and sets menu visibility. It then passes values from that same settings table to
' ConvertEmailSettings and LoadAPCheckPrintingWrapper. DT, gUsr and cp must be set before
' AfterSuccessfulLogin runs, because its SQL calls, settings reads, email saves and wrapper
' construction all use them.
Imports System.ComponentModel
Imports APApplicationLayer
Imports APCheckPrinting
Imports Abstracts.General
Imports CaliberData
Imports Common_Objects
Imports AlmeVo.Enums
Imports System.IO
Imports APClasses
Imports SharedObjects
Imports EmailFactory
Imports EmailLibrary.Classes
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports Serilog

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm



#Region "Login/Logout Menu Event Handlers"
    'Let's put the regular stuff that needed to happen after either method of login is successful
    Private Sub AfterLoginProcess()

        ' Any exception from creating and dropping the KillDT instance is swallowed, so login
        ' handling continues either way.
        Try
            Dim kd As New KillDT()
            kd = Nothing
        Catch exClose As Exception
        End Try


        ' There are three outcomes: frmL reports a login, a single sign-on has already completed
        ' (mSSOLoginDone), or neither, in which case session globals are cleared and the menu
        ' offers login again.
        If Not frmL Is Nothing AndAlso frmL.LoggedIn Then
            Dim IsCX As Boolean
            gUserLoggedIn = True
            gCustomerType = frmL.CustomerType
            ' IsCX is read after this call. When it is False, an error box is shown and the exit
            ' item's Click handler is raised through PerformClick; the statements below in this
            ' branch still execute after that call returns.
            gCaliberExpress = frmL.IsCaliberExpress(IsCX)
            If Not IsCX Then
                MsgBox("This is not a valid version of Caliber.  Please contact Northbeam Software (555-010-0199) for assistance.", MsgBoxStyle.Critical, "Invalid Version of Caliber")
                ExitToolStripMenuItem.PerformClick()
            End If
            ' The security service and DT are copied from frmL before LoadUsr. cp is built after
            ' LoadUsr, so it captures DT's connection string, URL and type, and whatever gUsr
            ' holds at that point.
            Common_Objects.Globals.SecurityService = frmL.DT.SecurityService
            DT = frmL.DT
            LoadUsr()
            ' From here on, DataConnectionTypeChanged runs whenever DT raises GotConnectionType.
            AddHandler DT.GotConnectionType, AddressOf DataConnectionTypeChanged
            cp = New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)
            AfterSuccessfulLogin()
        ElseIf (mSSOLoginDone) Then
            ' This branch uses DT and gUsr as they already stand and only rebuilds cp from them.
            cp = New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)

            'make sure to save the setting in the connection settings
            Dim u As Uri = New Uri(DT.URL)
            ' The saved connection settings are rewritten only if Load succeeds. The host of
            ' DT.URL becomes the server. The first path segment becomes the virtual directory: an
            ' AbsolutePath of "/app/service.asmx" splits into "", "app", "service.asmx", so index
            ' 1 gives "app". The port is blanked, and the connection is marked secure and
            ' web-service based.
            Dim s As ConnectionSettings = New ConnectionSettings
            Dim oPassword As String = Nothing
            If s.Load(oPassword) Then
                s.WSServer = u.Host()
                s.WSVirtualDir = u.AbsolutePath.Split("/"c)(1)
                s.WSPort = ""
                s.SecureServer = True
                s.ConnectionType = AlmeVo.Enums.ConnectionTypes.WebService
                s.Save(oPassword)
            End If
            AfterSuccessfulLogin()

        Else
            ' With no login, the globals are reset so later code sees no session, and the menu
            ' item goes back to offering login.
            gUserLoggedIn = False
            LoginToolStripMenuItem.Text = "Log In"
            DT = Nothing
            gUsr = Nothing

            userStatus.Caption = "   Not Logged In"
        End If

        ' The form location is recorded on every path, including the not-logged-in one.
        mReferenceLocation = Me.Location

    End Sub

    ''' <summary>
    ''' Expects gUsr, DT and cp to be set, since nearly every step reads one of them. The order of
    ''' steps matters. gMgmtCO must exist before the globals copied from it. centralSettings must be
    ''' loaded before the flags, dialogs and email conversion that read it. _apInvoiceEntry must be
    ''' assigned before ucAdmin and the check-printing wrapper receive it.
    ''' </summary>
    Private Sub AfterSuccessfulLogin()
        Dim sMsg As String = ""
        Dim sCmd As String = ""
        LoginToolStripMenuItem.Text = "Log Out"

        ' Trim removes the joining space when one name part is empty; for example, first name
        ' "Ann" with an empty last name shows "Ann".
        userStatus.Caption = "   Logged in as: " & String.Concat(gUsr.FirstName, " ", gUsr.LastName).Trim()
        gUserLoggedIn = True


        ' The API configuration menu is visible only for the user named apiadmin, compared without
        ' regard to letter case.
        APIConfigurationToolStripMenuItem.Visible = gUsr.Username.Equals("apiadmin", StringComparison.InvariantCultureIgnoreCase)

        gDocumentManagementOption = New DocumentStorageOption()

        ' Calls the EmployeeUsage procedure with the user's RefID passed through iNull, plus 0.
        ' sMsg collects any message and is reused below as the buffer for the path-helper check.
        sCmd = "EXEC EmployeeUsage " & xNullFunctions.iNull(gUsr.RefID, 1, True) & ", 0"

        DT.ExecuteSQL(sCmd, sMsg, Nothing)

        UpdateMainFormText()
        Me.Cursor = Cursors.Default
        Cursor.Show()

        ' The management company object is built from gUsr; every company-derived global and menu
        ' visibility below is copied from it.
        gMgmtCO = New MgmtCo(gUsr)

        gMgmtCoState = gMgmtCO.Address.State

        If gMgmtCO.AllowCompanyMgmt Then
            Me.CompMgmtToolStripMenuItem.Visible = True
        Else
            Me.CompMgmtToolStripMenuItem.Visible = False
        End If

        'load Data Import Options.
        If Not gMgmtCO.TurnBackOnImportInvoices Then
            Me.ImportInvoicesToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Else
            Me.ImportInvoicesToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        End If

        ' These two globals are forced off here, whatever the company record says.
        Globals.gMgmtCO.UseiColligoIntegration = False
        gMgmtCOAlwaysGenerateNewMatters = False
        ' The Excel reader choice comes from the local config override rather than the database.
        gUseInteropExcelReader = GetConfigOverride().UseInteropExcelReader
        gCustomerId = Globals.gMgmtCO.CustomerID

        gEnableThirdPartyVendorPayments = Globals.gMgmtCO.EnableThirdPartyVendorPayments1
        gMgmtCoTrackInsurance = Globals.gMgmtCO.TrackVendorInsurance
        gMgmtCoAllowCorporateAccounting = gMgmtCO.AllowCompanyMgmt
        If gMgmtCoAllowCorporateAccounting <> True Then
            gMgmtCoAllowCorporateAccounting = gMgmtCO.AllowCompanyMgmt
        End If
        If gMgmtCO.AllowCompanyMgmt Then
            CorporateAccountingCharges.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Else
            Me.CorporateAccountingCharges.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

        gMgmtCoPostingDaysLimit = gMgmtCO.PostingLimitDays
        gMgmtCoNoInsuranceIsExpired = gMgmtCO.NoInsuranceIsExpired
        gOnlyShowLast4Digits = gMgmtCO.OnlyShowLast4Digits

        If gMgmtCO.UseRental Then
            Me.RentalGroupToolboxMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Else
            Me.RentalGroupToolboxMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

        gDepositSettings = New DepositSettings()

        '=======================================================================================
        '>>>>>>> this code block checks if both email in beta && global email setting need to upload into central for clients to pick up. <<<<<<<<<<
        '---------------------------------------------------------------------------------------

        Dim centralSettings As New DataTable

        ' All central settings are fetched in one call. Any name later read with
        ' GetSettingFromDataTable must be in this list for its row to be present in
        ' centralSettings.
        Dim settingNames As New List(Of String) From {"DisablePathHelper",
                                                      "TransitionButtonVisible",
                                                      "HideHomeownerACH",
                                                      "email_setting_global_set",
                                                      "EnableNewAPWorkflowSetup",
                                                      "ClientDashboardEnhanced",
                                                      "CaliberAccountDashboardEnhancements",
                                                      "CaliberEnhancedDelinquencies",
                                                      "EnhancedACHRun",
                                                      "EnhancedReverseTransactions",
                                                      "EnhancedBillingPosting"}

        ' EnableQos is requested only while the logging QoS config reports its database setting as
        ' unresolved.
        Dim resolveQos As Boolean = Not LoggingService.QosConfig.DatabaseSettingResolved
        If resolveQos Then
            settingNames.Add("EnableQos")
        End If

        Dim settingsLoaded As Boolean = False
        ' If GetSettings throws, the error is swallowed and centralSettings stays the empty
        ' DataTable created above. Every later GetSettingFromDataTable call then reads from that
        ' empty table, and the QoS setting is not applied.
        Try
            centralSettings = GetSettings(settingNames.ToArray())
            settingsLoaded = True
        Catch exSettings As Exception
        End Try

        If resolveQos Then
            If settingsLoaded Then
                ApplyQosDatabaseSetting(centralSettings)
            End If
        End If


        gClientDashboardEnhanced = GetSettingFromDataTable("ClientDashboardEnhanced", centralSettings)
        gCaliberAccountDashboardEnhancements = GetSettingFromDataTable("CaliberAccountDashboardEnhancements",
                                                                       centralSettings)
        gCaliberEnhancedDelinquencies = GetSettingFromDataTable("CaliberEnhancedDelinquencies", centralSettings)
        gEnhancedACHRun = GetSettingFromDataTable("EnhancedACHRun", centralSettings)
        gEnhancedReverseTransactions = GetSettingFromDataTable("EnhancedReverseTransactions", centralSettings)
        gEnhancedBillingPosting = GetSettingFromDataTable("EnhancedBillingPosting", centralSettings)

        Dim pNewAPSetup = GetSettingFromDataTable("EnableNewAPWorkflowSetup", centralSettings)

        ' The raw setting is converted with CBool; the new AP workflow objects and background
        ' loads are created only when it converts to True.
        If CBool(pNewAPSetup) Then

            Dim nowd = DateTime.Now

            ' _apInvoiceEntry is assigned only on this path; otherwise ucAdmin and the wrapper
            ' below receive whatever value it already held.
            _apInvoiceEntry = New APApplicationLayer.APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.DisplayFL)

            Dim _errorHelper As ErrorHelperABS = New ErrorHelperABS()

            ' Handlers are attached before each RunWorkerAsync, so every worker's completion event
            ' has a listener before the work starts. The four loads run concurrently. If
            ' RunWorkerAsync throws, for example because a worker is already busy, the exception
            ' is caught and shown in a message box.
            Try
                AddHandler bwLoadClients.DoWork, AddressOf bwLoadClients_DoWork
                AddHandler bwLoadClients.RunWorkerCompleted, AddressOf bwLoadClients_RunWorkderCompleted
                AddHandler bwLoadAccounts.DoWork, AddressOf bwLoadAccounts_DoWork
                AddHandler bwLoadAccounts.RunWorkerCompleted, AddressOf bwLoadAccounts_RunWorkerCompleted
                AddHandler bwLoadCostCenters.DoWork, AddressOf bwLoadCostCenters_DoWork
                AddHandler bwLoadCostCenters.RunWorkerCompleted, AddressOf bwLoadCostCenters_RunWorkerCompleted
                AddHandler bwLoadPayees.DoWork, AddressOf bwLoadPayees_DoWork
                AddHandler bwLoadPayees.RunWorkerCompleted, AddressOf bwLoadPayees_RunWorkerCompleted
                bwLoadClients.RunWorkerAsync()
                bwLoadAccounts.RunWorkerAsync()
                bwLoadCostCenters.RunWorkerAsync()
                bwLoadPayees.RunWorkerAsync()
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, "Error Loading AP Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

        ' Layout is suspended and the form disabled while the admin control is built. ResumeLayout
        ' follows once the control is loaded, and Enabled is restored only after the what's-new
        ' check below.
        Me.SuspendLayout()
        Me.Enabled = False

        LoggingService.LogService.AfterLogin(gUsr.Username, gUsr.UserType.ToString(), gMgmtCO.MgmtCoID, gMgmtCO.CustomerID, gMgmtCO.Name)

        RememberThisUser()

        ' The log event is tagged "sso" or "legacy" according to mSSOLoginDone, so the two login
        ' paths can be told apart.
        LoggingService.LoggerExtensions.EssentialInfo(
                _logger.ForContext("event", "logged-in").ForContext("event-value",
                    If(mSSOLoginDone, "sso", "legacy")),
                Me.GetType()).Information($"User Logged in: {gUsr.Username}")


        ' Update checks run only on logins after the first one in this form's lifetime, because
        ' mFirstLoginDone becomes True just after this test.
        If mFirstLoginDone Then
            CheckForUpdates("login")
        End If
        mFirstLoginDone = True

        ' The crash-restart marker is cleared on each successful login. The notice shows once per
        ' restart because the flag is reset before it appears.
        CentralErrorHandler.ClearCrashRestartMarker()
        If gRestartedAfterCrash Then
            gRestartedAfterCrash = False
            Me.ShowCrashRestartNotice()
        End If

        ' Initialize ChartsSettings
        ChartsSettings.Instance.Load()

        ' The admin control gets the form's client size and Fill docking and is loaded while its
        ' layout is suspended. It is added to Controls only after the menus have been set.
        mAdmin = New ucAdmin(_apInvoiceEntry)

        mAdmin.Size = Me.ClientSize
        mAdmin.Refresh()
        mAdmin.SuspendLayout()
        mAdmin.Location = New Point(0, 0)
        mAdmin.Dock = DockStyle.Fill
        mAdmin.LoadControl()
        mAdmin.ResumeLayout()
        Me.ResumeLayout()

        ' Role-based menu settings are applied after the initial menus, so where both touch the
        ' same item, the role-based value is the one that remains.
        SetInitialMenus(True)
        SetMenusBasedOnRoles()
        gArchiveOptions = New ArchiveOptions(True)

        If gMgmtCO.UseRental Then
            mniRemitFundsToRental.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Else
            mniRemitFundsToRental.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

        DocumentManagementSettingsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        ' Home is the checked chart scope after login, and the other scope items are cleared.
        ChartsAccountToolStripMenuItem.Checked = False
        ChartsClientToolStripMenuItem.Checked = False
        ChartsGroupToolStripMenuItem.Checked = False
        ChartsDivisionToolStripMenuItem.Checked = False
        ChartsHomeToolStripMenuItem.Checked = True

        Controls.Add(mAdmin)
        mAdmin.BringToFront()
        ' The temp folder path is built by plain concatenation, so gUserSettingsPath must end with
        ' a directory separator.
        If Not Directory.Exists(Globals.gUserSettingsPath & "temp") Then Directory.CreateDirectory(Globals.gUserSettingsPath & "temp")
        mAdmin.fTV.ForceSelect()

        Dim pSetting = GetSettingFromDataTable("DisablePathHelper", centralSettings)
        ' When CheckPathHelperSettings returns False, the message it placed in sMsg is shown as a
        ' warning titled with gBrandName.
        If CheckPathHelperSettings(pSetting, sMsg) = False Then
            MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)
        End If

        pSetting = GetSettingFromDataTable("email_setting_global_set", centralSettings)
        ' The global email flag decides whether ConvertEmailSettings copies the global templates;
        ' False means they have not yet been copied.
        ConvertEmailSettings(CBool(pSetting))


        pSetting = GetSettingFromDataTable("EnableNewAPWorkflowSetup", centralSettings)

        ' The same new-workflow flag that chose whether _apInvoiceEntry is built also chooses how
        ' the wrapper is constructed.
        LoadAPCheckPrintingWrapper(CBool(pSetting))

        Dim versionHandler As StoredVersionManager

        versionHandler = New StoredVersionManager()
        versionHandler.Load()

        ' Or evaluates both sides. The what's-new dialog appears when the stored version differs
        ' from gVersion or when DoNotShowAgain is False. For example, the same version with
        ' DoNotShowAgain False still shows it; only the same version with DoNotShowAgain True
        ' skips it.
        If Not versionHandler.IsSameVersion(Globals.gVersion) Or Not versionHandler.VersionInfo.DoNotShowAgain Then
            Dim frm As New frmWhatsNew
            frm.ShowDialog(Me)
        End If

        Me.Enabled = True

        'enable automation for AP checkbox if LMS allowed this customer to have AP automation
        EnableDisableAPAutomationFeature(gMgmtCO.AllowVeltalixPayAutomation, gMgmtCO.AllowAvidPayAutomation)

        pSetting = GetSettingFromDataTable("HideHomeownerACH", centralSettings)
        ' String.Compare with ignoreCase True returns 0 only for the text "true" in any letter
        ' case. "TRUE" therefore hides the homeowner ACH items, while "1" does not.
        Dim HideHomeowner As Boolean = (String.Compare(xNullFunctions.sNull(pSetting, 0, True), "true", True) = 0)
        ' The four ACH items are hidden, while the two ACH definition items are only disabled.
        ViewPendingACHTransactionsToolStripMenuItem.Visible = Not HideHomeowner
        GenerateACHFileToolStripMenuItem1.Visible = Not HideHomeowner
        mniGenerateOneTimeACHFile.Visible = Not HideHomeowner
        ViewOnetimeACHItemsToolStripMenuItem.Visible = Not HideHomeowner
        ACHDefinitionsToolStripMenuItem.Enabled = Not HideHomeowner
        RentalGroupACHDefinitions.Enabled = Not HideHomeowner


    End Sub

    ''' <summary>
    ''' Copies email templates from the EmailFactory store into EmailLibrary settings, and only when
    ''' email beta is on for cp. When settingValue is False, each global template is saved as a
    ''' global setting, and the flag is then stored as true so later logins skip this copy.
    ''' Separately, when HasLocalEmailSettings reports none for the user, one per-user setting per
    ''' EmailFactory type is saved from the local template helpers.
    ''' </summary>
    Private Sub ConvertEmailSettings(settingValue As Boolean)

        If EmailLibrary.Email.IsEmailBeta(cp) = False Then Exit Sub

        Dim sMsg As String = ""

        If settingValue = False Then

            Dim email As EmailFactory.Email = New EmailFactory.Email(True)
            email.Load("")

            For Each email1 As EmailFactory.Email.Setting In email.Settings

                ' A new EmailSetting is made for each template, with zero client and employee ids
                ' and IsGlobal True.
                Dim oNewEmail As New EmailLibrary.Classes.EmailSetting()
                oNewEmail.Body = email1.Body
                oNewEmail.CcAddressString = email1.CCAddresses
                oNewEmail.ClientID = 0
                oNewEmail.EmployeeID = 0
                oNewEmail.FromDisplayName = email1.FromDisplayName
                oNewEmail.FromDomain = "@mail.example"

                oNewEmail.IsGlobal = True
                oNewEmail.ReplyToDisplayName = ""
                oNewEmail.ReplyToEmail = email1.ReplyToAddress
                oNewEmail.ReturnReceipt = email1.ReturnReceipt
                oNewEmail.Subject = email1.Subject
                oNewEmail.UseManager = False
                ' In the delinquency case the id is reset to 0 before each of the later saves, so
                ' every save starts from id 0 rather than whatever the previous Save left on the
                ' object.
                oNewEmail.EmailSettingID = 0

                ' Template types without a Case here are skipped and nothing is saved for them.
                Select Case email1.Type
                    ' One global delinquency template fans out into four settings (client, HOA,
                    ' homeowner, internal). Each FromEmail is the lowercased type name; for
                    ' example, DelinquencyHOA gives "delinquencyhoa".
                    Case EmailFactory.Email.Setting.EmailSettingTypes.DELINQUENCY_GLOBAL
                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyClient
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.Save(cp, sMsg)

                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyHOA
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.EmailSettingID = 0
                        oNewEmail.Save(cp, sMsg)

                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyHomeowner
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.EmailSettingID = 0
                        oNewEmail.Save(cp, sMsg)

                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyInternal
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.EmailSettingID = 0
                        oNewEmail.Save(cp, sMsg)
                        Exit Select
                    Case EmailFactory.Email.Setting.EmailSettingTypes.PASSWORD_RESET
                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.UserPasswordReset
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.BILLING_GLOBAL
                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.NewBilling
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.SUPPORT
                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.Support
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.DELINQUENCY_NOTICE
                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyNotice
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.INVOICE_APPROVAL_REQUEST
                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.InvoiceApprovalRequest
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.WELCOME_EMAIL
                        oNewEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.Welcome
                        oNewEmail.FromEmail = oNewEmail.EmailType.ToString.ToLower
                        oNewEmail.Save(cp, sMsg)
                End Select

            Next

            ' Storing true means the next login passes True to this method, so the global copy is
            ' skipped.
            DT.SetSetting("email_setting_global_set", "true", sMsg)
        End If


        Dim hasLocalEmailSettings As Boolean = False

        ' SelectScalarObject fills hasLocalEmailSettings. The local copy runs only when the query
        ' succeeds and returns False, so a failed query creates no settings.
        If (DT.SelectScalarObject("EXEC HasLocalEmailSettings " & gUsr.RefID.ToString(), hasLocalEmailSettings, "b", sMsg) AndAlso hasLocalEmailSettings = False) Then

            ' Loops over every value of the EmailFactory type enum. Each field of the template
            ' comes from the GetLocalEmail helpers for that type, and EmployeeID is the current
            ' user's RefID with IsGlobal False.
            For Each settingValue1 As EmailFactory.Email.Setting.EmailSettingTypes In [Enum].GetValues(GetType(EmailFactory.Email.Setting.EmailSettingTypes))

                Dim mEmail As New EmailLibrary.Classes.EmailSetting()
                mEmail.ClientID = 0
                mEmail.EmployeeID = gUsr.RefID
                mEmail.FromDomain = "@mail.example"
                mEmail.FromEmail = mEmail.EmailType.ToString
                mEmail.IsGlobal = False
                mEmail.ReplyToDisplayName = ""
                mEmail.EmailSettingID = 0

                mEmail.Body = GetLocalEmailBody(settingValue1)
                mEmail.CcAddressString = GetLocalEmailCCAddressess(settingValue1)
                mEmail.FromDisplayName = GetLocalEmailFromName(settingValue1)
                mEmail.ReplyToEmail = GetLocalEmailReplyToAddress(settingValue1)
                mEmail.ReturnReceipt = GetLocalEmailReturnReceipt(settingValue1)
                mEmail.Subject = GetLocalEmailSubject(settingValue1)
                mEmail.UseManager = GetLocalEmailUseManagerEmailSetting(settingValue1)

                Select Case settingValue1
                    Case EmailFactory.Email.Setting.EmailSettingTypes.DELINQUENCY_GLOBAL
                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyClient
                        ' Unlike the global copy, FromEmail here keeps the type name's original
                        ' casing, for example "DelinquencyHOA".
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.Save(cp, sMsg)

                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyHOA
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.EmailSettingID = 0
                        mEmail.Save(cp, sMsg)

                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyHomeowner
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.EmailSettingID = 0
                        mEmail.Save(cp, sMsg)

                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyInternal
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.EmailSettingID = 0
                        mEmail.Save(cp, sMsg)
                        Exit Select


                    Case EmailFactory.Email.Setting.EmailSettingTypes.PASSWORD_RESET
                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.UserPasswordReset
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.BILLING_GLOBAL
                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.NewBilling
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.SUPPORT
                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.Support
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.DELINQUENCY_NOTICE
                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.DelinquencyNotice
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.INVOICE_APPROVAL_REQUEST
                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.InvoiceApprovalRequest
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.Save(cp, sMsg)

                    Case EmailFactory.Email.Setting.EmailSettingTypes.WELCOME_EMAIL
                        mEmail.EmailType = EmailLibrary.Email.EmailSettingTypes.Welcome
                        mEmail.FromEmail = mEmail.EmailType.ToString
                        mEmail.Save(cp, sMsg)

                End Select

            Next

        End If

    End Sub

    ''' <summary>
    ''' Any existing wrapper is cleaned up and released first, so repeated logins hold only one.
    ''' When the new AP workflow is on, the wrapper shares the _apInvoiceEntry built during login.
    ''' Otherwise, it is given DT's connection details and the current user's id, name and password.
    ''' </summary>
    Private Sub LoadAPCheckPrintingWrapper(
        settingValue As Boolean)

        If Not oCheckPrintingWrapper Is Nothing Then
            oCheckPrintingWrapper.CleanUp()
            oCheckPrintingWrapper = Nothing
        End If

        If settingValue = True Then
            oCheckPrintingWrapper = New OldWrapper(
                _apInvoiceEntry)
        Else
            oCheckPrintingWrapper = New OldWrapper(
                DT.ConnectionString,
                DT.URL,
                DT.ConnectionType,
                SharedObjects.Globals.gUsr.RefID,
                SharedObjects.Globals.gUsr.Username,
                SharedObjects.Globals.gUsr.Password)
        End If

    End Sub

#End Region

#Region "Main Menu"


#End Region

End Class
