' Shows the current client's insurance policies in a grid and lets the user add, edit, view,
' delete and print them. LoadForm lays a progress label over the grid and starts a fresh
' BackgroundWorker, whose DoWork runs LoadInsurance; that method queries the database and builds
' one grid row per record, routing each grid change to the UI thread through the *_THREADSAFE
' helpers. RunWorkerCompleted hides the label and reports any load error. Each row's Tag holds its
' Insurance object, which the edit, view and delete handlers read back from the first selected
' row. Column order and visibility come from a per-user text file when the form loads, and every
' method wraps its body in the same timing and fault logging, rethrowing any exception.
Imports System.Reflection

Public Class frmInsurance
    Inherits Common_Objects.ToolboxBase
    ''' <summary>
    ''' Lets only the first focus event clear the grid's selection, so later refocusing keeps
    ''' whatever row the user picked.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Declared WithEvents so that each new worker assigned in LoadForm is wired to the DoWork and
    ''' RunWorkerCompleted handlers below.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Set in the Load handler; LoadSettings and SaveSettings both use it, so they must not run
    ''' before Load has built the path.
    ''' </summary>
    Private settingsFile As String

#Region "Form Functionality "
    ''' <summary>
    ''' Despite its name, this handles GotFocus; clearing the selection also fires SelectionChanged,
    ''' which disables the Edit, View and Delete buttons until a row is picked.
    ''' </summary>
    Private Sub frmInsurance_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        ' Every method here follows this pattern: Enter logs the call and its arguments, the
        ' stopwatch times the body, Fault logs an exception before it is rethrown, and the Finally
        ' block logs the elapsed time even when the body fails.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            If bIsFirst Then
                bIsFirst = False
                dgMain.ClearSelection()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
    Private Sub frmInsurance_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            ' No separator is inserted, so the path is gUserSettingsPath followed directly by the
            ' form's Name and "_settings.txt"; a form named frmInsurance reads
            ' "frmInsurance_settings.txt" appended to that path.
            settingsFile = Globals.gUserSettingsPath + Me.Name + "_settings.txt"
            ' Must follow the assignment above, since LoadSettings checks this path for the file.
            LoadSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
#End Region

#Region "Data Functions"
    ''' <summary>
    ''' Public entry point for (re)loading the grid; each call discards any load in progress and
    ''' starts a new worker.
    ''' </summary>
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A load still running is asked to stop; LoadInsurance checks the cancel flag before
            ' each row and exits.
            If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy Then
                If Not bwLoad.CancellationPending Then
                    bwLoad.CancelAsync()
                End If
                ' DoEvents keeps the UI thread pumping messages during this wait, which the worker
                ' needs because its grid updates go through Invoke and would otherwise block.
                While bwLoad.CancellationPending
                    Application.DoEvents()
                End While
            End If
            ' The label is sized and placed to cover the grid exactly and drawn on top of it;
            ' Refresh paints it immediately instead of waiting for the next paint message.
            With lblProgress
                .Location = dgMain.Location
                .Size = dgMain.Size
                .Visible = True
                .BringToFront()
                lblProgress.Refresh()
            End With
            ' A new worker is created for each load; cancellation support must be switched on or
            ' the CancelAsync call above would throw.
            bwLoad = New System.ComponentModel.BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread; an exception rethrown here does not crash the form but reaches
    ''' RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadInsurance()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
    ''' <summary>
    ''' Runs after every load, whether it finished, was cancelled or failed, so the label is always
    ''' hidden and the selection cleared.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            dgMain.SetProperties()
            dgMain.ClearSelection()
            lblProgress.Visible = False
            If e.Error IsNot Nothing Then
                MsgBox("The Insurance Information failed to load for the following reason:  " & e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

    ''' <summary>
    ''' Called both from the worker and directly on the UI thread by the New and Edit handlers; the
    ''' *_THREADSAFE helpers work in either case because they invoke only when the grid reports
    ''' InvokeRequired.
    ''' </summary>
    Private Sub LoadInsurance()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        'Declare Variables
        Dim ds As DataSet
        Dim sError As String
        Dim sSQL As String
        Dim Insurance As Common_Objects.Insurance
        Dim dgvr As ControlsLib.DJDataGridViewRow
        Try
            ' With no current client nothing happens, and the grid keeps its existing rows.
            If gCore.CurrentClient IsNot Nothing Then
                ds = New DataSet
                sError = ""
                sSQL = ""

                ' The grid is emptied before the query runs, so a failed or empty query leaves it
                ' with no rows.
                ClearDGRows_THREADSAFE(dgMain)

                'Load Insurance
                sSQL = "EXEC LoadInsurance " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.Client, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True)
                ' The procedure gets the object type and the client ID, each passed through iNull;
                ' SelectFill fills a table named "I" in ds and returns False on failure, placing
                ' the message in sError.
                If DT.SelectFill(sSQL, "I", ds, sError) Then
                    ' Guards against a successful call that produced no "I" table.
                    If ds.Tables("I") IsNot Nothing Then
                        For Each dr As DataRow In ds.Tables("I").Rows
                            'Exit if background worker is cancelled
                            If bwLoad.CancellationPending Then
                                ' Rows already added stay in the grid; the next load started by
                                ' LoadForm clears them first.
                                Exit Sub
                            End If

                            'Create class object
                            Insurance = New Common_Objects.Insurance(dr)

                            'Create grid 'row'
                            dgvr = New ControlsLib.DJDataGridViewRow
                            ' The Tag keeps the whole Insurance object so Edit, View and Delete
                            ' can recover it from the selected row. The twelve cell values below
                            ' must follow the grid's column order. Dates at or below the dNull
                            ' value are treated as unset: the begin date shows blank and the
                            ' expiration date shows "[no expiration]". IIf evaluates both
                            ' branches, so ToShortDateString is called even when the blank text is
                            ' chosen.
                            dgvr.Tag = Insurance

                            'Add 'Cells' to our grid 'row'
                            CreateDGRow_THREADSAFE(dgMain, dgvr, New Object() {Insurance.Name,
                                                                               Insurance.InsuranceType,
                                                                               Insurance.PolicyNumber,
                                                                               IIf(Insurance.BeginDate <= AlmeVo.xNullFunctions.dNull(Nothing, 0, True), "", Insurance.BeginDate.ToShortDateString),
                                                                               IIf(Insurance.ExpirationDate <= AlmeVo.xNullFunctions.dNull(Nothing, 0, True), "[no expiration]", Insurance.ExpirationDate.ToShortDateString),
                                                                               FormatCurrency(Insurance.Amount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"),
                                                                               FormatCurrency(Insurance.Deductible, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"),
                                                                               Insurance.InsuranceCompany,
                                                                               Insurance.AgentName,
                                                                               Insurance.Phone,
                                                                               Insurance.Email,
                                                                               Insurance.Notes})

                            'Add 'row' to grid
                            AddDGRow_THREADSAFE(dgMain, dgvr)
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            ' Because this may run on the worker, the rethrown exception becomes e.Error and is
            ' shown by RunWorkerCompleted; when called from a button handler it propagates to that
            ' handler instead.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

    ''' <summary>
    ''' Matches the method's signature so the method can hand itself to Invoke and rerun on the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As ControlsLib.DJDataGridView)
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {dg}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Dim _DEL As DEL_ClearDGRows
        Try
            'Handle Cross-Threading
            If dg.InvokeRequired Then
                _DEL = New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Me.Invoke(_DEL, New Object() {dg})
            Else
                dg.ClearDG()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
    ''' <summary>
    ''' The delegate declares dgvr ByRef to mirror the method; Invoke passes the arguments as an
    ''' object array.
    ''' </summary>
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj() As Object)
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal obj() As Object)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {dg, dgvr, obj}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Dim _DEL As DEL_CreateDGRow
        Try
            'Handle Cross-Threading
            If dg.InvokeRequired Then
                _DEL = New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(_DEL, New Object() {dg, dgvr, obj})
            Else
                ' Builds the row's cells against the grid's columns from the values in obj, in
                ' order; the row is not part of the grid until AddDGRow_THREADSAFE adds it.
                dgvr.CreateCells(dg, obj)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
    Private Delegate Sub DEL_AddDGRow(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)
    Private Sub AddDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {dg, dgvr}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Dim _DEL As DEL_AddDGRow
        Try
            'Handle Cross-Threading
            If dg.InvokeRequired Then
                _DEL = New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Me.Invoke(_DEL, New Object() {dg, dgvr})
            Else
                dg.Rows.Add(dgvr)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

#End Region

#Region "COMMAND BUTTONS"
    ''' <summary>
    ''' The dialog opens for a new client-type record; only when it returns OK is the record tied to
    ''' the current client through RefID and RefType and saved. On success the grid is rebuilt by
    ''' calling LoadInsurance directly on the UI thread rather than through LoadForm; on failure s
    ''' holds the reason shown to the user.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNew.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim frm As New AP___Vendor_Management.frmInsuranceInfo(AlmeVo.Enums.ObjectTypes.Client)
            Dim s As String = ""
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                With frm.Insurance
                    .RefID = gCore.CurrentClient.ClientID
                    .RefType = AlmeVo.Enums.ObjectTypes.Client

                    If .Save(s) Then
                        LoadInsurance()
                        MsgBox("New Insurance Information has been saved.", MsgBoxStyle.Information, "Item Saved")
                    Else
                        MsgBox("The new Insurance Information failed to save for the following reason:  " & s, MsgBoxStyle.Exclamation, "Save Failed")
                    End If

                End With
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
    ''' <summary>
    ''' Handles both the Edit button and a double click on the grid. The first selected row's Tag is
    ''' cast back to Insurance (DirectCast throws if it holds anything else), the dialog is opened
    ''' with False as its second argument, and the same object passed in is saved only when the
    ''' dialog returns OK, followed by a synchronous reload.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbEdit.Click, dgMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then

                Dim InsuranceInfo As Common_Objects.Insurance = DirectCast(dgMain.SelectedRows.Item(0).Tag, Common_Objects.Insurance)
                Dim frm As New AP___Vendor_Management.frmInsuranceInfo(InsuranceInfo, False)
                Dim s As String = ""
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If InsuranceInfo.Save(s) Then
                        LoadInsurance()
                        MsgBox("Insurance Information has been saved.", MsgBoxStyle.Information, "Item Saved")
                    Else
                        MsgBox("The Insurance Information failed to save for the following reason:  " & s, MsgBoxStyle.Exclamation, "Save Failed")
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the selected record with True as the second argument and saves nothing afterwards,
    ''' whatever the dialog returns.
    ''' </summary>
    Private Sub tsbView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbView.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then

                Dim InsuranceInfo As Common_Objects.Insurance = DirectCast(dgMain.SelectedRows.Item(0).Tag, Common_Objects.Insurance)
                Dim frm As New AP___Vendor_Management.frmInsuranceInfo(InsuranceInfo, True)
                frm.ShowDialog()

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps Edit, View and Delete enabled only while at least one row is selected, e.g. after
    ''' ClearSelection all three turn off.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            tsbEdit.Enabled = dgMain.SelectedRows.Count > 0
            tsbView.Enabled = dgMain.SelectedRows.Count > 0
            tsbDelete.Enabled = dgMain.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDelete.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try

            ' AndAlso short-circuits, so the confirmation box appears only when a row is selected,
            ' and deletion proceeds only on Yes.
            If dgMain.SelectedRows.Count > 0 AndAlso MsgBox("Are you sure you wish to delete this item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then
                Dim InsuranceInfo As Common_Objects.Insurance = DirectCast(dgMain.SelectedRows.Item(0).Tag, Common_Objects.Insurance)
                Dim s As String = ""
                With New AP___Vendor_Management.frmInsuranceInfo(InsuranceInfo, False)
                    ' On failure s carries the message shown; on success only the selected row is
                    ' removed from the grid, with no reload from the database.
                    If Not InsuranceInfo.Delete(s) Then
                        MsgBox(s, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Else
                        dgMain.RemoveRow(dgMain.SelectedRows(0))
                    End If
                End With
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
#End Region

#Region "Load and Save Settings"
    ''' <summary>
    ''' Each line of the file has the form name|index|visible; for example "colName|2|1" moves the
    ''' column named colName to display position 2 and makes it visible, since CBool("1") is True.
    ''' Lines that do not split into exactly three parts are skipped, while a non-numeric index or
    ''' visible value makes CInt or CBool throw, which is logged and rethrown to the Load handler. A
    ''' missing file leaves the designer's layout in place.
    ''' </summary>
    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            'Load Settings File
            If IO.File.Exists(settingsFile) Then
                Dim loadedSettings As New List(Of String)

                loadedSettings = New List(Of String)(IO.File.ReadAllLines(settingsFile))

                'Load Column settings
                For Each col As DataGridViewColumn In dgMain.Columns
                    For Each setting As String In loadedSettings
                        Dim setting_Parts() As String = setting.Split("|"c)
                        ' Ignores blank or malformed lines instead of failing on them.
                        If setting_Parts.Length = 3 Then
                            Dim scName As String = setting_Parts(0)
                            Dim scIndex As Integer = CInt(setting_Parts(1))
                            Dim scVisible As Boolean = CBool(setting_Parts(2))

                            If scName = col.Name Then
                                col.DisplayIndex = scIndex
                                col.Visible = scVisible
                                ' Leaves only the inner loop, so for each column the first
                                ' matching line wins and any later duplicate is ignored.
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the counterpart of LoadSettings: one name|index|visible line per column with
    ''' visibility as "1" or "0", replacing the whole file each time.
    ''' </summary>
    Private Sub SaveSettings()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim savedSettings As New List(Of String)

            'Save columns to settings list
            For Each col As DataGridViewColumn In dgMain.Columns
                savedSettings.Add(col.Name & "|" & CStr(col.DisplayIndex) & "|" & IIf(col.Visible, "1", "0"))
            Next

            'Save Settings File
            IO.File.WriteAllLines(settingsFile, savedSettings)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds a grid report from the database connection details, the grid itself, the title and
    ''' the current client's name and ID, then runs it as HTML and opens the viewer; s receives any
    ''' message from RunHTMLReport. The current client must be set, as its Name and ClientID are
    ''' read directly.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim tmpR As Reports.DataGridReport = New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, "Insurance Policies", Globals.gCore.CurrentClient.Name, 3, CInt(AlmeVo.xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 0, True)))
            Dim s As String = ""
            tmpR.ClientID = Globals.gCore.CurrentClient.ClientID
            tmpR.ClientName = Globals.gCore.CurrentClient.Name
            tmpR.ReportTitle = "Insurance Policies"
            tmpR.MinimumColumnSpacing = 10
            tmpR.RunHTMLReport(s)
            ReportGenUtility.Functions.ShowReportViewer(tmpR, False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

    ''' <summary>
    ''' While a load is showing the progress label, its size follows the grid's so it keeps covering
    ''' it; its location is set only in LoadForm.
    ''' </summary>
    Private Sub frmInsurance_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Insurance", New Object() {sender, e}, False)
        Dim methodSw As Stopwatch = Stopwatch.StartNew()
        Try
            If lblProgress.Visible Then
                lblProgress.Size = dgMain.Size
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodSw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodSw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

End Class
