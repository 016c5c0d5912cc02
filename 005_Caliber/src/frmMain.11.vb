' Menu handlers on the main form run the delinquency process, toggle toolboxes, auto-apply AR
' payments, refresh views and switch the DevExpress skin. A delinquency run collects its options
' through a chain of modal dialogs and stores them in form-level fields. It then starts a
' BackgroundWorker whose DoWork calls ThreadedDelinquencyProcess, which hands those fields to
' DelinquencyProcessing. Progress events from that object are relayed through ReportProgress to an
' optional status window. The completion handler unhooks the event, closes the window, builds the
' fee list and shows the list form. The chosen theme is persisted as one line in
' DXThemeSetting.ini, and LoadCurrentTheme reads it back and reapplies it.
Imports System.IO
Imports System.ComponentModel
Imports AlmeVo.Globals
Imports System.Reflection

Imports Common_Objects
Imports BelteLin
Imports CaliberData
Imports AlmeVo
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraPrinting
Imports AutoUpdaterDotNET
Imports ARPortal.frmARCashEntry
Imports TenantPortal.frmTenantRentalHistory
Imports Caliber.frmDrillDownTransactions
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Serilog
Imports ThirdPartyPrinting
Imports LoggingService


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm





#Region " Variables"

    'theme stuff

#Region "Delinquency/Advance Variables"

#End Region


#End Region

#Region " Delinquency "

    Private Sub MasterDelinquencyProcessesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MasterDelinquencyProcessesToolStripMenuItem.ItemClick

        ' The process dialog gets a literal 0 as its first argument plus the management company's
        ' iColligo integration flag, and is shown modally.
        Dim frmDelinquencyProc As Delinquency.frmDelinquencyProcess

        frmDelinquencyProc = New Delinquency.frmDelinquencyProcess(0, gMgmtCO.UseiColligoIntegration)
        frmDelinquencyProc.ShowDialog()

    End Sub

    Private Sub mniDelinquencyToolbox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniDelinquencyToolbox.ItemClick

        ' The handler body sits inside a timing logger scope, and any fault is logged and then
        ' rethrown so the caller still sees the exception.
        Using methodTimer As MethodTimeLogger = MethodTimeLogger.MethodTimeLoggerFactory.GetMethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e})
            Try
                ' The toolbox is looked up by name and shown or hidden to match the menu item's
                ' checked state.
                mAdmin.ToggleToolbox1("Delinquency Viewer", mniDelinquencyToolbox.Checked)
            Catch ex As Exception
                methodTimer.LogFault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    Private Sub ConfigureDelinquencyFeeTypesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigureDelinquencyFeeTypesToolStripMenuItem.ItemClick

        Dim frmConfigureFeeTypes As Delinquency.frmConfigureDelinquencyFeeTypes
        frmConfigureFeeTypes = New Delinquency.frmConfigureDelinquencyFeeTypes
        frmConfigureFeeTypes.ShowDialog()

    End Sub

    Private Sub RunDelinquencyProcessToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RunDelinquencyProcessToolStripMenuItem.ItemClick

        ' Every early stop after the two guards jumps to NotError, so the inner Finally always
        ' restores the status bar and cursor.
        Using methodTimer As MethodTimeLogger = MethodTimeLogger.MethodTimeLoggerFactory.GetMethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e})
            Try
                Dim sSql As String = ""
                Dim lPBMax As Integer
                Dim frmDelClients As frmDelinquencyClientSelect
                Dim sMsg As String
                Dim dsD As DataSet
                Dim frmRunDelDate As frmRunDelinquencyDate
                Dim bSuperAdvance As Boolean

                ' Only one delinquency list may exist at a time; a failed run releases it through
                ' Functions.KillDelinquencyList in the completion handler.
                If Functions.DelinquencyListCreated Then

                    MsgBox("Only one delinquency list can be in process at a time, please post or cancel the existing process before attempting to run delinquency.", vbInformation, gBrandName)
                    Exit Sub

                End If

                ' A fresh worker is created for each run, so the check is made against the
                ' previous run's worker, which may still be busy.
                If bwDelinquency IsNot Nothing AndAlso bwDelinquency.IsBusy Then
                    MsgBox("There is a delinquency process currently running, please wait for that process to complete before running again.", vbInformation, gBrandName)
                    Exit Sub
                End If

                ' The status bar maximum is saved here so that the inner Finally can restore it
                ' whatever path the handler takes.
                lPBMax = StatusBarMaximum

                Try
                    frmDelClients = New frmDelinquencyClientSelect

                    Cursor.Current = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor paint before LoadForm does its loading work.
                    Application.DoEvents()

                    sMsg = ""
                    ' LoadForm returns False and leaves its reason in sMsg; the message is shown
                    ' and the run ends without opening the dialog.
                    If Not frmDelClients.LoadForm(sMsg) Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)
                        Cursor.Current = Cursors.Default
                        Application.DoEvents()
                        GoTo NotError
                    End If

                    Cursor.Current = Cursors.Default
                    Application.DoEvents()

                    If frmDelClients.ShowDialog() = DialogResult.OK Then

                        ' The selections are copied into fields because the worker thread reads
                        ' them later, after this handler has returned.
                        mARDelinquencyClients = frmDelClients.SelectedClients
                        mARDelinquencyStages = frmDelClients.SelectedStageList
                        mDelinquencyRunAutoApplication = frmDelClients.RunApplicationOfPayments

                        ' An empty client selection ends the run before any processing object or
                        ' worker is created.
                        If mARDelinquencyClients.Count = 0 Then
                            MsgBox("No clients have been selected for delinquency processing, this process will end.", vbInformation, gBrandName)
                            GoTo NotError
                        End If

                        mRunInterestProcess = frmDelClients.RunInterestProcess

                        ' A new processing object is created per run. Its progress handler is
                        ' added here and removed in RunWorkerCompleted, so each run holds exactly
                        ' one subscription.
                        mDelinquencyProcessing = New DelinquencyProcessing(SharedObjects.Globals.gUsr)
                        AddHandler mDelinquencyProcessing.ClientProcessingProgress, AddressOf mDelinquencyProcessing_ClientProcessingProgress
                        ' The four dates default to today and are then replaced by the values the
                        ' date dialog returns.
                        mDSDelinquencyDataSet = New DataSet
                        mDelinquencyDate = Today
                        mDelinquencyStatementStartDate = Today
                        mDelinquencyFeePostingDate = Today
                        mDelinquencyStatementDueDate = Today

                        'get transaction accounts
                        sSql = "EXEC LoadTransactionAccounts"

                        dsD = New DataSet

                        ' The transaction accounts are loaded into a table named "TA" in dsD,
                        ' which the date dialog receives for account selection.
                        DT.SelectFillDataset(sSql, "TA", dsD, sMsg)

                        Dim bEnableSuperAdvance As Boolean = False
                        sSql = "EXEC LoadSetting 'EnableSuperAdvance'"
                        ' bEnableSuperAdvance stays False unless the setting query fills it, and
                        ' it decides whether the date dialog offers the super advance option.
                        DT.SelectScalarObject(sSql, bEnableSuperAdvance, "b", sMsg)

                        'get delinquency information
                        frmRunDelDate = New frmRunDelinquencyDate(True, dsD, "", bEnableSuperAdvance)
                        ' Only a Cancel result ends the run here; Exit Sub still runs the inner
                        ' Finally, which resets the status bar and cursor.
                        If frmRunDelDate.ShowDialog() = DialogResult.Cancel Then Exit Sub

                        mDelinquencyDate = frmRunDelDate.AsOfDate
                        mbIncludePriorOwners = frmRunDelDate.IncludePriorOwners
                        mDelinquencyStatementStartDate = frmRunDelDate.StatementStartDate
                        mUseLastZeroBalanceDate = frmRunDelDate.UseLastZeroBalanceDate
                        mDelinquencyFeePostingDate = frmRunDelDate.FeePostingDate
                        mDelinquencyStatementDueDate = frmRunDelDate.StatementDueDate
                        mARDelinquencyTransactionAccounts = frmRunDelDate.SelectedTAccts
                        bSuperAdvance = frmRunDelDate.SuperAdvanceOption
                        mSortASC = frmRunDelDate.SortAscending
                        mDelST = frmRunDelDate.SortType
                        mPageBreakByClient = frmRunDelDate.InsertPageBreakBetweenClients

                        ' The super advance selection is cleared first, then set either from the
                        ' stage dialog or to an empty list, so a started run never passes Nothing
                        ' to GetDelinquencyFeeList.
                        mArDelinquencySelSuperAdvStat = Nothing

                        If bSuperAdvance Then

                            'We are doing a 'Super Advance' and need to select the stages to be processed
                            'There should be a stage that will act as the Super Advance one that will be held on the delinquency list.
                            'We need to load the delinquency stages and show the user the form to flag the stages to be processed for super advance
                            'and which stage will be the one used to hold the super advance on the delinquency list.

                            'load the sets statuses
                            Dim dsStatus As DataSet
                            dsStatus = New DataSet
                            ' If the stage list cannot be loaded, the message is shown and no
                            ' worker is started.
                            If Not DT.SelectFill("EXEC [LoadDelinquencyStagesForProcessOrder]", "Stages", dsStatus, sMsg) Then
                                MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)
                                GoTo NotError
                            End If

                            Dim frmDelStages As Delinquency.frmSelSuperAdvanceStages
                            frmDelStages = New Delinquency.frmSelSuperAdvanceStages(dsStatus)
                            ' Cancelling the stage dialog abandons the run even though all the
                            ' other options were already chosen.
                            If frmDelStages.ShowDialog = DialogResult.OK Then
                                mArDelinquencySelSuperAdvStat = frmDelStages.SelectedStatus
                            Else
                                Me.Cursor = Cursors.Default
                                Application.DoEvents()
                                GoTo NotError
                            End If

                        Else
                            mArDelinquencySelSuperAdvStat = New ArrayList
                        End If

                        ' The status window exists only when enhanced delinquencies are on;
                        ' otherwise fDelinquencyStatus stays Nothing and progress messages are
                        ' dropped.
                        If Common_Objects.Globals.gCaliberEnhancedDelinquencies Then
                            fDelinquencyStatus = New frmStatus("Running delinquency process (client 1 of " & mARDelinquencyClients.Count & ")", False, False, False)
                            fDelinquencyStatus.StartPosition = FormStartPosition.Manual
                            ' The window sits in the bottom-right corner with a 16 pixel margin;
                            ' for a working area right edge of 1920 and a window 400 wide, X is
                            ' 1920 - 400 - 16 = 1504.
                            fDelinquencyStatus.Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - fDelinquencyStatus.Width - 16, Screen.PrimaryScreen.WorkingArea.Bottom - fDelinquencyStatus.Height - 16)
                            fDelinquencyStatus.Show(Me)
                        End If

                        ' The start time is kept so the completion handler can append the elapsed
                        ' time to the list form's title.
                        mDelinquencyStartTime = Date.Now

                        bwDelinquency = New BackgroundWorker
                        ' ReportProgress throws InvalidOperationException unless
                        ' WorkerReportsProgress is True, so this must be set before the run
                        ' starts.
                        bwDelinquency.WorkerReportsProgress = True
                        ' RunWorkerAsync returns at once, so this handler finishes and its Finally
                        ' resets the status bar while processing continues in the background.
                        bwDelinquency.RunWorkerAsync()

                    End If

                    GoTo NotError
                Catch ex As Exception
                    ' Errors raised while setting up the run are shown to the user and not
                    ' rethrown, so the outer logging Catch never sees them.
                    StatusText = ""
                    StatusBarValue = 0
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    MsgBox(ex.Message, vbExclamation, gBrandName)
                    GoTo NotError
                Finally
                    StatusBarMaximum = lPBMax
                    StatusText = ""
                    StatusBarValue = 0

                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                End Try
NotError:
            Catch ex As Exception
                methodTimer.LogFault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

#Region " Delinquency Processing "

    ''' <summary>
    ''' Set only when enhanced delinquencies are on, and cleared to Nothing in RunWorkerCompleted
    ''' once the run ends.
    ''' </summary>
    Private WithEvents fDelinquencyStatus As frmStatus
#Region " ShowDelinquencyList "

    ''' <summary>
    ''' Runs on the worker thread and reads only the fields filled by the run handler. It returns
    ''' the processing result, and delErMsg carries the message that the completion handler shows on
    ''' failure.
    ''' </summary>
    Private Function ThreadedDelinquencyProcess() As Boolean

        Using methodTimer As MethodTimeLogger = MethodTimeLogger.MethodTimeLoggerFactory.GetMethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process")
            Try
                ' A fresh list is created per run so results from an earlier run do not carry into
                ' the fee list.
                mArClientDelinquencyList = New ArrayList
                If Not mDelinquencyProcessing.RunDelinquencyProcess(mARDelinquencyClients, _
                                                                    mARDelinquencyStages, _
                                                                    mDSDelinquencyDataSet, _
                                                                    mDelinquencyDate, _
                                                                    mDelinquencyFeePostingDate, _
                                                                    mArClientDelinquencyList, _
                                                                    mDelinquencyRunAutoApplication, _
                                                                    mDelST, _
                                                                    mSortASC, _
                                                                    mRunInterestProcess, _
                                                                    mARDelinquencyTransactionAccounts, mbIncludePriorOwners, delErMsg) Then
                    Return False
                Else
                    Return True
                End If
            Catch ex As Exception
                methodTimer.LogFault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' The result goes into a field instead of e.Result; a rethrown exception surfaces as e.Error
    ''' in RunWorkerCompleted.
    ''' </summary>
    Private Sub bwDelinquency_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwDelinquency.DoWork

        Using methodTimer As MethodTimeLogger = MethodTimeLogger.MethodTimeLoggerFactory.GetMethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {sender, e})
            Try
                mDelinquencyResult = ThreadedDelinquencyProcess()
            Catch ex As Exception
                methodTimer.LogFault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Called by DelinquencyProcessing for each client; it builds the status text and forwards it
    ''' through ReportProgress so the UI is updated from ProgressChanged.
    ''' </summary>
    Private Sub mDelinquencyProcessing_ClientProcessingProgress(ByVal current As Integer, ByVal total As Integer, ByVal clientID As Integer, ByVal clientName As String)

        Dim iPct As Integer
        Dim sName As String

        sName = "Running delinquency process (client " & current & " of " & total & ")"
        ' A client name, when present, is added on a second line under the count.
        If clientName <> "" Then sName = sName & vbCrLf & clientName

        iPct = 0
        ' The guard avoids dividing by zero. For current 3 and total 8 this gives 3 / 8 * 100 =
        ' 37.5, which CInt rounds to 38; only the text in UserState is displayed.
        If total > 0 Then iPct = CInt(current / total * 100)

        bwDelinquency.ReportProgress(iPct, sName)

    End Sub

    Private Sub bwDelinquency_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwDelinquency.ProgressChanged

        ' The status window is absent when enhanced delinquencies are off, so the message is
        ' simply discarded.
        If fDelinquencyStatus IsNot Nothing Then
            fDelinquencyStatus.SetMessage(e.UserState.ToString)
        End If

    End Sub

    Private Sub bwDelinquency_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwDelinquency.RunWorkerCompleted

        ' Unhooking first keeps the processing object from calling into a worker that has already
        ' finished.
        If mDelinquencyProcessing IsNot Nothing Then
            RemoveHandler mDelinquencyProcessing.ClientProcessingProgress, AddressOf mDelinquencyProcessing_ClientProcessingProgress
        End If

        If fDelinquencyStatus IsNot Nothing Then
            fDelinquencyStatus.Close()
            fDelinquencyStatus = Nothing
        End If

        ' An exception from DoWork replaces any message the processing left in delErMsg.
        If e.Error IsNot Nothing Then delErMsg = e.Error.Message

        ' Both a thrown error and a False result end the run, and the pending list is killed so
        ' the next run is not blocked by the DelinquencyListCreated guard.
        If e.Error IsNot Nothing OrElse mDelinquencyResult = False Then
            MsgBox("Delinquency Process Failed: " & delErMsg, MsgBoxStyle.Exclamation, gBrandName)
            Functions.KillDelinquencyList()
            Exit Sub
        End If

        'This loads some global arraylists to be used in the functions that build the lists
        If Functions.GetDelinquencyFeeList(mDelinquencyListForm, mArClientDelinquencyList, mDelinquencyProcessing, mDelinquencyDate, mDelinquencyFeePostingDate, mDelinquencyStatementStartDate, mDelinquencyStatementDueDate, delErMsg, mArDelinquencySelSuperAdvStat, mRunInterestProcess, mPageBreakByClient, mUseLastZeroBalanceDate) Then
            ' The elapsed TimeSpan is formatted as hours, minutes and seconds; 1 hour 2 minutes 5
            ' seconds shows as 01:02:05.
            mDelinquencyListForm.Text = mDelinquencyListForm.Text & " - Elapsed: " & (Date.Now - mDelinquencyStartTime).ToString("hh\:mm\:ss")
            ShowDelinquencyList_ThreadSafe()
        Else
            MsgBox(delErMsg)
            Functions.KillDelinquencyList()
        End If

    End Sub

    ''' <summary>
    ''' When called off the UI thread, this method re-invokes itself through Me.Invoke, so the
    ''' second call takes the Else branch and shows the form on the UI thread.
    ''' </summary>
    Private Sub ShowDelinquencyList_ThreadSafe()

        If mDelinquencyListForm.InvokeRequired Then
            Dim frm As New DEL_ShowDelinquencyList(AddressOf ShowDelinquencyList_ThreadSafe)
            Me.Invoke(frm)
        Else
            mDelinquencyListForm.Show()
        End If

    End Sub

#End Region

#End Region

#End Region

#Region " Toolbox Code "

    Private Sub NotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotesToolStripMenuItem.DownChanged
        ' The client toolbox exists only while a client view is loaded, so the toggle is skipped
        ' otherwise.
        If mAdmin.uClient IsNot Nothing Then
            mAdmin.uClient.ToggleToolbox("Notes", NotesToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub NotesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles NotesToolStripMenuItem1.ItemClick
        ' Same toggle for the account view's Notes toolbox, skipped when no account view is
        ' loaded.
        If mAdmin.uAcct IsNot Nothing Then
            mAdmin.uAcct.ToggleToolbox1("Notes", NotesToolStripMenuItem1.Checked)
        End If
    End Sub

#End Region

#Region " Processes "

    Private Sub RunApplicationOfPaymentsProcessToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RunApplicationOfPaymentsProcessToolStripMenuItem.ItemClick

        ' Applies payments for each selected client in turn, counting the applications made, and
        ' stops at the first client that fails.
        Using methodTimer As MethodTimeLogger = MethodTimeLogger.MethodTimeLoggerFactory.GetMethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Run Application of Payments Process", New Object() {sender, e})
            Try
                Dim clientSelect As Common_Objects.frmClientSelect
                Dim sMsg As String
                Dim apObj As BelteLin.ARAutomation
                Dim arClients As ArrayList
                Dim totalAppliedPayments As Integer
                Dim clientApplicationCount As Integer
                Dim clientID As Integer

                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                ' The wait cursor is shown only while the client selection form is built, and
                ' restored before it is displayed.
                clientSelect = New Common_Objects.frmClientSelect("Select Clients to Process", False, AlmeVo.Enums.TaxFormOutputTypes.None, 1, 2)
                sMsg = ""

                Me.Cursor = Cursors.Default
                Application.DoEvents()

                If clientSelect.ShowDialog = Windows.Forms.DialogResult.OK Then

                    apObj = New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
                    arClients = clientSelect.SelectedClients
                    totalAppliedPayments = 0
                    clientApplicationCount = 0

                    StatusText = "Auto-Applying Payments..."
                    ' The status bar starts at 1 and StepPBValueHandler advances it once per
                    ' client processed.
                    StatusBarValue = 1

                    Me.Cursor = Cursors.WaitCursor
                    Application.DoEvents()

                    For Each clientID In arClients

                        ' The per-client count is reset because the batch call fills it, and only
                        ' then is it added to the running total.
                        clientApplicationCount = 0

                        ' Each client is processed against its own last monthly closing date, its
                        ' applied payment sort type and its run-through-today setting.
                        If Not apObj.RunAutoApplicationOfPaymentsBatched(clientID, SharedObjects.Globals.CCSettings.GetLastClosingDate(clientID, AlmeVo.Enums.ClosingTypes.Monthly), clientApplicationCount, SharedObjects.Globals.CCSettings.AppliedPaymentSortType(clientID), False, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(clientID), sMsg) Then
                            StatusBarValue = 0
                            StatusText = ""
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()

                            MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)

                            ' Leaving on failure skips the summary, although applications already
                            ' made for earlier clients are not undone.
                            Exit Sub

                        End If
                        totalAppliedPayments += clientApplicationCount

                        StepPBValueHandler()
                        Application.DoEvents()
                    Next
                    StatusBarValue = 0
                    StatusText = ""

                    Me.Cursor = Cursors.Default
                    Application.DoEvents()

                    ' The wording follows the counts; for 1 application across 1 client both the
                    ' singular payment phrase and "client." are used.
                    MsgBox(totalAppliedPayments & " " & IIf(totalAppliedPayments = 1, " payment application was ", " payment applications were ") & _
                           "made for the specified " & IIf(arClients.Count = 1, "client.", "clients."), MsgBoxStyle.Information, gBrandName)
                End If
            Catch ex As Exception
                methodTimer.LogFault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using
    End Sub

#End Region

    Private Sub TESTToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TESTToolStripMenuItem.ItemClick
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshToolStripMenuItem.ItemClick

        ' The tree view is reloaded with its current hierarchical toggle state and the currently
        ' selected node.
        If mAdmin.fTV IsNot Nothing Then
            mAdmin.fTV.LoadTreeView(mAdmin.fTV.tsbShowHideHierarchicalView.Checked, mAdmin.SelectedNode)
        End If

        Try
            ' The home view refresh is triggered by clicking its button, and any error from it is
            ' ignored.
            If mAdmin.uHome.fV IsNot Nothing Then mAdmin.uHome.fV.tsbRefresh.PerformClick()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Applies a theme by name, persists the choice unless bLoading is set, releases the pressed
    ''' button of the previous skin, and records the resulting skin name globally.
    ''' </summary>
    Private Sub ChangeTheme(ByVal thm As String, ByVal bLoading As Boolean)
        Dim sOldTheme As String = ""
        Dim fs As FileStream
        Try
            sCurrentThemeName = thm

            ' The previous skin name is captured before the change so its menu button can be found
            ' afterward.
            sOldTheme = Me.LookAndFeel.ActiveSkinName

            ' CaliberDefault is not a skin name itself and maps to the DevExpress "Office 2013"
            ' skin; every other name is passed through unchanged.
            Dim themeName As String = If(thm = "CaliberDefault", "Office 2013", thm)
            Me.LookAndFeel.SetSkinStyle(themeName)

            ' The default look-and-feel component gets the same skin so that other forms using it
            ' follow the main form.
            If Me.DefaultLookAndFeel1 IsNot Nothing Then
                Me.DefaultLookAndFeel1.LookAndFeel.SetSkinStyle(themeName)
            End If

            ' While loading, the file is not rewritten, so reapplying the saved theme leaves the
            ' file as it was.
            If Not bLoading Then
                If File.Exists(gUserSettingsPath & "\DXThemeSetting.ini") Then File.Delete(gUserSettingsPath & "\DXThemeSetting.ini")
                ' The file holds only the theme name as given, so CaliberDefault is stored rather
                ' than the skin it maps to.
                fs = New FileStream(gUserSettingsPath & "\DXThemeSetting.ini", FileMode.Create, FileAccess.ReadWrite)
                Dim sr As StreamWriter
                sr = New StreamWriter(fs)
                'write the selected theme to the file.
                sr.WriteLine(thm)
                sr.Flush()
                sr.Close()
                sr.Dispose()
                fs.Close()
                fs.Dispose()
            End If

        Catch ex As Exception

        End Try

        Try
            ' Bar items are tagged with skin names; the first one whose tag equals the old skin
            ' name has its Down state cleared. For example, switching away from "Office 2013"
            ' releases the button tagged "Office 2013".
            If (sOldTheme <> "") And (Me.BarManager1 IsNot Nothing) Then
                For Each b As DevExpress.XtraBars.BarItem In Me.BarManager1.Items
                    If b.Tag IsNot Nothing Then
                        If TypeOf b.Tag Is String Then
                            If b.Tag = sOldTheme Then
                                'found the old theme, if this is a button item, set its down property to false
                                If TypeOf b Is DevExpress.XtraBars.BarButtonItem Then
                                    CType(b, DevExpress.XtraBars.BarButtonItem).Down = False
                                End If
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        ' The global holds the DevExpress skin name, so for CaliberDefault it holds "Office 2013".
        Common_Objects.Globals.CurrentTheme = Me.LookAndFeel.SkinName

    End Sub

    ''' <summary>
    ''' Enables form skinning and registers the bonus skins before any skin name is applied, then
    ''' reads the saved theme and passes bLoading through to ChangeTheme.
    ''' </summary>
    Public Sub LoadCurrentTheme(ByVal bLoading As Boolean)
        'activate the current theme
        DevExpress.Skins.SkinManager.EnableFormSkins()
        DevExpress.UserSkins.BonusSkins.Register()

        Dim st As String = ""
        Try
            'get theme setting from file
            If File.Exists(gUserSettingsPath & "\DXThemeSetting.ini") Then
                Dim fs As FileStream
                fs = New FileStream(gUserSettingsPath & "\DXThemeSetting.ini", FileMode.Open, FileAccess.Read)
                Dim sr As StreamReader
                sr = New StreamReader(fs)
                ' Only the first line is read; a stored "Coffee" is treated as CaliberDefault.
                st = sr.ReadLine()
                If st = "Coffee" Then
                    st = "CaliberDefault"
                End If
                sr.Close()
                sr.Dispose()
                fs.Close()
                fs.Dispose()
            Else
                ' A missing settings file means the CaliberDefault theme is applied.
                st = "CaliberDefault"
            End If

            ' Errors while reading or applying the theme are swallowed, leaving the current skin
            ' in place.
            ChangeTheme(st, bLoading)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub RecurseChildForms(ByVal frm As Form)

    End Sub


    Private Sub RecurseChildControls(ByVal pctl As Control)

    End Sub

    Private Sub SetThemeMenu(ByVal selmni As ToolStripMenuItem)

    End Sub

    Private Sub mniCaliberDefaultTheme_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bbiCaliberDefaultTheme.DownChanged
        ' Fires on DownChanged and passes bLoading False, so the choice is written to the settings
        ' file.
        ChangeTheme("CaliberDefault", False)
    End Sub

    Private Sub mniAqua_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Each of these handlers passes a fixed theme name to ChangeTheme with bLoading False, so
        ' the choice is also persisted.
        ChangeTheme("Aqua", False)
    End Sub

    Private Sub mniDesert_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("Desert", False)
    End Sub

    Private Sub mniBreeze_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("Breeze", False)
    End Sub

    Private Sub mniHighContrastBlack_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("HighContrastBlack", False)
    End Sub

    Private Sub mniOffice2007Black_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("Office2007Black", False)
    End Sub

    Private Sub mniOffice2007Silver_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("Office2007Silver", False)
    End Sub

    Private Sub mniOffice2010Black_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("Office2010Black", False)
    End Sub

    Private Sub mniOffice2010Blue_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("Office2010Blue", False)
    End Sub

    Private Sub mniOffice2010Silver_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("Office2010Silver", False)
    End Sub

    Private Sub mniMetroTheme_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("TelerikMetro", False)
    End Sub

    Private Sub mniMetroBlue_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("TelerikMetroBlue", False)
    End Sub

    Private Sub mniMetroTouch_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("TelerikMetroTouch", False)
    End Sub

    Private Sub mniWindows7Theme_Click(ByVal sender As Object, ByVal e As EventArgs)
        ChangeTheme("Windows7", False)

    End Sub

End Class
