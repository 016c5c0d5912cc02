' Shows one client's transaction accounts in a grid, where the user can mark one account as
' default and set or clear each account's link to the client, then saves every row back. LoadForm
' records the client and calls LoadThisForm, which stops any earlier load, covers the grid with a
' progress label and starts a fresh BackgroundWorker. The worker's DoWork runs LoadAccounts off
' the UI thread, and every grid change goes through the THREADSAFE helpers. RunWorkerCompleted
' then sets up the grid on the UI thread, applies the role check and hides the label. While
' editing, the cell-change handlers keep a single default and refuse to unlink accounts that have
' transactions, and Save checks for a default before sending one update per row.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Common_Objects
Imports AlmeVo

Public Class frmClientTransactionAccounts
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Set by LoadPermissions after each load finishes; until then it stays False. dgMain_Click
    ''' reads it to ignore checkbox toggles for users without the manage role.
    ''' </summary>
    Dim bReadOnly As Boolean = False
    ''' <summary>
    ''' Grid column positions, matching the order of values given to CreateDGRow_THREADSAFE: name 0,
    ''' default 1, link 2, description 3. Load, save, click and change handlers all use these, so
    ''' the cell order in LoadAccounts and these indices must change together.
    ''' </summary>
    Dim colDefaultIndex As Integer = 1
    Dim colLinkIndex As Integer = 2

#Region "Variable Declarations"

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses wire DoWork and RunWorkerCompleted. Assigning a
    ''' new worker to a WithEvents field moves those handlers to the new instance.
    ''' </summary>
    Dim WithEvents bwLoad As BackgroundWorker
    ''' <summary>
    ''' Client whose accounts are shown; its ClientID goes into both the load and the save SQL, so
    ''' it must be set before LoadThisForm runs.
    ''' </summary>
    Dim mcurclient As Client = Nothing

#End Region

#Region "Functions/Subroutines"

#Region "THREADSAFE"

    ''' <summary>
    ''' Each THREADSAFE helper checks InvokeRequired and, when called from the worker thread, calls
    ''' itself again on the form's UI thread through Me.Invoke. The grid is therefore only touched
    ''' on the UI thread.
    ''' </summary>
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As ControlsLib.DJDataGridView)
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                ' Me.Invoke waits until the UI thread has run the call, and an exception thrown
                ' there comes back to the calling worker thread.
                Me.Invoke(d, New Object() {dg})
            Else
                dg.ClearDG()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' The row is an object reference, so cells created on the UI thread belong to the same
    ''' instance the caller then passes to AddDGRow_THREADSAFE.
    ''' </summary>
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj() As Object)
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj() As Object)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {dg, dgvr, obj}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, obj})
            Else
                ' CreateCells builds cells from the grid's columns and fills them from obj in
                ' order, so obj must follow the column order.
                dgvr.CreateCells(dg, obj)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    Private Delegate Sub DEL_AddDGRow(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)
    Private Sub AddDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {dg, dgvr}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr})
            Else
                ' The row must already have its cells created by CreateDGRow_THREADSAFE before it
                ' is added.
                dg.Rows.Add(dgvr)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Loads the grid for a given client rather than the globally current one; both overloads end
    ''' in LoadThisForm.
    ''' </summary>
    Public Overloads Sub LoadForm(ByVal mcbclient As Client)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {mcbclient}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            mcurclient = mcbclient
            LoadThisForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    Public Overloads Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Uses whatever client the global core holds at call time.
            mcurclient = Globals.gCore.CurrentClient
            LoadThisForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    Private Sub LoadThisForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            'setup form
            If bwLoad IsNot Nothing Then
                ' A running load is asked to cancel and then waited for. The worker's grid calls
                ' go through Me.Invoke, which needs the UI thread, so Application.DoEvents keeps
                ' that thread pumping during the wait. LoadAccounts only checks for cancellation
                ' between rows.
                If bwLoad.IsBusy Then
                    If Not bwLoad.CancellationPending Then bwLoad.CancelAsync()
                    While bwLoad.IsBusy : Application.DoEvents() : End While
                End If
            End If

            'setup progress label
            With lblProgress
                ' The label covers the grid while rows are added in the background, so a
                ' half-filled grid is not shown.
                .Location = dgMain.Location
                .Size = dgMain.Size
                .Visible = True
                .BringToFront()
            End With
            ' Forces the label to paint now, before the new worker starts.
            lblProgress.Refresh()

            ' A new worker is made for each load rather than reusing the finished one.
            bwLoad = New BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread from DoWork, so every grid change here goes through the THREADSAFE
    ''' helpers.
    ''' </summary>
    Private Sub LoadAccounts()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim estr As String = "", sql As String = ""

            ' Empties the grid first, so a reload replaces any rows left by an earlier or
            ' cancelled load.
            ClearDGRows_THREADSAFE(dgMain)

            ' The stored procedure result is filled into a table named "CTA", which the loop below
            ' reads.
            sql = "EXEC LoadClientTransactionAccountsLinking " & xNullFunctions.iNull(mcurclient.ClientID, 1, True)
            Globals.DT.SelectFill(sql, "CTA", ds, estr)

            For Each dbr As DataRow In ds.Tables("CTA").Rows
                ' Rows added before cancellation stay in the grid until the next load clears them.
                If bwLoad.CancellationPending Then Exit For

                Dim dgvr1 As New ControlsLib.DJDataGridViewRow
                Dim ta As New TransactionAccount(dbr)

                ' Link rule: with no link record (LinkID null or 0), an account flagged
                ' DefaultLinkToClient counts as linked. Otherwise it is linked only if a link
                ' record exists and is not deleted. Example: LinkID 7 with LinkIsDeleted true
                ' gives unlinked; LinkID null with DefaultLinkToClient true gives linked.
                If xNullFunctions.iNull(dbr("LinkID"), 0, True) = 0 And xNullFunctions.bNull(dbr("DefaultLinkToClient"), 0, True) Then
                    ta.IsLinked = True
                Else
                    ta.IsLinked = xNullFunctions.iNull(dbr("LinkID"), 0, True) > 0 And Not xNullFunctions.bNull(dbr("LinkIsDeleted"), 0, True)
                End If

                ' The default account is always shown as linked, whatever the link data says.
                If ta.IsDefault And Not ta.IsLinked Then ta.IsLinked = True

                ' The TransactionAccount is kept on the row; save and the change handlers read it
                ' back from Tag.
                dgvr1.Tag = ta
                ' Value order must match the column indices: default at 1, link at 2.
                CreateDGRow_THREADSAFE(dgMain, dgvr1, New Object() {ta.TAcctName, ta.IsDefault, ta.IsLinked, ta.Description})
                AddDGRow_THREADSAFE(dgMain, dgvr1)
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread from RunWorkerCompleted after every load, so the role is checked again
    ''' on each reload.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Users without the "Manage Client Transaction Accounts" role get a read-only view.
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Transaction Accounts", True) Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            ' Read-only hides Save and Cancel and locks the grid; otherwise both buttons are shown
            ' and the grid is editable.
            If bReadOnly Then
                'DISABLED BUTTONS
                tsbSave.Visible = False
                tsbCancel.Visible = False
                dgMain.ReadOnly = True
            Else
                'ENABLE BUTTONS
                tsbSave.Visible = True
                tsbCancel.Visible = True
                dgMain.ReadOnly = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

#End Region

#Region "Background Worker"

    ''' <summary>
    ''' An exception rethrown here is caught by the BackgroundWorker and handed to
    ''' RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            'LOAD FORM
            LoadAccounts()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after every load, including a cancelled or failed one. Grid setup, the role check and
    ''' hiding the label happen here once all rows are in.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            dgMain.SetProperties()
            ' Sorting is turned off for the two checkbox columns and for the grid as a whole.
            dgMain.DisableSortingForColumn(colDefaultIndex)
            dgMain.DisableSortingForColumn(colLinkIndex)
            dgMain.DisableSorting()
            dgMain.DisableColumnChanging = True
            LoadPermissions()
            lblProgress.Visible = False
            ' The error is reported after the label is hidden, and rows loaded before the failure
            ' stay visible.
            If e.Error IsNot Nothing Then
                MsgBox("The transaction accounts could not be loaded." & vbCrLf & e.Error.Message, vbOKOnly + vbExclamation, AlmeVo.Globals.gBrandName)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

#End Region

#Region "Form Functions"

    ''' <summary>
    ''' Requires at least one default row when the grid has rows; an empty grid passes the check and
    ''' sends nothing. Each row is saved by its own procedure call with the client id, account id,
    ''' default flag, link flag and the user's RefID.
    ''' </summary>
    Private Sub tsbSave_Click(sender As System.Object, e As System.EventArgs) Handles tsbSave.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            dgMain.ClearSelection()

            Dim sql As String = ""
            Dim defaultSet As Boolean = False

            'Validate 1 default set for client
            For Each dgvr As ControlsLib.DJDataGridViewRow In dgMain.AllRows
                ' Any row whose default cell is true satisfies the check.
                If CBool(dgMain.GetCellValue(dgvr, colDefaultIndex)) Then
                    defaultSet = True
                End If
            Next

            If Not defaultSet And dgMain.RowCount > 0 Then
                MsgBox("You must designate an account as default before continuing.", vbOKOnly + vbInformation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            'Save Rows
            For Each dgvr As ControlsLib.DJDataGridViewRow In dgMain.AllRows
                Dim t_acct As TransactionAccount = CType(dgvr.Tag, TransactionAccount)

                ' Grid values are copied back into the tag objects before the SQL is built, so the
                ' tags match what is sent.
                t_acct.IsDefault = xNullFunctions.bNull(dgMain.GetCellValue(dgvr, colDefaultIndex), 0, True)
                t_acct.IsLinked = xNullFunctions.bNull(dgMain.GetCellValue(dgvr, colLinkIndex), 0, True)

                Dim estr As String = ""
                sql = "EXEC UpdateClientTransactionAccountLink " & xNullFunctions.iNull(mcurclient.ClientID, 1, True) & ", " &
                    xNullFunctions.iNull(t_acct.TAcctID, 1, True) & ", " & xNullFunctions.bNull(t_acct.IsDefault, 1, True) & ", " &
                    xNullFunctions.bNull(t_acct.IsLinked, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                Globals.DT.ExecuteSQL(sql, estr, Nothing)
                ' Stops at the first failing row; rows sent before it are not sent again, and
                ' later rows are not sent.
                If estr <> "" Then
                    MsgBox("The changes could not be saved." & vbCrLf & estr, vbOKOnly + vbExclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads from the database in the background, discarding unsaved edits. A load that is
    ''' still running is cancelled and awaited first.
    ''' </summary>
    Private Sub tsbCancel_Click(sender As System.Object, e As System.EventArgs) Handles tsbCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            LoadThisForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs before a cell value changes. Setting a default cell to true clears the default cell of
    ''' every other row, so at most one row shows as default. Clearing a link on an account with
    ''' transactions shows a message and puts the link back to true.
    ''' </summary>
    Private Sub dgMain_CellValueChanging(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs, newvalue As Object) Handles dgMain.CellValueChanging
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {sender, e, newvalue}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = colDefaultIndex And xNullFunctions.bNull(newvalue, 0, True) = True Then
                    'Set all values to default as false
                    For Each dgvr As ControlsLib.DJDataGridViewRow In dgMain.AllRows
                        If Not dgvr.Index = e.RowIndex And newvalue = True Then
                            dgMain.SetCellValue(dgvr, colDefaultIndex, False)
                        End If
                    Next
                End If

                If e.ColumnIndex = colLinkIndex And newvalue = False Then
                    'Check See if Used in Transactions
                    If CType(dgMain.AllRows(e.RowIndex).Tag, TransactionAccount).TransactionCount > 0 Then
                        MsgBox("A transaction account cannot be unlinked if it has existing transactions associated with it.", vbOKOnly + vbInformation, AlmeVo.Globals.gBrandName)
                        dgMain.ClearSelection()
                        dgMain.SetCellValue(dgMain.AllRows(e.RowIndex), colLinkIndex, True)
                    End If
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Checkbox cells are toggled here by hand on a click. Clicks outside the default and link
    ''' columns do nothing, and read-only users cannot toggle.
    ''' </summary>
    Private Sub dgMain_Click(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim rowidx As Integer = dgMain.GetRowIndexAtPoint(New Point(e.X, e.Y))
            Dim colidx As Integer = dgMain.GetColumnIndexAtPoint(New Point(e.X, e.Y))

            If colidx = colDefaultIndex Or colidx = colLinkIndex Then
                Try
                    'DO NOTHING IF EMPLOYEE IS READ ONLY
                    If bReadOnly Then Exit Sub

                    Dim dgvr As DataGridViewRow = dgMain.AllRows(rowidx)
                    Dim t_acct As TransactionAccount = CType(dgvr.Tag, TransactionAccount)
                    ' The value flipped is that of the grid's current cell; the indices taken from
                    ' the click point only decide whether to act.
                    dgMain.CurrentCell.Value = Not dgMain.CurrentCell.Value
                    If xNullFunctions.bNull(dgMain.GetCellValue(dgvr, colDefaultIndex), 0, True) Then dgMain.SetCellValue(dgvr, colDefaultIndex, True)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a cell value has changed and keeps the tag objects in step with the grid.
    ''' Example: A is default and the user ticks B; A's tag and cell become false, and B's tag
    ''' becomes true. The same unlink rule as in CellValueChanging is checked again here.
    ''' </summary>
    Private Sub dgMain_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If e.RowIndex >= 0 Then
                'Update objects in background, for setting many default values
                If e.ColumnIndex = colDefaultIndex And dgMain.GetCellValue(dgMain.AllRows(e.RowIndex), e.ColumnIndex) = True Then
                    Dim chtacct = CType(dgMain.AllRows(e.RowIndex).Tag, TransactionAccount)

                    ' Only the first other row whose tag is default gets cleared. This keeps a
                    ' single default only if no more than one other row was default before.
                    For Each dgr In dgMain.AllRows
                        If dgr.Tag IsNot chtacct AndAlso CType(dgr.Tag, TransactionAccount).IsDefault Then
                            CType(dgr.Tag, TransactionAccount).IsDefault = False
                            dgMain.SetCellValue(dgr, e.ColumnIndex, False)
                            Exit For
                        End If
                    Next

                    ' The changed row's tag is set as default after the others are cleared.
                    chtacct.IsDefault = True
                End If

                'Check See if Used in Transactions
                If e.ColumnIndex = colLinkIndex And dgMain.GetCellValue(dgMain.AllRows(e.RowIndex), e.ColumnIndex) = False Then
                    ' Unlinking an account that has transactions is refused, and its link cell is
                    ' set back to true.
                    If CType(dgMain.AllRows(e.RowIndex).Tag, TransactionAccount).TransactionCount > 0 Then
                        MsgBox("A transaction account cannot be unlinked if it has existing transactions associated with it.", vbOKOnly + vbInformation, AlmeVo.Globals.gBrandName)
                        dgMain.ClearSelection()
                        dgMain.SetCellValue(dgMain.AllRows(e.RowIndex), colLinkIndex, True)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Keeps the progress label the same size as the grid while a load is running. Its location is
    ''' only set in LoadThisForm.
    ''' </summary>
    Private Sub frmClientTransactionAccounts_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Client Dashboard.Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If lblProgress.Visible Then lblProgress.Size = dgMain.Size
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub
End Class
