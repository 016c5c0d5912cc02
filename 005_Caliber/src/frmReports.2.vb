' Runs a reports toolbox on a form whose report grid is filled on a background worker. The level
' given to the constructor chooses which reports load and which setup buttons show. bwLoad_DoWork
' runs off the window's thread, so grid and toolbar changes go through the THREADSAFE helpers,
' which call themselves again through Invoke when they are on the wrong thread.
' bwLoad_RunWorkerCompleted then finishes the grid and shows any load error on the window's
' thread. bwReports_DoWork runs each queued report, keeps those that succeed in mARCurrentReports
' and joins failure messages into mReportErMsg.
Option Explicit On 

Imports AlmeVo.Enums
Imports CommonClasses
Imports CaliberPrinting
Imports Common_Objects

Partial Public Class frmReports

    Inherits ToolboxBase
    ''' <summary>
    ''' Reset to 0 for home-level loads and passed to the report grid loader for every other level.
    ''' </summary>
    Private mClientID As Integer = 0

    Private mClientMM As CaliberMainModules = 0

    ''' <summary>
    ''' Set once in the constructor and read by bwLoad_DoWork to pick the load branch; it stays 0
    ''' until the constructor assigns it.
    ''' </summary>
    Private mTBoxLevel As ReportsToolboxTypes = 0
    Dim mShowThreadedReportMessageBox As Boolean = True
    ''' <summary>
    ''' Filled in the constructor by LoadFormSettings, which is called on this same instance.
    ''' </summary>
    Dim mFormSettings As New ReportToolboxSettings
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to its DoWork and RunWorkerCompleted
    ''' events.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Private bHandlerAdded As Boolean = False
    ''' <summary>
    ''' Reports queued for bwReports_DoWork, which copies this list before running any of them.
    ''' </summary>
    Private mListThreadedReports As New List(Of ReportBase)
    ''' <summary>
    ''' Cleared at the start of each bwReports_DoWork run, then built from the error text of failed
    ''' reports, one per line.
    ''' </summary>
    Private mReportErMsg As String = ""
    Private xtime As Integer = 0
    ''' <summary>
    ''' True only after a load at the corporate accounting level; each load in bwLoad_DoWork resets
    ''' it first.
    ''' </summary>
    Private mCorpAccounting As Boolean = False

    ''' <summary>
    ''' This property and the three after it read the current client on every access, so they follow
    ''' a client change without any refresh.
    ''' </summary>
    Private ReadOnly Property LocalClientName As String
        Get
            Return Globals.gCore.CurrentClient.LegalName
        End Get
    End Property

    ReadOnly Property LocalOperatingREGLID As Integer
        Get
            Return Globals.gCore.CurrentClientFull.RetainedEarningsOperatingGLAccountID
        End Get
    End Property

    ReadOnly Property LocalReserveREGLID As Integer
        Get
            Return Globals.gCore.CurrentClientFull.RetainedEarningsReserveGLAccountID
        End Get
    End Property
    ReadOnly Property LocalFYStartMonth As Integer
        Get
            Return Globals.gCore.CurrentClientFull.FYStartMonth
        End Get
    End Property

    Public Sub New(ByVal x As Integer, ByVal rtt As ReportsToolboxTypes)

        ' This call is required by the designer.
        InitializeComponent()

        ' Must be set before bwLoad runs, since bwLoad_DoWork branches on it.
        mTBoxLevel = rtt

        ' The category order button is hidden only at the home level; every other level leaves it
        ' as the designer set it.
        If mTBoxLevel = ReportsToolboxTypes.HomeLevel Then tsbCategoryOrder.Visible = False

        mFormSettings.LoadFormSettings(mFormSettings)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Threadsafe methods"
    ''' <summary>
    ''' When called off the window's thread, it re-enters itself on the form's thread through
    ''' Invoke, which blocks until that call ends.
    ''' </summary>
    Private Sub THREADSAFE_SetProgressProperties(ByVal lbl As ControlsLib.DJProgressLabel)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {lbl}, False)

        Dim d As Delegate_SetProgressProperties
        Dim sw = Stopwatch.StartNew()
        Try
            ' InvokeRequired is true when the calling thread did not create the label's handle, as
            ' happens when the load worker calls this.
            If lbl.InvokeRequired Then
                d = New Delegate_SetProgressProperties(AddressOf THREADSAFE_SetProgressProperties)
                Me.Invoke(d, New Object() {lbl})
            End If
        Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(),sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
            End Try

        Return

    End Sub

    ''' <summary>
    ''' Returns the grid's size from any thread. Off the window's thread, the value read by the
    ''' re-entered call comes back through Invoke as an Object and is unboxed by DirectCast.
    ''' </summary>
    Private Function THREADSAFE_GetDGSize(ByVal dg As ControlsLib.DJDataGridView) As Drawing.Size

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {dg}, False)

        Dim s As Size
        Dim d As Delegate_GetDGSize
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired Then
                d = New Delegate_GetDGSize(AddressOf THREADSAFE_GetDGSize)
                s = DirectCast(Me.Invoke(d, New Object() {dg}), Size)
            Else
                s = dg.Size
            End If

            Return s
        Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(),sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
            End Try

    End Function

    ''' <summary>
    ''' Same pattern as THREADSAFE_GetDGSize, but for the grid's location.
    ''' </summary>
    Private Function THREADSAFE_GetDGLocation(ByVal dg As ControlsLib.DJDataGridView) As Drawing.Point

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {dg}, False)

        Dim p As Point
        Dim d As Delegate_GetDGLocation
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired Then
                d = New Delegate_GetDGLocation(AddressOf THREADSAFE_GetDGLocation)
                p = DirectCast(Me.Invoke(d, New Object() {dg}), Point)
            Else
                p = dg.Location
            End If

            Return p

        Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(),sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
            End Try

    End Function
    ''' <summary>
    ''' Does nothing once the grid is disposed, and does not marshal once the form is disposed,
    ''' because Invoke on a disposed control throws ObjectDisposedException.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {dg}, False)

        Dim d As DEL_ClearDGRows
        Dim sw = Stopwatch.StartNew()
        Try
            If Not dg.IsDisposed Then
                If dg.InvokeRequired Then
                    d = New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                    If Not Me.IsDisposed Then Me.Invoke(d, New Object() {dg})
                Else
                    dg.ClearDG()
                End If
            End If

        Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(),sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
            End Try
    End Sub

    ''' <summary>
    ''' Fills dgvr with cells shaped to dg's columns. The values travel through Invoke as one array
    ''' element, so the re-entered call receives them as its ParamArray.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, ByVal ParamArray obj() As Object)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {dg, dgvr, obj}, False)

        Dim d As DEL_CreateDGRow
        Dim sw = Stopwatch.StartNew()
        Try

            If dg.InvokeRequired Then
                    d = New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                    Me.Invoke(d, New Object() {dg, dgvr, obj})
                Else
                    ' CreateCells builds one cell per column of dg and fills them in order from
                    ' obj.
                    dgvr.CreateCells(dg, obj)
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(),sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
            End Try
    End Sub

    ''' <summary>
    ''' Adds a row that CreateDGRow_THREADSAFE has already filled; a row must get its cells before
    ''' it is added.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgvr As ControlsLib.DJDataGridViewRow)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {dg, dgvr}, False)

        Dim d As DEL_AddDGRow
        Dim sw = Stopwatch.StartNew()

        Try

            If dg.InvokeRequired Then
                d = New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr})
            Else
                dg.Rows.Add(dgvr)
            End If

        Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(),sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
            End Try

    End Sub

    ''' <summary>
    ''' Marshals with a generic Action instead of a named delegate. The Return after Invoke leaves
    ''' the button changes to the call on the window's thread.
    ''' </summary>
    Private Sub SetSetupButtonsVisible_THREADSAFE(ByVal defineVisible As Boolean, ByVal configureVisible As Boolean, ByVal groupsVisible As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Boolean, Boolean, Boolean)(AddressOf SetSetupButtonsVisible_THREADSAFE), defineVisible, configureVisible, groupsVisible)
            Return
        End If
        tsbDefine.Visible = defineVisible
        tsbConfigure.Visible = configureVisible
        tsbReportGroups.Visible = groupsVisible
    End Sub
#End Region

    ''' <summary>
    ''' Runs on the worker thread, so every control change goes through a THREADSAFE helper. For
    ''' example, at client level a user without the Manage Client Reports role first gets all three
    ''' buttons, then loses Define, which leaves Define hidden and Configure and Report Groups
    ''' visible.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            ' Reset first, so a load at another level does not keep the flag from an earlier
            ' corporate accounting load.
            mCorpAccounting = False
            If mTBoxLevel = ReportsToolboxTypes.HomeLevel Then
                ' Home-level reports are loaded with no client selected.
                mClientID = 0
                LoadHomeLevelReports()
                SetSetupButtonsVisible_THREADSAFE(False, False, False)
            ElseIf mTBoxLevel = ReportsToolboxTypes.ClientLevel Then
                Reports.Globals.LoadReportsDataGrid(Me, bwLoad, dgMain, Globals.gMgmtCO.UseCaliberWeb2, Globals.CustomerID, mClientID, False)
                SetSetupButtonsVisible_THREADSAFE(True, True, True)
                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Reports") Then
                    SetSetupButtonsVisible_THREADSAFE(False, True, True)
                End If
            ElseIf mTBoxLevel = ReportsToolboxTypes.ManagementCompanyLevel Then
                Reports.Globals.LoadReportsDataGrid(Me, bwLoad, dgMain, Globals.gMgmtCO.UseCaliberWeb2, Globals.CustomerID, mClientID, False)
                SetSetupButtonsVisible_THREADSAFE(True, True, True)
                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Reports") Then
                    SetSetupButtonsVisible_THREADSAFE(False, True, True)
                End If
            ElseIf mTBoxLevel = ReportsToolboxTypes.CorpAccountingLevel Then
                ' Only this call passes True as the last argument; the client and management
                ' company calls pass False.
                Reports.Globals.LoadReportsDataGrid(Me, bwLoad, dgMain, Globals.gMgmtCO.UseCaliberWeb2, Globals.CustomerID, mClientID, True)
                mCorpAccounting = True
                SetSetupButtonsVisible_THREADSAFE(False, False, False)
            End If
            ' This is reached only when the branch above completes. If it throws, this line is
            ' skipped and LoadedInitial keeps its earlier value.
            LoadedInitial = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            ' A rethrown exception ends DoWork, and BackgroundWorker hands it to
            ' RunWorkerCompleted as e.Error.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
        End Try

    End Sub

    ''' <summary>
    ''' Runs after DoWork ends, on the thread that started the worker; it must not expect DoWork to
    ''' have finished without error.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            ' Grid properties are applied once here, after all rows are loaded, rather than row by
            ' row on the worker.
            dgMain.SetProperties()
            lblProgress.Visible = False
            ' A failed load is shown here, on the window's thread.
            If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
        End Try

    End Sub

    ''' <summary>
    ''' Each report runs in turn on the worker thread. A failure with a message adds that message to
    ''' mReportErMsg, a failure with an empty message adds nothing, and a report that throws stops
    ''' the rest of the loop.
    ''' </summary>
    Private Sub bwReports_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            Try
                mReportErMsg = ""
                ' Works from a snapshot, so a change to mListThreadedReports during the run cannot
                ' break this enumeration, which a changed List would do by throwing.
                Dim arReports As New ArrayList
                For Each rpt As ReportBase In mListThreadedReports
                    arReports.Add(rpt)
                Next
                For Each rpt As ReportBase In arReports
                    Dim errMsg As String = ""
                    ' errMsg starts empty for each report and is read back after RunReport. For
                    ' example, failures "A" then "B" give mReportErMsg = "A" & vbCrLf & "B".
                    If rpt.RunReport(errMsg) Then
                        mARCurrentReports.Add(rpt)
                    ElseIf errMsg <> "" Then
                        If mReportErMsg <> "" Then
                            mReportErMsg &= vbCrLf
                        End If
                        mReportErMsg &= errMsg
                    End If
                Next
            Catch ex As Exception
                ' The exception is shown and not rethrown, so the outer handler logs only what
                ' escapes this inner block.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
        End Try

    End Sub

    ''' <summary>
    ''' Returns at once; the Finally block still runs, so the call is still timed and logged.
    ''' </summary>
    Private Sub bwReports_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Dashboard Toolboxes.Reporting", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
        End Try

    End Sub

End Class
