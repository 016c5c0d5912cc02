' Partial piece of the alerts user control that declares the delegate signatures its events use
' and handles three toolbar buttons plus the email error report. Each toolbar handler forwards to
' a single routine (refresh, history or print) and wraps it in the same logging pattern, so timing
' and faults are recorded under one category. The error report method takes a list, looks only at
' its first item as a message tracker, and opens a report window only when that tracker actually
' holds error messages.
Imports Q = CaliberData.AlmeVo
Imports CaliberData.Semantics

Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Imports [Operator] = DevExpress.Data.Filtering.CriteriaOperator
Imports OperatorType = DevExpress.Data.Filtering.OperatorType
Imports Alerts.ReportLines

Imports StaticObjects.StaticObjects.Strings
Imports StaticObjects.StaticObjects.FundedLoanStatuses
Imports SharedObjects
Imports SharedObjects.SharedObjects.Actions
Imports SharedObjects.SharedObjects.Reminders
Imports Alerts.AlertActions
Imports SharedObjects.SharedObjects.Alerts
Imports CommonObjects.CommonObjects
Imports CommonObjects.CommonObjects.Strings
Imports CommonObjects.CommonObjects.AlertCategories
Imports CommonObjects.StaticObjects
Imports DocumentManagement
Imports LoggingService
Imports CaliberData

Partial Public Class frmAlerts
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Most signatures pass one Integer record ID; the change-of-owner and payment-gateway ones
    ''' pass the whole Alert, and the reminder one takes both reference values as untyped Object.
    ''' </summary>
    Public Delegate Sub AutoLockboxFailedEventHandler(LockboxRecordID As Integer)
    Public Delegate Sub AutoLockboxMismatchEventHandler(LockboxRecordID As Integer)
    Public Delegate Sub AutoLockboxMissingLockboxCodeEventHandler(LockboxRecordID As Integer)
    Public Delegate Sub AutoLockboxZeroAmountEventHandler(LockboxRecordID As Integer)
    Public Delegate Sub OpenARReturnedItemWizardEventHandler(ARTransactionID As Integer)
    Public Delegate Sub OpenARTransactionEventHandler(ARTransactionID As Integer)
    Public Delegate Sub OpenAccountEventHandler(AccountID As Integer)
    Public Delegate Sub OpenArchitecturalItemEventHandler(iArchitecturalItemID As Integer)
    Public Delegate Sub OpenChangeOfOwnerWizardEventHandler(alt As Alert)
    Public Delegate Sub OpenClientContactEventHandler(ClientContactID As Integer, ClientID As Integer)
    Public Delegate Sub OpenEntryRequestEventHandler(AlertID As Integer, RequestID As Integer)
    Public Delegate Sub OpenInvoiceEventHandler(InvoiceID As Integer)
    Public Delegate Sub OpenNoteEventHandler(NoteID As Integer)
    Public Delegate Sub OpenReminderEventHandler(iRefType As Object, iRefID As Object)
    Public Delegate Sub OpenUnitEventHandler(UnitID As Integer)
    Public Delegate Sub OpenVendorNoteEventHandler(NoteID As Integer)
    Public Delegate Sub OpenViolationEventHandler(ViolationID As Integer)
    Public Delegate Sub RemovePaymentGatewayPropertyEventHandler(alt As Alert)

    ''' <summary>
    ''' Shared handler pattern: log entry with sender and args, start a stopwatch, run the work, log
    ''' and rethrow any fault, then log elapsed milliseconds.
    ''' </summary>
    Private Sub tsbRefreshDX_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRefreshDX.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            RefreshAlerts()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' Bare Throw rethrows the same exception with its stack intact, so logging the fault
            ' never hides the failure from the caller.
            Throw
        Finally
            ' Finally runs on both success and failure, so elapsed time is logged even when the
            ' call throws.
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    Private Sub tsbAlertHistoryDX_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAlertHistoryDX.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            RaiseAlertHistory()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    Private Sub tsbPrintDX_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrintDX.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            PrintAlerts()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Only the first element of the list matters; any further elements are ignored.
    ''' </summary>
    Private Sub DisplayAlertEmailErrorReport(arList As ArrayList)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", New Object() {arList}, False)
        Dim errorTracker As AlertMessageHelper
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            errorTracker = Nothing

            ' The loop exits after one pass, so it just fetches the first item; an empty list
            ' leaves errorTracker Nothing, and a Nothing list makes For Each throw, which is
            ' logged and rethrown.
            For Each obj As Object In arList
                ' CType throws InvalidCastException if the first element is not an
                ' AlertMessageHelper, and that goes through the same fault logging.
                errorTracker = CType(obj, AlertMessageHelper)
                Exit For
            Next

            ' OrElse short-circuits, so ErrorMessages is never read on a Nothing tracker; for
            ' example, a single helper whose ErrorMessages count is 0 exits here and no window
            ' opens.
            If errorTracker Is Nothing OrElse errorTracker.ErrorMessages Is Nothing OrElse errorTracker.ErrorMessages.Count <= 0 Then
                Exit Sub
            End If

            Dim alertEmailErrorReportForm = New frmAlertEmailErrorReport(errorTracker)
            ' Show is modeless, so this method returns at once while the report window stays open
            ' on its own.
            alertEmailErrorReportForm.Show()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

End Class
