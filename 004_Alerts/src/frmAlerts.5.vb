' Polls the database for alerts meant for the signed-in user and adds any that the alerts grid
' does not already hold. It then hands newly loaded alerts to a popup and lets the user snooze or
' open alerts. CheckForUpdatedAlerts drives the poll: GetAlerts (with GetParamsForGetAlerts) fills
' a DataSet, GridContainsAlert filters out alerts already in the grid, new ones are queued in
' mLoadedAlerts, and DisplayAlerts sends that queue to the popup and clears it. mNewRows holds the
' rows added in the latest pass, for the tmrNewRow highlight, and LastAlertDate is the base date
' for the next poll.
Imports System.Drawing
Imports CaliberData
Imports ControlsLib
Imports Common_Objects
Imports SharedObjects
Imports AlmeVo
Imports System.Convert
Imports Serilog

Imports ReportGenUtility
Imports LoggingService
Imports EmailFactory.Email
Imports EventFactory
Imports ErrorReporting
Imports CommonClasses.Calibration

Partial Public Class frmAlerts
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Runs one poll. Every failure inside the inner Try is swallowed and sets bSessionDisabled, so
    ''' the outer Catch almost never sees an exception.
    ''' </summary>
    Private Sub CheckForUpdatedAlerts()

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew()
        Try
            Try

                ' Turning alerts off stops and disables updateAlerts here, and nothing in this
                ' method starts it again.
                If Not mPopupSettings.EnableAlerts Then
                    updateAlerts.Stop()
                    updateAlerts.Enabled = False
                    Exit Sub
                End If

                CheckOffCount()

                Dim dsT As New DataSet

                ' Rows added by the previous pass get the normal window background back before
                ' mNewRows is replaced, so only the newest batch keeps a highlight.
                If mNewRows IsNot Nothing AndAlso mNewRows.Count > 0 Then
                    For Each r As DataGridViewRow In mNewRows
                        r.DefaultCellStyle.BackColor = SystemColors.Window
                    Next
                End If

                ' A LastAlertDate on or before 1 Jan 2001 is treated as never set, so
                ' UpdateLastAlertDate is called before the query uses it.
                If LastAlertDate <= #1/1/2001# Then
                    UpdateLastAlertDate()
                End If

                mNewRows = New ArrayList

                ' On failure the method leaves before DisplayAlerts and the final
                ' UpdateLastAlertDate, so the next poll uses the same base date.
                If Not GetAlerts(LastAlertDate, dsT) Then
                    Exit Sub
                End If

                ' A grid with no columns gets no rows and queues no alerts, but DisplayAlerts
                ' still runs on whatever mLoadedAlerts already holds.
                If dgAlerts.Columns.Count > 0 Then
                    For Each dr As DataRow In dsT.Tables("Alerts").Rows
                        Dim A As New Alert(dr)
                        ' An alert that is polled again while its row is still in the grid gets no
                        ' second row and no second popup.
                        If Not GridContainsAlert(A.AlertID) Then
                            Dim row As New ControlsLib.DJDataGridViewRow
                            row.Tag = A
                            If mLoadedAlerts Is Nothing Then mLoadedAlerts = New List(Of Alert)
                            ' FindAll returns an empty list rather than Nothing, so the alert is
                            ' queued only when no queued alert has the same ID. For example, two
                            ' fetched rows both with AlertID 7 queue the first and skip the
                            ' second.
                            Dim ar As List(Of Alert) = mLoadedAlerts.FindAll(Function(a1) a1.AlertID = A.AlertID)
                            If ar IsNot Nothing AndAlso ar.Count <= 0 Then
                                mLoadedAlerts.Add(A)
                            End If
                            row.CreateCells(dgAlerts, GetParams(dr))
                            ' The offset is one less than the row count, negated. For example, it
                            ' is -4 when the grid reports 5 rows.
                            dgAlerts.MoveRow(row, (dgAlerts.RowCount - 1) * -1)
                            mNewRows.Add(row)
                        End If
                    Next
                End If

                DisplayAlerts()

                ' This runs after DisplayAlerts, so the next poll's base date moves forward only
                ' once the batch has been handed on.
                UpdateLastAlertDate()

                ' The highlight timer starts only if it is idle and the colour values are reset to
                ' the base. If the timer is already running, the current colour values are left as
                ' they are. Note that And evaluates both sides.
                If mNewRows.Count > 0 And tmrNewRow.Enabled = False Then
                    'Point the Rgb values to the base settings
                    mCurR = mBaseR : mCurG = mBaseG : mCurB = mBaseB : tmrNewRow.Enabled = True
                End If
            Catch ex As Exception
                bSessionDisabled = True
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Wraps each queued alert in an AlertTaxi with a display name taken from its event type. The
    ''' list goes to the popup only when popups are enabled, but the queue is cleared either way, so
    ''' alerts queued while popups are off are dropped. While bSessionDisabled or bAlertsDisabled is
    ''' set, the queue is neither shown nor cleared.
    ''' </summary>
    Private Sub DisplayAlerts()
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew()
        Try

            If mPopupSettings.EnableAlerts AndAlso (bSessionDisabled Or bAlertsDisabled) = False Then
                If mLoadedAlerts Is Nothing Then mLoadedAlerts = New List(Of Alert)
                Dim ar As New ArrayList
                For Each a As Alert In mLoadedAlerts
                    ar.Add(New AlertTaxi(a, GetNameBasedOnType(a.AlertEventType)))
                Next

                If mPopupSettings.EnablePopups Then Factory.RaiseDisplayDevExpressAlert(ar)

                mLoadedAlerts = New List(Of Alert)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Compares iAlertID with the AlertID of each row's Tag. A missing or disposed grid, or an
    ''' exception during the scan, gives False, which lets the caller add the alert.
    ''' </summary>
    Private Function GridContainsAlert(iAlertID As Integer) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {iAlertID}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew()
        Try

            Try
                If dgAlerts Is Nothing OrElse dgAlerts.IsDisposed Then Return False
                For Each row As DataGridViewRow In dgAlerts.AllRows
                    Dim A As Alert = TryCast(row.Tag, Alert)
                    If A IsNot Nothing AndAlso A.AlertID = iAlertID Then Return True
                Next
            Catch ex As Exception

            End Try
            Return False
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Function

    ''' <summary>
    ''' Builds the user ID and base date parameters in that order. OleDb binds parameters by
    ''' position, so this order must match [GetNewUserAlerts]. gUsr must already be set, and
    ''' GetAlerts checks this before calling.
    ''' </summary>
    Private Function GetParamsForGetAlerts(dBaseDate As DateTime) As System.Data.OleDb.OleDbParameter()
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {dBaseDate}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew()
        Try

            Dim alP As New ArrayList
            alP.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
            alP.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, dBaseDate, "@LastAlertDate"))

            Return alP.ToArray(GetType(OleDb.OleDbParameter))
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the stored procedure filled the "Alerts" table of dsT. Every failure
    ''' path returns False, so the caller skips the rest of the poll.
    ''' </summary>
    Private Function GetAlerts(baseDate As Date, ByRef dsT As DataSet) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {baseDate, dsT}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew()
        Try
            Try

                ' With no signed-in user this returns False without filling dsT.
                If SharedObjects.Globals.gUsr IsNot Nothing Then

                    Dim sError As String = ""

                    Dim alP() As OleDb.OleDbParameter = GetParamsForGetAlerts(baseDate)

                    If Not DT.ExecuteSPFill("[GetNewUserAlerts]", alP, "Alerts", dsT, sError) Then
                        ' Errors containing "missing username", in any case, still return False
                        ' but show no message box.
                        If Not sError.ToLower.Contains("missing username") Then
                            MsgBox(sError, vbExclamation, gBrandName)
                        End If
                        Return False
                    End If
                    ' LastAlertDate is updated here only when rows came back.
                    ' CheckForUpdatedAlerts updates it again after the batch is displayed.
                    If dsT.Tables("Alerts").Rows.Count > 0 Then UpdateLastAlertDate()
                Else
                    Return False
                End If
            Catch ex As Exception
                ' Exceptions are shown to the user and turned into False, so they never reach the
                ' caller's handler that sets bSessionDisabled.
                MsgBox(ex.Message, vbExclamation, gBrandName)
                Return False

            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Function

    ''' <summary>
    ''' Shows one calendar-clock dialog per alert in the list. Cancelling a dialog skips only that
    ''' alert.
    ''' </summary>
    Private Sub SnoozeFromDevExpress(ar As ArrayList)
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {ar}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew()
        Try

            If ar IsNot Nothing AndAlso ar.Count > 0 Then
                Dim tmpA As Alert
                For Each tmpA In ar
                    Using sT As New frmCalendarClock
                    If sT.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim sErr As String = ""
                        Dim dtR As DateTime = sT.Reminder
                        ' A failed SetReminderDate shows its error and leaves the whole method, so
                        ' later alerts in the list are not snoozed. Using still disposes the
                        ' dialog.
                        If Not tmpA.SetReminderDate(dtR, sErr) Then
                            MsgBox(sErr, vbExclamation, gBrandName)
                            Exit Sub
                        End If
                        ' Only the first grid row whose Tag has the snoozed AlertID is removed.
                        If dgAlerts IsNot Nothing AndAlso dgAlerts.IsDisposed = False Then
                            For Each dr As DataGridViewRow In dgAlerts.AllRows
                                If CType(dr.Tag, Alert).AlertID = tmpA.AlertID Then
                                    dgAlerts.RemoveRow(dr)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    End Using
                Next
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try

    End Sub


    ''' <summary>
    ''' Snoozes just the first selected row. Unlike SnoozeFromDevExpress, it does not check dgAlerts
    ''' for Nothing or disposal before removing the row.
    ''' </summary>
    Private Sub SnoozeFromDataGrid()
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew()
        Try


            Dim tmpA As Alert
            Try

                ' Any error in this block, including one from the dialog or row removal, is shown
                ' in a message box and not rethrown.
                If dgAlerts.SelectedRows.Count > 0 Then
                    tmpA = dgAlerts.SelectedRows(0).Tag
                    If tmpA IsNot Nothing Then
                        Using sT As New frmCalendarClock
                        If sT.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Dim sError As String = ""
                            Dim dtR As DateTime = sT.Reminder
                            If Not tmpA.SetReminderDate(dtR, sError) Then
                                MsgBox(sError, vbExclamation, gBrandName)
                                Exit Sub
                            End If
                            For Each dr As DataGridViewRow In dgAlerts.AllRows
                                If CType(dr.Tag, Alert).AlertID = tmpA.AlertID Then
                                    dgAlerts.RemoveRow(dr)
                                    Exit For
                                End If
                            Next
                        End If
                        End Using
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation, gBrandName)
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try

    End Sub

    ''' <summary>
    ''' Calls AlertAction for each alert in list order. A Nothing or empty list does nothing.
    ''' </summary>
    Private Sub OpenAlert(ar As ArrayList)
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {ar}, False)
        Dim stopWatch = Diagnostics.Stopwatch.StartNew()
        Try

            If ar IsNot Nothing AndAlso ar.Count > 0 Then
                For Each A As Alert In ar
                    AlertAction(A)
                Next
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub


End Class
