' Menu and toolbar handlers for the main form. Most open a settings or viewer dialog, or show or
' hide a toolbox panel according to a checkable bar item. Several handlers wrap their work in
' LoggingService.MethodTimeLogger calls, which record entry, any fault and elapsed time under a
' named path. Work that reads or saves database settings runs through DT, using stored-procedure
' calls built as SQL strings. The document-archive handler keeps gArchiveOptions in step with the
' dialog and moves an existing archive on the bwArchive background worker.
Imports Caliber
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Reflection
Imports AlmeVo
Imports SharedObjects
Imports Common_Objects
Imports Alerts
Imports CaliberData
Imports APApplicationLayer.APConfiguration
Imports APApplicationLayer.APConfiguration.API
Imports DevExpress.XtraEditors
Imports APForms
Imports DevExpress.XtraBars

Namespace Global.Caliber
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "DECLARATIONS"
    ''' <summary>
    ''' Holds one statement email reports window across clicks, so repeated menu clicks bring the
    ''' same window forward instead of opening copies.
    ''' </summary>
    Private frmReports As EmailFormsLibrary.Forms.frmEmailReports

#End Region

#Region "MENU'S AND TOOLBARS"

    ''' <summary>
    ''' Has no Handles clause, so this runs only if it is wired up elsewhere; it opens the plat
    ''' mapper dialog modally.
    ''' </summary>
    Private Sub PMTESTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New frmDXPlatMapper
        f.ShowDialog()
    End Sub

    Private Sub CreateGlobalAlertToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateGlobalAlertToolStripMenuItem.ItemClick
        Dim sMessage As String = ""

        ' InputBox returns an empty string when the user cancels or enters nothing, so the check
        ' below posts no alert in either case.
        sMessage = InputBox("Enter Message", "Message")

        If sMessage <> "" Then
            ' Builds a system-message alert stamped with the current time and hands it to the
            ' alert engine; the second argument to ProcessAlert is False here, as in the threshold
            ' test below.
            Dim arg As New Alert()
            arg.AlertDate = DateTime.Now
            arg.AlertText = sMessage
            arg.AlertEventType = Enums.AlertEventTypes.ev_SystemMessage
            Dim sError As String = ""
            If Not Globals.AlertEngine.ProcessAlert(arg, False) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        End If

    End Sub

    Private Sub SendMessageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendMessageToolStripMenuItem.ItemClick
        Dim f As New frmSendMessage()
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the send-message dialog pre-filled with the given list and previous text, as a reply
    ''' to an earlier message.
    ''' </summary>
    Private Sub MessageReply(ar As ArrayList, sPrevious As String)
        Dim f As New frmSendMessage(ar, sPrevious)
        f.ShowDialog()
    End Sub


    Private Sub ConfigureSystemAlertsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigureSystemAlertsToolStripMenuItem.ItemClick
        ' Passes the logged-in user's ID, username and password so the alerts dialog can act as
        ' that user.
        Dim f As New frmConfigureAlerts(SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password)
        f.ShowDialog()
    End Sub

    Private Sub ManageAlertSubscriptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageAlertSubscriptionsToolStripMenuItem.ItemClick
        ' The user's RefID is passed twice, once for each of the first two constructor arguments.
        Dim f As New frmAlertSubscriptions(SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password)
        f.ShowDialog()
    End Sub

    Private Sub AlertSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlertSettingsToolStripMenuItem.ItemClick
        Dim frm As New frmAlertSettings()
        ' Any result other than Cancel, such as OK, raises the reload event so other listeners
        ' pick up the changed alert settings.
        If frm.ShowDialog() <> DialogResult.Cancel Then
            EventFactory.Factory.RaiseReloadAlertSettings()
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause; it raises a bank balance threshold alert with a fixed account ID and
    ''' amount through the same engine call the global alert uses.
    ''' </summary>
    Private Sub TestBALThresholdToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Dim arg As New Alert()
        arg.AlertDate = DateTime.Now
        arg.AlertEventType = Enums.AlertEventTypes.ev_BankAccountBalanceThresholdCrossed
        arg.AlertParameters.Add(New AlertExecuteParameter("AccountID", 112710))


        arg.Amount = 10000

        Globals.AlertEngine.ProcessAlert(arg, False)

    End Sub

    ''' <summary>
    ''' Timing pattern used by several handlers: log entry with the sender and arguments, start a
    ''' stopwatch, log any exception as a fault and rethrow it, and always log the elapsed
    ''' milliseconds in Finally under the same path name.
    ''' </summary>
    Private Sub BatchViewerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BatchViewerToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The viewer is constructed with True and shown modally, so the elapsed time logged
            ' covers the whole time the dialog is open.
            Dim f As New frmBatchViewer(True)
            f.ShowDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    Private Sub APIConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles APIConfigurationToolStripMenuItem.ItemClick
        Dim f As New frmAPIConfig()
        f.ShowDialog()
    End Sub

    Private Sub mniMasterAccountCategories_Click(sender As Object, e As EventArgs) Handles mniMasterAccountCategories.ItemClick
        ' Opens the account category dialog with 0 as its constructor argument.
        Dim f As New frmAccountCategories(0)
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Handles DownChanged rather than ItemClick, so it fires whenever the check state flips; the
    ''' division toolbox is shown or hidden to match Checked, and nothing happens while no division
    ''' control is loaded.
    ''' </summary>
    Private Sub VendorsToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles VendorsToolStripMenuItem2.DownChanged
        If Not mAdmin.uDiv Is Nothing Then
            mAdmin.uDiv.ToggleToolbox1("Vendors", VendorsToolStripMenuItem2.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Same toggle pattern as above but against the client control, and it calls ToggleToolbox
    ''' rather than ToggleToolbox1.
    ''' </summary>
    Private Sub VendorsToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles VendorsToolStripMenuItem3.DownChanged
        If Not mAdmin.uClient Is Nothing Then
            mAdmin.uClient.ToggleToolbox("Vendors", VendorsToolStripMenuItem3.Checked)
        End If
    End Sub

    Private Sub StatementLayoutsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatementLayoutsToolStripMenuItem.ItemClick

    End Sub

    Private Sub ReportingToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ReportingToolStripMenuItem2.DownChanged
        If Not mAdmin.uClient Is Nothing Then
            mAdmin.uClient.ToggleToolbox("Reporting", ReportingToolStripMenuItem2.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Only an OK result refreshes state: the name, state and matter-generation flag are copied
    ''' from gMgmtCO into their own globals, the AP automation button is re-evaluated, and the
    ''' hierarchy tree is reloaded.
    ''' </summary>
    Private Sub ManagementCompanyToolStripMenuItem_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ManagementCompanyToolStripMenuItem.ItemClick
        Dim frmMgmtCO As New frmManagementCompanySettings
        If frmMgmtCO.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gMgmtCoName = gMgmtCO.Name
            gMgmtCoState = gMgmtCO.Address.State
            gMgmtCOAlwaysGenerateNewMatters = gMgmtCO.iColligoAlwaysGenerateNewMatters
            EnableDisableAPAutomationFeature(gMgmtCO.AllowVeltalixPayAutomation, gMgmtCO.AllowAvidPayAutomation)
            mAdmin.fTV.ReloadHierarchy()
        End If
    End Sub

    ''' <summary>
    ''' The AP automation button is visible when either payment automation is allowed; for example
    ''' True and False shows it, and only False and False hides it.
    ''' </summary>
    Private Sub EnableDisableAPAutomationFeature(allowVeltalixPayAutomation As Boolean, allowAvidPayAutomation As Boolean)
        If allowVeltalixPayAutomation OrElse allowAvidPayAutomation Then
            APAutomationBarButtonItem.Visibility = BarItemVisibility.Always
        Else
            APAutomationBarButtonItem.Visibility = BarItemVisibility.Never
        End If
    End Sub

    Private Sub PaymentViewerToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles PaymentViewerToolStripMenuItem.ItemClick

        Dim frmPay As New frmPaymentViewer
        frmPay.ShowDialog()

    End Sub

    ''' <summary>
    ''' The menu item no longer runs a package; it only tells the user to use the installer instead.
    ''' </summary>
    Private Sub mniRunUpgradePackage_Click(sender As Object, e As EventArgs) Handles mniRunUpgradePackage.ItemClick
        XtraMessageBox.Show("Upgrading the system package is deprecated. Please get the installer for the latest version from our Support site.", "Action Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    ''' <summary>
    ''' Toggles the unit details toolbox on the account control under uAdmin, not mAdmin, and only
    ''' when that control exists.
    ''' </summary>
    Private Sub UnitDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitDetailsToolStripMenuItem.DownChanged
        If Not uAdmin.uAcct Is Nothing Then
            uAdmin.uAcct.ToggleToolbox1("Unit Details", UnitDetailsToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub HomeToolStripMenuItem_DropDownOpened(sender As Object, e As EventArgs) Handles HomeToolStripMenuItem.DropDownOpened

    End Sub

    Private Sub HomeToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles HomeToolStripMenuItem.DropDownOpening

    End Sub

    Private Sub DivisionToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles DivisionToolStripMenuItem.DropDownOpening

    End Sub

    Private Sub ClientToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ClientToolStripMenuItem.DropDownOpening
    End Sub

    Private Sub GroupToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles GroupToolStripMenuItem.DropDownOpening

    End Sub

    Private Sub RentalGroupToolboxMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles RentalGroupToolboxMenuItem.DropDownOpening

    End Sub

    Private Sub AccountToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles AccountToolStripMenuItem.DropDownOpening

        ' The label is reset to the default on every opening so that a label changed for a
        ' previous client does not carry over.
        OwnerAccountsToolStripMenuItem.Text = "Owner Accounts"

        ' AndAlso keeps MainModule from being read when no client is selected; only
        ' residential-property clients see the tenant wording.
        If Not gCore.CurrentClient Is Nothing AndAlso gCore.CurrentClient.MainModule = Enums.CaliberMainModules.ResidentialProperty Then
            OwnerAccountsToolStripMenuItem.Text = "Tenant Accounts"
        End If

    End Sub

    Private Sub mniChangePassword_Click(sender As Object, e As EventArgs) Handles mniChangePassword.ItemClick
        Dim f As New frmChangePassword()
        f.ShowDialog()

    End Sub

    Private Sub RunStatementsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunStatementsToolStripMenuItem.ItemClick
        ' Shown modeless with Show, so the user can keep working in the main form while statements
        ' run.
        Dim f As New frmRunStatements()

        f.Show()
    End Sub

    Private Sub ViewStatementEmailReports_ItemClick(sender As Object, e As EventArgs) Handles ViewStatementEmailReports.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.View Statement Email Reports", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Only the first flag passed to the options dialog is True; the chosen From and To
            ' dates feed the reports window below.
            Dim f As New frmReportOptions(True, False, False, False, False, False, False)
            If f.ShowDialog() = DialogResult.OK Then
                Dim dFrom As DateTime = f.FromDate
                Dim dTo As DateTime = f.ToDate

                ' The window is created when none exists yet or when the previous one has been
                ' closed and disposed; a window still open keeps the date range it was first
                ' created with and is just brought to the front.
                If frmReports Is Nothing Then
                    frmReports = New EmailFormsLibrary.Forms.frmEmailReports(Enums.EmailReportTypes.ar_Statement, True, New List(Of String), dFrom, dTo, cp)
                End If
                If frmReports.IsDisposed Then
                    frmReports = New EmailFormsLibrary.Forms.frmEmailReports(Enums.EmailReportTypes.ar_Statement, True, New List(Of String), dFrom, dTo, cp)
                End If
                frmReports.Show()
                frmReports.BringToFront()

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.View Statement Email Reports")
        End Try
    End Sub

    Private Sub RunCouponsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunCouponsToolStripMenuItem.ItemClick
        Dim f As New frmRunCoupons()
        f.ShowDialog()

    End Sub

    Private Sub BudgetsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BudgetsToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim sValue As String = ""
            Dim sMsg As String = ""
            ' Reads the LoadLegacyBudget setting into sValue before the budgeting form opens.
            DT.GetSettingValue("LoadLegacyBudget", sValue, sMsg)

            ' The budgeting form receives the connection details, this form's size and location,
            ' and the shared management company, core and user objects.
            Dim frmB As New Global.Budgeting.frmBudgeting(DT.URL, DT.ConnectionString, DT.ConnectionType, Me.Size, Me.Location, gMgmtCO, gCore, SharedObjects.Globals.gUsr)
            frmB.ShowDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub mniAPPaymentTypes_Click(sender As Object, e As EventArgs) Handles mniAPPaymentTypes.ItemClick
        ' Only users with the Administrator role property may edit accepted AP payment types;
        ' others get an information message and no dialog.
        If gUsr.CheckRoleProperty("Administrator") Then
            Dim frm As New frmAcceptedAPPaymentTypes
            frm.ShowDialog()
        Else
            MsgBox("The current user lacks sufficient privileges to perform this operation.", MsgBoxStyle.Information, gBrandName)
        End If

    End Sub

    Private Sub RestoreDefaultLayoutsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestoreDefaultLayoutsToolStripMenuItem.ItemClick

    End Sub

    Private Sub mniClosePeriods_Click(sender As Object, e As EventArgs) Handles mniClosePeriods.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The closing dialog is shown inside its own Try, so exceptions it raises are caught
            ' there and do not reach the outer fault logging.
            Dim frm As New frmClientClosing()
            Try

                frm.ShowDialog()
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    Private Sub TemplatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TemplatesToolStripMenuItem.ItemClick
        ' Opened modeless with Show, unlike most dialogs here.
        Dim frmT As New frmTemplatesCE

        frmT.Show()

    End Sub

    Private Sub MasterKnowledgeBaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MasterKnowledgeBaseToolStripMenuItem.ItemClick
        Dim kb As New frmMasterKnowledgeBase
        kb.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggles the knowledge base settings toolbox on the client control to match the item's check
    ''' state.
    ''' </summary>
    Private Sub KnowledgeBaseSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KnowledgeBaseSettingsToolStripMenuItem.DownChanged

        If Not mAdmin.uClient Is Nothing Then
            mAdmin.uClient.ToggleToolbox("KnowledgeBase Settings", KnowledgeBaseSettingsToolStripMenuItem.Checked)
        End If

    End Sub

    Private Sub MasterNotificationProcessesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MasterNotificationProcessesToolStripMenuItem.ItemClick
        Dim f As New frmMasterNotificationProcesses()
        f.ShowDialog()

    End Sub

    Private Sub CCRsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CCRsToolStripMenuItem.DownChanged
        If Not mAdmin.uClient Is Nothing Then
            mAdmin.uClient.ToggleToolbox("CCRs", CCRsToolStripMenuItem.Checked)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the guarded toggles, this calls mAdmin directly, so no client or group control needs
    ''' to be loaded; the call is wrapped in the timing and fault logging pattern.
    ''' </summary>
    Private Sub ViolationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViolationsToolStripMenuItem.DownChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            mAdmin.ToggleToolbox1("Violation Viewer", ViolationsToolStripMenuItem.Checked)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the contact list toolbox on the group control, skipping when no group control is
    ''' loaded.
    ''' </summary>
    Private Sub ContactListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContactListToolStripMenuItem.DownChanged
        If Not mAdmin.uGroup Is Nothing Then
            mAdmin.uGroup.ToggleToolbox1("Contact List", ContactListToolStripMenuItem.Checked)
        End If

    End Sub


    ''' <summary>
    ''' Toggles the reserve and asset management toolbox on the client control.
    ''' </summary>
    Private Sub mniReserveAssetManagement_Click(sender As Object, e As EventArgs) Handles mniReserveAssetManagement.DownChanged

        If Not mAdmin.uClient Is Nothing Then
            mAdmin.uClient.ToggleToolbox("Reserve/Asset Management", mniReserveAssetManagement.Checked)
        End If

    End Sub

    Private Sub DocumentArchiveSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DocumentArchiveSettingsToolStripMenuItem.ItemClick

        ' The dialog's argument is True when the user holds neither the Administrator nor the
        ' Manage Print Archive Settings role property; And evaluates both Contains calls.
        Dim arcForm As New frmDXDocumentArchive(Not gUsr.AllowedRoleProperties.Contains("Administrator") And Not gUsr.AllowedRoleProperties.Contains("Manage Print Archive Settings"))
        Dim bFolderCreated As Boolean = False
        Dim sMsg As String = ""
        ' bNoError starts True and becomes False only while the activation prompt is pending; if
        ' that prompt is cancelled, it stays False and neither folder creation nor saving happens.
        Dim bNoError As Boolean = True
        Dim sSQL As String = ""
        Dim confirmedArchive As String

        If arcForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' First case: archiving is being switched from off to on, which needs a one-time
            ' activation and creation of the archive folders.
            If gArchiveOptions.Archive = False And arcForm.ArchiveOptions.Archive = True Then
                sSQL = "EXEC GetSettingValue 'TelmeviaConfirmedArchive'"
                Dim sError As String = ""
                ' A failed lookup shows the error and abandons the whole change, so nothing is
                ' saved.
                Dim ret = DT.SelectScalarString(sSQL, confirmedArchive, sError)
                If Not ret Then
                    MsgBox(sError, MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If

                ' An empty stored value means activation was never confirmed, so the user must
                ' enter an activation code first.
                If confirmedArchive = "" Then
                    'confirm archive
                    bNoError = False
                    Dim activationCode As New kwInputBox("To enable this feature you must contact Telmevia Software and obtain an activation code.", "Enter Activation Code", "")
                    If activationCode.ShowDialog() = DialogResult.OK Then
                        ' The expected code is computed from the current date through ENCRYPT64,
                        ' lowercased and cut to its first five characters, so the result depends
                        ' on the date when the code is entered.
                        Dim srKey As String = SharedObjects.Functions.ENCRYPT64(-1 & Today.ToString)
                        ' A wrong code exits at once, leaving archive settings unchanged.
                        If activationCode.Value <> srKey.ToLower.Substring(0, 5) Then
                            MsgBox("The authorization code you provided is invalid.  Please try again or contact Telmevia Software at (555) 555-0100 for assistance.", MsgBoxStyle.Exclamation, "Authorization Failed")
                            Exit Sub
                        End If
                        bNoError = True

                        ' Saving the confirmation makes later off-to-on switches skip the
                        ' activation prompt, because the stored value is no longer empty.
                        sSQL = "EXEC SaveSetting 'TelmeviaConfirmedArchive', 'True'"

                        DT.ExecuteSQL(sSQL, sError)
                    End If
                End If

                If bNoError = True Then
                    ' The new archive path is formatted with sNull before it is appended, and
                    ' bFolderCreated later adds the backup reminder to the saved message.
                    sSQL = "EXEC CreateArchiveFileFolders " & sNull(arcForm.ArchiveOptions.FilePath, 1, True)
                    DT.ExecuteSQL(sSQL, sMsg)
                    bFolderCreated = True
                End If
            ElseIf arcForm.ArchiveOptions.Archive = True And gArchiveOptions.FilePath <> arcForm.ArchiveOptions.FilePath And arcForm.ArchiveOptions.FilePath <> "" Then
                ' Declining the move exits before the settings are saved, so the old path stays in
                ' effect.
                If MsgBox("You are about to move the archive from '" & gArchiveOptions.FilePath & "' to '" & arcForm.ArchiveOptions.FilePath & "'. It may take some time to move these files." & vbCrLf & vbCrLf &
                          "Are you sure you want to do this?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Moving Archive") <> MsgBoxResult.Yes Then
                    Exit Sub
                End If

                ' A fresh BackgroundWorker is assigned to the WithEvents field so its DoWork and
                ' completion handlers run, and the move happens without blocking the form; the new
                ' path travels as the worker argument.
                bwArchive = New BackgroundWorker
                bwArchive.RunWorkerAsync(arcForm.ArchiveOptions.FilePath)
            End If

            If bNoError = True Then
                ' Both cases end here. The dialog's options replace the global copy and are saved,
                ' and the message adds the backup reminder only when folders were created in the
                ' first case.
                gArchiveOptions = arcForm.ArchiveOptions
                gArchiveOptions.Save()

                MsgBox("These setting changes will take effect during the next archiving process which runs nightly. The letter saving options will take effect immediately." & IIf(bFolderCreated, vbCrLf & vbCrLf & "PLEASE INFORM YOUR IT PERSON TO INCLUDE THIS FILE FOLDER (" & gArchiveOptions.FilePath.ToLower & ") IN THE DAILY BACKUP PROCESS!", ""), MsgBoxStyle.Information, "Archive Settings Saved")
            End If
        End If


    End Sub


    ''' <summary>
    ''' Runs on the worker thread: the move procedure gets the path from gArchiveOptions as its
    ''' first argument and the folder passed in e.Argument as its second, and any message from
    ''' ExecuteSQL lands in sMsg.
    ''' </summary>
    Private Sub bwArchive_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwArchive.DoWork
        Dim sMsg = ""
        Dim newFolder = CStr(e.Argument)
        Dim sSQL = ""
        sSQL = "EXEC Archive_MoveArchiveFolder " & xNullFunctions.sNull(gArchiveOptions.FilePath, 1, True) & ", " & xNullFunctions.sNull(newFolder, 1, True)
        DT.ExecuteSQL(sSQL, sMsg)
    End Sub

    Private Sub bwArchive_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwArchive.RunWorkerCompleted

    End Sub

    Private Sub DocumentManagementSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DocumentManagementSettingsToolStripMenuItem.ItemClick
        Dim f As New frmDocumentManagementSettings
        f.ShowDialog()

    End Sub

    ''' <summary>
    ''' Loads every setting whose name matches the pattern QP_% and fills the dialog, falling back
    ''' to 5 and True when a setting is missing.
    ''' </summary>
    Private Sub QuickPickerSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuickPickerSettingsToolStripMenuItem.ItemClick
        Dim frm As New frmQPSettings
        Dim dsSettings As New DataSet
        Dim sMsg As String = ""
        Dim iMax As Integer = 5
        Dim bPredictive As Boolean = True
        Dim sSQL As String = ""
        sSQL = "EXEC LoadSettings 'QP_%'"

        DT.SelectFill(sSQL, "Settings", dsSettings, sMsg)

        For Each dr As DataRow In dsSettings.Tables("Settings").Rows
            ' Only QP_Max and QP_Predictive are read; any other matching row is ignored.
            Select Case sNull(dr("SettingName"), 0, True)
                Case "QP_Max"
                    iMax = iNull(dr("SettingValue"), 0, True)
                Case "QP_Predictive"
                    bPredictive = bNull(dr("SettingValue"), 0, True)
            End Select
        Next

        frm.nudMax.Value = iMax
        frm.chkPredictive.Checked = bPredictive

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Both settings are saved when either changed; for example, a stored maximum of 5
            ' raised to 8 with predictive left on writes QP_Max as 8 and rewrites QP_Predictive
            ' unchanged.
            If iMax <> frm.nudMax.Value Or bPredictive <> frm.chkPredictive.Checked Then
                sSQL = "EXEC SaveSetting 'QP_Max', " & iNull(frm.nudMax.Value, 1, True)
                DT.ExecuteSQL(sSQL, sMsg)

                sSQL = "EXEC SaveSetting 'QP_Predictive', " & bNull(frm.chkPredictive.Checked, 1, True)
                DT.ExecuteSQL(sSQL, sMsg)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each time the item becomes enabled, the Invoices role property is checked; a user without it
    ''' gets the item disabled and unchecked again. Disabling raises this event once more, but
    ''' Enabled is then False, so it does not repeat.
    ''' </summary>
    Private Sub InvoicesToolStripMenuItem_EnabledChanged(sender As Object, e As EventArgs) Handles InvoicesToolStripMenuItem.EnabledChanged
        If InvoicesToolStripMenuItem.Enabled Then
            Dim u As Boolean = gUsr.CheckRoleProperty("Invoices", True)
            If Not u Then
                InvoicesToolStripMenuItem.Enabled = False
                InvoicesToolStripMenuItem.Checked = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses ItemClick rather than DownChanged, passing the item's current Checked value to the
    ''' group control's common area toolbox.
    ''' </summary>
    Private Sub CommonAreasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CommonAreasToolStripMenuItem.ItemClick
        If Not mAdmin.uGroup Is Nothing Then
            mAdmin.uGroup.ToggleToolbox1("Common Area List", CommonAreasToolStripMenuItem.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Same direct mAdmin toggle with timing and fault logging as the violation viewer, here for
    ''' the maintenance viewer.
    ''' </summary>
    Private Sub MaintenanceIssuesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MaintenanceIssuesToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            mAdmin.ToggleToolbox1("Maintenance Viewer", MaintenanceIssuesToolStripMenuItem.Checked)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub CouponLayoutsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CouponLayoutsToolStripMenuItem.ItemClick
        ' Opens the coupon layout editor modally.
        Dim f As New frmCouponLayout()
        f.ShowDialog()
    End Sub

#End Region

End Class
End Namespace
