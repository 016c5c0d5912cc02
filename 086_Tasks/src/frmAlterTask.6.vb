' Event handlers for the task edit form keep the start and end dates and times consistent, mark
' the edit as needing a series decision, and close the form with a dialog result on save or
' cancel. The date and time handlers do nothing while bLoading or bManualDateChange is set, so
' code that fills the controls itself must raise one of those flags first. Otherwise each handler
' re-checks the dates through CheckStartEndDates, and a start change can push the end value
' forward. Every handler is wrapped in the same timing and fault-logging pattern.
Imports System.Data.SqlClient
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports SharedObjects
Imports LoggingService

Partial Public Class frmAlterTask
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Variables"

#End Region

#Region "Auto Populated Dates functions"

    Private Sub dtpStart_ValueChanged(sender As Object, e As EventArgs) Handles dtpStart.ValueChanged
        ' Each handler logs entry with its arguments, times its body with a Stopwatch, logs any
        ' exception through Fault and rethrows it unchanged, and logs the elapsed milliseconds in
        ' Finally so the timing is recorded on both success and failure.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Skipped during loading or programmatic date changes so that filling the controls
            ' does not set the series flag or rewrite the end date.
            If (Not bLoading And Not bManualDateChange) Then
                SetAutoChangeSeries(True)
                ' The end date follows the start when it is disabled or would fall before the
                ' start, e.g. start moved to the 10th with end on the 8th sets end to the 10th.
                ' Assigning dtpEnd.Value can raise dtpEnd_ValueChanged, which runs its own check
                ' and sets the series flag again.
                If Not dtpEnd.Enabled Or (dtpEnd.Value < dtpStart.Value) Then
                    dtpEnd.Value = dtpStart.Value
                End If
                ' True tells CheckStartEndDates the start side was the one edited; the end-side
                ' handlers pass False.
                CheckStartEndDates(True)
                ' Kept after the check so the stored start reflects any correction
                ' CheckStartEndDates made.
                mStartDateFromClick = GetStartDate()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub dtpEnd_ValueChanged(sender As Object, e As EventArgs) Handles dtpEnd.ValueChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Same guard as the start handler; the end date is only checked, never pushed back
            ' onto the start here.
            If (Not bLoading And Not bManualDateChange) Then
                CheckStartEndDates(False)
                SetAutoChangeSeries(True)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub cboStartShared_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _
        cboStartHour.SelectedIndexChanged, cboStartMinutes.SelectedIndexChanged, cboStartAMPM.SelectedIndexChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Unlike the date handlers, the series flag is set here even while bLoading or
            ' bManualDateChange is on; only the date check is guarded.
            SetAutoChangeSeries(True)
            If Not bLoading And Not bManualDateChange Then
                CheckStartEndDates(True)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub cboEndShared_SelectedIndexChanged(sener As Object, e As EventArgs) Handles _
        cboEndHour.SelectedIndexChanged, cboEndAMPM.SelectedIndexChanged,
        cboEndMinutes.SelectedIndexChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {sener, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' As with the start time, the flag is set before the guard, so filling these combos
            ' during loading also sets it.
            SetAutoChangeSeries(True)
            If Not bLoading And Not bManualDateChange Then
                CheckStartEndDates(False)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

#End Region

#Region "Basic Changes"

    ''' <summary>
    ''' Title, type and body edits call SetAskChangeSeries, not the SetAutoChangeSeries used by the
    ''' date and time handlers.
    ''' </summary>
    Private Sub BasicChange(sender As Object, e As EventArgs) Handles txtTitle.TextChanged,
        cboTypes.SelectedIndexChanged,
        txtBody.TextChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If Not bLoading Then SetAskChangeSeries(True)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

#End Region

#Region "Actions Buttons"

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sError As String = ""
            ' SaveTask reports failure through its return value and fills sError; the message is
            ' shown with mBrandname as the caption and the form stays open for correction.
            If Not SaveTask(sError) Then
                MessageBox.Show(sError, mBrandname, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Setting DialogResult closes a form shown modally and returns OK to the caller.
                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Returns Cancel to the caller without saving anything.
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub
#End Region

#Region "Formatting"
    ''' <summary>
    ''' DebuggerStepThrough keeps the debugger from stepping into this frequently raised paint
    ''' handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub frmAlterTask_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The gradient covers the whole client rectangle on every repaint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub
#End Region

End Class
