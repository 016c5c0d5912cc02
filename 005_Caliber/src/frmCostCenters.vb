''' <summary>
''' Shows one client's cost centers in a grid and lets the user view, add, edit, delete and print
''' them. LoadForm stores the client ID and starts a background worker whose DoWork runs
''' LoadCostCenters, which queries the LoadCostCenters procedure and pushes each row into dgMain
''' through _THREADSAFE helpers that marshal onto the UI thread with Invoke. When the worker
''' completes, the grid is finalised, the user's role sets read-only mode, and the progress label
''' covering the grid is hidden. The toolbar handlers open frmCostCenter and call SaveCostCenter or
''' DeleteCostCenter, then reload the grid or remove the row and refresh the client's
''' uses-cost-centers flag from the grid's row count. Every method wraps its work in the same enter,
''' fault-and-rethrow and elapsed-time logging.
''' </summary>
Public Class frmCostCenters

    Inherits Common_Objects.ToolboxBase

#Region "Variables"
    ''' <summary>
    ''' True when the user lacks the "Manage Client Cost Centers" role property. LoadPermissions
    ''' sets it after each load, and dgMain_SelectionChanged reads it to decide whether Edit and
    ''' Delete follow the selection.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Worker for the current load. It is declared WithEvents so the Handles clauses follow
    ''' whichever instance is assigned, and LoadCostCenters polls its CancellationPending to stop
    ''' adding rows early.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Client whose cost centers are shown. It is set by LoadForm and used by the load query, both
    ''' saves, printing and the uses-cost-centers flag, and it stays 0 until LoadForm is called.
    ''' </summary>
    Private mClientID As Integer = 0
#End Region

#Region "Delegates"
    ''' <summary>
    ''' Each delegate signature matches one _THREADSAFE helper exactly, so that helper can wrap
    ''' itself and re-run on the UI thread through Invoke.
    ''' </summary>
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As ControlsLib.DJDataGridView)
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj() As Object)
    Private Delegate Sub DEL_AddDGRow(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)
#End Region

#Region "Entry and Exit"

    ''' <summary>
    ''' Overrides the base entry point; here it does no work beyond the logging pattern used
    ''' throughout the form.
    ''' </summary>
    Public Overrides Sub LoadInitial()
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmCostCenters).GetMethod("LoadInitial", New Type() {}), Reflection.MethodBase), "Dashboard Toolboxes.Cost Centers", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try

    End Sub

    ''' <summary>
    ''' Entry point for showing a client. It cancels any load still running, covers the grid with
    ''' the progress label and starts a fresh worker. It returns as soon as the worker starts; the
    ''' grid fills in the background and RunWorkerCompleted finishes the setup.
    ''' </summary>
    Public Sub LoadForm(ByVal clntid As Integer)
        LoggingService.MethodTimeLogger.Enter(CType(GetType(frmCostCenters).GetMethod("LoadForm", New Type() {GetType(Integer)}), Reflection.MethodBase), "Dashboard Toolboxes.Cost Centers", New Object() {clntid}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Set before the worker starts, because DoWork reads this field when it builds the
            ' query.
            mClientID = clntid

            If Not bwLoad Is Nothing Then
                If bwLoad.IsBusy() = True Then
                    ' Cancellation is requested only once; calling CancelAsync again while a
                    ' request is pending adds nothing.
                    If bwLoad.CancellationPending = False Then
                        bwLoad.CancelAsync()
                    End If
                    ' Pumps UI messages while the cancel request is pending, so the old worker's
                    ' Invoke calls onto this thread can still be processed while this method
                    ' waits.
                    Do While bwLoad.CancellationPending = True
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                End If
            End If

            ' The label is placed over the grid at the same position and size and brought to the
            ' front, so it hides the grid while rows are added. SizeChanged keeps its size in
            ' step.
            With lblProgress
                .Location = dgMain.Location
                .Size = dgMain.Size
                .Visible = True
                .BringToFront()
            End With

            ' Refresh paints the label immediately, before the worker starts and before this
            ' handler returns.
            Me.lblProgress.Refresh()

            ' A new worker is created for every load. Assigning it to the WithEvents field moves
            ' the Handles wiring to it, so only this worker's DoWork and RunWorkerCompleted events
            ' reach the form.
            bwLoad = New System.ComponentModel.BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try

    End Sub

#End Region

#Region "Form Loading"

    ''' <summary>
    ''' Runs on a pool thread. An exception rethrown here is caught by the BackgroundWorker and
    ''' handed to RunWorkerCompleted in e.Error, so it does not reach the caller of LoadForm.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            LoadCostCenters()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the UI thread after DoWork ends, whether it finished, stopped early on
    ''' cancellation or failed. The grid is finalised and permissions are applied in every case, and
    ''' an error from DoWork is shown only after the progress label is hidden.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' SetProperties runs once all rows exist. ClearSelection then leaves no row selected,
            ' so View, Edit and Delete have nothing to act on until the user picks a row.
            dgMain.SetProperties()
            dgMain.ClearSelection()

            ' Permissions are reapplied after every load, so bReadOnly reflects the user's role at
            ' that moment.
            LoadPermissions()

            lblProgress.Visible = False

            If e.Error IsNot Nothing Then
                MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid and fills it from the LoadCostCenters procedure for mClientID. It runs on
    ''' the worker thread from DoWork and on the UI thread after a save. Both callers work because
    ''' the _THREADSAFE helpers marshal only when the grid belongs to another thread.
    ''' </summary>
    Private Sub LoadCostCenters()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            ClearDGRows_THREADSAFE(dgMain)

            ' The query runs when at least one of CurrentClient or CurrentMgmtClient is set; with
            ' both Nothing the grid stays empty. Example: CurrentClient Nothing and
            ' CurrentMgmtClient set gives Not (True And False) = True, so the rows load.
            If Not (Globals.gCore.CurrentClient Is Nothing = True And Globals.gCore.CurrentMgmtClient Is Nothing = True) Then

                Dim ds As DataSet = New DataSet()
                Dim sSQL As String = ""
                Dim sErr As String = ""

                sSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)
                ' SelectFill reports failure through its return value and sErr. Throwing here
                ' sends the message through the Catch below and, when running on the worker, on to
                ' e.Error.
                If Not Globals.DT.SelectFill(sSQL, "CC", ds, sErr) Then Throw New Exception(sErr)

                Dim drRow As DataRow
                For Each drRow In ds.Tables("CC").Rows
                    ' Checked before each row. GoTo jumps to CleanUp inside the Try, so the loop
                    ' ends without an exception, rows already added stay in the grid, and Finally
                    ' still logs the time.
                    If bwLoad.CancellationPending = True Then GoTo CleanUp

                    Dim dgr As New ControlsLib.DJDataGridViewRow

                    ' The source DataRow is kept in the row's Tag. The view, edit and delete
                    ' handlers read CostCenterID and the other columns from it rather than from
                    ' the cells.
                    dgr.Tag = drRow
                    ' Cell values go in column order: name, number, description. The cells are
                    ' created before the row is added, and each step runs on the UI thread.
                    CreateDGRow_THREADSAFE(dgMain, dgr, New Object() {AlmeVo.xNullFunctions.sNull(drRow.Item("CostCenterName"), 0, True), AlmeVo.xNullFunctions.iNull(drRow.Item("CostCenterNumber"), 0, True), AlmeVo.xNullFunctions.sNull(drRow.Item("Description"), 0, True)})
                    AddDGRow_THREADSAFE(dgMain, dgr)

                Next
            End If
CleanUp:
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Pattern shared by the three _THREADSAFE helpers. If the grid belongs to another thread, the
    ''' helper wraps itself in its delegate and calls Invoke. Invoke blocks the caller until the UI
    ''' thread has re-run the same helper, and there InvokeRequired is False, so the grid is touched
    ''' directly.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim del As DEL_ClearDGRows

            If dg.InvokeRequired = True Then
                del = New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Invoke(del, New Object() {dg})
            Else
                dg.ClearDG()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                            sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the row's cells against dg's columns from the values in obj. The same row object is
    ''' filled in place, so the caller can add that dgr afterwards.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView,
                                       ByRef dgvr As ControlsLib.DJDataGridViewRow,
                                       ByVal obj() As Object)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(),
                                          "Dashboard Toolboxes.Cost Centers",
                                          New Object() {dg, dgvr, obj}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim del As DEL_CreateDGRow

            If dg.InvokeRequired = True Then
                del = New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Invoke(del, New Object() {dg, dgvr, obj})
            Else
                dgvr.CreateCells(dg, obj)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod,
                                            sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a prepared row. It must follow CreateDGRow_THREADSAFE for that row so the cells already
    ''' hold their values.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {dg, dgvr}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try


            Dim del As DEL_AddDGRow

            If dg.InvokeRequired = True Then
                del = New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Invoke(del, New Object() {dg, dgvr})
            Else
                dg.Rows.Add(dgvr)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try

    End Sub

    ''' <summary>
    ''' Sets read-only mode from the "Manage Client Cost Centers" role property and disables New
    ''' when read-only. Edit and Delete are governed through bReadOnly in dgMain_SelectionChanged.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If (SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Cost Centers", True)) = False Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            If bReadOnly = True Then
                tsbNew.Enabled = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

#End Region

#Region "Cost Centers"

    ''' <summary>
    ''' Opens frmCostCenter constructed with False (New and Edit pass True), filled from the DataRow
    ''' in the first selected row's Tag. The dialog result is ignored and nothing is saved.
    ''' </summary>
    Private Sub tsbView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbView.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If dgMain.SelectedRows.Count > 0 Then
                Dim cc As New frmCostCenter(False)

                ' Tag holds the DataRow stored there by LoadCostCenters.
                Dim drCC As DataRow = dgMain.SelectedRows(0).Tag
                cc.CostCenterName = AlmeVo.xNullFunctions.sNull(drCC("CostCenterName"), 0, True)
                cc.CostCenterNumber = CInt(AlmeVo.xNullFunctions.iNull(drCC("CostCenterNumber"), 0, True))
                cc.Description = AlmeVo.xNullFunctions.sNull(drCC("Description"), 0, True)

                cc.ShowDialog()

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try

    End Sub

    ''' <summary>
    ''' Saves only on an OK result. ID 0 is sent to SaveCostCenter, whereas the edit handler sends
    ''' the row's CostCenterID.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNew.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim cc As New frmCostCenter(True)

            If cc.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim sErr As String = ""
                Dim sSQL As String = ""

                ' Numbers are written into the statement, while name and description go in as ?
                ' placeholders. The text takes the form EXEC SaveCostCenter 0, <client>, ?,
                ' <number>, ?, <user>.
                sSQL = "EXEC SaveCostCenter 0, " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & ", ?, " & AlmeVo.xNullFunctions.iNull(cc.CostCenterNumber, 1, True) & ", ?, " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

                ' OleDb binds ? placeholders by position, not by name, so these parameters must be
                ' added name first, then description, to match the two ? in sSQL.
                Dim lstParams As New List(Of System.Data.OleDb.OleDbParameter)
                lstParams.Add(New System.Data.OleDb.OleDbParameter("@CostCenterName", AlmeVo.xNullFunctions.sNull(cc.CostCenterName, 0, True)))
                lstParams.Add(New System.Data.OleDb.OleDbParameter("@Description", AlmeVo.xNullFunctions.sNull(cc.Description, 0, True)))

                Globals.DT.ExecuteSQL(sSQL, sErr, lstParams)
                ' ExecuteSQL reports failure only through sErr. On an error the grid and the flag
                ' are left unchanged.
                If sErr <> "" Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' The reload runs synchronously on the UI thread before the flag update, because
                ' UpdateClientClosingSettingsObject counts the grid's rows.
                LoadCostCenters()
                UpdateClientClosingSettingsObject()

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Same dialog and save as New, but prefilled from the selected row and sending its
    ''' CostCenterID. The save runs only when OK is pressed and at least one field differs.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim cc As New frmCostCenter(True)

                Dim drCC As DataRow = dgMain.SelectedRows(0).Tag
                Dim sSQL As String = ""

                cc.CostCenterName = AlmeVo.xNullFunctions.sNull(drCC("CostCenterName"), 0, True)
                cc.CostCenterNumber = CInt(AlmeVo.xNullFunctions.iNull(drCC("CostCenterNumber"), 0, True))
                cc.Description = AlmeVo.xNullFunctions.sNull(drCC("Description"), 0, True)

                If cc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim sErr As String = ""

                    ' Compares the dialog's values with the original DataRow. Example: unchanged
                    ' name and description with the number changed from 10 to 11 makes the middle
                    ' test True, so the save proceeds. If nothing changed, no SQL runs and the
                    ' grid is not reloaded.
                    If AlmeVo.xNullFunctions.sNull(drCC("CostCenterName"), 0, True) <> cc.CostCenterName Or
                    AlmeVo.xNullFunctions.iNull(drCC("CostCenterNumber"), 0, True) <> cc.CostCenterNumber Or
                    AlmeVo.xNullFunctions.sNull(drCC("Description"), 0, True) <> cc.Description Then

                        sSQL = "EXEC SaveCostCenter " & AlmeVo.xNullFunctions.iNull(drCC("CostCenterID"), 0, True) & ", " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & ", ?, " & AlmeVo.xNullFunctions.iNull(cc.CostCenterNumber, 1, True) & ", ?, " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

                        Dim lstParams As New List(Of System.Data.OleDb.OleDbParameter)
                        lstParams.Add(New System.Data.OleDb.OleDbParameter("@CostCenterName", AlmeVo.xNullFunctions.sNull(cc.CostCenterName, 0, True)))
                        lstParams.Add(New System.Data.OleDb.OleDbParameter("@Description", AlmeVo.xNullFunctions.sNull(cc.Description, 0, True)))

                        Globals.DT.ExecuteSQL(sSQL, sErr, lstParams)
                        If sErr <> "" Then
                            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        LoadCostCenters()
                        UpdateClientClosingSettingsObject()

                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the first selected cost center after confirmation, but only if GetCCUsageCount
    ''' reports that it is unused.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgMain.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to delete this Cost Center?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then

                    Dim sErr As String = ""
                    ' CostCenterID comes from the DataRow in Tag and is converted to Integer
                    ' implicitly.
                    Dim iCCID As Integer = CType(dgMain.SelectedRows(0).Tag, DataRow)("CostCenterID")
                    Dim sSQL As String = ""
                    Dim iUCount As Integer = 0

                    sSQL = "EXEC [GetCCUsageCount] " & AlmeVo.xNullFunctions.iNull(iCCID, 1, True)
                    ' A failed count query stops the delete, so nothing is removed unless the
                    ' usage count is known.
                    If Globals.DT.SelectScalarInteger(sSQL, iUCount, sErr) = False Then
                        MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' Any usage count above zero blocks the delete. Example: a count of 3 shows
                    ' the message and returns before DeleteCostCenter runs.
                    If iUCount > 0 Then
                        MsgBox("The selected cost center has been used for financial transactionss and cannot be deleted, system functionality would be affected.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    sSQL = "EXEC DeleteCostCenter " & AlmeVo.xNullFunctions.iNull(iCCID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

                    ' sErr is reset so that any text left from the count query is not taken as a
                    ' delete failure.
                    sErr = ""
                    Globals.DT.ExecuteSQL(sSQL, sErr, Nothing)
                    If sErr <> "" Then
                        MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' The row is removed locally instead of reloading the grid. It must be removed
                    ' before the flag update so the row count is current; deleting the last row
                    ' gives a count of 0 and sets the flag to False.
                    dgMain.Rows.Remove(dgMain.SelectedRows(0))
                    UpdateClientClosingSettingsObject()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Double-click opens Edit when that button is enabled and View otherwise, so read-only users
    ''' still get the viewer.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgMain.SelectedRows.Count > 0 Then
                If tsbEdit.Enabled = True Then
                    tsbEdit.PerformClick()
                Else
                    tsbView.PerformClick()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' View follows the selection for every user. Edit and Delete follow it only when bReadOnly is
    ''' False; otherwise they are left as they are.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            tsbView.Enabled = (dgMain.SelectedRows.Count > 0)

            If bReadOnly = False Then
                tsbEdit.Enabled = (dgMain.SelectedRows.Count > 0)
                tsbDelete.Enabled = (dgMain.SelectedRows.Count > 0)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' Builds a DataGridReport from dgMain and the current connection and shows it in the report
    ''' viewer. Errors inside the inner Try are logged and shown to the user instead of being
    ''' rethrown.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim clntid As Integer = 0

                ' The client ID is passed only while CurrentClient is set; otherwise 0 is sent
                ' even if mClientID holds a value.
                If Not (Globals.gCore.CurrentClient Is Nothing) Then
                    clntid = mClientID
                End If

                Dim report As Reports.DataGridReport = New Reports.DataGridReport( _
                    New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), _
                    dgMain, "Cost Center Report", "", Reports.DataGridReport.DataGridReportTypes.CostCenterReport, clntid)

                Dim sError As String = ""
                ' The cursor is reset before the message on failure and before the viewer on
                ' success, so both paths restore it.
                If report.RunReport(sError) = False Then
                    Me.Cursor = Cursors.Default
                    Cursor.Show()

                    MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                Me.Cursor = Cursors.Default
                Cursor.Show()

                ReportGenUtility.Functions.ShowReportViewer(report, False)

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try

    End Sub

#End Region

#Region "Private functions"

    ''' <summary>
    ''' Records whether the client has any cost centers, judged from the grid's current row count,
    ''' so callers must update the grid first.
    ''' </summary>
    Private Sub UpdateClientClosingSettingsObject()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            SharedObjects.Globals.CCSettings.SetUsesCostCenters(mClientID, Me.dgMain.Rows.Count > 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the progress overlay the same size as the grid while a load is showing it. Only the
    ''' size is copied here; the location is set in LoadForm.
    ''' </summary>
    Private Sub frmCostCenters_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Cost Centers", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            If Me.lblProgress.Visible = True Then
                Me.lblProgress.Size = Me.dgMain.Size
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Cost Centers")
        End Try
    End Sub

#End Region

End Class
