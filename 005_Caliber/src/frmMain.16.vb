' Runs the mass interest process from the main form. The user picks a global run process, then
' clients linked to it, then a processing date. bwInterest then calculates charges for each client
' while a modal progress dialog blocks the menu handler. After the user reviews the charges,
' bwPostInterest posts them. Both workers share one ClientInterestProcessInfo and the form-level
' runClientIDs and bThreadCancelled. Each run starts its worker before showing the modal dialog,
' and the worker's completed handler closes that dialog. The remaining handlers toggle
' rental-group toolbox sections or open setup and entry forms.
Imports System.ComponentModel
Imports APVBCentralDispersing.CentralDispersingLibrary
Imports Caliber.Delinquency
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraBars
Imports DocumentServices.Services.ModuleConfiguration
Imports AlmeVo
Imports AlmeVo.Enums
Imports ReportGenUtility
Imports SharedObjects.Globals
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DataCore
Imports System.Reflection
Imports ControlsLib

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Posts the reviewed interest charges. It is started only after the interest list dialog
    ''' returns OK, and its completed handler closes fStatus to release the waiting menu handler.
    ''' </summary>
    Private WithEvents bwPostInterest As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Drives the whole interest run on the UI thread: three selection dialogs, then calculation on
    ''' bwInterest, then review, then posting on bwPostInterest. Any failed query or empty choice
    ''' ends the handler before a worker starts.
    ''' </summary>
    Private Sub RunInterestProcessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunInterestProcessToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Interest", New Object() {sender, e}, False)
        ' Every Exit Sub below still passes through the Finally block, so early returns are also
        ' timed and logged.
        Dim stopWatch As Stopwatch = stopWatch.StartNew()

        Try
            'Get a list of interest processes to run
            Dim runInterestProcess As New ClientInterestProcessInfo

            Dim listItems As New List(Of ListItem)
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""

            'Clear the list of clients
            runClientIDs.Clear()

            'Get a list of interest RunProcessIDs that include at least one client that has been linked to the run process
            sSQL = "EXEC LoadRunInterestProcesses"

            ' On a failed query, the message in sError is shown and the handler ends.
            If Not DT.SelectFill(sSQL, "IP", ds, sError) Then
                MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            'If none found, exit
            If ds.Tables("IP") Is Nothing Then
                ' Only a missing table stops here. An empty table still reaches the picker with
                ' nothing to choose.
                MessageBox.Show("No interest processes found.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            For Each row As DataRow In ds.Tables("IP").Rows
                ' The process name is what the user sees, and RunProcessID is the value handed
                ' back through SelectedID.
                listItems.Add(New ListItem(xNullFunctions.sNull(row.Item("ProcessName")), xNullFunctions.iNull(row.Item("RunProcessID"))))
            Next

            Dim selectComboButtons As New frmSelectFromList(listItems, True, "Select From List", "Please select a global Interest Run Process:")
            If selectComboButtons.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim runProcessID As Integer = selectComboButtons.SelectedID
                Dim clientIDList As New List(Of Integer)

                'Get a list of client IDs that are linked to the selected RunProcessID
                sSQL = "EXEC LoadClientIDsLinkedToInterestRunProcessID " & xNullFunctions.iNull(runProcessID, 1)

                ' The same DataSet is reused across queries, and each result is read back by its
                ' own table name ("IP", "L", "List").
                If Not DT.SelectFill(sSQL, "L", ds, sError) Then
                    MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Exit Sub
                End If

                For Each row As DataRow In ds.Tables("L").Rows
                    clientIDList.Add(xNullFunctions.iNull(row.Item("ClientID")))
                Next

                ' A run process with no linked clients cannot be run, so nothing further is asked.
                If clientIDList.Count = 0 Then
                    MsgBox("There are no interest processes linked to this global Run Interest Process.", vbExclamation, "No Linked Interest Processes")
                    Exit Sub
                End If

                'Select from the list of valid clientIDs based on the RunProcessID
                Dim frmSC As New Common_Objects.frmSelectClients(clientIDList)

                If frmSC.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' runClientIDs is the form-level list that bwInterest_DoWork iterates. It is
                    ' replaced here, on the UI thread, before the worker starts.
                    runClientIDs = frmSC.SelectedClientIDs

                    If runClientIDs.Count = 0 Then
                        MsgBox("You did not select any clients.  The Run Interest Process function will now terminate.", vbExclamation, "No Clients Selected")
                        Exit Sub
                    End If

                    ' Builds a pipe-delimited client list for the stored procedure. For example,
                    ' clients 12, 40 and 7 become "12|40|7".
                    Dim sRunClientIDs As String = ""

                    For Each clientID As Integer In runClientIDs
                        If sRunClientIDs = "" Then
                            sRunClientIDs = clientID
                        Else
                            sRunClientIDs = sRunClientIDs & "|" & clientID
                        End If
                    Next

                    'Load all interest process IDs for the selected clients
                    sSQL = "EXEC LoadInterestProcessesForClientsList " & xNullFunctions.sNull(sRunClientIDs, 1)

                    If Not DT.SelectFill(sSQL, "List", ds, sError) Then
                        MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Exit Sub
                    End If

                    For Each row As DataRow In ds.Tables("List").Rows
                        ' Each row becomes one process entry. DoWork later picks the entries for
                        ' each client by matching clientID.
                        runInterestProcess.InterestProcesses.Add(New ClientInterestProcess(row))
                    Next

                    'Get the interest processing date
                    sSQL = "EXEC LoadTransactionAccounts"
                    Dim ds2 As New DataSet
                    ' The transaction accounts are loaded into their own DataSet, which is passed
                    ' to the date dialog so the user can choose accounts.
                    If Not DT.SelectFillDataset(sSQL, "TA", ds2, sError) Then
                        MessageBox.Show(sError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Exit Sub
                    End If


                    ' The dialog's default processing date is one day before today.
                    Dim frmSID As New frmSelectInterestDate(ds2, DateAdd(DateInterval.Day, -1, Today))
                    If frmSID.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        runInterestProcess.RunAutoApp = frmSID.RunAutoApplication

                        'Cannot process interest for a date after today
                        If DateTime.Compare(frmSID.SelectedDate1, Today) > 0 Then
                            MsgBox("Interest fees cannot be processed for a future date.", vbInformation, gBrandName)
                            Exit Sub
                        End If

                        runInterestProcess.InterestProcessingDate = frmSID.SelectedDate1
                        runInterestProcess.InterestStartDate = frmSID.SelectedInterestStartDate
                        runInterestProcess.CalculateStartDate = frmSID.CalculateStartDate
                        runInterestProcess.IncludePriorOwners = frmSID.IncludePriorOwners
                        runInterestProcess.SelectedTAccts = frmSID.SelectedTAccts

                        'When the start date is calculated, set the start date equal to the process date
                        If runInterestProcess.CalculateStartDate Then
                            ' When the start date is to be calculated, InterestStartDate is
                            ' overwritten with the processing date, so any date picked in the
                            ' dialog is ignored.
                            runInterestProcess.InterestStartDate = runInterestProcess.InterestProcessingDate
                        End If

                        'Run the interest process
                        bThreadCancelled = False
                        ' The flag is reset first so that a cancel from an earlier run does not
                        ' stop this one at its first check.
                        bwInterest.RunWorkerAsync(runInterestProcess)

                        'Show the status bar AFTER the thread has been started
                        fStatusWithProgressBar = New frmStatusWithProgressBar("Beginning Interest Processing", True, True)
                        ' ShowDialog blocks here until bwInterest_RunWorkerCompleted closes the
                        ' form. That is why the worker has to be started before the dialog is
                        ' shown.
                        fStatusWithProgressBar.ShowDialog()

                        ' After a cancel, whether by the user, a failed auto-application or a No
                        ' answer to an error prompt, nothing is shown or posted.
                        If Not bThreadCancelled Then
                            ' The error report alone is offered only when there are errors and no
                            ' charges. If there are errors but also charges, the flow still goes
                            ' to review, and the errors are reported after posting or when the
                            ' review is declined.
                            If runInterestProcess.Results.ErrorCount > 0 AndAlso (runInterestProcess.InterestDataSet.Tables("Interest") Is Nothing OrElse runInterestProcess.InterestDataSet.Tables("Interest").Rows.Count = 0) Then
                                'Display errors
                                DisplayInterestErrorReport(runInterestProcess.Results)
                            Else
                                If runInterestProcess.InterestDataSet.Tables("Interest") IsNot Nothing AndAlso runInterestProcess.InterestDataSet.Tables("Interest").Rows.Count > 0 Then
                                    ' The user reviews the merged charges and may change them. The
                                    ' returned DataSet replaces the calculated one, so only what
                                    ' the user kept is posted.
                                    Dim frmIL As New frmInterestList(runInterestProcess.InterestDataSet, Today, runInterestProcess.InterestProcessingDate, "", True)
                                    If frmIL.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                        runInterestProcess.InterestDataSet = frmIL.DataSet

                                        bwPostInterest.RunWorkerAsync(runInterestProcess)

                                        'Display the results of posting interest charges
                                        fStatus = New frmStatus("Posting interest charges.", True, False, False)
                                        ' Blocks until bwPostInterest_RunWorkerCompleted closes
                                        ' fStatus. Results then holds both the calculation errors
                                        ' and the posting errors.
                                        fStatus.ShowDialog()

                                        If runInterestProcess.Results.ErrorCount > 0 Then
                                            'Display errors
                                            DisplayInterestErrorReport(runInterestProcess.Results)
                                        End If
                                    Else
                                        ' Declining the review posts nothing.
                                        ' DisplayInterestErrorReport prompts only if errors were
                                        ' recorded.
                                        DisplayInterestErrorReport(runInterestProcess.Results)
                                    End If
                                Else
                                    ' Reached when the run was not cancelled, no errors were
                                    ' recorded and no charge rows came back.
                                    MsgBox("No new interest charges were generated.", vbInformation, "Run Interest Process Complete")
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' The fault is logged and then rethrown unchanged, so the caller still receives the
            ' original exception.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the run-process configuration form modelessly, so the main form stays usable while it
    ''' is open.
    ''' </summary>
    Private Sub ConfigureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigureToolStripMenuItem.ItemClick

        Dim frmCRP As New Caliber.frmConfigureRunInterestProcesses()
        frmCRP.Show()

    End Sub

    ''' <summary>
    ''' Does nothing when there are no errors. Otherwise it asks first, then builds the report on
    ''' the UI thread and runs it on bwInterestErrorReport, so the form stays responsive.
    ''' </summary>
    Private Sub DisplayInterestErrorReport(result As ClientInterestProcessErrorResults)
        'Display errors
        If result.ErrorCount > 0 Then
            If MessageBox.Show("Errors occurred while running the Interest Process. Would you like to view an Error Report?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                ' The report gets its own connection parameters built from DT's current connection
                ' and the current user.
                Dim r As New Reports.InterestProcessErrorReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), result)

                bwInterestErrorReport.RunWorkerAsync(r)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the report off the UI thread. With no argument, e.Result stays Nothing and the
    ''' completed handler does nothing.
    ''' </summary>
    Private Sub bwInterestErrorReport_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwInterestErrorReport.DoWork
        If Not e.Argument Is Nothing Then
            Dim r As Reports.InterestProcessErrorReport = DirectCast(e.Argument, Reports.InterestProcessErrorReport)

            Dim sErrMsg As String = ""
            Dim bResult As Boolean = False

            bResult = r.RunReport(sErrMsg)

            ' ToTuple converts the value tuple into a reference Tuple, which is the type the
            ' completed handler casts e.Result to.
            e.Result = (bResult, sErrMsg, r).ToTuple
        End If
    End Sub

    Private Sub bwInterestErrorReport_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwInterestErrorReport.RunWorkerCompleted
        If Not e.Result Is Nothing Then
            Dim result As Tuple(Of Boolean, String, Reports.InterestProcessErrorReport) = DirectCast(e.Result, Tuple(Of Boolean, String, Reports.InterestProcessErrorReport))

            ' On success the report goes to the viewer. Otherwise the error message returned by
            ' RunReport is shown.
            If result.Item1 Then
                ShowReportViewer(CType(result.Item3, CommonClasses.ReportBase), False)
            Else
                MessageBox.Show(result.Item2, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calculates interest one client at a time, in the order of runClientIDs, and merges each
    ''' client's charges into InterestDataSet. bThreadCancelled is checked between steps, so a
    ''' cancel takes effect only when the current call returns.
    ''' </summary>
    Private Sub bwInterest_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwInterest.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Interest", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = stopWatch.StartNew()

        Try
            If Not e.Argument Is Nothing Then
                Dim runInterestProcess As ClientInterestProcessInfo = DirectCast(e.Argument, ClientInterestProcessInfo)

                ' The processor is created only if missing, and the posting worker reuses the same
                ' instance.
                If runInterestProcess.Processor Is Nothing Then runInterestProcess.Processor = New DelinquencyProcessing(gUsr)

                Dim processes As New ArrayList
                Dim i As Integer = 0
                Dim sError As String = ""
                Dim bSkip As Boolean

                ' A fresh DataSet per run means charges from an earlier run are never carried into
                ' this one.
                runInterestProcess.InterestDataSet = New DataSet

                For Each clientID As Integer In runClientIDs
                    'Check if the thread has been cancelled
                    If bThreadCancelled Then Exit For

                    'Load the client name
                    Dim sClient As String = DirectCast(gCore.GetObjectFromID(Core.MainObjectTypes.Client, clientID), Common_Objects.Client).Name

                    'Update results
                    runInterestProcess.Results.ClientsRun.Add(clientID, sClient)

                    ' processes is reused for every client and emptied here, so each client runs
                    ' only its own interest processes.
                    processes.Clear()

                    i += 1
                    bSkip = False

                    ' Progress is the share of clients reached so far. For example, the second of
                    ' 3 clients gives Int(200 / 3) = 66.
                    bwInterest.ReportProgress(Int((100 * i) / runClientIDs.Count), "Gathering data..." & vbCrLf & sClient & " (" & i & " of " & runClientIDs.Count & ")")

                    ' When the receivable period is closed for the date, the user is asked. A
                    ' False answer skips this client and records it under CancelledClients;
                    ' otherwise the client is processed as usual.
                    If Not CCSettings.AllowPostingToThisPeriod(clientID, ClosingTypes.Receivable, runInterestProcess.InterestProcessingDate) Then
                        'Closed period for the clientID
                        If Not ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                            'The user does not want to post in a previous month
                            bSkip = True

                            'Update results
                            runInterestProcess.Results.CancelledClients.Add(clientID, sClient)
                        End If
                    End If

                    If Not bSkip Then
                        For Each process As ClientInterestProcess In runInterestProcess.InterestProcesses
                            'Check if the thread has been cancelled
                            If bThreadCancelled Then Exit Sub

                            ' Only the processes linked to the current client are queued.
                            If process.clientID = clientID Then processes.Add(New Delinquency.InterestProcess(process.ProcessID))
                        Next

                        'Run the auto application of payments
                        If runInterestProcess.RunAutoApp Then
                            Dim arAuto As New BelteLin.ARAutomation(gUsr)

                            ' Reports the halfway point within this client. For the second of 3
                            ' clients that is Int(300 / 6) = 50, between the previous client's 33
                            ' and this client's 66.
                            bwInterest.ReportProgress(Int((100 * ((i * 2) - 1)) / (runClientIDs.Count * 2)), "Running payment applications..." & vbCrLf & sClient & " (" & i & " of " & runClientIDs.Count & ")")
                            ' A failed auto-application sets the cancel flag, records the error
                            ' and stops the loop, so later clients are not calculated and the menu
                            ' handler treats the run as cancelled.
                            If Not arAuto.RunAutoApplicationOfPaymentsBatched(clientID, CCSettings.GetLastClosingDate(clientID, ClosingTypes.Receivable), 0, CCSettings.AppliedPaymentSortType(clientID), False, DT.ConnectionString, DT.URL, DT.ConnectionType, CCSettings.GetAppliedPaymentRunThroughToday(clientID), sError) Then
                                bThreadCancelled = True

                                'Add the client to the error list
                                runInterestProcess.Results.AddError(InterestProcessErrorTypes.AutoApplication, clientID, sError, "Running Auto Application of Payments")

                                Exit For
                            End If
                        End If

                        bwInterest.ReportProgress(Int((100 * i) / runClientIDs.Count), "Calculating interest fees..." & vbCrLf & sClient & " (" & i & " of " & runClientIDs.Count & ")")
                        Dim ds As New DataSet

                        'Check if the thread has been cancelled
                        If bThreadCancelled Then Exit For

                        ' Calculates charges for the queued processes into ds. A False result
                        ' leaves the reason in sError.
                        If runInterestProcess.Processor.RunInterestProcess(processes, ds, runInterestProcess.InterestProcessingDate, runInterestProcess.CalculateStartDate, runInterestProcess.InterestStartDate,
                                                                           runInterestProcess.IncludePriorOwners, False, Nothing, runInterestProcess.SelectedTAccts, sError) Then

                            'Check if the thread has been cancelled
                            If bThreadCancelled Then Exit For

                            ' Each charge row is stamped with the client name so the merged list
                            ' shows which client it belongs to.
                            For Each row As DataRow In ds.Tables(0).Rows
                                'Record the client name
                                row.Item("Client") = sClient
                            Next

                            ' Makes every row Unchanged before the merge, so the Client
                            ' assignments do not show up as pending edits in the combined set.
                            ds.AcceptChanges()

                            ' Merging adds rows into tables with the same name, building one set
                            ' across all clients. The menu handler reads the "Interest" table from
                            ' it.
                            runInterestProcess.InterestDataSet.Merge(ds)
                        Else
                            'An Error occurred running the Interest Process
                            runInterestProcess.Results.AddError(InterestProcessErrorTypes.RunInterestProcess, clientID, sError, "")

                            'Check if we should continue
                            If MsgBox("An error occurred while running the interest process. The error was: " & sError & vbCrLf & vbCrLf & "Do you want to continue?", vbQuestion + vbYesNo, "Interest Process Error") = vbNo Then
                                ' Answering No sets the cancel flag and stops the loop, so nothing
                                ' is reviewed or posted.
                                bThreadCancelled = True
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' An exception rethrown here is captured by the BackgroundWorker. RunWorkerCompleted
            ' still fires and closes the dialog.
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    Private Sub bwInterest_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwInterest.ProgressChanged
        ' Puts the worker's status text and percentage on the modal progress dialog.
        fStatusWithProgressBar.SetMessage(e.UserState)
        fStatusWithProgressBar.SetProgress(e.ProgressPercentage)
    End Sub

    Private Sub bwInterest_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwInterest.RunWorkerCompleted
        ' Closing the dialog ends the ShowDialog call in the menu handler, which then continues
        ' with the results.
        If Not fStatusWithProgressBar Is Nothing Then fStatusWithProgressBar.Close()
    End Sub

    Private Sub fStatusWithProgressBar_UserCancelled() Handles fStatusWithProgressBar.UserCancelled
        ' Only raises the flag that DoWork polls between steps, so a long processor call in
        ' progress finishes first.
        bThreadCancelled = True
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Posts the reviewed charges. Posting errors are added to the shared Results, and ErrorMessage
    ''' is passed along for the processor to fill.
    ''' </summary>
    Private Sub bwPostInterest_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwPostInterest.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Interest.Post", New Object() {sender, e}, True)
        Dim stopWatch As Stopwatch = stopWatch.StartNew()

        Try
            Dim runInterestProcess As ClientInterestProcessInfo = CType(e.Argument, ClientInterestProcessInfo)

            If runInterestProcess.Processor Is Nothing Then runInterestProcess.Processor = New DelinquencyProcessing(gUsr)

            runInterestProcess.Processor.PostInterestCharges(runInterestProcess.InterestDataSet, runInterestProcess.InterestProcessingDate, "Mass Interest Process", runInterestProcess.Results, runInterestProcess.ErrorMessage)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Accounting.Interest.Post")
        End Try
    End Sub

    Private Sub bwPostInterest_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPostInterest.RunWorkerCompleted
        ' Closing fStatus releases the menu handler waiting on fStatus.ShowDialog.
        If Not fStatus Is Nothing Then fStatus.Close()
    End Sub


    Private Sub frmL_LoginButtonClicked() Handles frmL.LoginButtonClicked
        ' The login form is hidden rather than closed, and DoEvents lets the hide repaint before
        ' work continues.
        frmL.Hide()
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Each rental-group item shows or hides the toolbox section with the matching name, according
    ''' to the item's new checked state.
    ''' </summary>
    Private Sub RentalGroupAccountingSummary_Click(sender As Object, e As EventArgs) Handles RentalGroupAccountingSummary.ItemClick
        mAdmin.uRentalGroup.ToggleToolbox1("Accounting Summary", RentalGroupAccountingSummary.Checked)
    End Sub

    Private Sub RentalGroupACHDefinitions_Click(sender As Object, e As EventArgs) Handles RentalGroupACHDefinitions.ItemClick
        mAdmin.uRentalGroup.ToggleToolbox1("ACH Definitions", RentalGroupACHDefinitions.Checked)
    End Sub

    Private Sub RentalGroupContacts_Click(sender As Object, e As EventArgs) Handles RentalGroupContacts.ItemClick
        mAdmin.uRentalGroup.ToggleToolbox1("Contacts", RentalGroupContacts.Checked)
    End Sub

    Private Sub RentalGroupDocuments_Click(sender As Object, e As EventArgs) Handles RentalGroupDocuments.ItemClick
        mAdmin.uRentalGroup.ToggleToolbox1("Documents", RentalGroupDocuments.Checked)
    End Sub

    Private Sub RentalGroupNotes_Click(sender As Object, e As EventArgs) Handles RentalGroupNotes.ItemClick
        mAdmin.uRentalGroup.ToggleToolbox1("Notes", RentalGroupNotes.Checked)
    End Sub

    Private Sub RentalGroupOwnerAccounts_Click(sender As Object, e As EventArgs) Handles RentalGroupOwnerAccounts.ItemClick
        mAdmin.uRentalGroup.ToggleToolbox1("Owner Accounts", RentalGroupOwnerAccounts.Checked)
    End Sub

    Private Sub RentalGroupReporting_Click(sender As Object, e As EventArgs) Handles RentalGroupReporting.ItemClick
        mAdmin.uRentalGroup.ToggleToolbox1("Reporting", RentalGroupReporting.Checked)
    End Sub

    Private Sub RentalGroupUnitList_Click(sender As Object, e As EventArgs) Handles RentalGroupUnitList.ItemClick
        mAdmin.uRentalGroup.ToggleToolbox1("Unit List", RentalGroupUnitList.Checked)
    End Sub


    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PhoneEmailOptionsStripMenuItem.ItemClick
        Dim freqs As New frmPhoneEmailTool()
        freqs.ShowDialog()
    End Sub

    Private Sub mniEnterAccountDelinquencies_Click(sender As Object, e As EventArgs) Handles mniEnterAccountDelinquencies.ItemClick
        ' Disposed after the modal close, because forms shown with ShowDialog are not disposed
        ' automatically.
        Dim frm As New FrmDelinquencyEntry
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub AttributeDataSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AttributeDataSetupToolStripMenuItem.ItemClick
        Dim frmAttr As New Caliber.frmAttributeDataSetup
        ' Opened modelessly, so the main form stays usable alongside it.
        frmAttr.Show()
    End Sub

    Private Sub mniRemitFundsToRental_Click(sender As Object, e As EventArgs) Handles mniRemitFundsToRental.ItemClick
        Dim remit As New frmRemitFundsForRentalOwners
        remit.ShowDialog()
    End Sub

End Class
