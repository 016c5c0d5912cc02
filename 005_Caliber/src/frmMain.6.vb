' Sets up the main form's ribbon and menu items for the current session in one pass that reads
' server settings, the edition flag gCaliberExpress and the signed-in user's role properties. The
' settings are fetched once into a DataTable, and each one is read in its own Try block, so a
' missing row or an unparsable value affects only that setting's items. The edition flag then sets
' which items are visible, a broad baseline enables nearly every item, and role checks narrow that
' baseline down. Administrators leave right after the baseline, so the per-role checks below that
' point run only for other users. Along the way, the method stores several setting values (the
' Suite Manager URL, TechCollectURL, AlliEnabled, gisCloudHosted) in variables declared outside
' it.
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every item this method shows, hides, enables or disables gets its state from here, and most
    ''' items are set on every call. The order matters: visibility is settled first, then Enabled is
    ''' set from a baseline of True, and then it is narrowed by role. Some narrowing steps read the
    ''' Enabled state left by earlier steps, so moving a line can change what a user can open.
    ''' </summary>
    Private Sub SetMenusBasedOnRoles()
        Dim EnableAdvancedAutomationVisibility As DevExpress.XtraBars.BarItemVisibility = DevExpress.XtraBars.BarItemVisibility.Never
        ' This starts as an empty table so that, if GetSettings throws, each Select below returns
        ' an empty array. Indexing (0) then throws inside that setting's own Try, and the item
        ' keeps the hidden default set just before it.
        Dim Settings As New DataTable
        Dim Tag As Object
        Dim BooleanValue As Boolean
        Dim IntegerValue As Integer
        ' These names must match the SettingName values used in the Select filters below. A name
        ' left out here yields no row, and that feature's items then stay hidden.
        Dim SettingsStrings() As String = New String() {"EnableAdvancedAutomation",
                                            "SuiteManagerURL",
                                            "TechCollectURL",
                                            "AlliEnabled",
                                            "isCloudHosted"}
        Try
            Settings = Common_Objects.CommonFunctions.GetSettings(SettingsStrings)
        Catch ex As Exception
        End Try
        Try
            ' Select returns the matching rows, and (0) takes the first. When there is no row,
            ' this line throws, the Catch swallows the error, and the task agent button keeps the
            ' Never default held in EnableAdvancedAutomationVisibility.
            Tag = Settings.Select("SettingName='EnableAdvancedAutomation'")(0).Item("SettingValue")
            If Not String.IsNullOrEmpty(Tag) Then
                ' The non-short-circuit Or runs both parses, so each of BooleanValue and
                ' IntegerValue ends up set. For "True", BooleanValue is True and IntegerValue
                ' stays 0. For "1", Boolean.TryParse fails and leaves BooleanValue False, while
                ' IntegerValue becomes 1.
                If (Boolean.TryParse(Tag, BooleanValue) Or
                   Integer.TryParse(Tag, IntegerValue)) Then
                    ' Only a true boolean or the integer 1 turns the button on. For "2", the
                    ' integer parse succeeds with 2 and the boolean is False, so the button stays
                    ' hidden. For "False" or "0", it also stays hidden.
                    If (BooleanValue Or IntegerValue = 1) Then
                        EnableAdvancedAutomationVisibility = DevExpress.XtraBars.BarItemVisibility.Always
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        ' This assignment sits outside the Try, so it always runs. Any failure above simply leaves
        ' the default Never in place.
        TaskAgentBarButtonItem.Visibility = EnableAdvancedAutomationVisibility
        ' The menu item is hidden before the lookup and is shown only once the row has been found.
        ' A missing setting therefore leaves it hidden, and an empty value still shows it, with
        ' the built-in URL.
        mniSuiteManager.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Try
            ' If the row is missing, this throws before the global is assigned.
            ' gSettingSuiteManagerUrl then keeps whatever value it held before the call.
            gSettingSuiteManagerUrl = Settings.Select("SettingName='SuiteManagerURL'")(0).Item("SettingValue")
            If String.IsNullOrEmpty(gSettingSuiteManagerUrl) Then
                ' An empty stored value falls back to this fixed URL, and the menu item is still
                ' made visible on the next line.
                gSettingSuiteManagerUrl = "https://suite.example/"
            End If
            mniSuiteManager.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            BtnSuiteManager.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Catch ex As Exception
        End Try
        ' This works like the Suite Manager block. The menu entry appears only when the
        ' TechCollectURL row exists, and an empty value falls back to the fixed URL.
        mniTechCollect.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Try
            TechCollectURL = Settings.Select("SettingName='TechCollectURL'")(0).Item("SettingValue")
            If String.IsNullOrEmpty(TechCollectURL) Then
                TechCollectURL = "https://partners.example/p/partner/info/free-trial"
            End If
            mniTechCollect.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            ' Here the ribbon button is always hidden, even when the setting row exists. Only the
            ' menu entry can be shown.
            BtnTechCollect.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Catch ex As Exception
        End Try
        mniAlli.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Try
            ' Boolean.Parse accepts only "True" or "False", in any letter case. A value such as
            ' "1", an empty value or a missing row throws here, so AlliEnabled keeps its earlier
            ' value and mniAlli stays hidden.
            AlliEnabled = Boolean.Parse(Settings.Select("SettingName='AlliEnabled'")(0).Item("SettingValue"))
            ' Both conditions are needed: the setting must be true and a Suite Manager refresh
            ' token must already be held. With the setting true but no token, the items stay
            ' hidden.
            If AlliEnabled And gSuiteManagerRefreshToken IsNot Nothing Then
                mniAlli.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                BtnAlli.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            End If
        Catch ex As Exception
        End Try
        Try
            ' As for the task agent, "True" (any case) or "1" sets gisCloudHosted, and any other
            ' value, such as "False" or "0", clears it. A missing row or an empty value leaves it
            ' unchanged.
            Dim isCloudHosted As String = Settings.Select("SettingName='isCloudHosted'")(0).Item("SettingValue")

            If Not String.IsNullOrEmpty(isCloudHosted) Then
                ' TryParse overwrites BooleanValue, so the value left over from the task agent
                ' check cannot leak in. If the parse fails, BooleanValue is False and AndAlso
                ' short-circuits, so only the literal "1" can still set the flag.
                gisCloudHosted = (Boolean.TryParse(isCloudHosted, BooleanValue) AndAlso BooleanValue) OrElse isCloudHosted = "1"
            End If
        Catch ex As Exception

        End Try
        ' Both branches assign every listed item, so each call resets visibility and the Tag
        ' marker no matter what an earlier call set. Only Visibility and Tag are decided here.
        ' Enabled is set further down for all users, so an item hidden here can still end up
        ' enabled.
        If gCaliberExpress Then
            'REMEMBER: We're hiding these items from Caliber Express!
            mniAlerts.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            InvoicesToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            DepositsViewerToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            mniDelinquencyToolbox.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            ClientBillingToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            ClientChartOfAccountsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            CostCentersToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            InterestToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            ClientPostingCodesToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            mniReserveAssetManagement.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            TransactionAccountsToolStripMenuItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            UnitTransactionAccountsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            ACHDefinitionsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            MaintenanceCompanyToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            'Hide these Association Menu Items
            ClientBillingToolStripMenuItem.Tag = "hidden"
            ' Each hidden association item is given the Tag "hidden", and the Else branch clears
            ' that same set back to Nothing.
            ClientChartOfAccountsToolStripMenuItem.Tag = "hidden"
            CostCentersToolStripMenuItem.Tag = "hidden"
            InterestToolStripMenuItem.Tag = "hidden"
            ClientPostingCodesToolStripMenuItem.Tag = "hidden"
            mniReserveAssetManagement.Tag = "hidden"
            TransactionAccountsToolStripMenuItem1.Tag = "hidden"
            UnitTransactionAccountsToolStripMenuItem.Tag = "hidden"
            ACHDefinitionsToolStripMenuItem.Tag = "hidden"
            MaintenanceCompanyToolStripMenuItem.Tag = "hidden"

            ' bbiAPPaymentAccounts is hidden only in this branch, and the Else branch never makes
            ' it visible. Its Enabled state is still set by the last role check in the method.
            bbiAPPaymentAccounts.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Else
            mniAlerts.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            InvoicesToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            DepositsViewerToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            mniDelinquencyToolbox.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            ClientBillingToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            ClientChartOfAccountsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            CostCentersToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            InterestToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            ClientPostingCodesToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            mniReserveAssetManagement.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            TransactionAccountsToolStripMenuItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            UnitTransactionAccountsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            ACHDefinitionsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            MaintenanceCompanyToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

            'Make sure these Association Menu Items are showing
            ClientBillingToolStripMenuItem.Tag = Nothing
            ClientChartOfAccountsToolStripMenuItem.Tag = Nothing
            CostCentersToolStripMenuItem.Tag = Nothing
            InterestToolStripMenuItem.Tag = Nothing
            ClientPostingCodesToolStripMenuItem.Tag = Nothing
            mniReserveAssetManagement.Tag = Nothing
            TransactionAccountsToolStripMenuItem1.Tag = Nothing
            UnitTransactionAccountsToolStripMenuItem.Tag = Nothing
            ACHDefinitionsToolStripMenuItem.Tag = Nothing
            MaintenanceCompanyToolStripMenuItem.Tag = Nothing

            ' This lookup runs only outside the Express edition. In the Express branch, mniTasks
            ' is never touched by this method.
            Dim vTasksActivated As Integer = 0
            Dim vError As String = ""

            ' CheckTasksActivated reports success through its return value. When it returns False,
            ' mniTasks keeps whatever visibility it had, and vError is not used here.
            Dim vSuccess As Boolean = mAdmin.CheckTasksActivated(vTasksActivated, vError)

            If vSuccess Then
                ' Any positive count of activated tasks shows the Tasks item. A count of 0 hides
                ' it.
                If vTasksActivated > 0 Then
                    mniTasks.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    mniTasks.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
            End If
        End If

        'Show all "Manage" level reports to Caliber Express
        VendorsToolStripMenuItem1.Enabled = True
        ' This baseline enables almost every item, so the role checks that follow only need to
        ' turn items off or confirm them. Some items set later are not in this list (for example
        ' BillingEntryToolstripMenuItem, RecurringInvoicesToolStripMenuItem,
        ' InterestToolStripMenuItem1, OutputToolStripMenuItem1). Their Enabled state is therefore
        ' set only by the role checks, which administrators never reach.
        VendorsToolStripMenuItem2.Enabled = True
        VendorsToolStripMenuItem3.Enabled = True
        ChartsClientToolStripMenuItem.Enabled = True
        ChartsHomeToolStripMenuItem.Enabled = True
        ChartsGroupToolStripMenuItem.Enabled = True
        ChartsDivisionToolStripMenuItem.Enabled = True
        ChartsAccountToolStripMenuItem.Enabled = True
        ConfigureSystemAlertsToolStripMenuItem.Enabled = True
        ClientBillingToolStripMenuItem.Enabled = True
        CCRsToolStripMenuItem.Enabled = True
        ClientChartOfAccountsToolStripMenuItem.Enabled = True
        ClientInfoToolStripMenuItem.Enabled = True
        ContactsToolStripMenuItem.Enabled = True
        CostCentersToolStripMenuItem.Enabled = True
        KnowledgeBaseSettingsToolStripMenuItem.Enabled = True
        InterestToolStripMenuItem.Enabled = True
        ClientPostingCodesToolStripMenuItem.Enabled = True
        ReportingToolStripMenuItem2.Enabled = True
        mniReserveAssetManagement.Enabled = True
        TransactionAccountsToolStripMenuItem1.Enabled = True
        ContactListToolStripMenuItem.Enabled = True
        GroupInfoToolStripMenuItem.Enabled = True
        GroupPlatMapToolStripMenuItem.Enabled = True
        GroupUnitListToolStripMenuItem.Enabled = True
        UnitTransactionAccountsToolStripMenuItem.Enabled = True
        ACHDefinitionsToolStripMenuItem.Enabled = True
        ContactsToolStripMenuItem1.Enabled = True
        OwnerAccountsToolStripMenuItem.Enabled = True
        UnitDetailsToolStripMenuItem.Enabled = True
        AdminToolStripMenuItem.Enabled = True
        mniRunUpgradePackage.Enabled = True
        AccountPlatMapToolStripMenuItem.Enabled = True
        AccountUnitListToolStripMenuItem.Enabled = True
        MakeJournalEntriesToolStripMenuItem.Enabled = True
        ViewPendingACHTransactionsToolStripMenuItem.Enabled = True
        BillingEntryPreviewToolStripMenuItem.Enabled = True
        BatchViewerToolStripMenuItem.Enabled = True
        PaymentViewerToolStripMenuItem.Enabled = True
        LockboxToolStripMenuItem.Enabled = True
        RunStatementsToolStripMenuItem.Enabled = True
        RunCouponsToolStripMenuItem.Enabled = True
        BudgetsToolStripMenuItem.Enabled = True
        mniClosePeriods.Enabled = True
        mniAccountingSetupToolStripMenuItem.Enabled = True
        MasterKnowledgeBaseToolStripMenuItem.Enabled = True
        DocumentArchiveSettingsToolStripMenuItem.Enabled = True
        QuickPickerSettingsToolStripMenuItem.Enabled = True
        TemplatesToolStripMenuItem.Enabled = True
        MasterNotificationProcessesToolStripMenuItem.Enabled = True
        ConfigureSystemAlertsToolStripMenuItem.Enabled = True
        InvoicesToolStripMenuItem.Enabled = True
        ViolationsToolStripMenuItem.Enabled = True
        mniDelinquencyToolbox.Enabled = True
        MaintenanceIssuesToolStripMenuItem.Enabled = True
        MasterDelinquencyProcessesToolStripMenuItem.Enabled = True
        RunDelinquencyProcessToolStripMenuItem.Enabled = True
        ConfigureDelinquencyFeeTypesToolStripMenuItem.Enabled = True
        GenerateACHFileToolStripMenuItem1.Enabled = True
        mniGenerateOneTimeACHFile.Enabled = True
        ViewOnetimeACHItemsToolStripMenuItem.Enabled = True
        mniOutgoingACH.Enabled = True
        mniViewUnpostedOutgoingACH.Enabled = True
        ImportACHDefinitionsToolStripMenuItem.Enabled = True
        RunApplicationOfPaymentsProcessToolStripMenuItem.Enabled = True
        mniDelinquency.Enabled = True
        HomeReportsToolStripMenuItem.Enabled = True
        ' This is the one baseline item set to False. It is switched on again only for an
        ' Administrator who is not a division admin.
        ManageReportGroupsToolStripMenuItem.Enabled = False
        mniSchedule.Enabled = True
        ' The task agent button is enabled here whatever its visibility. Whether it can be seen
        ' was already decided by the EnableAdvancedAutomation setting.
        TaskAgentBarButtonItem.Enabled = True

        MaintenanceCompanyToolStripMenuItem.Enabled = True
        LaborMaterialsServicesToolStripMenuItem.Enabled = True
        EnterTimesheetsToolStripMenuItem.Enabled = True
        ViewInvoicesToolStripMenuItem.Enabled = True
        WorkLogToolStripMenuItem.Enabled = True
        RentalPropertySettingsToolStripMenuItem.Enabled = True
        AttributeDataSetupToolStripMenuItem.Enabled = True
        MobileDeviceSettingsToolStripMenuItem.Enabled = True
        DocumentArchiveSettingsToolStripMenuItem.Enabled = True
        ManageVendorsToolStripMenuItem.Enabled = True
        InvoiceViewerToolStripMenuItem.Enabled = True
        VendorCreditsToolStripMenuItem.Enabled = True
        ImportInvoicesToolStripMenuItem.Enabled = True
        PositivePayToolStripMenuItem.Enabled = True
        tsbOutputQueuedCoupons.Enabled = True
        ViewPastLockboxReportsToolStripMenuItem.Enabled = True
        OutputOwnerLedgersToolStripMenuItem.Enabled = True
        DepositEntryToolStripMenuItem.Enabled = True
        OtherDepositsToolStripMenuItem.Enabled = True
        DepositSlipsToolStripMenuItem.Enabled = True
        MailMatrixResetToolToolStripMenuItem.Enabled = True
        mniMasterArchitecturalProcess.Enabled = True
        OutputToolStripMenuItem.Enabled = True
        tsbCreateValidation.Enabled = True

        'Show all "Administrator-only" items to Caliber Suite Users
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Then
            ' A division-level administrator keeps the baseline but loses the six company-wide
            ' setup items. A full administrator gets all six, including
            ' ManageReportGroupsToolStripMenuItem, which the baseline left disabled.
            If SharedObjects.Globals.gUsr.CheckIsDivisionAdminProperty Then
                ManagementCompanyToolStripMenuItem.Enabled = False
                UserRolesToolStripMenuItem.Enabled = False
                APIConfigurationToolStripMenuItem.Enabled = False
                ConfigureMasterReportListToolStripMenuItem.Enabled = False
                GlobalEmailSettingsToolStripMenuItem.Enabled = False
                ManageReportGroupsToolStripMenuItem.Enabled = False
            Else
                ManagementCompanyToolStripMenuItem.Enabled = True
                UserRolesToolStripMenuItem.Enabled = True
                APIConfigurationToolStripMenuItem.Enabled = True
                ConfigureMasterReportListToolStripMenuItem.Enabled = True
                GlobalEmailSettingsToolStripMenuItem.Enabled = True
                ManageReportGroupsToolStripMenuItem.Enabled = True
            End If
            ' Administrators leave here, so none of the role checks below run for them, and they
            ' keep every item the baseline enabled. It also means that any later line reached in
            ' this method runs only for users without the "Administrator" role property.
            Exit Sub
        Else
            ' A non-administrator loses the admin, scheduling and maintenance-company items. The
            ' checks below can turn some of them back on: mniSchedule and the task agent button
            ' for an accounting administrator, and AdminToolStripMenuItem for user management.
            AdminToolStripMenuItem.Enabled = False
            mniRunUpgradePackage.Enabled = False
            ConfigureSystemAlertsToolStripMenuItem.Enabled = False
            mniSchedule.Enabled = False
            TaskAgentBarButtonItem.Enabled = False
            MaintenanceCompanyToolStripMenuItem.Enabled = False
            LaborMaterialsServicesToolStripMenuItem.Enabled = False
            EnterTimesheetsToolStripMenuItem.Enabled = False
            ViewInvoicesToolStripMenuItem.Enabled = False
            WorkLogToolStripMenuItem.Enabled = False
            RentalPropertySettingsToolStripMenuItem.Enabled = False
            AttributeDataSetupToolStripMenuItem.Enabled = False
            MobileDeviceSettingsToolStripMenuItem.Enabled = False
            DocumentArchiveSettingsToolStripMenuItem.Enabled = False
        End If

        ' This check uses AllowedRoleProperties.Contains instead of CheckRoleProperty. It only
        ' re-enables the two items, so users without this property keep them disabled from the
        ' branch above.
        If SharedObjects.Globals.gUsr.AllowedRoleProperties.Contains("Accounting Administrator") Then
            mniSchedule.Enabled = True
            TaskAgentBarButtonItem.Enabled = True
        End If

        If SharedObjects.Globals.gUsr.AllowedRoleProperties.Contains("Manage Users & Roles") Then
            AdminToolStripMenuItem.Enabled = True
            ' Each entry of the Admin popup is enabled or disabled by its caption text. With
            ' "Manage Users & Roles", only the "Users" and "User Roles" entries stay enabled, and
            ' every other entry is disabled.
            For Each bblItm As DevExpress.XtraBars.BarButtonItemLink In AdminMenuPopup.ItemLinks
                bblItm.Item.Enabled = bblItm.Caption = "Users" Or bblItm.Caption = "User Roles"
            Next
        ElseIf SharedObjects.Globals.gUsr.AllowedRoleProperties.Contains("Assign Users") Then
            AdminToolStripMenuItem.Enabled = True
            For Each bblItm As DevExpress.XtraBars.BarButtonItemLink In AdminMenuPopup.ItemLinks
                bblItm.Item.Enabled = bblItm.Caption = "Users"
            Next
        End If

        ' Each call applies one role property to one menu item. A few items are checked more than
        ' once: DepositEntryToolStripMenuItem gets the same arguments twice, and
        ' tsbCreateValidation is checked against "Generate Validation Files" here and "Manage
        ' Validation File" later. Their final state is whatever the later call leaves.
        CheckUserRoleProperty("Run Coupons", RunCouponsToolStripMenuItem, True)
        CheckUserRoleProperty("Manage AR Transactions", BillingEntryToolstripMenuItem, True)
        CheckUserRoleProperty("Deposit Entry Transactions", DepositEntryToolStripMenuItem, True)
        CheckUserRoleProperty("Generate Validation Files", tsbCreateValidation, True)
        CheckUserRoleProperty("Vendors", ManageVendorsToolStripMenuItem, True)
        CheckUserRoleProperty("Invoices", InvoiceViewerToolStripMenuItem, True)
        CheckUserRoleProperty("Invoices", VendorCreditsToolStripMenuItem, True)
        CheckUserRoleProperty("Manage Invoices", ImportInvoicesToolStripMenuItem, True)
        CheckUserRoleProperty("Invoices", PositivePayToolStripMenuItem, True)
        CheckUserRoleProperty("Run Coupons", tsbOutputQueuedCoupons, True)
        CheckUserRoleProperty("Run Lockbox Files", ViewPastLockboxReportsToolStripMenuItem, True)
        CheckUserRoleProperty("AR Transactions", OutputOwnerLedgersToolStripMenuItem, True)
        CheckUserRoleProperty("Deposit Entry Transactions", DepositEntryToolStripMenuItem, True)
        ' Other Deposits is enabled when either of two role properties passes. For example, a user
        ' with only "Manage Journal Entries" still gets it.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Other Deposits", True) Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Journal Entries", True) Then
            OtherDepositsToolStripMenuItem.Enabled = True
        Else
            OtherDepositsToolStripMenuItem.Enabled = False
        End If
        CheckUserRoleProperty("Deposits Viewer", DepositSlipsToolStripMenuItem, True)
        CheckUserRoleProperty("Deposits Viewer", DepositsViewerToolStripMenuItem, True)
        CheckUserRoleProperty("Journal Entries", MakeJournalEntriesToolStripMenuItem, True)
        CheckUserRoleProperty("Pending ACH Transactions", ViewPendingACHTransactionsToolStripMenuItem, True)
        CheckUserRoleProperty("Generate ACH File", GenerateACHFileToolStripMenuItem1, True)
        CheckUserRoleProperty("Generate ACH File", mniGenerateOneTimeACHFile, True)
        CheckUserRoleProperty("Generate ACH File", mniOutgoingACH, True)
        CheckUserRoleProperty("Pending ACH Transactions", ViewOnetimeACHItemsToolStripMenuItem, True)
        CheckUserRoleProperty("Pending ACH Transactions", mniViewUnpostedOutgoingACH, True)
        CheckUserRoleProperty("Manage Unit ACH Definitions", ImportACHDefinitionsToolStripMenuItem, True)
        CheckUserRoleProperty("Run Auto Application of Payments", RunApplicationOfPaymentsProcessToolStripMenuItem, True)
        CheckUserRoleProperty("Billing Records", BillingEntryPreviewToolStripMenuItem, True)
        CheckUserRoleProperty("Batch Transactions", BatchViewerToolStripMenuItem, True)
        CheckUserRoleProperty("Payment Viewer", PaymentViewerToolStripMenuItem, True)
        CheckUserRoleProperty("Run Lockbox Files", LockboxToolStripMenuItem, True)
        CheckUserRoleProperty("Run Statements", RunStatementsToolStripMenuItem, True)
        CheckUserRoleProperty("Budgets", BudgetsToolStripMenuItem, True)
        CheckUserRoleProperty("Closing Periods", mniClosePeriods, True)

        ' Recurring invoices follow the same either-property rule: "Recurring Invoices" or
        ' "Memorized Invoices" is enough to enable the item.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Recurring Invoices", True) Or SharedObjects.Globals.gUsr.CheckRoleProperty("Memorized Invoices", True) Then
            RecurringInvoicesToolStripMenuItem.Enabled = True
        Else
            RecurringInvoicesToolStripMenuItem.Enabled = False
        End If

        CheckUserRoleProperty("Client Documents", DocumentsToolStripMenuItem, True)
        CheckUserRoleProperty("Client Notes", NotesToolStripMenuItem, True)
        CheckUserRoleProperty("Client Insurance", InsuranceToolStripMenuItem, True)
        ' Administrators already left at the Exit Sub, so in practice this line only tests for
        ' "Accounting Administrator". Without that property, accounting setup is disabled.
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") And
            Not SharedObjects.Globals.gUsr.CheckRoleProperty("Accounting Administrator") Then
            mniAccountingSetupToolStripMenuItem.Enabled = False
        End If
        CheckUserRoleProperty("Journal Entries", RecurringJournalEntriesToolStripMenuItem, True)
        CheckUserRoleProperty("Vendors", VendorsToolStripMenuItem1, False)
        CheckUserRoleProperty("Vendors", VendorsToolStripMenuItem2, False)
        CheckUserRoleProperty("Manage Interest Processes", InterestToolStripMenuItem1, True)
        CheckUserRoleProperty("Home Level Reports", HomeReportsToolStripMenuItem, False)
        CheckUserRoleProperty("Client Vendors", VendorsToolStripMenuItem3, False)
        CheckUserRoleProperty("Billing Records", ClientBillingToolStripMenuItem, True)
        CheckUserRoleProperty("Client CC&Rs", CCRsToolStripMenuItem, False)
        CheckUserRoleProperty("Client Chart of Accounts", ClientChartOfAccountsToolStripMenuItem, True)
        ' This only ever disables the item. A user with either "Client Info" or "Client Accounting
        ' Info" keeps the True set by the baseline.
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Info") And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Accounting Info", True) Then
            ClientInfoToolStripMenuItem.Enabled = False
        End If
        CheckUserRoleProperty("Client Contacts", ContactsToolStripMenuItem, False)
        CheckUserRoleProperty("Client Cost Centers", CostCentersToolStripMenuItem, True)
        CheckUserRoleProperty("Client KnowledgeBase", KnowledgeBaseSettingsToolStripMenuItem, False)
        CheckUserRoleProperty("Interest Processes", InterestToolStripMenuItem, True)
        CheckUserRoleProperty("Client Posting Codes", ClientPostingCodesToolStripMenuItem, True)
        CheckUserRoleProperty("Client Reports", ReportingToolStripMenuItem2, False)
        CheckUserRoleProperty("Reserves/Assets", mniReserveAssetManagement, True)
        CheckUserRoleProperty("Client Transaction Accounts", TransactionAccountsToolStripMenuItem1, True)
        CheckUserRoleProperty("Group Contacts", ContactListToolStripMenuItem, False)
        CheckUserRoleProperty("Group Info", GroupInfoToolStripMenuItem, False)
        CheckUserRoleProperty("Plat Map", GroupPlatMapToolStripMenuItem, False)
        CheckUserRoleProperty("Unit List", GroupUnitListToolStripMenuItem, False)
        CheckUserRoleProperty("Unit Accounting Summary", UnitTransactionAccountsToolStripMenuItem, True)
        CheckUserRoleProperty("Unit ACH Definitions", ACHDefinitionsToolStripMenuItem, True)
        CheckUserRoleProperty("Unit Contacts", ContactsToolStripMenuItem1, False)
        CheckUserRoleProperty("Unit Owner Accounts", OwnerAccountsToolStripMenuItem, True)
        CheckUserRoleProperty("Unit Details", UnitDetailsToolStripMenuItem, False)
        CheckUserRoleProperty("Plat Map", AccountPlatMapToolStripMenuItem, False)
        CheckUserRoleProperty("Unit List", AccountUnitListToolStripMenuItem, False)
        CheckUserRoleProperty("Knowledge Base", MasterKnowledgeBaseToolStripMenuItem, False)
        CheckUserRoleProperty("Print Archive Settings", DocumentArchiveSettingsToolStripMenuItem, False)
        CheckUserRoleProperty("Quick Picker Settings", QuickPickerSettingsToolStripMenuItem, False)
        CheckUserRoleProperty("Templates", TemplatesToolStripMenuItem, False)
        CheckUserRoleProperty("Master Notification Process", MasterNotificationProcessesToolStripMenuItem, False)
        CheckUserRoleProperty("Master Delinquency Process", MasterDelinquencyProcessesToolStripMenuItem, True)
        CheckUserRoleProperty("Run Delinquency Process", RunDelinquencyProcessToolStripMenuItem, True)
        CheckUserRoleProperty("Manage Delinquency Fee Types", ConfigureDelinquencyFeeTypesToolStripMenuItem, True)
        ' This must run after the two role checks just above, because it reads the Enabled state
        ' they leave. For example, if the run process is disabled but fee types are enabled, the
        ' parent Delinquency menu stays enabled. It is disabled only when both children are
        ' disabled.
        If Not RunDelinquencyProcessToolStripMenuItem.Enabled And
                Not ConfigureDelinquencyFeeTypesToolStripMenuItem.Enabled Then
            mniDelinquency.Enabled = False
        Else
            mniDelinquency.Enabled = True
        End If
        CheckUserRoleProperty("Master Architectural Process", mniMasterArchitecturalProcess, False)
        CheckUserRoleProperty("Manage 1096/1099", OutputToolStripMenuItem, True)
        CheckUserRoleProperty("Manage 1096/1099", OutputToolStripMenuItem1, True)
        ' This is the second role check on tsbCreateValidation, after "Generate Validation Files"
        ' earlier in the method, so it is the one applied last.
        CheckUserRoleProperty("Manage Validation File", tsbCreateValidation, True)
        CheckUserRoleProperty("Manage Mail Matrix Tool", MailMatrixResetToolToolStripMenuItem, False)
        CheckUserRoleProperty("Invoices", InvoicesToolStripMenuItem, True)
        CheckUserRoleProperty("Violations", ViolationsToolStripMenuItem, False)
        CheckUserRoleProperty("Maintenance Problems", MaintenanceIssuesToolStripMenuItem, False)
        CheckUserRoleProperty("Delinquencies", mniDelinquencyToolbox, True)
        ' This check sets only whether the AP payment accounts button is enabled. In the Express
        ' edition, the button was already hidden above, whatever this returns.
        CheckUserRoleProperty("Manage Default AP Accounts", bbiAPPaymentAccounts, True)
    End Sub
End Class
