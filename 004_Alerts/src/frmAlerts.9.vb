' Builds reminder text for the object an alert points at, marks the checked alerts as handled,
' refreshes the alert list, opens the alert-history window and prints the grid of received alerts.
' Most of the work goes through stored-procedure calls on DT. Failures come back as a False result
' and an error string, and are shown to the user or logged rather than thrown. Several members
' share state: the dgAlerts grid, the updateAlerts timer, the frmHistory window, mPopupSettings
' and bSessionDisabled. Every method records entry, any fault and elapsed time with
' MethodTimeLogger, logging the time in Finally on every exit path, and rethrows exceptions after
' logging them.
Imports ErrorReporting
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports System.Reflection
Imports CommonObjects
Imports StaticObjects
Imports StaticObjects.Classes
Imports SharedObjects
Imports AlmeVo
Imports ControlsLib
Imports CaliberData
Imports ThemeTools
Imports CommonClasses
Imports System.Windows.Forms
Imports ReportGenUtility
Imports Reports

Partial Public Class frmAlerts
    Inherits XtraUserControl

#Region "Functions"
    ''' <summary>
    ''' Picks a lookup by iRefType, passes iRefID as the only input to one stored procedure, turns
    ''' the result into text and returns "Reminder for &lt;kind&gt;: &lt;value&gt;". When the lookup
    ''' succeeds but yields empty text, defaultMsg is returned. When the database call fails or the
    ''' type is not handled, a message box is shown and "" is returned, so callers must read "" as
    ''' "no reminder" and not as a message.
    ''' </summary>
    Private Function GetReminderMessage(ByVal iRefType As Integer, ByVal iRefID As Integer, ByVal defaultMsg As String)
        Dim sMessage As String
        Dim sErrorMsg As String

        ' The arguments are logged with the entry. The stopwatch started next is stopped and
        ' logged in the outer Finally, so early Returns inside the Select are timed too.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Alerts", New Object() {iRefType, iRefID, defaultMsg}, False)
        Dim MethodTimeLoggerStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            sErrorMsg = ""
            sMessage = ""
            Try

                ' iRefType is a plain Integer compared against AlmeVo.Enums.ObjectTypes members. A
                ' value matching none of them falls to Case Else.
                Select Case iRefType
                    Case AlmeVo.Enums.ObjectTypes.Client
                        Dim oResult As Object = Nothing
                        Dim sClientName As String = ""

                        'Find the Client Name
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ClientID", ParameterDirection.Input, 0))
                        ' ExecuteSPScalarObject reports failure by returning False and filling
                        ' sErrorMsg. The branch stops there with "" and does not fall back to
                        ' defaultMsg.
                        If Not DT.ExecuteSPScalarObject("[GetClientNameFromClientID]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), oResult, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                        ' Any exception while converting the scalar is swallowed and leaves the
                        ' name as "". The method then returns defaultMsg instead of failing.
                        Try
                            If IsNothing(oResult) = False Then sClientName = sNull(oResult, 0, True)
                        Catch
                        End Try
                        ' For example, a client name of "Northside" gives "Reminder for client:
                        ' Northside." Empty text, including a missing row, selects defaultMsg.
                        If sClientName <> "" Then
                            sMessage = "Reminder for client: " + sClientName + "."
                        Else
                            sMessage = defaultMsg
                        End If
                    ' Unlike the scalar lookups, this one fills a DataSet table named "Address"
                    ' and builds text from two columns. The resulting message has no closing
                    ' period.
                    Case AlmeVo.Enums.ObjectTypes.Unit
                        Dim rAddressCount As New DataSet
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@UnitID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPFill("[GetUnitAddressForAlertNotification]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), "Address", rAddressCount, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        Else
                            Dim sAddress1 As String = ""
                            Dim sNumber As String = ""
                            ' Only the first row is read, because the loop exits after one pass.
                            ' An empty table skips the loop, leaves both values "" and leads to
                            ' defaultMsg.
                            For Each oRow As DataRow In rAddressCount.Tables("Address").Rows
                                sAddress1 = sNull(oRow("Address1"), 0, True)
                                sNumber = sNull(oRow("Number"), 0, True)
                                Exit For
                            Next
                            ' The comma is added only when a number exists, so there is no
                            ' dangling ", ". For example, Address1 "12 Main St" with Number "4B"
                            ' gives "Reminder for unit: 12 Main St, 4B", and with an empty Number
                            ' it gives "Reminder for unit: 12 Main St".
                            If sNumber <> "" Then
                                sNumber = ", " & sNumber
                            End If
                            ' The address alone decides the outcome. A number with no Address1
                            ' still yields defaultMsg.
                            If sAddress1 <> "" Then
                                sMessage = "Reminder for unit: " + sAddress1 + sNumber
                            Else
                                sMessage = defaultMsg
                            End If
                        End If
                    ' Same pattern as the client branch, keyed by @ViolationID. The returned
                    ' violation number is shown as the reminder subject.
                    Case AlmeVo.Enums.ObjectTypes.Violation
                        Dim oResult As Object = Nothing
                        Dim sViolationNumber As String = ""

                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ViolationID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPScalarObject("[GetViolationNumberFromViolationID]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), oResult, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                        Try
                            If IsNothing(oResult) = False Then sViolationNumber = sNull(oResult, 0, True)
                        Catch
                        End Try
                        If sViolationNumber <> "" Then
                            sMessage = "Reminder for violation: " + sViolationNumber + "."
                        Else
                            sMessage = defaultMsg
                        End If
                    ' A maintenance reference is looked up by @ProblemID, and the returned work
                    ' order number is used as the subject.
                    Case AlmeVo.Enums.ObjectTypes.Maintenance ' Work Order
                        Dim oResult As Object = Nothing
                        Dim sWorkOrderName As String = ""

                        'Find the WorkOrder Name
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ProblemID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPScalarObject("[GetWorkOrderNumberFromProblemID]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), oResult, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                        Try
                            If IsNothing(oResult) = False Then sWorkOrderName = sNull(oResult, 0, True)
                        Catch
                        End Try
                        If sWorkOrderName <> "" Then
                            sMessage = "Reminder for work order: " + sWorkOrderName + "."
                        Else
                            sMessage = defaultMsg
                        End If
                    ' The subject is the account number returned for @UnitAccountID. The failure
                    ' and empty-result handling is the same as in the other scalar branches.
                    Case AlmeVo.Enums.ObjectTypes.UnitAccount
                        Dim oResult As Object = Nothing
                        Dim sAccountNumber As String = ""

                        'Find the Account Name
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@UnitAccountID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPScalarObject("[GetAccountNumberFromUnitAccountID]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), oResult, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                        Try
                            If IsNothing(oResult) = False Then sAccountNumber = sNull(oResult, 0, True)
                        Catch
                        End Try
                        If sAccountNumber <> "" Then
                            sMessage = "Reminder for unit account: " + sAccountNumber + "."
                        Else
                            sMessage = defaultMsg
                        End If
                    ' The vendor's company name returned for @VendorID becomes the subject text.
                    Case AlmeVo.Enums.ObjectTypes.Vendor
                        Dim oResult As Object = Nothing
                        Dim sVendorName As String = ""

                        'Find the Vendor Name
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@VendorID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPScalarObject("[GetCompanyNameFromVendorID]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), oResult, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                        Try
                            If IsNothing(oResult) = False Then sVendorName = sNull(oResult, 0, True)
                        Catch
                        End Try
                        If sVendorName <> "" Then
                            sMessage = "Reminder for vendor: " + sVendorName + "."
                        Else
                            sMessage = defaultMsg
                        End If
                    ' For example, an invoice number of "1042" gives "Reminder for invoice: 1042."
                    Case AlmeVo.Enums.ObjectTypes.Invoice
                        Dim oResult As Object = Nothing
                        Dim sInvoiceNumber As String = ""

                        'Find the Invoice Number
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@InvoiceID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPScalarObject("[GetInvoiceNumberFromInvoiceID]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), oResult, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                        Try
                            If IsNothing(oResult) = False Then sInvoiceNumber = sNull(oResult, 0, True)
                        Catch
                        End Try
                        If sInvoiceNumber <> "" Then
                            sMessage = "Reminder for invoice: " + sInvoiceNumber + "."
                        Else
                            sMessage = defaultMsg
                        End If
                    ' The contact name returned for @ClientContactID becomes the subject. An empty
                    ' or unconvertible result falls back to defaultMsg.
                    Case AlmeVo.Enums.ObjectTypes.ClientContact
                        Dim oResult As Object = Nothing
                        Dim sContactName As String = ""

                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ClientContactID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPScalarObject("[GetClientContactNameFromClientContactID]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), oResult, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                        Try
                            If IsNothing(oResult) = False Then sContactName = sNull(oResult, 0, True)
                        Catch
                        End Try
                        If sContactName <> "" Then
                            sMessage = "Reminder for client contact: " + sContactName + "."
                        Else
                            sMessage = defaultMsg
                        End If
                    ' The looked-up value is the account number tied to the delinquency, yet the
                    ' text labels it as a delinquency. The message therefore shows an account
                    ' number after "Reminder for delinquency:".
                    Case AlmeVo.Enums.ObjectTypes.Delinquency ' Delinquency - Note: Redirects to Account
                        Dim oResult As Object = Nothing
                        Dim sAccountNumber As String = ""

                        'Find the Delinquency's Account Name
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@DelinquencyID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPScalarObject("[GetAccountNumberFromDelinquencyID]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), oResult, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                        Try
                            If IsNothing(oResult) = False Then sAccountNumber = sNull(oResult, 0, True)
                        Catch
                        End Try
                        If sAccountNumber <> "" Then
                            sMessage = "Reminder for delinquency: " + sAccountNumber + "."
                        Else
                            sMessage = defaultMsg
                        End If
                    ' Follows the same first-row, address-plus-number pattern as the unit branch.
                    ' The procedure differs, but it fills a table also named "Address", and only
                    ' the "Architectural" label in the text changes.
                    Case AlmeVo.Enums.ObjectTypes.Architectural
                        Dim rContactCount As New DataSet
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ArchitecturalID", ParameterDirection.Input, 0))
                        If Not DT.ExecuteSPFill("[GetArchitecturalInfoForAlertNotifications]", CType(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), "Address", rContactCount, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        Else
                            Dim strAddress1 As String = ""
                            Dim strNumber As String = ""


                            For Each row As DataRow In rContactCount.Tables("Address").Rows
                                strAddress1 = sNull(row("Address1"), 0, True)
                                strNumber = sNull(row("Number"), 0, True)
                                Exit For
                            Next

                            If strNumber <> "" Then
                                strNumber = ", " & strNumber
                            End If

                            If strAddress1 <> "" Then
                                sMessage = "Reminder for architectural: " & strAddress1 & strNumber
                            Else
                                sMessage = defaultMsg
                            End If
                        End If
                    ' Every type not listed above gets an informational box and an empty result. A
                    ' new object type needs its own Case here before its reminders get text.
                    Case Else
                        sErrorMsg = "This type of reminder is not handled." & vbNewLine & _
                                    "Please contact TelleVan and let them know" & vbNewLine & _
                                    "what you requested a reminder to so they" & vbNewLine & _
                                    "can begin supporting it."
                        MsgBox(sErrorMsg, MsgBoxStyle.Information, gBrandName)
                        Return ""
                End Select
            Catch ex As Exception
                sMessage = ""
                Throw
            End Try

            Return sMessage
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimeLoggerStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodTimeLoggerStopwatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Function

    ''' <summary>
    ''' Marks every alert whose row is checked as handled for the current user, and removes each
    ''' successful row from the grid. Failed rows stay visible, and their error texts are written to
    ''' a log file, with one message box summarising the result.
    ''' </summary>
    Private Sub HandleSelected()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Alerts", False)
        Dim MethodTimeLoggerStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim alRows As New ArrayList
            Dim sErr As String = ""
            Dim errList As New List(Of String)

            ' Checked rows are gathered in a first pass and handled in a second. Removing rows
            ' while indexing through AllRows would shift the indexes and skip rows.
            For i As Integer = 0 To dgAlerts.AllRows.Count - 1
                ' The value in the grid's first column is taken as the row's checked flag.
                If dgAlerts.GetCellValue(dgAlerts.AllRows(i), 0) = True Then
                    alRows.Add(dgAlerts.AllRows(i))
                End If
            Next

            For Each row As DataGridViewRow In alRows
                ' Each row's Tag must hold an Alert. A row without one makes the cast throw, and
                ' rows handled before it have already been removed and stay handled.
                Dim oAlert As Alert = CType(row.Tag, Alert)
                Dim alParams As New ArrayList
                alParams.Add(BuildParam.BuildParam(OleDbType.Integer, oAlert.AlertID, "@AlertID", ParameterDirection.Input, 0))
                alParams.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                ' The alert ID is sent together with gUsr.RefID, so the handled mark is recorded
                ' against the current user. sErr is reused for each row and only read right after
                ' a failed call.
                If Not DT.ExecuteSP("[SetAlertLinkHandled]", DirectCast(alParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), sErr) Then
                    errList.Add(sErr)
                Else
                    ' The row is removed only after the database call succeeds. This keeps the
                    ' grid in step with the stored state.
                    dgAlerts.RemoveRow(row)
                End If
            Next

            ' The log file and message are produced only when at least one row failed. A fully
            ' successful run ends silently.
            If errList.Count > 0 Then
                Dim sLogFilePath As String = ""
                ' Logs go under the user settings path, in ErrorLogs\AlertErrors\. A separator
                ' line tagged with the user's RefID starts each batch.
                Dim logger As New ErrorReporting.Functions(gUnifiedUserSettingsPath & "ErrorLogs\AlertErrors\")
                logger.LogSeparator("Handled Alerts - EmployeeID: " & gUsr.RefID.ToString)
                For Each logLine As String In errList
                    logger.LogFileSingleLine(logLine, sLogFilePath)
                Next
                ' The message depends on whether sLogFilePath is non-empty after the logging
                ' calls. If it is, the user is told where the file is; otherwise the user is told
                ' no log could be written.
                If sLogFilePath <> "" Then
                    MsgBox("An error occurred while trying to set some or all of these Alerts as handled. A logfile has been generated at: " & sLogFilePath, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    MsgBox("An error occurred while trying to set some or all of these Alerts as handled. Caliber was unable to generate a log of the error.", MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimeLoggerStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodTimeLoggerStopwatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try

    End Sub


#End Region

#Region "Code"

    ''' <summary>
    ''' Runs one alert check on demand with the timer paused, so a tick cannot start a second check
    ''' while this one runs. Afterwards the timer is left on only if mPopupSettings.EnableAlerts is
    ''' set. If the check throws, the timer stays disabled.
    ''' </summary>
    Private Sub RefreshAlerts()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Alerts", False)
        Dim MethodTimeLoggerStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            updateAlerts.Enabled = False
            CheckForUpdatedAlerts()
            updateAlerts.Enabled = mPopupSettings.EnableAlerts
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimeLoggerStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodTimeLoggerStopwatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the alert-history window, creating it when it has never been made or has been closed.
    ''' It then subscribes this control to the window's requests so history screens open from here.
    ''' </summary>
    Private Sub RaiseAlertHistory()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Alerts", False)
        Dim MethodTimeLoggerStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' The Nothing test must come before IsDisposed, because reading IsDisposed on Nothing
            ' would throw. A closed window is disposed and cannot be shown again, so it is
            ' replaced.
            If frmHistory Is Nothing Then
                frmHistory = New frmAltHistory()
            End If
            If frmHistory.IsDisposed Then
                frmHistory = New frmAltHistory()
            End If

            ' These handlers pass requests from the history window back to this control so it can
            ' open the matching history screen. Those of an earlier opening are detached first, as the
            ' window's closing does, so each request opens one screen.
            AlertHistoryClosing()
            AddHandler frmHistory.OpenNoteHistory, AddressOf OpenNoteHistory
            AddHandler frmHistory.OpenInvoiceHistory, AddressOf OpenInvoiceHistory
            AddHandler frmHistory.OpenARReturnedItemWizardHistory, AddressOf OpenARReturnedItemWizardHistory
            AddHandler frmHistory.OpenAccountHistory, AddressOf OpenAccountHistory
            AddHandler frmHistory.OpenEntryRequestHistory, AddressOf OpenEntryRequestHistory
            AddHandler frmHistory.AlertHistoryClosing, AddressOf AlertHistoryClosing

            If frmHistory Is Nothing Then
                frmHistory = New frmAltHistory()
            End If
            If frmHistory.IsDisposed Then
                frmHistory = New frmAltHistory()
            End If

            ' The window is shown without blocking. BringToFront raises an already open window
            ' above others instead of opening a second one.
            frmHistory.Show()
            frmHistory.BringToFront()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimeLoggerStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodTimeLoggerStopwatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a report from the rows and columns currently in dgAlerts, using DT's connection
    ''' details and the user's display name. It runs the report as HTML with an empty parameter
    ''' string and opens it in the report viewer. ClientID 0 and an empty ClientName tie the report
    ''' to no client.
    ''' </summary>
    Private Sub PrintAlerts()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Alerts", False)
        Dim MethodTimeLoggerStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim oReport As New DataGridReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dgAlerts, "Received Alerts", CType(gUsr.DisplayFL, String), 0, 0)
            Dim sParams As String = ""
            oReport.ClientID = 0
            oReport.ClientName = ""
            oReport.ReportTitle = "Received Alerts"
            ' Sets the minimum spacing the report leaves between grid columns.
            oReport.MinimumColumnSpacing = 10
            oReport.RunHTMLReport(sParams)
            ReportGenUtility.Functions.ShowReportViewer(oReport, False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimeLoggerStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodTimeLoggerStopwatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    Private Sub SetLocked()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Alerts", False)
        Dim MethodTimeLoggerStopwatch As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimeLoggerStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodTimeLoggerStopwatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

#Region "bgAlertsDAT"

#End Region

#Region "updateAlerts"
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this handler, which fires repeatedly while
    ''' the timer runs.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub updateAlerts_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updateAlerts.Tick
        ' Each tick runs one alert check unless the session is disabled. In that case the timer is
        ' stopped and stays stopped until other code starts it again.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim MethodTimeLoggerStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            If bSessionDisabled Then
                updateAlerts.Stop()
            Else
                ' Stop the Timer until this iteration completes so we dont have a portal build-up
                updateAlerts.Enabled = False
                CheckForUpdatedAlerts()
                ' Re-enabled unconditionally, unlike RefreshAlerts, which consults
                ' mPopupSettings.EnableAlerts. If CheckForUpdatedAlerts throws, this line is
                ' skipped and the timer remains off.
                updateAlerts.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            MethodTimeLoggerStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, MethodTimeLoggerStopwatch.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub
#End Region

#End Region

End Class
