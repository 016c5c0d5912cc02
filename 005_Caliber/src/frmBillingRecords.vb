' Shows the current client's billing records in a grid, loading them on a background worker and
' letting the user add, edit, view, delete and hide expired records. LoadForm lays a progress
' label over the grid and starts the worker. The worker's DoWork reads the saved toolbox settings,
' then LoadBillingRecords fills dtBR and LoadDataGrid turns each table row into a grid row, with
' grid changes passed to the UI thread by the _THREADSAFE helpers. RunWorkerCompleted applies grid
' properties and role permissions and removes the label. mSettings is shared by the loader, the
' hide/show toggle and the settings file, so LoadSettings must run before LoadDataGrid reads it.
Imports System.ComponentModel
Imports ControlsLib
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Public Class frmBillingRecords
    Inherits Common_Objects.ToolboxBase
    ''' <summary>
    ''' Result table of the last billing-record query; reset to Nothing before each fill, so a
    ''' failed fill leaves the grid empty instead of showing stale rows.
    ''' </summary>
    Private dtBR As DataTable = Nothing
    ''' <summary>
    ''' Per-user toolbox options, read from the settings file by LoadSettings and written back by
    ''' SaveSettings; LoadDataGrid dereferences it, so it must be loaded first.
    ''' </summary>
    Private mSettings As BillingRecordToolboxSettings

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever worker instance
    ''' LoadForm last assigned here.
    ''' </summary>
    Private WithEvents bwLoad As BackgroundWorker

#Region "Methods"
    ''' <summary>
    ''' Only the timing and fault logging run here; the grid is filled by LoadForm.
    ''' </summary>
    Public Overrides Sub LoadInitial()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", False)
        ' Every method in this form uses this pattern: log entry, time the body, log and rethrow
        ' any fault, and log the elapsed milliseconds in Finally.
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            dgMain.CustomDraw = True
            ' A load may still be running from an earlier call, so it is asked to stop and
            ' messages are pumped while the cancellation is pending, before a new worker is
            ' created.
            If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy Then
                If bwLoad.CancellationPending = False Then bwLoad.CancelAsync()
                Do While bwLoad.CancellationPending
                    System.Windows.Forms.Application.DoEvents()
                Loop
            End If

            ' The label is stretched over the grid to hide it while rows are added; the form's
            ' SizeChanged handler keeps it the grid's size until RunWorkerCompleted hides it.
            With lblProgress
                .Location = dgMain.Location
                .Size = dgMain.Size
                .Visible = True
                .BringToFront()
            End With
            ' Forces an immediate repaint so the label appears before the worker starts.
            lblProgress.Refresh()

            ' A fresh worker is created for each load; cancellation support lets the next LoadForm
            ' call stop this one.
            bwLoad = New BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True

            bwLoad.RunWorkerAsync()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Runs off the UI thread, so anything it touches on the grid must go through the _THREADSAFE
    ''' helpers.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            ' Settings are read first because LoadDataGrid checks
            ' mSettings.HideExpiredBillingRecords for every expired record.
            LoadSettings()
            LoadBillingRecords()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Raised after DoWork returns, whether it finished, was cancelled or threw; the grid setup and
    ''' permission checks happen here instead of in DoWork.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            dgMain.SetProperties()
            LoadPermissions()

            ' Marks the toolbox as filled once the rows are in place and permissions have been
            ' applied.
            Me.LoadedInitial = True
            lblProgress.Visible = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker through DoWork, and also directly on the UI thread after the New or Edit
    ''' dialog closes with OK; in that case the _THREADSAFE helpers simply run their direct branch.
    ''' </summary>
    Private Sub LoadBillingRecords()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim sqlQ As String = ""
            Dim Err As String = ""

            dtBR = Nothing
            ' The client ID is passed through iNull and appended as the single argument of the
            ' stored procedure call.
            sqlQ = "EXEC LoadBillingRecords " & xNullFunctions.iNull(gCore.CurrentClient.ClientID)
            ' The fill writes the loaded table into dtBR under the name BillingRecords.
            DT.SelectFillTable(sqlQ, dtBR, Err, "BillingRecords")

            ' The grid is rebuilt from scratch after every query, so a refresh after an edit
            ' replaces all rows.
            LoadDataGrid()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid, then adds one row per record in dtBR, each row's Tag holding the
    ''' BillingRecord built from the data row.
    ''' </summary>
    Private Sub LoadDataGrid()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            ' Clearing happens even when dtBR is Nothing, so a failed query leaves an empty grid.
            ClearDGRows_THREADSAFE(dgMain)


            If dtBR IsNot Nothing Then
                For Each row As DataRow In dtBR.Rows
                    ' Checked once per record; Exit Try leaves the loop at once and skips the
                    ' remaining rows, leaving the grid partly filled, while Finally still logs.
                    If bwLoad.CancellationPending = True Then Exit Try

                    Dim dgvr As New DJDataGridViewRow
                    Dim br As New BillingRecord(row)

                    ' A non-empty Parameter column takes precedence; only when it is blank is a
                    ' label taken from the calculation type, and a type not listed leaves the
                    ' column blank.
                    Dim calcTypeName As String = xNullFunctions.sNull(row("Parameter"))
                    If calcTypeName = "" Then
                        Select Case br.CalcType
                            Case Enums.CalculationType.Fixed
                                calcTypeName = "Fixed"
                            Case Enums.CalculationType.EvenDistribution
                                calcTypeName = "Even Distribution"
                            Case Enums.CalculationType.SquareFeet
                                calcTypeName = "SQFT"
                            Case Enums.CalculationType.Percentage
                                calcTypeName = "Percent"
                        End Select
                    End If

                    Dim freqName As String = ""
                    Try
                        ' Takes the name at position br.Frequency in the enum's name list; an
                        ' index outside that list throws, which is caught and leaves the frequency
                        ' column empty.
                        freqName = [Enum].GetNames(GetType(AlmeVo.Enums.Frequencies))(br.Frequency)
                    Catch fex As Exception
                    End Try

                    ' The record is stored on the row so the Edit, View, Delete and hide/show
                    ' handlers can read it back from the selection.
                    dgvr.Tag = br

                    ' Visibility is set before the cells are created, so with the hide setting on
                    ' an expired record is never shown during the load.
                    If (br.Expired = True And mSettings.HideExpiredBillingRecords = True) Then
                        Me.VisibleRow_THREADSAFE(Me.dgMain, dgvr, False)
                    End If

                    ' Column order is name, posting code, cost centre, ACH flag, calculation
                    ' label, amount, posting day, start date, end date, frequency. Percentage
                    ' amounts are multiplied by 100 for display, so a stored 0.05 shows as 5;
                    ' other types show Amount unchanged.
                    Me.CreateDGRow_THREADSAFE(dgMain, dgvr, {br.Name, br.PostingCode.PostingCode, xNullFunctions.sNull(row("CostCenterName")), IIf(br.ACH, True, False), calcTypeName, IIf(br.CalcType = Enums.CalculationType.Percentage, br.Amount * 100, br.Amount), br.PostingDay, br.StartDate.ToShortDateString, br.EndDate.ToShortDateString, freqName})
                    ' A record with an item count of zero is shown in red.
                    If br.ItemCount = 0 Then Me.SetCustomColor_THREADSAFE(dgMain, dgvr, Color.Red)
                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

#Region "MULTITHREADING Grid Functions"
    ''' <summary>
    ''' Each helper in this region checks InvokeRequired; off the UI thread it calls itself again
    ''' through Me.Invoke, which blocks until the UI thread has run the direct branch.
    ''' </summary>
    Private Sub VisibleRow_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal visible As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {dg, dgvr, visible}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_VisibleRow(AddressOf VisibleRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, visible})

            Else
                dgvr.Visible = visible
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid's rows on the UI thread through the grid's ClearDG method.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DJDataGridView)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {dg}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Me.Invoke(d, New Object() {dg})

            Else
                dg.ClearDG()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the new row's cells from obj in the grid's column order, on the UI thread.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj() As Object)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {dg, dgvr, obj}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, obj})

            Else
                dgvr.CreateCells(dg, obj)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Applies a row colour through the grid's SetCustomColor, on the UI thread.
    ''' </summary>
    Private Sub SetCustomColor_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, col As Color)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {dg, dgvr, col}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetCustomColor(AddressOf SetCustomColor_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, col})

            Else
                dg.SetCustomColor(dgvr, col)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Delegate signatures match the helper methods exactly so each helper can pass itself to
    ''' Me.Invoke.
    ''' </summary>
    Private Delegate Sub DEL_VisibleRow(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal visible As Boolean)
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As DJDataGridView)
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, obj() As Object)
    Private Delegate Sub DEL_SetCustomColor(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, col As Color)
#End Region

    ''' <summary>
    ''' New is turned off for users without the Manage Billing Records role; Edit and Delete are
    ''' enabled per selection in dgMain_SelectionChanged.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If gUsr.CheckRoleProperty("Manage Billing Records") = False Then
                tsbNew.Enabled = False
                ' Exit Try jumps straight to Finally, so the timing log is still written.
                Exit Try

            Else
                tsbNew.Enabled = True

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the record dialog with no record for a new entry and reloads the whole grid only when
    ''' the dialog returns OK.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNew.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            Dim frm As New frmBillingRecord()
            frm.LoadForm(gCore.CurrentClientFull, Nothing)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                LoadBillingRecords()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog on the BillingRecord held in the first selected row's Tag; the grid is
    ''' reloaded only on OK, which rebuilds every row and its Tag.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim frm As New frmBillingRecord
                Dim row As DataGridViewRow = dgMain.SelectedRows.Item(0)
                Dim br As BillingRecord = row.Tag
                frm.LoadForm(gCore.CurrentClientFull, br)
                row.Tag = br

                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    LoadBillingRecords()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' The record is deleted only after the user confirms; the row is removed from the grid only
    ''' when Delete returns True, otherwise the grid is left as is.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            Dim Err As String = ""
            If dgMain.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to delete this Billing Record?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                    Dim br As BillingRecord = dgMain.SelectedRows(0).Tag
                    If br.Delete(Err) = True Then
                        dgMain.RemoveRow(dgMain.SelectedRows(0))
                        dgMain.ClearSelection()
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same dialog with the extra False argument and does not reload the grid afterwards,
    ''' whatever the dialog returns.
    ''' </summary>
    Private Sub tsbView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbView.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim frm As New frmBillingRecord
                Dim row As DataGridViewRow = dgMain.SelectedRows.Item(0)
                Dim br As BillingRecord = row.Tag
                frm.LoadForm(gCore.CurrentClientFull, br, False)

                row.Tag = br
                frm.ShowDialog()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' View follows the selection for everyone; Edit and Delete are only updated for users with the
    ''' Manage Billing Records role and are otherwise left in their current state.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            tsbView.Enabled = (dgMain.SelectedRows.Count > 0)

            If gUsr.CheckRoleProperty("Manage Billing Records") Then
                tsbEdit.Enabled = (dgMain.SelectedRows.Count > 0)
                tsbDelete.Enabled = (dgMain.SelectedRows.Count > 0)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Double-click edits when editing is enabled and the role allows it, and otherwise falls back
    ''' to view when that is enabled.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If tsbEdit.Enabled And gUsr.CheckRoleProperty("Manage Billing Records") Then
                tsbEdit.PerformClick()
            Else
                If tsbView.Enabled Then tsbView.PerformClick()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles hiding of expired records in the grid already loaded, without querying again, and
    ''' saves the choice for later sessions.
    ''' </summary>
    Private Sub tsbHideShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHideShow.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            mSettings.HideExpiredBillingRecords = tsbHideShow.Checked
            ' The caption names the action a further click would take, so the checked state reads
            ' "Show".
            If tsbHideShow.Checked = True Then
                tsbHideShow.Text = "Show Expired Billing Records"
            Else
                tsbHideShow.Text = "Hide Expired Billing Records"

            End If

            ' All rows are made visible first, and the loop then re-hides only expired records, so
            ' non-expired rows stay visible either way.
            dgMain.SetAllRowsVisible()
            For Each row As DataGridViewRow In dgMain.AllRows
                ' Relies on every row's Tag holding a BillingRecord, as LoadDataGrid sets it.
                If (CType(row.Tag, BillingRecord)).Expired = True Then
                    If mSettings.HideExpiredBillingRecords = True Then
                        row.Visible = False
                    Else
                        row.Visible = True
                    End If
                End If
            Next
            dgMain.Reset()

            ' Saved after the grid has been updated, so a save that fails silently still leaves
            ' the display matching the toggle.
            SaveSettings()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

#Region "Toobox Settings"
    ''' <summary>
    ''' Reads the hide-expired option from brtoolbox.ini in the user's settings folder; a missing,
    ''' unreadable or wrong-typed file leaves mSettings as new defaults with hiding off.
    ''' </summary>
    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim fs As System.IO.FileStream = Nothing

                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' Deserialization goes through SettingsBinder, so a file holding any other type
                ' throws and ends in the default settings below.
                bf.Binder = New SettingsBinder
                mSettings = Nothing

                If System.IO.File.Exists(gUserSettingsPath & "brtoolbox.ini") = True Then
                    Try
                        fs = New System.IO.FileStream(gUserSettingsPath & "brtoolbox.ini", IO.FileMode.Open)
                        ' The deserialized object is assigned straight to mSettings; any failure
                        ' here leaves mSettings Nothing and is handled by the default branch
                        ' below.
                        mSettings = bf.Deserialize(fs)
                        fs.Flush()
                        fs.Close()

                    Catch ex As Exception
                        ' The stream is closed on failure too, so the file is not left open.
                        If fs Is Nothing = False Then
                            fs.Flush()
                            fs.Close()
                        End If

                    End Try
                End If

                ' Covers a missing file as well as one that could not be read.
                If mSettings Is Nothing = True Then
                    mSettings = New BillingRecordToolboxSettings
                    mSettings.HideExpiredBillingRecords = False
                End If

                ' Setting Checked can raise tsbHideShow_CheckedChanged, which writes the value
                ' back and saves the settings file.
                tsbHideShow.Checked = mSettings.HideExpiredBillingRecords

            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites brtoolbox.ini with the current mSettings; any error while writing is swallowed,
    ''' so the toggle still works when the settings folder cannot be written.
    ''' </summary>
    Private Sub SaveSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fs As Global.System.IO.FileStream

            Try
                ' FileMode.Create replaces an existing file, so only the latest settings are kept.
                fs = New System.IO.FileStream(gUserSettingsPath & "brtoolbox.ini", IO.FileMode.Create)
                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                bf.Serialize(fs, mSettings)
                fs.Close()

            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Marked Serializable because it is written and read with BinaryFormatter; it holds a single
    ''' flag whose default is False.
    ''' </summary>
    <Serializable()> _
    Private Class BillingRecordToolboxSettings
        Public Sub New()
        End Sub

        Private mHideExpiredBillingRecords As Boolean = False

        Public Property HideExpiredBillingRecords() As Boolean
            Get
                Return mHideExpiredBillingRecords
            End Get
            Set(ByVal value As Boolean)
                mHideExpiredBillingRecords = value
            End Set
        End Property
    End Class

    'Only the settings type may be read back from the settings file.
    Private Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Matches on the full type name only, ignoring the assembly name, and throws for every
        ''' other type.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(BillingRecordToolboxSettings).FullName Then Return GetType(BillingRecordToolboxSettings)
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file.")
        End Function
    End Class
#End Region

#Region "Events"
    ''' <summary>
    ''' Keeps the loading overlay the same size as the grid when the form is resized during a load.
    ''' </summary>
    Private Sub frmBillingRecords_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim stopVal As Stopwatch = Stopwatch.StartNew()
        Try
            If lblProgress.Visible = True Then
                lblProgress.Size = dgMain.Size
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopVal.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopVal.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub
#End Region

End Class
