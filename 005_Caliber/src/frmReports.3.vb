' Loads the reports toolbox's list of reports on a background worker and opens report viewers when
' generation finishes. LoadInitial and LoadClientDetail cancel any running bwLoad worker, wait for
' it to stop, then start a new one. LoadHomeLevelReports and LoadCorporateAccountingReports clear
' dgMain and add one tagged row per report through thread-safe helpers, returning early once the
' worker's cancellation is pending. The completion handler opens a viewer for each report queued
' in mARCurrentReports, empties that queue and shows any error text. Each method logs its entry,
' its elapsed time and any fault, and rethrows exceptions.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.StartPanel
Imports System.Security.Cryptography
Imports ReportGenUtility.Functions
Imports Caliber.FCExpress
Imports Caliber.Reports.Field_Agents_Report
Imports Caliber.Reports
Imports AlmeVo.clsDelinquent
Imports SharedObjects
Imports System.ComponentModel
Imports ControlsLib
Imports DevExpress.Utils.Extensions

Partial Public Class frmReports
    Inherits Common_Objects.ToolboxBase

#Region "Variables"
#Region "Report Variables"

#End Region
#End Region

    ''' <summary>
    ''' Runs after a worker finishes. It reports the worker's error, shows a viewer for every report
    ''' waiting in mARCurrentReports, removes those reports from the queue and then shows any
    ''' collected report error message.
    ''' </summary>
    Private Sub bwReports_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Entry, fault and timing logs all use the same category string, so the timings for this
        ' toolbox can be grouped together.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes." & "Reporting", sender, e)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
#Region "Report Viewer"
            ' A worker error is shown to the user but does not stop the method. Reports already
            ' queued are still opened below.
            If e.Error IsNot Nothing Then
                MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

            End If
            ' Holds the reports that were shown so they can be removed once the loop ends.
            ' Removing them inside the indexed loop would shift later items down and skip them.
            ' For example, with three queued reports, removing index 0 would move the second
            ' report to index 0, and n = 1 would then land on the third.
            Dim clarray As New ArrayList

            If mARCurrentReports.Count > 0 Then
                For n = 0 To mARCurrentReports.Count - 1
                    ' Each queued item must be a ReportBase, or DirectCast throws and the fault is
                    ' logged and rethrown. The second argument is always False here.
                    ShowReportViewer(DirectCast(mARCurrentReports.Item(n), CommonClasses.ReportBase), False)
                    clarray.Add(mARCurrentReports.Item(n))

                Next
                ' The bHandlerAdded flag makes sure Link_Clicked is attached to the shared
                ' Link_Clicked event only once, however many completions run. Attaching it twice
                ' would call the handler twice for each click.
                If bHandlerAdded = False Then
                    bHandlerAdded = True
                    AddHandler ReportGenUtility.Functions.Link_Clicked, AddressOf Link_Clicked
                End If

            End If
            ' Remove takes out the first matching item each time. If the same report was queued
            ' twice, clarray holds it twice, so both copies are removed.
            For n = 0 To clarray.Count - 1
                mARCurrentReports.Remove(clarray.Item(n))
            Next
            ' mReportErMsg is shown after all viewers have opened. This method does not clear it,
            ' so it appears again on every completion until other code resets it.
            If mReportErMsg <> "" Then
                MsgBox(mReportErMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
#End Region
        Catch ex As Exception
            ' Logging the fault and then using a bare Throw keeps the original stack trace for the
            ' caller.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' The Finally block logs the elapsed time even when the method returns early or
            ' throws.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes." & "Reporting")
        End Try
    End Sub
#Region "Timer Tasks"
    ''' <summary>
    ''' Tick handler for the wait timer in LoadInitial. It only advances the xtime counter, which
    ''' the busy-wait loop reads to decide when to stop waiting.
    ''' </summary>
    Private Sub tmrtick()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes." & "Reporting")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            xtime += 1

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes." & "Reporting")
        End Try
    End Sub
#End Region

#Region "NEW BACKGROUND THREADING -- basic"


    ''' <summary>
    ''' Stops any running load worker, waiting no more than about a second, and then starts a fresh
    ''' bwLoad worker. Progress properties are cached from lblProgress first so the worker does not
    ''' need to touch form controls.
    ''' </summary>
    Public Overrides Sub LoadInitial()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes." & "Reporting")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try


            'this is relatively new code intended to make sure the background process stops - it needs to run 
            'any time the background process is NOT busy or is complete.
            If bwLoad IsNot Nothing Then
                ' The cancel and wait only run while the old worker is still busy. An idle or
                ' finished worker is simply replaced.
                If bwLoad.IsBusy Then
                    ' CancelAsync only sets the pending flag. The worker must see that flag and
                    ' return, as the CancellationPending checks in the row loaders do.
                    If Not bwLoad.CancellationPending Then bwLoad.CancelAsync()
                    ' The timer is created only when none exists, and xtime starts at 0 for this
                    ' wait.
                    If tmr Is Nothing Then
                        tmr = New Timer()
                        AddHandler tmr.Tick, AddressOf tmrtick
                        ' Ticks every 100 ms. The loop below stops waiting once xtime passes 10,
                        ' which is the eleventh tick, or about 1.1 seconds.
                        tmr.Interval = 100
                        xtime = 0
                        tmr.Start()
                    End If
                    ' Application.DoEvents keeps the message loop running, so the timer's Tick can
                    ' fire and the worker's completion can be processed while this loop spins on
                    ' the UI thread.
                    Do While bwLoad.IsBusy
                        Application.DoEvents()
                        ' When the limit is reached, the method goes on even if the old worker is
                        ' still busy. The old worker is then replaced in bwLoad while it may still
                        ' be running.
                        If xtime > 10 Then Exit Do
                    Loop
                End If
            End If

            ' The Tick handler is detached and the timer stopped and disposed here, and any failure doing so is ignored. tmr is
            ' then cleared, so the next busy wait builds a fresh timer with its count back at 0.
            Try
                If tmr IsNot Nothing Then
                    RemoveHandler tmr.Tick, AddressOf tmrtick
                    tmr.Stop()
                    tmr.Dispose()
                End If
            Catch
            End Try
            tmr = Nothing


            'THREADSAFE
            'dont run controls in the call back, cache them before starting the thread (other words, try not to use the form in the call back either)
            THREADSAFE_SetProgressProperties(lblProgress)

            ' A new worker is created for every load, not reused. Its CancellationPending flag
            ' therefore starts cleared for the row loaders.
            bwLoad = New System.ComponentModel.BackgroundWorker()
            ' Without this setting, a later CancelAsync call on this worker would throw
            ' InvalidOperationException.
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes." & "Reporting")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds dgMain with the home-level report list. Each row's Tag is a ComboObj that pairs a
    ''' report option with its title, and the same title is used as the row's display text. Between
    ''' rows it checks the worker's cancellation, so a cancelled load can leave only some rows in
    ''' the grid.
    ''' </summary>
    Private Sub LoadHomeLevelReports()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes." & "Reporting")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            'THREADSAFE
            ClearDGRows_THREADSAFE(dgMain)
            ' Reads Me.bwLoad at each check, so it tests whichever worker the field holds at that
            ' moment.
            If Me.bwLoad.CancellationPending Then Return

            Dim row As DJDataGridViewRow
            Dim co As ComboObj
            row = New DJDataGridViewRow
            ' The ComboObj in row.Tag is the row's identity. Its ToString value is passed to
            ' CreateDGRow_THREADSAFE together with the display title.
            co = New ComboObj(ReportOptions.ACHSPayScheduledPayment, "ACH and CynoVia Scheduled Payment Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "ACH and CynoVia Scheduled Payment Report")
            AddDGRow_THREADSAFE(dgMain, row)
            ' This row is added only when gCaliberExpress is False. The cancellation check then
            ' comes after both ACH rows.
            If Not Globals.gCaliberExpress Then
                row = New DJDataGridViewRow
                co = New ComboObj(ReportOptions.ACHPaymentPlan, "ACH Payment Plan Report")
                row.Tag = co
                'THREADSAFE
                CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "ACH Payment Plan Report")
                AddDGRow_THREADSAFE(dgMain, row)
            End If
            If Me.bwLoad.CancellationPending Then Return


            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.BankListing, "AP Bank Accounts Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "AP Bank Accounts Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return
            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.VendorListing, "AP Vendors Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "AP Vendors Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.BillingRunVerification, "Billing Run Verification")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Billing Run Verification")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.ClientReportByCounty, "Client Report (by County)")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Client Report (by County)")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.ClientReportByManager, "Client Report (by Manager)")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Client Report (by Manager)")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.VendorReport, "Vendor Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Vendor Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.InsuranceReport, "Insurance Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Insurance Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.UnitCountReport, "Active Client/Unit Count Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Active Client/Unit Count Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return


            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.Fine, "Fine Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Fine Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.ClientAccountBalanceReport, "Client Account Balance Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Client Account Balance Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.ClientAccountActivityReport, "Client Account Activity Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Client Account Activity Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CaliberPortalUsage, "Caliber Portal Usage Summary Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Caliber Portal Usage Summary Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.VacancyClaimsByClient, "Vacancy Closings Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Vacancy Closings Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.ClientLockboxCodes, "Client Lockbox Code Listing")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Client Lockbox Code Listing")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.ClientApprovedBudgetReport, "Client Approved Budget Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Client Approved Budget Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.MaintenanceCompanyInvoices, "Maintenance Company Invoices")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Maintenance Company Invoices")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.LettersReport, "Letters Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Letters Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.BankAccountInfoReport, "Bank Account Info Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Bank Account Info Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.ACHBatchRunReport, "ACH Batch Run Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "ACH Batch Run Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CalPayReport, "CalPay Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "CalPay Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return


            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.KnowledgeBaseDetailed, "Knowledge Base Detailed")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Knowledge Base Detailed")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            ' This row and the next two pass a numeric report id directly to ComboObj instead of a
            ' ReportOptions member.
            co = New ComboObj(158, "CYRATIA VendorPay Vendors Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "CYRATIA VendorPay Vendors Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(157, "CYRATIA VendorPay Bank Accounts Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "CYRATIA VendorPay Bank Accounts Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(162, "Client Closed Periods Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Client Closed Periods Report")
            AddDGRow_THREADSAFE(dgMain, row)
            If Me.bwLoad.CancellationPending Then Return

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CTAClientContact, "CTA Client Contact Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "CTA Client Contact Report")
            AddDGRow_THREADSAFE(dgMain, row)

            ' Or evaluates both role checks even when the first one succeeds. The CTA Client
            ' Information row is added only for users who pass either check.
            If SharedObjects.gUsr.AllowedRoleProperties.Contains("Administrator") Or SharedObjects.gUsr.CheckRoleProperty("Accounting Administrator") Then
                If Me.bwLoad.CancellationPending Then Return
                row = New DJDataGridViewRow
                co = New ComboObj(ReportOptions.CTAClientInformation, "CTA Client Information Report")
                row.Tag = co
                'THREADSAFE
                CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "CTA Client Information Report")
                AddDGRow_THREADSAFE(dgMain, row)
            End If

            ' After the optional role-based row, cancellation is checked again before the last row
            ' is added.
            If Me.bwLoad.CancellationPending Then Return
            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CompleteVendorActivityReport, "Complete Vendor Activity Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Complete Vendor Activity Report")
            AddDGRow_THREADSAFE(dgMain, row)
            ' This final check has nothing after it to skip, so a cancel here still leaves a
            ' complete list.
            If Me.bwLoad.CancellationPending Then Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes." & "Reporting")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds dgMain with the five corporate accounting reports, using the same row and ComboObj
    ''' tagging as the home-level list.
    ''' </summary>
    Private Sub LoadCorporateAccountingReports()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes." & "Reporting")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            'THREADSAFE
            ClearDGRows_THREADSAFE(dgMain)
            ' Cancellation is checked only once, right after clearing. After that, all five rows
            ' are added even if a cancel arrives while they are being added.
            If Me.bwLoad.CancellationPending Then Return

            Dim row As DJDataGridViewRow
            Dim co As ComboObj

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CorporateAcctReport, "Corporate Accounting Letters Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Corporate Accounting Letters Report")
            AddDGRow_THREADSAFE(dgMain, row)

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CorporateAcctDelqReport, "Corporate Accounting Delinquencies Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Corporate Accounting Delinquencies Report")
            AddDGRow_THREADSAFE(dgMain, row)

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CorporateAcctInvReport, "Corporate Accounting Invoice Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Corporate Accounting Invoice Report")
            AddDGRow_THREADSAFE(dgMain, row)

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CorporateAcctMgmtFeeReport, "Corporate Accounting Management Fees Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Corporate Accounting Management Fees Report")
            AddDGRow_THREADSAFE(dgMain, row)

            row = New DJDataGridViewRow
            co = New ComboObj(ReportOptions.CorporateAcctVendorReport, "Corporate Accounting Vendor Report")
            row.Tag = co
            'THREADSAFE
            CreateDGRow_THREADSAFE(dgMain, row, co.ToString, "Corporate Accounting Vendor Report")
            AddDGRow_THREADSAFE(dgMain, row)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes." & "Reporting")
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Reloads the report list when the current client changes. It shows the progress label over
    ''' the grid, cancels and waits for any running worker, then starts a new one. If the client has
    ''' not changed, nothing happens.
    ''' </summary>
    Public Sub LoadClientDetail()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Dashboard Toolboxes." & "Reporting")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try


            ' Comparing against the cached mClientID prevents a reload when the same client is
            ' selected again.
            If gCore.CurrentClient.ClientID <> mClientID Then
                mClientID = gCore.CurrentClient.ClientID
                ' Caches the client's main module together with its id, for code that reads
                ' mClientMM later.
                mClientMM = gCore.CurrentClient.MainModule

                'THREADSAFE
                With lblProgress
                    ' Gives the label the same location and size as dgMain so it covers the grid
                    ' while the list reloads.
                    .Location = dgMain.Location
                    .Size = dgMain.Size
                    .Visible = True
                    .BringToFront()
                End With
                Try
                    ' DirectCast throws if MainView is not a GridView. Any failure while clearing
                    ' the sort is ignored, so the reload continues.
                    DirectCast(dgMain.MainView, DevExpress.XtraGrid.Views.Grid.GridView).ClearSorting()
                Catch ex As Exception

                End Try
                'THREADSAFE
                lblProgress.Refresh()

                'this is relatively new code intended to make sure the background process stops - it needs to run 
                'any time the background process is NOT busy or is complete.
                If bwLoad IsNot Nothing Then
                    ' Unlike LoadInitial, this wait has no time limit. It loops until the old
                    ' worker reports that it is no longer busy.
                    Do While bwLoad.IsBusy
                        If Not bwLoad.CancellationPending Then
                            bwLoad.CancelAsync()
                        End If
                        ' Application.DoEvents lets the worker's completion be processed on the UI
                        ' thread, which IsBusy depends on here.
                        Application.DoEvents()
                    Loop
                End If
                ' The replacement worker supports cancellation, so the next client change or
                ' LoadInitial call can stop it the same way.
                bwLoad = New BackgroundWorker()
                bwLoad.WorkerSupportsCancellation = True
                bwLoad.RunWorkerAsync()

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes." & "Reporting")
        End Try
    End Sub


End Class
