' Event handlers for the alerts user control. A timer fades highlighted new grid rows back to the
' window colour, and disposal detaches the shared EventFactory subscriptions. Grid menu and
' double-click actions act on the selected alert, relays re-raise frmHistory requests as this
' control's own events, and tray balloon handlers hide the notify icon. Every method is wrapped
' the same way: it logs entry, times itself with a Stopwatch, logs and rethrows any exception, and
' logs the elapsed time in Finally under "Toolboxes.Alerts". Grid rows carry their Alert in the
' row Tag, which the menu and double-click handlers cast back.
Imports Alerts.GlobalReminders
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports CommonObjects.AlertType
Imports ControlsLib
Imports DevExpress.XtraEditors

Imports EventFactory

Imports AlmeVo
Imports AlmeVo.Enums
Imports Reports
Imports SharedObjects
Imports ReportGenUtility
Imports ReportGenUtility.MainReportGen
Imports DevExpress.XtraBars

Partial Public Class frmAlerts

    Inherits DevExpress.XtraEditors.XtraUserControl


    ''' <summary>
    ''' Each tick moves the highlight colour of the rows in mNewRows one step toward white, and the
    ''' timer stops itself once white is reached.
    ''' </summary>
    Private Sub tmrNewRow_Tick(sender As Object, e As EventArgs) Handles tmrNewRow.Tick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The step is a tenth of the base component, with a floor of 50 for red and green and
            ' 200 for blue. This guarantees progress even when a base is 0. For example, with
            ' mBaseR = 30 the step is Max(30, 50) * 0.1 = 5, so a current red of 100 becomes 105.
            ' Min caps the value at 255, so it can never overflow the byte range FromArgb accepts.
            mCurR = CInt(Math.Min(mCurR + Math.Max(mBaseR, 50) * 0.1, 255))
            mCurG = CInt(Math.Min(mCurG + Math.Max(mBaseG, 50) * 0.1, 255))
            ' Because blue's floor is 200, blue moves at least 20 per tick and usually reaches 255
            ' before red and green do.
            mCurB = CInt(Math.Min(mCurB + Math.Max(mBaseB, 200) * 0.1, 255))
            Dim aColor As Color
            ' Once all three components hit 255, the rows get SystemColors.Window rather than
            ' literal white, so they match the theme's normal row background.
            If (mCurR = 255 And mCurG = 255 And mCurB = 255) Then
                aColor = SystemColors.Window
            Else
                aColor = Color.FromArgb(255, mCurR, mCurG, mCurB)
            End If
            ' The same colour is applied to every tracked row, so all rows highlighted together
            ' fade in step.
            For Each anItem As DataGridViewRow In mNewRows
                anItem.DefaultCellStyle.BackColor = aColor
            Next
            ' Since each component only rises and is capped at 255, this test eventually succeeds,
            ' ending the fade for good until something re-enables the timer.
            If (mCurR = 255 And mCurB = 255 And mCurG = 255 And mCurB = 255) Then
                tmrNewRow.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub


    ''' <summary>
    ''' The factory is shared, so leaving these subscriptions in place would keep this disposed
    ''' control reachable and still deliver alert events to it. Each RemoveHandler must name the
    ''' same method that was subscribed.
    ''' </summary>
    Private Sub frmAlerts_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            RemoveHandler EventFactory.Factory.CloseOpenAlerts, AddressOf CloseAlerts
            RemoveHandler EventFactory.Factory.ReloadAlertSettings, AddressOf LoadSettings
            RemoveHandler EventFactory.Factory.EnableAlertTimers, AddressOf EnableTimers
            RemoveHandler EventFactory.Factory.DisableAlertTimers, AddressOf DisableTimers
            RemoveHandler EventFactory.Factory.NewNoteAlert, AddressOf NoteAlert
            RemoveHandler EventFactory.Factory.NewReminderAlert, AddressOf ReminderAlert
            RemoveHandler EventFactory.Factory.OpenAlert, AddressOf OpenAlert
            RemoveHandler EventFactory.Factory.SetAlertSnooze, AddressOf SnoozeFromDevExpress
            RemoveHandler EventFactory.Factory.DisplayAlertEmailErrorReport, AddressOf DisplayAlertEmailErrorReport

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Clones the tray icon into mIcon. The balloon handlers set alertNotify.Icon to Nothing, so
    ''' this copy is what survives after that.
    ''' </summary>
    Private Sub frmAlerts_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            mIcon = CType(alertNotify.Icon.Clone, System.Drawing.Icon)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Before the context menu shows, View Report is hidden by default. It is revealed only when
    ''' the first selected row's Alert has a positive SourceReportID. With no selected rows the item
    ''' stays hidden.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            mniViewReport.Visible = False

            If dgAlerts.SelectedRows.Count <> 0 Then
                ' Only the first selected row is considered, even if several are selected.
                Dim anAlert As Alert = CType(CType(dgAlerts.SelectedRows(0), DataGridViewRow).Tag, Alert)

                If anAlert.SourceReportID > 0 Then
                    mniViewReport.Visible = True
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub
    ''' <summary>
    ''' Repeats the menu-opening checks, because the click can arrive with a different selection
    ''' than when the menu opened.
    ''' </summary>
    Private Sub mniViewReport_Click(sender As System.Object, e As System.EventArgs) Handles mniViewReport.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            If dgAlerts.SelectedRows.Count <> 0 Then
                Dim anAlert As Alert = CType(CType(dgAlerts.SelectedRows(0), DataGridViewRow).Tag, Alert)

                If anAlert.SourceReportID > 0 Then
                    ' Only Lockbox sources open a report. Any other source type with a report ID
                    ' falls through the Select and does nothing.
                    Select Case anAlert.SourceType
                        Case AlertSourceTypes.Lockbox
                            ' The report gets fresh connection parameters built from DT's
                            ' connection settings and the global current user, plus the alert's
                            ' report ID.
                            ReportGenUtility.Functions.ShowReportViewer(New Reports.LockboxReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), anAlert.SourceReportID), False)
                    End Select
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub
    ''' <summary>
    ''' Snoozes from the grid's context menu by delegating to SnoozeFromDataGrid.
    ''' </summary>
    Private Sub mniReminder_Click(sender As System.Object, e As System.EventArgs) Handles mniReminder.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            SnoozeFromDataGrid()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the action for the double-clicked alert. Failures are shown to the user in a message
    ''' box rather than propagated.
    ''' </summary>
    Private Sub dgAlerts_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgAlerts.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                ' A RowIndex of -1 means the column header was double-clicked, which carries no
                ' alert.
                If e.RowIndex > -1 Then
                    Cursor.Current = Cursors.WaitCursor
                    Me.Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor paint before the possibly slow AlertAction
                    ' runs on the UI thread.
                    System.Windows.Forms.Application.DoEvents()
                    ' Reads the row through AllRows by the event's index, then uses the Alert
                    ' stored in its Tag. Rows without an Alert are skipped.
                    Dim anAlert As Alert = CType(Me.dgAlerts.AllRows(e.RowIndex).Tag, Alert)
                    If Not anAlert Is Nothing Then
                        AlertAction(anAlert)
                    End If
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
                XtraMessageBox.Show(ex.Message)
            End Try
            ' Runs after the inner Try, so the cursor is restored even when AlertAction throws;
            ' the inner Catch logs and reports that exception without rethrowing it.
            Cursor.Current = Cursors.Default
            Me.Cursor = Cursors.Default
            ' Pumps messages again so the default cursor is shown immediately.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub


    ''' <summary>
    ''' This relay and the four that follow re-raise a frmHistory request as this control's own
    ''' event, passing the source ID through unchanged. They are the handlers that
    ''' AlertHistoryClosing detaches.
    ''' </summary>
    Private Sub OpenNoteHistory(sourceID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sourceID}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            RaiseEvent OpenNote(sourceID)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub
    ''' <summary>
    ''' Re-raises the history form's invoice request as OpenInvoice for the given source ID.
    ''' </summary>
    Private Sub OpenInvoiceHistory(sourceID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sourceID}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            RaiseEvent OpenInvoice(sourceID)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Re-raises the history form's returned-item request as OpenARReturnedItemWizard for the given
    ''' source ID.
    ''' </summary>
    Private Sub OpenARReturnedItemWizardHistory(sourceID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sourceID}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            RaiseEvent OpenARReturnedItemWizard(sourceID)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub
    ''' <summary>
    ''' Re-raises the history form's account request as OpenAccount for the given source ID.
    ''' </summary>
    Private Sub OpenAccountHistory(sourceID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sourceID}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            RaiseEvent OpenAccount(sourceID)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other relays, this one forwards the alert ID along with the source ID, so
    ''' listeners can tell which alert triggered the entry request.
    ''' </summary>
    Private Sub OpenEntryRequestHistory(alertID As Integer, sourceID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {alertID, sourceID}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            RaiseEvent OpenEntryRequest(alertID, sourceID)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the history form reports it is closing and detaches every relay from frmHistory,
    ''' itself included. Removing a handler while it is executing is allowed, because the event's
    ''' invocation list is fixed when the event is raised. Any later history form needs its handlers
    ''' attached again.
    ''' </summary>
    Private Sub AlertHistoryClosing()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            RemoveHandler frmHistory.OpenNoteHistory, AddressOf OpenNoteHistory
            RemoveHandler frmHistory.OpenInvoiceHistory, AddressOf OpenInvoiceHistory
            RemoveHandler frmHistory.OpenARReturnedItemWizardHistory, AddressOf OpenARReturnedItemWizardHistory
            RemoveHandler frmHistory.OpenAccountHistory, AddressOf OpenAccountHistory
            RemoveHandler frmHistory.OpenEntryRequestHistory, AddressOf OpenEntryRequestHistory
            RemoveHandler frmHistory.AlertHistoryClosing, AddressOf AlertHistoryClosing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the balloon asks the application, through the shared factory, to enable the alert
    ''' form, then removes the tray icon.
    ''' </summary>
    Private Sub alertNotify_BalloonTipClicked(sender As Object, e As System.EventArgs) Handles alertNotify.BalloonTipClicked
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The empty inner Catch discards any failure here, so the outer Catch never logs or
            ' rethrows it. If RaiseEnableAlertForm throws, the icon-clearing lines are skipped.
            Try
                EventFactory.Factory.RaiseEnableAlertForm()
                ' Clearing Icon and then Visible takes the icon out of the tray. The clone made in
                ' Load keeps a copy of the image.
                alertNotify.Icon = Nothing
                alertNotify.Visible = False
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' When the balloon closes without a click, the tray icon is removed the same way but the alert
    ''' form is not enabled.
    ''' </summary>
    Private Sub alertNotify_BalloonTipClosed(sender As Object, e As System.EventArgs) Handles alertNotify.BalloonTipClosed
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' As in the click handler, failures are swallowed here and never reach the logging
            ' Catch.
            Try
                alertNotify.Icon = Nothing
                alertNotify.Visible = False
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the selected alerts from the toolbar button by delegating to HandleSelected.
    ''' </summary>
    Private Sub tsbHandleSelectedDX_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbHandleSelectedDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim x = System.Diagnostics.Stopwatch.StartNew()
        Try
            HandleSelected()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            x.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), x.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub


End Class
