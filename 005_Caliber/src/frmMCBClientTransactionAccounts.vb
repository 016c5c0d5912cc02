''' <summary>
''' Shows one client's transaction accounts in dgMain and lets the user add or edit them through a
''' dialog. A LoadForm overload sets mcurclient and calls LoadThisForm. That method stops any
''' running load, covers the grid with lblProgress and starts a fresh bwLoad, whose DoWork runs
''' LoadAccounts on a worker thread. LoadAccounts reaches the grid only through the _THREADSAFE
''' helpers. Each account sits both in its row's Tag and in mTransactionAccounts, which the Add and
''' Edit handlers keep in step and search for the current default. Every method is timed and logged
''' through MethodTimeLogger.
''' </summary>
Public Class frmMCBClientTransactionAccounts : Inherits Common_Objects.ToolboxBase

    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses bind to it. LoadThisForm assigns a new worker for
    ''' every load, and that assignment moves the DoWork and RunWorkerCompleted wiring from the old
    ''' instance to the new one.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker 'background worker to load the form
    ''' <summary>
    ''' Grid column indexes whose sorting is switched off in RunWorkerCompleted. Given the cell
    ''' order used by GetDGArray and LoadAccounts (name, IsDefault, Description), index 1 is the
    ''' IsDefault column and index 2 the Description column.
    ''' </summary>
    Private colDefaultIndex As Integer = 1
    Private colLinkIndex As Integer = 2
    ''' <summary>
    ''' The client whose accounts are listed. It is set by either LoadForm overload before a load
    ''' starts, read for its ClientID in LoadAccounts, and handed to the add and edit dialogs, so
    ''' LoadForm has to run before any of those.
    ''' </summary>
    Private mcurclient As Common_Objects.Client = Nothing
    ''' <summary>
    ''' Holds the same TransactionAccount objects that sit in the grid rows' Tag properties. It is
    ''' cleared and refilled on the worker thread by LoadAccounts and appended to or patched by the
    ''' Add and Edit handlers. GetDefaultTransactionAccountFromDg searches it for the default
    ''' account.
    ''' </summary>
    Private mTransactionAccounts As New List(Of Common_Objects.TransactionAccount)

    ''' <summary>
    ''' Each delegate has the exact signature of one _THREADSAFE method, so that method can hand
    ''' itself to Invoke and be re-entered on the form's UI thread.
    ''' </summary>
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As ControlsLib.DJDataGridView)
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj() As Object)
    Private Delegate Sub DEL_AddDGRow(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)

#Region " Thread Safe DataGridView Methods "
    ''' <summary>
    ''' Called from the worker thread, it passes itself to the form's Invoke. Invoke blocks until
    ''' the UI thread re-enters this method, sees InvokeRequired as False and clears the grid. One
    ''' logical call therefore logs twice, once per thread, and an exception raised on the UI thread
    ''' comes back out of Invoke to the calling thread.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView)
        ' The method is found by reflection with the NonPublic and Instance flags and its exact
        ' parameter types. If the signature changes, the Type arrays in the Enter, Fault and Log
        ' calls must change with it, or GetMethod finds no match and returns Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("ClearDGRows_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {dg}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            If dg.InvokeRequired() = True Then
                'make a delegate
                Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                ' Invoke is synchronous, so the worker waits here until the grid has actually been
                ' cleared. Rows added afterwards cannot be wiped by a late clear.
                Invoke(d, New Object() {dg})
            Else
                'it is threadsafe so do it
                dg.ClearDG()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("ClearDGRows_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), ex)
            ' The exception is logged with Fault and then rethrown unchanged to the caller. The
            ' Finally block still records the elapsed time of a failed call.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("ClearDGRows_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Fills a new row's cells from obj, marshalling to the UI thread when needed. The row object
    ''' is changed in place, so the caller's reference sees the new cells whether or not Invoke was
    ''' used. It must run before AddDGRow_THREADSAFE for the same row.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj() As Object)
        ' MakeByRefType is needed here because the dgvr parameter is ByRef, and GetMethod only
        ' matches a ByRef parameter against a by-ref type.
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("CreateDGRow_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(ControlsLib.DJDataGridViewRow).MakeByRefType(), GetType(Object())}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {dg, dgvr, obj}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            If dg.InvokeRequired() = True Then
                Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Invoke(d, New Object() {dg, dgvr, obj})
            Else
                ' The values in obj fill the row's cells in order. Their count and order must
                ' follow the grid's columns: name, IsDefault, Description.
                dgvr.CreateCells(dg, obj)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("CreateDGRow_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(ControlsLib.DJDataGridViewRow).MakeByRefType(), GetType(Object())}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("CreateDGRow_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(ControlsLib.DJDataGridViewRow).MakeByRefType(), GetType(Object())}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row that already has its cells to dgMain, going through Invoke when the caller is not
    ''' on the UI thread, in the same way as the other two helpers.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("AddDGRow_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(ControlsLib.DJDataGridViewRow)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {dg, dgvr}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            If dg.InvokeRequired() = True Then
                Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Invoke(d, New Object() {dg, dgvr})
            Else
                dg.Rows.Add(dgvr)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("AddDGRow_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(ControlsLib.DJDataGridViewRow)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("AddDGRow_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(ControlsLib.DJDataGridViewRow)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Entry point when the caller chooses the client. Edit is disabled because the rows are about
    ''' to be replaced. The method returns as soon as the background load has started, before any
    ''' rows exist.
    ''' </summary>
    Public Sub LoadForm(ByVal mcbclient As Common_Objects.Client)
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadForm", New Type() {GetType(Common_Objects.Client)}), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {mcbclient}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            'reset the buttons
            btnEdit.Enabled = False

            mcurclient = mcbclient

            LoadThisForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadForm", New Type() {GetType(Common_Objects.Client)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadForm", New Type() {GetType(Common_Objects.Client)}), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point that takes the client from Globals.gCore.CurrentClient and then starts the same
    ''' background load as the other overload.
    ''' </summary>
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadForm", New Type() {}), "Corporate Accounting Dashboard.Transaction Accounts", False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            mcurclient = Globals.gCore.CurrentClient

            LoadThisForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadForm", New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadForm", New Type() {}), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The order matters: stop any earlier load, disable Add, show the
    ''' overlay, and only then start a new worker.
    ''' </summary>
    Private Sub LoadThisForm()
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadThisForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            ' A previous load is still running, for example when LoadForm is called twice in quick
            ' succession. Cancellation is asked for once and the message loop is pumped until the
            ' worker stops. Pumping is required because the worker's Invoke calls and the
            ' completion callback that clears IsBusy both run on this thread. That callback also
            ' runs the old RunWorkerCompleted, which re-enables Add and hides the overlay, which
            ' is why both are set again afterwards.
            If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy = True Then
                ' CancelAsync only raises CancellationPending. LoadAccounts checks it once per
                ' result row, so a load still inside SelectFill stops only when the rows start
                ' being read.
                If bwLoad.CancellationPending = False Then
                    bwLoad.CancelAsync()
                End If

                Do While bwLoad.IsBusy
                    Application.DoEvents()
                Loop
            End If

            ' Add stays off while the worker fills mTransactionAccounts; RunWorkerCompleted turns it back on.
            btnAdd.Enabled = False

            ' The label is given the grid's location and size and brought to the front, so it
            ' covers the grid while rows arrive. The SizeChanged handler keeps its size in step
            ' with the grid.
            With lblProgress
                .Location = dgMain.Location
                .Size = dgMain.Size

                .Visible = True

                .BringToFront()
            End With


            ' Refresh paints the label at once rather than waiting for a later paint message.
            lblProgress.Refresh()

            ' WorkerSupportsCancellation must be True, or the CancelAsync call above throws an
            ' InvalidOperationException on the next reload.
            bwLoad = New System.ComponentModel.BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadThisForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadThisForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread from DoWork. Grid changes go through the _THREADSAFE helpers,
    ''' while mTransactionAccounts is changed directly from this thread. Add stays disabled until
    ''' RunWorkerCompleted, so the Add handler cannot touch the list in the meantime.
    ''' </summary>
    Private Sub LoadAccounts()
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadAccounts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            Dim dsMain As New DataSet
            Dim sTabs As String = ""
            Dim sSQL As String = ""

            'clear dg
            ClearDGRows_THREADSAFE(dgMain)
            ' The list is cleared together with the grid so that both start empty and hold the
            ' same accounts.
            mTransactionAccounts.Clear()

            ' The stored procedure call is built with the client's ID. SelectFill loads its result
            ' into the dataset table named CTA, which the loop reads by that same name.
            sSQL = "EXEC MCB_LoadClientTransactionAccountsLinking " & AlmeVo.xNullFunctions.iNull(mcurclient.ClientID, 1, True)
            Globals.DT.SelectFill(sSQL, "CTA", dsMain, sTabs)

            ' For each result row, one TransactionAccount is built and stored both as the grid
            ' row's Tag and in the list. Its name, default flag and description then become the
            ' row's cells. For example, with three result rows and a cancel seen before the third,
            ' grid and list each end up holding the first two accounts.
            For Each rw As DataRow In dsMain.Tables("CTA").Rows
                ' A pending cancel jumps to the empty exitloop label at the end of the Try block.
                ' Rows already added stay, and the Finally block still logs.
                If bwLoad.CancellationPending Then GoTo exitloop

                Dim dgvr As New ControlsLib.DJDataGridViewRow
                Dim cta As New Common_Objects.TransactionAccount(rw)
                dgvr.Tag = cta

                mTransactionAccounts.Add(cta)

                CreateDGRow_THREADSAFE(dgMain, dgvr, New Object() {cta.TAcctName, cta.IsDefault, cta.Description})
                AddDGRow_THREADSAFE(dgMain, dgvr)
            Next

exitloop:
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadAccounts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)

            ' Rethrowing on the worker lets DoWork rethrow as well. BackgroundWorker then passes
            ' the exception to RunWorkerCompleted in e.Error, where it is shown to the user.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("LoadAccounts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Only called from the Add handler on the UI thread, so it touches dgMain directly. It does
    ''' not add to mTransactionAccounts; the caller does that afterwards.
    ''' </summary>
    Private Sub AddRow(ByVal transactionAccount As Common_Objects.TransactionAccount)
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("AddRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.TransactionAccount)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {transactionAccount}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            Dim dgvr As New ControlsLib.DJDataGridViewRow
            dgvr.Tag = transactionAccount
            dgvr.CreateCells(dgMain, GetDGArray(transactionAccount))
            dgMain.Rows.Add(dgvr)
            ' The columns are resized after each added row so that longer text is not cut off.
            dgMain.AutoResizeColumns()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("AddRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.TransactionAccount)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("AddRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.TransactionAccount)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the cell values for one account in grid column order: 0 name, 1 IsDefault, 2
    ''' Description. LoadAccounts and the Edit handler write the same three values in the same
    ''' order, so all three must change together.
    ''' </summary>
    Private Function GetDGArray(ByVal transactionAccount As Common_Objects.TransactionAccount) As Object()
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("GetDGArray", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.TransactionAccount)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {transactionAccount}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            Dim arItem As New ArrayList
            arItem.Add(transactionAccount.TAcctName)
            arItem.Add(transactionAccount.IsDefault)
            arItem.Add(transactionAccount.Description)
            ' ToArray with GetType(Object) returns an Object() array, the form CreateCells expects
            ' for its values.
            Return arItem.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("GetDGArray", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.TransactionAccount)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("GetDGArray", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.TransactionAccount)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Function

    ''' <summary>
    ''' Searches mTransactionAccounts, not the grid rows. List.Find returns the first account whose
    ''' IsDefault is True, or Nothing when the list is empty or no account is marked as default.
    ''' </summary>
    Private Function GetDefaultTransactionAccountFromDg() As Common_Objects.TransactionAccount
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("GetDefaultTransactionAccountFromDg", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            Return mTransactionAccounts.Find(Function(x) x.IsDefault)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("GetDefaultTransactionAccountFromDg", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("GetDefaultTransactionAccountFromDg", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Function

    ''' <summary>
    ''' Raised on a thread-pool thread by RunWorkerAsync. All of the loading work happens in
    ''' LoadAccounts.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("bwLoad_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            LoadAccounts()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("bwLoad_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), ex)
            ' The rethrown exception is caught by BackgroundWorker and handed to
            ' RunWorkerCompleted as e.Error, rather than ending the application.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("bwLoad_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the UI thread after every run of bwLoad, whether it finished, was cancelled or
    ''' failed. That is why it can set controls directly and why Add is always re-enabled here.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("bwLoad_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            btnAdd.Enabled = True

            dgMain.SetProperties()

            ' Indexes 1 and 2 are the IsDefault and Description columns in the order GetDGArray
            ' builds.
            dgMain.DisableSortingForColumn(colDefaultIndex)
            dgMain.DisableSortingForColumn(colLinkIndex)
            dgMain.DisableSorting()
            dgMain.DisableColumnChanging = True

            ' The overlay is hidden whether the load finished, was cancelled or failed. A failed
            ' load's error is shown to the user; e.Cancelled is not read here.
            lblProgress.Visible = False
            If e.Error IsNot Nothing Then MessageBox.Show(Me, e.Error.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("bwLoad_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("bwLoad_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the add dialog for mcurclient. It tells the dialog whether the new account would be
    ''' the default: True when no loaded account is marked default. For example, the first account
    ''' of a client with an empty list gets True, while a client that already has a default account
    ''' gets False.
    ''' </summary>
    Private Sub btnAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAdd.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("btnAdd_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            Dim blnIsDefault As Boolean = GetDefaultTransactionAccountFromDg() Is Nothing
            Dim TaForm As New CalveNix.frmMCBTransactionAccounts(mcurclient, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr,
                                                                 blnIsDefault)
            ' Only an OK result changes anything. The new account is added as a grid row and then
            ' to the list, so a later Add or Edit sees it when looking for the default.
            If TaForm.ShowDialog() = DialogResult.OK Then
                Dim newAccount As Common_Objects.TransactionAccount = TaForm.GetTransactionAccount
                AddRow(newAccount)
                mTransactionAccounts.Add(newAccount)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("btnAdd_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("btnAdd_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' While the loading overlay is visible, it is resized to match the grid each time the form's
    ''' size changes. The label's location is not changed here.
    ''' </summary>
    Private Sub frmClientTransactionAccounts_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("frmClientTransactionAccounts_SizeChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            If lblProgress.Visible Then lblProgress.Size = dgMain.Size
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("frmClientTransactionAccounts_SizeChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("frmClientTransactionAccounts_SizeChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the first selected row. Its Tag holds the TransactionAccount that LoadAccounts or
    ''' AddRow put there. The dialog is told the edited account may be the default when no account
    ''' is marked default or when it is the current default. With A as default and B not, editing A
    ''' passes True and editing B passes False.
    ''' </summary>
    Private Sub btnEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("btnEdit_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Dim dgvr As DataGridViewRow = Nothing
        Dim account As Common_Objects.TransactionAccount = Nothing

        Try
            If dgMain.SelectedRows IsNot Nothing AndAlso dgMain.SelectedRows.Count > 0 Then
                dgvr = dgMain.SelectedRows(0)
                account = CType(dgvr.Tag, Common_Objects.TransactionAccount)
                Dim transactionAccount As Common_Objects.TransactionAccount = GetDefaultTransactionAccountFromDg()
                Dim isDefault As Boolean = (transactionAccount Is Nothing OrElse transactionAccount.TAcctID = account.TAcctID)
                Dim taForm As New CalveNix.frmMCBTransactionAccounts(mcurclient, account, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr, isDefault)
                If taForm.ShowDialog() = DialogResult.OK Then
                    ' The account returned by the dialog replaces the row's Tag. The list entry
                    ' with the same TAcctID is replaced too; when FindIndex returns -1, the list
                    ' is left as it was.
                    account = taForm.GetTransactionAccount
                    dgvr.Tag = account

                    Dim idx As Integer = mTransactionAccounts.FindIndex(Function(x) x.TAcctID = account.TAcctID)
                    If idx >= 0 Then mTransactionAccounts(idx) = account

                    ' Cell indexes 0 to 2 follow the name, IsDefault, Description order used by
                    ' GetDGArray.
                    dgMain.SetCellValue(dgvr, 0, account.TAcctName)
                    dgMain.SetCellValue(dgvr, 1, account.IsDefault)
                    dgMain.SetCellValue(dgvr, 2, account.Description)

                    ' Update repaints the changed cells immediately, and the columns are then
                    ' resized to the new text.
                    dgMain.Update()

                    dgMain.AutoResizeColumns()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("btnEdit_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("btnEdit_ItemClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps Edit enabled only while at least one row is selected, which is also the condition
    ''' btnEdit_ItemClick checks before doing anything.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            'disable the edit button
            btnEdit.Enabled = False

            'if a row is selected, enable the edit button
            If dgMain.SelectedRows IsNot Nothing AndAlso dgMain.SelectedRows.Count > 0 Then btnEdit.Enabled = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click anywhere in the grid reaches the same edit path through btnEdit.PerformClick.
    ''' The edit then works on the current selection, not on e.RowIndex.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmMCBClientTransactionAccounts).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {sender, e}, False)

        Dim sw As New Stopwatch()
        sw.Start()

        Try
            btnEdit.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMCBClientTransactionAccounts).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMCBClientTransactionAccounts).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub
End Class
