' These are the loading and binding routines of the delinquency viewer control. LoadViewer cancels
' any earlier load workers, applies the view settings held in vs, and starts a new
' BackgroundWorker. Unless the load is silent, it then shows a modal status form whose cancel
' event routes to CancelLoadingViewer. The _ThreadSafe helpers run their grid work on the
' control's UI thread, and SetMasterDGDatasource binds the data held in mDS to whichever grid
' LoadViewer made visible. Every method wraps its body in the same pattern of logging entry,
' timing with a stopwatch, logging faults and rethrowing.
Imports Common_Objects
Imports Common_Objects.Extensions
Imports Serilog.Events
Imports System.ComponentModel
Imports ControlsLib

Partial Public Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Clears a grid's binding, moving the call onto the UI thread first when a background thread
    ''' calls it.
    ''' </summary>
    Private Sub ClearDGRows_ThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl)

        ' The entry arguments are logged here. The Finally block logs the elapsed milliseconds
        ' even when the method leaves through Exit Sub or an exception. The catch logs the fault
        ' and uses a bare Throw, so callers still get the original exception and stack trace.
        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer",
            dg)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try

            ' The check is made against the grid, but the call is marshalled through Me.Invoke.
            ' Invoke is synchronous, so the caller waits until the re-entered call, which then
            ' takes the Else branch, has cleared the grid.
            If dg.InvokeRequired Then
                Dim d As New ClearDGRows_Delegate(AddressOf ClearDGRows_ThreadSafe)
                Me.Invoke(d, New Object() {dg})
            Else
                ' Nulling the DataSource and then calling RefreshDataSource makes the grid drop
                ' its rows at once, instead of keeping stale rows until the next repaint.
                dg.DataSource = Nothing
                dg.RefreshDataSource()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try
    End Sub

    ''' <summary>
    ''' Sets the status bar caption on whatever thread calls it. There is no InvokeRequired check
    ''' here, unlike the other _ThreadSafe helpers.
    ''' </summary>
    Private Sub UpdateStatusBarText_ThreadSafe(ByVal value As String)

        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer",
            value)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' Any exception from setting the caption is swallowed by this empty inner Catch, so
            ' the outer Fault-and-rethrow path never sees it and callers are never interrupted by
            ' a status text failure.
            Try
                Me.bbsbMain2.Caption = value
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try
    End Sub

    ''' <summary>
    ''' Re-enters itself on the UI thread if needed, binds the master grid, and then best-fits the
    ''' columns of the view that belongs to the grid passed in.
    ''' </summary>
    Private Sub SetDGDataSource_ThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl, arAllColumns As ArrayList)
        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer",
            dg,
            arAllColumns)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try

            ' When marshalled, both dg and arAllColumns are passed on unchanged in the object
            ' array, and the order must match the parameter list of DEL_SetDGDataSource.
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGDataSource(AddressOf SetDGDataSource_ThreadSafe)
                Me.Invoke(d, New Object() {dg, arAllColumns})
            Else
                ' arAllColumns is only forwarded. The dg argument does not choose the binding
                ' path; it only chooses which view gets best-fitted.
                SetMasterDGDatasource(arAllColumns)
                If dg Is dgComplex Then
                    ' BestFitColumns sizes each column to its current content, so it has to run
                    ' after the binding above has filled the grid.
                    gvComplex.BestFitColumns()
                Else
                    gvSimple.BestFitColumns()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid that is currently visible. When table "D" is absent from mDS, nothing is
    ''' bound and the method only logs its timing.
    ''' </summary>
    Private Sub SetMasterDGDatasource(arAllColumns As ArrayList)
        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer",
            arAllColumns)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            Try

                '1. Set the Master DataGrid.

                If Not mDS.Tables("D") Is Nothing Then

                    ' The visibility tested here is the one LoadViewer set from vs.SimpleView.
                    ' When the complex grid is visible, it gets the master-detail binding below.
                    If GetDGVisible_ThreadSafe(dgComplex) Then

                        dgComplex.DataSource = mDS.Tables("Summ")

                        ' CheckAllDetails makes the grid look through every detail level of a row
                        ' to decide whether that row shows an expand button.
                        gvComplex.OptionsDetail.SmartDetailExpandButtonMode = DevExpress.XtraGrid.Views.Grid.DetailExpandButtonMode.CheckAllDetails

                        ' The grid is rebound to the whole DataSet with a data member rather than
                        ' a single table. This lets the grid reach any relations defined in mDS
                        ' for its detail levels. The earlier table-only assignment is replaced at
                        ' this point.
                        dgComplex.DataSource = mDS
                        dgComplex.DataMember = "SUMM"

                        dgComplex.ManualLoading = True

                        ' Column setup runs between ManualLoading = True and ManualLoading =
                        ' False. Each field name matched in the loop is either hidden from the
                        ' grid and the customization form, or given a display format. Unmatched
                        ' fields keep their defaults.
                        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvComplex.Columns
                            If gc.FieldName = "UnitAccountID" Then
                                ' Clearing ShowInCustomizationForm as well as Visible means the
                                ' user cannot bring the column back through the column chooser.
                                ' The same pair is applied to each hidden field below.
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "AddressSort" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "ProcessID" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "delDate" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "nextActionDate" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "CurrentBal" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "StageID" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "LotNumberSort" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "UnitNumberSort" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "CurrentBAl" Then
                                gc.Visible = False
                                gc.OptionsColumn.ShowInCustomizationForm = False
                            ElseIf gc.FieldName = "Delinquency Date" Then
                                gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                ' "d" is the short date pattern of the current culture, so a value
                                ' such as 3 March 2024 shows without a time part.
                                gc.DisplayFormat.FormatString = "d"
                            ElseIf gc.FieldName = "Last Payment Date" Then
                                gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                gc.DisplayFormat.FormatString = "d"
                            ElseIf gc.FieldName = "Next Action Date" Then
                                gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                gc.DisplayFormat.FormatString = "d"
                            ElseIf gc.FieldName = "Last Payment Amount" Then
                                gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                ' "c2" shows a currency value with two decimals in the current
                                ' culture. For example, 1234.5 shows as 1,234.50 with the
                                ' culture's currency symbol.
                                gc.DisplayFormat.FormatString = "c2"
                            ElseIf gc.FieldName = "Current Balance" Then
                                gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                gc.DisplayFormat.FormatString = "c2"
                            End If
                        Next

                        dgComplex.ManualLoading = False
                    Else
                        SetDGDataSource_ThreadSafe(dgSimple, mDS.Tables("D"))
                    End If

                End If
            Catch ex As Exception
                ' Any failure while binding or formatting ends here. The exception is logged, the
                ' complex grid is refreshed and the exception is not rethrown.
                LoggingService.MethodTimeLogger.Fault(
                    Reflection.MethodBase.GetCurrentMethod(),
                    ex)
                Me.GetDG_ThreadSafe(dgComplex).Refresh()
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try

    End Sub

    Private Sub OrderColumns(ResetDataSource As Boolean)

        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer",
            ResetDataSource)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try
    End Sub


    ''' <summary>
    ''' Replaces the caller's list, through the ByRef parameter, with a new list of the string form
    ''' of each entry in vs.DisplayColumns. Whatever the caller passed in is discarded.
    ''' </summary>
    Private Sub GetHiddenColumns(ByRef arAllColumns As ArrayList, dt As DataTable)

        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer",
            arAllColumns,
            dt)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try

            Dim arHiddenColumns As ArrayList
            arHiddenColumns = vs.DisplayColumns

            arAllColumns = New ArrayList

            ' An empty DisplayColumns gives an empty list. A DisplayColumns of Nothing makes Count
            ' throw, and that exception is logged and rethrown.
            For i = 0 To arHiddenColumns.Count - 1

                arAllColumns.Add(arHiddenColumns(i).ToString)

            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try
    End Sub

    ''' <summary>
    ''' Starts a load of the viewer. bSilent suppresses the modal status form, and FromAutoLoad lets
    ''' the auto-load settings skip the load altogether.
    ''' </summary>
    Public Sub LoadViewer(bSilent As Boolean, FromAutoLoad As Boolean, Optional loadingText As String = "")
        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer",
            bSilent,
            FromAutoLoad,
            loadingText)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                Me.gvComplex.OptionsDetail.ShowDetailTabs = False

                ' Before a new worker starts, every worker still in the list is asked to cancel
                ' and has its three handlers detached, so a stale load cannot raise events into
                ' this control.
                If arBWProcesses Is Nothing Then
                    arBWProcesses = New ArrayList
                Else
                    ' Any exception here ends the loop early and skips the remaining workers, but
                    ' the list is still cleared afterwards.
                    Try
                        For Each w As BackgroundWorker In arBWProcesses
                            w.CancelAsync()
                            ' DoEvents pumps pending UI messages. This can let events already
                            ' posted by the worker run before their handlers are removed.
                            System.Windows.Forms.Application.DoEvents()

                            RemoveHandler w.DoWork, AddressOf bwLoadDelinquencies_DoWork
                            RemoveHandler w.RunWorkerCompleted, AddressOf bwLoadDelinquencies_RunWorkerCompleted
                            RemoveHandler w.ProgressChanged, AddressOf bwLoadDelinquencies_ProgressChanged
                        Next
                    Catch ex As Exception

                    End Try
                    arBWProcesses.Clear()
                End If

                ' This is a reference comparison, so New is enabled only while the current
                ' dashboard is that exact uAcct instance.
                bbiNew.Enabled = Globals.gCore.CurrentDashboard Is Globals.fMain.uAdmin.uAcct

                ' Not binds before And, and And binds before Or. Both halves therefore need
                ' FromAutoLoad: with FromAutoLoad = True and vs.AutoLoad = False the load is
                ' skipped, while any call with FromAutoLoad = False continues. And does not
                ' short-circuit, so every operand is evaluated.
                If FromAutoLoad And Not vs.AutoLoad Or (vs.ExcludeHomeFromAutoLoad And Globals.gCore.CurrentDashboard Is Globals.fMain.uAdmin.uHome And FromAutoLoad) Then
                    Try
                        dgSimple.DataSource = Nothing
                        dgSimple.Refresh()
                    Catch ex As Exception
                    End Try
                    Try
                        dgComplex.DataSource = Nothing
                        dgComplex.Refresh()
                    Catch ex As Exception

                    End Try

                    UpdateStatusBarText_ThreadSafe("0 records")
                    ' Exit Sub still runs the Finally block, so skipped loads are timed and logged
                    ' too.
                    Exit Sub
                End If

                If Globals.fMain.uAdmin.fTV Is Nothing Then Exit Sub
                bLoading = True

                Me.bbiSwitchView.Hint = ""

                ' The visibility chosen here is what SetMasterDGDatasource later reads to decide
                ' how mDS is bound.
                If vs.SimpleView Then
                    dgSimple.Visible = True
                    dgComplex.Visible = False
                    lblViewType.Text = "Simple View"
                    bbiSwitchView.Caption = "Switch to Complex View"
                Else
                    dgSimple.Visible = False
                    dgComplex.Visible = True
                    lblViewType.Text = "Complex View"
                    bbiSwitchView.Caption = "Switch to Simple View"
                End If

                Dim bwLoadDelinquencies As New BackgroundWorker
                AddHandler bwLoadDelinquencies.DoWork, AddressOf bwLoadDelinquencies_DoWork
                AddHandler bwLoadDelinquencies.RunWorkerCompleted, AddressOf bwLoadDelinquencies_RunWorkerCompleted
                AddHandler bwLoadDelinquencies.ProgressChanged, AddressOf bwLoadDelinquencies_ProgressChanged

                ' CancelAsync throws InvalidOperationException unless WorkerSupportsCancellation
                ' is True, so this must be set before the worker can be cancelled through
                ' CancelLoadingViewer or a later LoadViewer.
                bwLoadDelinquencies.WorkerSupportsCancellation = True

                ' The worker starts before the status form opens, so the load runs while
                ' ShowDialog blocks this method and keeps pumping UI messages.
                bwLoadDelinquencies.RunWorkerAsync()

                If Not bSilent Then
                    ' IIf evaluates both branches, which is harmless here. An empty or Nothing
                    ' loadingText falls back to "Loading Delinquencies.".
                    fStatus = New frmStatus(IIf(String.IsNullOrEmpty(loadingText), "Loading Delinquencies.", loadingText), True, True, False)
                    ' The cancel button on the status form is wired to CancelLoadingViewer, which
                    ' cancels the workers held in arBWProcesses.
                    AddHandler fStatus.UserCancelled, AddressOf CancelLoadingViewer
                    fStatus.ShowDialog()
                End If

            Catch ex As Exception
                ' An exception during setup is shown to the user instead of being rethrown. The
                ' GoTo then skips the cursor reset below.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                GoTo ExitPath
            End Try

            Cursor = System.Windows.Forms.Cursors.Default

ExitPath:
            Exit Sub
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try
    End Sub

    ''' <summary>
    ''' Cancels each non-null worker in the list, puts the status form into its cancelling state,
    ''' and detaches the worker's handlers. It then replaces the list with a new empty one instead
    ''' of clearing the old list.
    ''' </summary>
    Public Sub CancelLoadingViewer()
        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer")
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            If arBWProcesses IsNot Nothing Then

                For Each w As BackgroundWorker In arBWProcesses

                    If w IsNot Nothing Then
                        w.CancelAsync()
                        fStatus.SetCancellingProperties()

                        System.Windows.Forms.Application.DoEvents()

                        RemoveHandler w.DoWork, AddressOf bwLoadDelinquencies_DoWork
                        RemoveHandler w.RunWorkerCompleted, AddressOf bwLoadDelinquencies_RunWorkerCompleted
                        RemoveHandler w.ProgressChanged, AddressOf bwLoadDelinquencies_ProgressChanged

                    End If
                Next

                ' Replacing the list rather than calling Clear leaves any other holder of the old
                ' list reference with its old contents.
                arBWProcesses = New ArrayList
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try
    End Sub

    Private Sub bbiReload_Click(sender As Object, e As EventArgs) Handles bbiReload.ItemClick

        LoggingService.MethodTimeLogger.Enter(
            Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Delinquency Viewer",
            sender,
            e)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try

            ' The first False shows the status form. The second False means the auto-load skip
            ' condition in LoadViewer can never apply to a manual reload.
            LoadViewer(False, False)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                Reflection.MethodBase.GetCurrentMethod(),
                ex)
            Throw
        Finally
            ' always executes
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(
                             Reflection.MethodBase.GetCurrentMethod(),
                             stopWatch.ElapsedMilliseconds,
                             "Toolboxes.Delinquency Viewer"
                         )
        End Try
    End Sub

End Class
