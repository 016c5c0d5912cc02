' Lists the current client's interest processes in a grid and lets the user view, create, edit,
' delete and run them. LoadForm starts bwLoad, whose worker fills the grid through the _THREADSAFE
' helpers that marshal each grid change onto the UI thread. When the load completes, role
' permissions set _ReadOnly, which dgMain_SelectionChanged then uses to enable toolbar buttons.
' Running a process goes through tsbProcess_Click: a date dialog fills a
' ClientInterestProcessInfo, bwProcessInterest calculates charges into it, the user reviews them
' in frmInterestList, and bwPostInterest posts them, with errors gathered in that object's shared
' Results. Every method logs entry, times itself with a Stopwatch, logs and rethrows faults, and
' logs elapsed milliseconds in Finally.
Imports System.Reflection

Public Class frmInterest

#Region "Declarations"

    ''' <summary>
    ''' Set True by LoadPermissions when the user lacks the manage role; no shown code sets it back
    ''' to False, so once read-only the form stays that way. dgMain_SelectionChanged reads it to
    ''' keep edit, delete and process disabled.
    ''' </summary>
    Private _ReadOnly As Boolean = False

    'Multi-Threading
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As ControlsLib.DJDataGridView)
    ''' <summary>
    ''' The row is ByRef to match CreateDGRow_THREADSAFE; CreateCells fills the row object itself,
    ''' so the caller's row carries the new cells whether or not the call was marshalled.
    ''' </summary>
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As ControlsLib.DJDataGridView, _
                                              ByRef dgvr As ControlsLib.DJDataGridViewRow, _
                                              ByVal obj() As Object)
    Private Delegate Sub DEL_AddDGRow(ByVal dg As ControlsLib.DJDataGridView, _
                                      ByVal dgvr As ControlsLib.DJDataGridViewRow)


#End Region

#Region "MultiThreading"
#Region "Threadsafe"
    ''' <summary>
    ''' Empties the grid before a reload. From the bwLoad worker InvokeRequired is True and the call
    ''' is re-sent through Me.Invoke, which blocks until the UI thread has run it; when called on
    ''' the UI thread, as after tsbNew or tsbEdit, it clears at once.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView)

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", dg)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Me.Invoke(d, New Object() {dg})
            Else
                Me.dgMain.ClearDG()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the row's cells from obj against dg's columns on the UI thread; LoadInterestProcesses
    ''' calls it just before AddDGRow_THREADSAFE for the same row.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, _
                                       ByRef dgvr As ControlsLib.DJDataGridViewRow, _
                                       ByVal obj() As Object)

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", dg, dgvr, obj)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, obj})
            Else
                dgvr.CreateCells(dg, obj)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Appends the prepared row to dg on the UI thread; because Me.Invoke is synchronous, rows
    ''' appear in the same order as the rows of the loaded table.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, _
                                    ByVal dgvr As ControlsLib.DJDataGridViewRow)

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", dg, dgvr)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr})
            Else
                dg.Rows.Add(dgvr)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub
#End Region

#End Region

#Region "BWLoad"

    ''' <summary>
    ''' Runs the grid fill on the worker thread. An exception is logged and rethrown, so
    ''' BackgroundWorker passes it to bwLoad_RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Me.LoadInterestProcesses()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after loading, whether it finished, was cancelled or failed. Grid
    ''' setup and selection reset come first, then permissions, then the overlay label is hidden; a
    ''' load error is shown only after that, so the grid is visible behind the message.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Me.dgMain.SetProperties()
            Me.dgMain.ClearSelection()

            ' Called after ClearSelection: with no rows selected, any SelectionChanged raised has
            ' already turned off view, edit, delete and process, and LoadPermissions then also
            ' disables new and process for read-only users.
            Me.LoadPermissions()

            Me.lblProgress.Visible = False

            If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

#End Region

#Region "BWProcessInterest"

    ''' <summary>
    ''' Calculates interest for the current client into the ClientInterestProcessInfo passed as the
    ''' worker argument. Failures are not returned as a result; they are recorded in cpinfo.Results,
    ''' which tsbProcess_Click reads, and a failed auto application stops the run before any
    ''' interest is calculated.
    ''' </summary>
    Private Sub bwProcessInterest_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwProcessInterest.DoWork

        LoggingService.MethodTimeLogger.Enter( _
           MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim cpinfo As ClientInterestProcessInfo = e.Argument

            ' A Nothing argument ends the work with no error recorded anywhere.
            If cpinfo Is Nothing Then Exit Sub

            ' The client is recorded in ClientsRun before any step runs, so the entry exists even
            ' when a later step fails.
            cpinfo.Results.ClientsRun.Add(Globals.gCore.CurrentClient.ClientID, Globals.gCore.CurrentClient.Name)

            If cpinfo.RunAutoApp Then
                Me.bwProcessInterest.ReportProgress(0, "Running Payment Applications...")
                Dim arauto As BelteLin.ARAutomation = New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
                Dim cnt As Integer = 0

                ' Batched payment application up to the client's last central closing date, using
                ' the client's applied-payment sort type and run-through-today setting; it signals
                ' failure by returning False and writing its message into cpinfo.ErrorMessage.
                If Not arauto.RunAutoApplicationOfPaymentsBatched(Globals.gCore.CurrentClient.ClientID, _
                                                                  SharedObjects.Globals.CCSettings.GetLastClosingDate(Globals.gCore.CurrentClient.ClientID, AlmeVo.Enums.ClosingTypes.Central), _
                                                                  cnt, SharedObjects.Globals.CCSettings.AppliedPaymentSortType(Globals.gCore.CurrentClient.ClientID), False, _
                                                                  Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, _
                                                                  SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(Globals.gCore.CurrentClient.ClientID), _
                                                                  cpinfo.ErrorMessage) Then
                    cpinfo.Results.AddError(AlmeVo.Enums.InterestProcessErrorTypes.AutoAppError, Globals.gCore.CurrentClient.ClientID, cpinfo.ErrorMessage, "Running Auto Application of Payments")
                    ' Leaving here skips the interest calculation entirely; only the AutoAppError
                    ' entry is left in Results.
                    Exit Sub
                End If
            End If

            ' Calculation runs only when Results holds no errors, so any error recorded before
            ' this point prevents it.
            If cpinfo.Results.ErrorCount <= 0 Then
                Me.bwProcessInterest.ReportProgress(0, "Calculating Interest Fees...")
                ' When CalculateStartDate is set, the start date chosen in the dialog is discarded
                ' and replaced by the processing date before the call.
                If cpinfo.CalculateStartDate Then cpinfo.InterestStartDate = cpinfo.InterestProcessingDate

                ' cpinfo.InterestDataSet is passed in here, and tsbProcess_Click later reads its
                ' Interest table from the same object.
                If Not cpinfo.Processor.RunInterestProcess(cpinfo.InterestProcesses, cpinfo.InterestDataSet, cpinfo.InterestProcessingDate, _
                                                           cpinfo.CalculateStartDate, cpinfo.InterestStartDate, cpinfo.IncludePriorOwners, _
                                                           False, Nothing, cpinfo.SelectedTAccts, cpinfo.ErrorMessage) Then
                    cpinfo.Results.AddError(AlmeVo.Enums.InterestProcessErrorTypes.InterestCalc, Globals.gCore.CurrentClient.ClientID, cpinfo.ErrorMessage, "")
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            ' The error is added to Results before rethrowing, because
            ' bwProcessInterest_RunWorkerCompleted does not read e.Error and tsbProcess_Click only
            ' checks Results.
            If TypeOf e.Argument Is ClientInterestProcessInfo Then CType(e.Argument, ClientInterestProcessInfo).Results.AddError(AlmeVo.Enums.InterestProcessErrorTypes.InterestCalc, Globals.gCore.CurrentClient.ClientID, ex.Message, "Processing Interest")
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each ReportProgress call and forwards the UserState text to the
    ''' loading form; both callers pass 0 as the percentage, which is not used.
    ''' </summary>
    Private Sub bwProcessInterest_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwProcessInterest.ProgressChanged

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            EventFactory.Factory.RaiseSetLoadingFormText(CStr(e.UserState))

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Closes the loading form raised in tsbProcess_Click; e.Error is not inspected, since DoWork
    ''' has already copied any failure into cpinfo.Results.
    ''' </summary>
    Private Sub bwProcessInterest_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwProcessInterest.RunWorkerCompleted

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            EventFactory.Factory.RaiseCloseLoadingForm()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

#End Region

#Region "BWPostInterest"

    ''' <summary>
    ''' Posts the reviewed charges in cpinfo.InterestDataSet under the processing date with the
    ''' label Standard Interest Process. Entry is logged through EnterAboveLoglevel at Release
    ''' severity under its own .Post category. PostInterestCharges receives cpinfo.Results, so its
    ''' errors land where tsbProcess_Click checks them.
    ''' </summary>
    Private Sub bwPostInterest_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPostInterest.DoWork

        LoggingService.MethodTimeLogger.EnterAboveLoglevel( _
            MethodInfo.GetCurrentMethod(), _
            "Client Dashboard.Interest Processes.Post", Common_Objects.LogSeverities.Release, _
            sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim cpinfo As ClientInterestProcessInfo = e.Argument
            If cpinfo Is Nothing Then Exit Sub

            cpinfo.Processor.PostInterestCharges(cpinfo.InterestDataSet, cpinfo.InterestProcessingDate, "Standard Interest Process", _
                                                 cpinfo.Results, cpinfo.ErrorMessage)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            ' As in the processing worker, the exception is copied into Results, with the
            ' InterestCalc type and a Posting Interest Charges context, before rethrowing, because
            ' the completion handler does not read e.Error.
            If TypeOf e.Argument Is ClientInterestProcessInfo Then CType(e.Argument, ClientInterestProcessInfo).Results.AddError(AlmeVo.Enums.InterestProcessErrorTypes.InterestCalc, Globals.gCore.CurrentClient.ClientID, ex.Message, "Posting Interest Charges")
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, _
                "Client Dashboard.Interest Processes.Post")
        End Try

    End Sub

    ''' <summary>
    ''' Closes the loading form raised before posting; like the processing completion handler, it
    ''' leaves error reporting to tsbProcess_Click.
    ''' </summary>
    Private Sub bwPostInterest_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPostInterest.RunWorkerCompleted

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            EventFactory.Factory.RaiseCloseLoadingForm()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Public entry point that reloads the grid in the background. A worker that is still busy is
    ''' asked to cancel and then waited out while Application.DoEvents keeps messages pumping,
    ''' because RunWorkerAsync on a busy BackgroundWorker throws.
    ''' </summary>
    Public Sub LoadForm()

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes")

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy Then
                If Not bwLoad.CancellationPending Then bwLoad.CancelAsync()
                Do Until Not bwLoad.IsBusy : Application.DoEvents() : Loop
            End If

            ' The label is laid over the grid at the same position and size so it covers the grid
            ' while it fills; frmInterest_SizeChanged keeps it sized until
            ' bwLoad_RunWorkerCompleted hides it.
            With Me.lblProgress
                .Location = Me.dgMain.Location
                .Size = Me.dgMain.Size
                .Visible = True
                .BringToFront()
            End With

            ' Refresh paints the label now, before the worker starts, rather than waiting for the
            ' next message loop pass.
            Me.lblProgress.Refresh()

            Me.bwLoad.RunWorkerAsync()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub
    ''' <summary>
    ''' Lets the hosting code drop the grid selection; any SelectionChanged this raises disables the
    ''' selection-dependent buttons.
    ''' </summary>
    Public Sub ClearSelection()

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes")

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Me.dgMain.ClearSelection()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub
    ''' <summary>
    ''' Fetches the current client's interest processes and rebuilds the grid, one row per result
    ''' row. It runs on the bwLoad worker from bwLoad_DoWork and on the UI thread after tsbNew or
    ''' tsbEdit return OK; the _THREADSAFE helpers make both paths work.
    ''' </summary>
    Private Sub LoadInterestProcesses()

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes")

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            ' With no current client the grid is left as it was and no error is raised.
            If Globals.gCore.CurrentClient Is Nothing Then Exit Sub

            Dim ds As DataSet = New DataSet
            Dim errMsg As String = ""
            Dim cSql As String = ""
            Dim dgvr As ControlsLib.DJDataGridViewRow
            cSql = "EXEC LoadInterestProcesses " & AlmeVo.xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID)
            ' On a fill failure the message is shown and the existing rows are kept, since the
            ' grid is cleared only after a successful fill into the INT table.
            If Not Globals.DT.SelectFill(cSql, "INT", ds, errMsg) Then MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub

            Me.ClearDGRows_THREADSAFE(dgMain)

            For Each dr As DataRow In ds.Tables("INT").Rows

                ' A cancel from LoadForm stops the fill between rows, leaving a partial grid that
                ' the restarted load clears again.
                If Me.bwLoad.CancellationPending Then Exit Sub

                dgvr = New ControlsLib.DJDataGridViewRow
                ' The source DataRow is kept in Tag; view, edit, delete and process read it back
                ' from the selected row to get ProcessID and to build InterestProcess objects.
                dgvr.Tag = dr
                ' Three cells: process name, the fixed type text Interest, and description, each
                ' passed through sNull.
                Me.CreateDGRow_THREADSAFE(Me.dgMain, dgvr, New Object() {AlmeVo.xNullFunctions.sNull(dr.Item("ProcessName")), "Interest", AlmeVo.xNullFunctions.sNull(dr.Item("ProcessDescription"))})
                Me.AddDGRow_THREADSAFE(Me.dgMain, dgvr)

            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Switches the form to read-only when the user lacks the Manage Interest Processes role
    ''' property. It disables only New and Process directly; Edit and Delete are kept off by
    ''' dgMain_SelectionChanged, which reads _ReadOnly on each selection change.
    ''' </summary>
    Private Sub LoadPermissions()

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes")

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Interest Processes", True) Then _ReadOnly = True

            If _ReadOnly Then
                Me.tsbNew.Enabled = False
                Me.tsbProcess.Enabled = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Hands the collected errors to the application through EventFactory; tsbProcess_Click uses it
    ''' for both calculation and posting failures.
    ''' </summary>
    Private Sub DisplayInterestErrorReport(ByVal results As Common_Objects.ClientInterestProcessErrorResults)

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", results)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            EventFactory.Factory.RaiseDisplayInterestErrorReport(results)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

#End Region

#Region "Object Events"

    ''' <summary>
    ''' Opens the configuration form for the selected process with its ProcessID and DataRow and a
    ''' final True argument, where edit passes False; the dialog result is ignored and the grid is
    ''' not reloaded.
    ''' </summary>
    Private Sub tsbView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbView.Click

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If Me.dgMain.SelectedRows.Count = 0 Then Exit Sub

            Dim dr As DataRow = Me.dgMain.SelectedRows(0).Tag
            Dim frmI As Delinquency.frmConfigureInterestProcess = New Delinquency.frmConfigureInterestProcess(Globals.gCore.CurrentClient.ClientID, AlmeVo.xNullFunctions.iNull(dr.Item("ProcessID")), dr, True)
            frmI.ShowDialog()


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the configuration form with ProcessID 0 and no DataRow; on OK the grid is reloaded
    ''' synchronously on the UI thread.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNew.Click

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim frmI As Delinquency.frmConfigureInterestProcess = New Delinquency.frmConfigureInterestProcess(Globals.gCore.CurrentClient.ClientID, 0, Nothing, False)
            If frmI.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.LoadInterestProcesses()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Same form as view but with the final argument False; only an OK result triggers the reload,
    ''' so a cancelled edit leaves the grid untouched.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEdit.Click

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If Me.dgMain.SelectedRows.Count = 0 Then Exit Sub

            Dim dr As DataRow = Me.dgMain.SelectedRows(0).Tag
            Dim frmI As Delinquency.frmConfigureInterestProcess = New Delinquency.frmConfigureInterestProcess(Globals.gCore.CurrentClient.ClientID, AlmeVo.xNullFunctions.iNull(dr.Item("ProcessID")), dr, False)
            If frmI.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.LoadInterestProcesses()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Marks the selected process deleted and saves it, then drops the row from the grid without
    ''' reloading from the database.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDelete.Click

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim errorMessage As String = ""

            If Me.dgMain.SelectedRows.Count = 0 Then Exit Sub

            Dim dr As DataRow = Me.dgMain.SelectedRows(0).Tag

            ' Only an explicit No cancels; Yes is the default button.
            If MsgBox("Are you sure you wish to delete this process?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, "Confirm") = MsgBoxResult.No Then Exit Sub

            Dim ip As Delinquency.InterestProcess = New Delinquency.InterestProcess(dr)
            ip.IsDeleted = True

            ' If Save fails, its message is shown and the row stays in the grid, so the grid still
            ' matches the database.
            If Not ip.Save(True, errorMessage) Then
                MsgBox(errorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Me.dgMain.Rows.Remove(Me.dgMain.SelectedRows(0))


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking with a selection opens edit when that button is enabled and view otherwise,
    ''' reusing the toolbar handlers so their checks and reloads apply.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If Me.dgMain.SelectedRows.Count > 0 Then
                If Me.tsbEdit.Enabled Then
                    Me.tsbEdit.PerformClick()
                Else
                    Me.tsbView.PerformClick()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the toolbar in step with the selection: view needs one selected row, while edit,
    ''' delete and process also need the form not to be read-only. For example, a read-only user who
    ''' selects a row gets only View enabled; New is never touched here.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Me.tsbView.Enabled = Me.dgMain.SelectedRows.Count > 0
            If Not _ReadOnly Then
                Me.tsbEdit.Enabled = Me.dgMain.SelectedRows.Count > 0
                Me.tsbDelete.Enabled = Me.dgMain.SelectedRows.Count > 0
                Me.tsbProcess.Enabled = Me.dgMain.SelectedRows.Count > 0
            Else
                Me.tsbEdit.Enabled = False
                Me.tsbDelete.Enabled = False
                Me.tsbProcess.Enabled = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Drives a full run for the selected process: pick a date and options, calculate on
    ''' bwProcessInterest, let the user review the charges, post on bwPostInterest, then report. One
    ''' ClientInterestProcessInfo carries inputs, calculated data and Results through both workers,
    ''' and this method reads its Results and InterestDataSet after raising each loading form.
    ''' </summary>
    Private Sub tsbProcess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbProcess.Click

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If Me.dgMain.SelectedRows.Count = 0 Then MsgBox("You must first select an interest process to process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub

            Dim errMsg As String = ""
            Dim cSQL As String = ""

            Dim cDR As DataRow = CType(Me.dgMain.SelectedRows(0), ControlsLib.DJDataGridViewRow).Tag
            Dim ip As Delinquency.InterestProcess = New Delinquency.InterestProcess(cDR)


            cSQL = "EXEC LoadTransactionAccounts"
            Dim ds As DataSet = New DataSet
            ' Transaction accounts are loaded for the date dialog; failure is detected by a
            ' non-empty errMsg rather than by a return value.
            Globals.DT.SelectFillDataset(cSQL, "TA", ds, errMsg)
            If errMsg <> "" Then MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub

            ' The dialog's default date is today minus the process's LagDays; with LagDays of 5 it
            ' opens five days before today.
            Dim frmd As frmSelectInterestDate = New frmSelectInterestDate(ds, DateAdd(DateInterval.Day, -ip.LagDays, Today))
            If frmd.ShowDialog = Windows.Forms.DialogResult.OK Then


                ' Future dates are rejected; today itself is allowed.
                If frmd.SelectedDate1 > Today Then MsgBox("Interest fees cannot be processed for a future date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub
                '//Check if period is closed
                If SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(Globals.gCore.CurrentClient.ClientID, AlmeVo.Enums.ClosingTypes.Central, frmd.SelectedDate1) = False AndAlso
                    SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") = False Then
                    ' Reached only when the period is closed for posting and ClosedPeriodMsgBox
                    ' returns False; when posting is allowed the box is never shown, because
                    ' AndAlso short-circuits.
                    MsgBox("Transaction Canceled")
                    Exit Sub
                End If

                ' A fresh info object per run holds the single selected process, a new
                ' DelinquencyProcessing bound to the current user, and every option chosen in the
                ' dialog.
                Dim cpinfo As ClientInterestProcessInfo = New ClientInterestProcessInfo
                cpinfo.InterestProcesses.Add(ip)
                cpinfo.Processor = New DelinquencyProcessing(SharedObjects.Globals.gUsr)

                cpinfo.RunAutoApp = frmd.RunAutoApplication
                cpinfo.InterestProcessingDate = frmd.SelectedDate1
                cpinfo.InterestStartDate = frmd.SelectedInterestStartDate
                cpinfo.CalculateStartDate = frmd.CalculateStartDate
                cpinfo.IncludePriorOwners = frmd.IncludePriorOwners
                cpinfo.SelectedTAccts = frmd.SelectedTAccts

                ' The worker receives cpinfo as e.Argument, so what it writes to Results and
                ' InterestDataSet is visible here through the same object.
                Me.bwProcessInterest.RunWorkerAsync(cpinfo)
                EventFactory.Factory.RaiseOpenLoadingForm("Processing Interest Data...")


                ' Any calculation error, including one copied from an exception, routes to the
                ' error report and nothing is posted.
                If cpinfo.Results.ErrorCount > 0 Then
                    Me.DisplayInterestErrorReport(cpinfo.Results)
                Else
                    ' An empty Interest table means no account qualified, so the review and
                    ' posting steps are skipped.
                    If cpinfo.InterestDataSet.Tables("Interest").Rows.Count > 0 Then

                        Dim frmil As frmInterestList = New frmInterestList(cpinfo.InterestDataSet, Date.Today, cpinfo.InterestProcessingDate, Globals.gCore.CurrentClient.Name, False)

                        If frmil.ShowDialog = Windows.Forms.DialogResult.OK Then

                            ' The list form's data set replaces the calculated one, so what the
                            ' user left there is what gets posted and counted.
                            cpinfo.InterestDataSet = frmil.DataSet

                            Me.bwPostInterest.RunWorkerAsync(cpinfo)
                            EventFactory.Factory.RaiseOpenLoadingForm("Posting Interest Fees...")

                            If cpinfo.Results.ErrorCount > 0 Then
                                Me.DisplayInterestErrorReport(cpinfo.Results)
                            Else
                                ' Count and wording come from the posted Interest table: 1 row
                                ' gives "1 interest charge has been successfully processed", and 3
                                ' rows give "3 interest charges have been successfully processed".
                                MsgBox(cpinfo.InterestDataSet.Tables("Interest").Rows.Count & IIf(cpinfo.InterestDataSet.Tables("Interest").Rows.Count = 1, " interest charge has ", " interest charges have ") & "been successfully processed.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            End If

                        End If

                    Else
                        MsgBox("No items meet the specified requirements.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    End If
                End If
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the loading overlay the same size as the grid while it is visible; its position is set
    ''' only in LoadForm.
    ''' </summary>
    Private Sub frmInterest_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        LoggingService.MethodTimeLogger.Enter( _
            MethodInfo.GetCurrentMethod(), "Client Dashboard.Interest Processes", sender, e)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            If Me.lblProgress.Visible Then Me.lblProgress.Size = Me.dgMain.Size

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log( _
                MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try

    End Sub

#End Region

End Class
