' A toolbox panel that lists billing records in a grid, loads them on a background worker, and
' offers add, edit, delete and run-billing actions. LoadForm reads the vendor id and stores the
' client id. It cancels any running load, covers the grid with a progress label, then starts a new
' worker. The worker calls LoadBillingRecords, which fills dtBR from a stored procedure.
' LoadDataGrid then turns each row into a grid row through the _THREADSAFE helpers, which marshal
' grid calls onto the UI thread. RunWorkerCompleted finishes on the UI thread by applying grid
' properties and permissions and hiding the label. Each of the form's methods wraps its body in
' MethodTimeLogger enter, fault and elapsed-time logging, and rethrows any exception.
Imports System.ComponentModel
Imports System.Reflection
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects.Globals

Public Class frmMCBBillingRecords
    Inherits ToolboxBase

    ''' <summary>
    ''' Each delegate's signature matches a _THREADSAFE helper, so that a helper can pass itself to
    ''' Me.Invoke and be re-run on the UI thread with the same arguments.
    ''' </summary>
    Private Delegate Sub DEL_SetCustomColor(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow,
                                            ByVal col As System.Drawing.Color)
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow,
                                         ByVal obj() As Object)
    Private Delegate Sub DEL_VisibleRow(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal visible As Boolean)
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As ControlsLib.DJDataGridView)
    ''' <summary>
    ''' Filled by LoadBillingRecords and read by LoadDataGrid. It is Nothing when the stored
    ''' procedure fill fails, and then the grid is only cleared.
    ''' </summary>
    Private dtBR As DataTable = Nothing
    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow whichever instance is assigned, so each new
    ''' worker created in LoadForm is wired to DoWork and RunWorkerCompleted without AddHandler.
    ''' </summary>
    Private WithEvents bwLoad As BackgroundWorker
    ''' <summary>
    ''' Set by LoadSettings; 0 means no Corporate Accounting payee was found, and bbiRun then
    ''' refuses to open the billing run.
    ''' </summary>
    Private mcbvendorid As Integer = 0

    ''' <summary>
    ''' Marked Serializable and holds a single flag that defaults to False.
    ''' </summary>
    <Serializable>
    Private Class BillingRecordToolboxSettings
        Private mHideExpiredBillingRecords As Boolean = False

        Public Property HideExpiredBillingRecords As Boolean
            Get
                Return mHideExpiredBillingRecords
            End Get
            Set(value As Boolean)
                mHideExpiredBillingRecords = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Client id from LoadForm, handed on to the add, edit and run-billing dialogs.
    ''' </summary>
    Private mClientID As Integer = 0

    ''' <summary>
    ''' Overrides the base hook, and only records entry and timing under the dashboard's log
    ''' category.
    ''' </summary>
    Public Overrides Sub LoadInitial()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for showing the panel for one client; it must be called before the add and edit
    ''' handlers reload, because LoadDataGrid reads bwLoad.
    ''' </summary>
    Public Sub LoadForm(ByVal iclientid As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {iclientid}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' Runs on the calling UI thread before the worker starts, so mcbvendorid is ready
            ' before any button can use it.
            LoadSettings()
            mClientID = iclientid

            dgMain.CustomDraw = True


            ' A previous load may still be filling the grid. Cancellation is requested and the
            ' loop pumps messages with DoEvents. That pumping matters because the worker's
            ' Me.Invoke calls need the UI thread free to run, or the wait would block them.
            If bwLoad IsNot Nothing Then
                If bwLoad.IsBusy Then
                    If Not bwLoad.CancellationPending Then bwLoad.CancelAsync()
                    'wait till load cancels.
                    Do While bwLoad.CancellationPending : Application.DoEvents() : Loop
                End If
            End If

            ' The label is placed exactly over the grid and brought to the front, so it hides the
            ' grid while rows are being rebuilt. Refresh paints it at once, before the worker
            ' starts.
            With lblProgress
                .Location = dgMain.Location
                .Size = dgMain.Size
                .Visible = True
                .BringToFront()
            End With
            lblProgress.Refresh()

            ' A fresh worker is made for each load instead of reusing the old one, and
            ' cancellation support is enabled so the check in LoadDataGrid can take effect.
            bwLoad = New BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread, so everything LoadBillingRecords does to dgMain must go
    ''' through the _THREADSAFE helpers. An exception rethrown here is caught by BackgroundWorker
    ''' and passed to RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadBillingRecords()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the UI thread that started the worker. It does not read e.Error or e.Cancelled, so
    ''' the same finishing steps run after success, failure or cancellation.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            dgMain.SetProperties()
            LoadPermissions()
            Me.LoadedInitial = True
            ' Hides the overlay; from here on frmBillingRecords_SizeChanged stops resizing it.
            lblProgress.Visible = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub
    ''' <summary>
    ''' Called from the worker during LoadForm, and called directly on the UI thread after the add
    ''' or edit dialog returns OK. In the second case InvokeRequired is False and the helpers act
    ''' directly.
    ''' </summary>
    Private Sub LoadBillingRecords()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim hq As String = ""
            ' Cleared first so a failed fill leaves no stale table from an earlier load.
            dtBR = Nothing
            ' ExecuteSPFill reports success as a Boolean and puts the result in the DataSet under
            ' the table name given. The empty hq string is passed in as is.
            If DT.ExecuteSPFill("[MCB_LoadBillingRecords]", "BillingRecords", ds, hq) Then
                dtBR = ds.Tables("BillingRecords")
            End If

            LoadDataGrid()

            dgMain.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from dtBR: it clears the grid, then adds one row per DataRow in table
    ''' order. On cancellation it stops early and leaves a partly filled grid for the next load to
    ''' clear.
    ''' </summary>
    Private Sub LoadDataGrid()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ClearDGRows_THREADSAFE(dgMain)
            If dtBR IsNot Nothing Then
                For Each dr As DataRow In dtBR.Rows
                    ' Checked before each row so that a new LoadForm call can stop this loop
                    ' quickly.
                    If bwLoad.CancellationPending Then
                        Exit For
                    End If
                    Dim dgvr As New ControlsLib.DJDataGridViewRow()
                    ' The record object keeps the data row together with the connection details
                    ' and current user. That lets the edit and delete handlers work on it later
                    ' through the row's Tag.
                    Dim br As New MCBClasses.MCBBillingRecord(dr, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)

                    Dim frequencyString As String = ""
                    Try
                        ' Frequency is used as a position in the array of enum names, in
                        ' declaration order. For example, 2 picks the third name. This matches the
                        ' enum value only while the members of Frequencies are numbered 0, 1, 2
                        ' and so on. An out-of-range value throws, and the catch leaves the text
                        ' empty.
                        frequencyString = System.Enum.GetNames(GetType(Enums.Frequencies))(br.Frequency)
                    Catch ex As Exception
                        'do nothing
                    End Try


                    ' Tag is set before the row is created so the record travels with the row into
                    ' the grid.
                    dgvr.Tag = br
                    ' Cell values go in column order: name, posting day, then frequency text.
                    CreateDGRow_THREADSAFE(dgMain, dgvr, {br.Name, br.PostingDay, frequencyString})
                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub
    ''' <summary>
    ''' Same marshalling pattern as the other _THREADSAFE helpers. Off the UI thread, Me.Invoke
    ''' re-runs this method on the form's thread and blocks until it finishes. There InvokeRequired
    ''' is False, so the row's visibility is set directly.
    ''' </summary>
    Private Sub VisibleRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal visible As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {dg, dgvr, visible}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_VisibleRow(AddressOf VisibleRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, visible})
            Else
                dgvr.Visible = visible
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub
    ''' <summary>
    ''' Clears every row of the given grid on the UI thread. Invoke is synchronous, so the worker
    ''' never adds rows before the clear has finished.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Me.Invoke(d, New Object() {dg})
            Else
                dg.ClearDG()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the row's cells from obj and adds it to dg on the UI thread. The caller's values are
    ''' packed into the object array for the Invoke re-call.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow,
                                       ByVal obj() As Object)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {dg, dgvr, obj}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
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
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub
    ''' <summary>
    ''' Applies a custom row colour through the grid's own SetCustomColor, marshalled to the UI
    ''' thread in the same way.
    ''' </summary>
    Private Sub SetCustomColor_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal col As System.Drawing.Color)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {dg, dgvr, col}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_SetCustomColor(AddressOf SetCustomColor_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, col})
            Else
                dg.SetCustomColor(dgvr, col)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Called after loading. The Add button's state comes only from the Manage Billing Records role
    ''' property; Edit and Delete are handled in dgMain_SelectionChanged.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            bbiAdd.Enabled = If(gUsr.CheckRoleProperty("Manage Billing Records", True), True, False)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the editor as a modal dialog for the current client. On OK the list is reloaded
    ''' synchronously on the UI thread from the database, so the new record shows in order.
    ''' </summary>
    Private Sub bbiAdd_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAdd.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim f As New frmMCBBillingRecord
            f.LoadForm(mClientID)
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadBillingRecords()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Works on the first selected row only, and passes its record to the editor along with the
    ''' True flag and the client id. On OK every row is rebuilt from the database instead of just
    ''' updating this one.
    ''' </summary>
    Private Sub bbiEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim f As New frmMCBBillingRecord
                Dim dgvr As DataGridViewRow = dgMain.SelectedRows.Item(0)
                Dim br As MCBClasses.MCBBillingRecord = CType(dgvr.Tag, MCBClasses.MCBBillingRecord)
                f.LoadForm(br, True, mClientID)
                dgvr.Tag = br
                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    LoadBillingRecords()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' A delete marks the record and saves it, and only removes the grid row if the save succeeds.
    ''' </summary>
    Private Sub bbiDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim err As String = ""

            If dgMain.SelectedRows.Count > 0 Then
                Dim delete As MsgBoxResult = MsgBox("Are you sure you want to delete this Billing Record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete")
                If delete = MsgBoxResult.Yes Then
                    Dim br As MCBClasses.MCBBillingRecord = DirectCast(dgMain.SelectedRows(0).Tag, MCBClasses.MCBBillingRecord)
                    ' On a failed save the flag is set back to False, so the record kept in the
                    ' row's Tag still matches what is stored.
                    br.IsDeleted = True
                    If br.Save(err) Then
                        ' Only the one row is removed and the selection is cleared; no reload
                        ' follows.
                        dgMain.RemoveRow(dgMain.SelectedRows(0))
                        dgMain.ClearSelection()
                    Else
                        br.IsDeleted = False
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the billing run for the current client as a modal dialog. It is allowed only when
    ''' LoadSettings found a vendor id other than 0.
    ''' </summary>
    Private Sub bbiRun_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiRun.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If mcbvendorid <> 0 Then
                Dim frm As New CalveNix.frmMCBRunBilling(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr, gCore, mClientID, True)
                frm.ShowDialog()
            Else
                MsgBox("You cannot run a Corporate Accounting billing without a Corporate Accounting vendor.", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the Corporate Accounting payee id for the user's RefID. The result gates bbiRun
    ''' through mcbvendorid.
    ''' </summary>
    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim vref As New APClasses.Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            mcbvendorid = vref.GetCorporateAccountingPayeeId()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the Manage Billing Records role have Edit and Delete follow the selection.
    ''' For everyone else the two buttons keep whatever state they already had.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If gUsr.CheckRoleProperty("Manage Billing Records", True) Then
                bbiEdit.Enabled = dgMain.SelectedRows.Count > 0
                bbiDelete.Enabled = dgMain.SelectedRows.Count > 0
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click works like pressing Edit, but only when Edit is enabled and the user holds
    ''' the role. For example, with no selection Edit is disabled and nothing happens.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bbiEdit.Enabled And gUsr.CheckRoleProperty("Manage Billing Records", True) Then bbiEdit.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the overlay covering the grid while a load is in progress. Only its size is updated,
    ''' not its location.
    ''' </summary>
    Private Sub frmBillingRecords_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Corporate Accounting Dashboard.Billing Records", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If lblProgress.Visible Then lblProgress.Size = dgMain.Size
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds(), "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub

End Class
