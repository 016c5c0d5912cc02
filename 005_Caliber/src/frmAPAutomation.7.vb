' Code-behind for the AP automation screen. It opens invoice details when a grid row is
' double-clicked, shows and centres a loading panel, and sets up the enabled provider tabs and
' date filters on Load. Load also defers the first data load to a one-second timer. Every method
' wraps its body the same way: it logs entry, times itself with a stopwatch, logs and rethrows any
' fault, and logs the elapsed time in Finally. The data helpers fill a shared DataSet through
' Globals.DT stored-procedure calls. FillDataSetForBatches and FillDataSetForPayments turn id
' lists into one-column tables and pass them to FillDataSetForTableInputs.
' BuildMasterDetailRelationship links two tables once both have been filled.
Imports System.Data.OleDb

Partial Public Class frmAPAutomation
    Inherits DevExpress.XtraEditors.XtraForm


    Private Sub dataViewDetails_Invoices_GridView_Avid_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles dataViewDetails_Invoices_GridView_Avid.RowClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            ' Only a double (or faster) click opens details, because e.Clicks counts the clicks in
            ' the gesture. Single clicks just fall through to the logging in Finally.
            If e.Clicks > 1 Then
                Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                Dim row = view.GetRow(e.RowHandle)

                ' GetRow returns Nothing for group rows and other non-data handles, and TypeOf on
                ' Nothing is False, so those clicks are ignored.
                If TypeOf row Is APClasses.Invoices Then
                    Dim invoice As APClasses.Invoices = CType(row, APClasses.Invoices)

                    Dim id = invoice?.InvoiceId
                    ' InvoiceId is nullable, so an invoice row with no id opens nothing.
                    If id.HasValue Then
                        OpenInvoiceDetailForm(id.Value)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Sub
    Private Sub SetLoading(loading As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {loading}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            ' Me.Update forces the panel to paint at once, so it is visible before the caller
            ' starts work that keeps the UI thread busy. Hiding needs no forced repaint.
            If loading Then
                loading_ProgressPanel.Show()
                Me.Update()
            Else
                loading_ProgressPanel.Hide()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try


    End Sub


    Private Sub frmAPAutomationBatchDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim timerContext As New LoadTimerContext()
            timerContext.Owner = Me
            ' Each enabled provider gets its tab, loses its status chart from both nav containers,
            ' and gets a default date range from one month ago to today.
            If _enableVeltalix Then
                ' Tabs are added only when enabled, Veltalix before Avid. ConvertToProgressBar
                ' relies on this order.
                tabControlMain.Controls.Add(tabVeltalix)
                navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix.Controls.Remove(navViewStatus_ChartControl_Veltalix)
                navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.Controls.Remove(navViewStatus_ChartControl_Veltalix)

                ' MaxValue is the last second of today, so the whole of today can be picked but no
                ' later date. It is set before the date value so the default never exceeds the
                ' limit.
                dateFilterFrom_DateEdit.Properties.MaxValue = DateTime.Today.AddHours(23).AddMinutes(59).AddSeconds(59)
                dateFilterFrom_DateEdit.DateTime = DateTime.Today.AddMonths(-1)


                dateFilterTo_DateEdit.DateTime = DateTime.Today
                dateFilterTo_DateEdit.Properties.MaxValue = DateTime.Today.AddHours(23).AddMinutes(59).AddSeconds(59)

            End If

            If _enableAvid Then
                tabControlMain.Controls.Add(tabAvid)

                navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid.Controls.Remove(navViewStatus_ChartControl_Avid)
                navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.Controls.Remove(navViewStatus_ChartControl_Avid)

                dateFilterFrom_DateEdit_Avid.Properties.MaxValue = DateTime.Today.AddHours(23).AddMinutes(59).AddSeconds(59)
                dateFilterFrom_DateEdit_Avid.DateTime = DateTime.Today.AddMonths(-1)
                dateFilterTo_DateEdit_Avid.DateTime = DateTime.Today
                dateFilterTo_DateEdit_Avid.Properties.MaxValue = DateTime.Today.AddHours(23).AddMinutes(59).AddSeconds(59)

            End If

            ' Paints the form with its tabs before the timer starts, so the screen shows before
            ' the first load runs on the tick.
            Me.Update()

            ' The first load is deferred to a one-second tick. The context object carries the
            ' owner reference that the Shared-less nested class needs to reach the form's fields.
            timerContext.RefreshTimer = New Timer With {
                    .Interval = 1000
                }

            AddHandler timerContext.RefreshTimer.Tick, New EventHandler(AddressOf timerContext.RefreshTimer_Tick)
            timerContext.RefreshTimer.Start()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Sub
    ''' <summary>
    ''' Keeps the loading panel a fixed 200 by 80 and centred on the form's outer size, not its
    ''' client area. For a form 1000 by 600 the panel goes to (400, 260).
    ''' </summary>
    Private Sub frmAPAutomation_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            loading_ProgressPanel.Width = 200
            loading_ProgressPanel.Height = 80
            ' CInt rounds halves to even. With Width 1001 the x value is 801 / 2 = 400.5, which
            ' becomes 400.
            loading_ProgressPanel.Location = New Point(CInt((Width - loading_ProgressPanel.Width) / 2), CInt((Height - loading_ProgressPanel.Height) / 2))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Sub

    ''' <summary>
    ''' Puts a progress-bar editor on columnName of the grid for the current tab, with a range from
    ''' 0 to maximum.
    ''' </summary>
    Private Sub ConvertToProgressBar(maximum As Double, columnName As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {maximum, columnName}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim pb As New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar With {
                    .Minimum = 0,
                    .Maximum = CType(maximum, Integer),
                    .ShowTitle = True,
                    .PercentView = False
                }

            ' Veltalix's tab is added first in Load, so index 0 is Veltalix only when it is enabled.
            ' In every other case, including Veltalix disabled, the Avid grid gets the editor.
            ' columnName must exist in the chosen grid.
            If tabControlMain.SelectedIndex = 0 AndAlso _enableVeltalix Then

                Me.dataViewMaster_GridView.Columns(columnName).ColumnEdit = pb
            Else

                ' Columns(name) yields Nothing for an unknown name, so a wrong columnName fails
                ' here with NullReferenceException.
                Me.dataViewMaster_GridView_Avid.Columns(columnName).ColumnEdit = pb
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Sub
    ''' <summary>
    ''' Scales each RGB channel by factor and clamps the top at 255. A factor below 1 darkens the
    ''' colour and above 1 brightens it. Example: (100, 150, 200) at 1.5 gives (150, 225, 255).
    ''' </summary>
    Private Function AdjustBrightness(baseColor As Color, factor As Single) As Color
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {baseColor, factor}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim r As Integer = Math.Min(255, CInt(baseColor.R * factor))
            Dim g As Integer = Math.Min(255, CInt(baseColor.G * factor))
            Dim b As Integer = Math.Min(255, CInt(baseColor.B * factor))
            ' The three-argument FromArgb always returns an opaque colour, so the base colour's
            ' alpha is dropped. A negative factor gives negative channels, and FromArgb throws
            ' ArgumentException for those.
            Return Color.FromArgb(r, g, b)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Function

    Private Function GetListOfIdsParams(ids As List(Of Integer)) As OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {ids}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim spParamsc = New ArrayList()
            For Each id In ids
                spParamsc.Add(New OleDbParameter("@Id", OleDbType.Integer) With {.Value = id, .Direction = ParameterDirection.Input})
            Next

            ' ToArray with a type argument turns the untyped ArrayList into an OleDbParameter
            ' array that the cast can accept.
            Return CType(spParamsc.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Function

    Private Function FillDataSet(ByRef ds As DataSet, spName As String, tableName As String, Optional ByRef spParams() As OleDbParameter = Nothing) As Object
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {ds, spName, tableName, spParams}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim sError As String = ""

            ' Because spParams is ByRef, a caller that passed Nothing gets its variable replaced
            ' by this empty array.
            spParams = If(spParams, {})

            ' The method throws only when the fill reports failure and also returns error text. A
            ' failure with an empty sError returns ds unchanged and raises nothing.
            If Not Globals.DT.ExecuteSPFill(spName, spParams, tableName, ds, sError) And sError <> "" Then
                Throw New Exception(sError)
            End If

            Return ds
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Function


    Private Function FillDataSetForBatches(ByRef ds As DataSet, detailsSPName As String, detailsTableName As String, ByRef BatchIDs As List(Of Integer), Optional ByRef spParams() As OleDbParameter = Nothing) As Object
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {ds, detailsSPName, detailsTableName, BatchIDs, spParams}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            ' The dictionary key string is passed on with its table. The batch key here is
            ' "@BatchIDs", while FillDataSetForPayments uses "@BatchesIDs".
            Dim TablesListIds = New Dictionary(Of String, DataTable) From {
                {"@BatchIDs", BuildIdIdListDatatable(BatchIDs)}
            }

            Return FillDataSetForTableInputs(TablesListIds, ds, detailsSPName, detailsTableName, spParams)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Function

    Private Function FillDataSetForPayments(ByRef ds As DataSet, detailsSPName As String, detailsTableName As String, ByRef PaymentsIDs As List(Of Integer), ByRef BatchIDs As List(Of Integer), Optional ByRef spParams() As OleDbParameter = Nothing) As Object
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {ds, detailsSPName, detailsTableName, PaymentsIDs, BatchIDs, spParams}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try


            ' Both id lists become separate one-column tables in one call. BatchIDs is passed
            ' ByRef but is only read.
            Dim TablesListIds = New Dictionary(Of String, DataTable) From {
                {"@PaymentsIDs", BuildIdIdListDatatable(PaymentsIDs)},
                {"@BatchesIDs", BuildIdIdListDatatable(BatchIDs)}
            }

            Return FillDataSetForTableInputs(TablesListIds, ds, detailsSPName, detailsTableName, spParams)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Function

    Private Function FillDataSetForTableInputs(tablesListIds As Dictionary(Of String, DataTable), ByRef ds As DataSet, detailsSPName As String, detailsTableName As String, Optional ByRef spParams() As OleDbParameter = Nothing) As Object
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {tablesListIds, ds, detailsSPName, detailsTableName, spParams}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim sError As String = ""

            spParams = If(spParams, {})

            ' Same error rule as FillDataSet: failure with empty error text does not throw.
            If Not Globals.DT.ExecuteSPFillWithTableInputs(tablesListIds, spParams, detailsSPName, detailsTableName, ds, sError) And sError <> "" Then
                Throw New Exception(sError)
            End If

            Return ds
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Function

    ''' <summary>
    ''' Links masterKey to detailsKey so the grid can show detail rows under each master row. If
    ''' either table or column is missing, no relation is added and ds is returned as it was.
    ''' </summary>
    Private Function BuildMasterDetailRelationship(ByRef ds As DataSet, masterTableName As String, detailsTableName As String, masterKey As String, detailsKey As String, relationName As String) As Object
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {ds, masterTableName, detailsTableName, masterKey, detailsKey, relationName}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            ' DataSet.Tables and Columns return Nothing for unknown names, so the null-conditional
            ' access turns a missing table into a Nothing column instead of an exception.
            Dim masterColumn As DataColumn = ds.Tables(masterTableName)?.Columns(masterKey)
            Dim detailsColumn As DataColumn = ds.Tables(detailsTableName)?.Columns(detailsKey)

            If masterColumn IsNot Nothing AndAlso detailsColumn IsNot Nothing Then
                ' createConstraints False adds no unique or foreign-key constraints. Detail rows
                ' whose key has no master row are allowed and simply appear under no parent.
                Dim relation As New DataRelation(relationName, masterColumn, detailsColumn, False)
                ' Relation names must be unique in the DataSet. Calling this again with the same
                ' relationName throws, which is logged and rethrown.
                ds.Relations.Add(relation)
            End If

            Return ds
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Function


    ''' <summary>
    ''' Turns the list into a table with one Integer column "ID" and one row per value. Order and
    ''' duplicates are kept, and an empty list yields an empty table.
    ''' </summary>
    Public Function BuildIdIdListDatatable(idValues As List(Of Integer)) As DataTable
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.AP Automation", {idValues}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dt As New DataTable("IdListTable")
            dt.Columns.Add("ID", GetType(Integer))

            idValues.ForEach(Sub(v) dt.Rows.Add(v))

            Return dt
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")

        End Try
    End Function


    ''' <summary>
    ''' Runs the form's first load once, on the refresh timer's first tick after Load: it stops the
    ''' timer and opens the batches group of each enabled provider. The initial-load flags tell the
    ''' group-changed handlers that this switch is the first load, which they skip.
    ''' </summary>
    Private NotInheritable Class LoadTimerContext
        ''' <summary>
        ''' Set in Load before the timer starts, and used to reach the form's provider flags and
        ''' group selectors.
        ''' </summary>
        Public Owner As frmAPAutomation
        Public RefreshTimer As System.Windows.Forms.Timer

        Public Sub RefreshTimer_Tick(sender As Object, e As EventArgs)
            ' Stopping the timer first makes this handler a one-shot; without it the batches
            ' groups would be reselected every second.
            RefreshTimer.Stop()
            If Owner._enableVeltalix Then
                ' Each flag is set before its selector runs, because the group-changed handlers
                ' read it during that call.
                Owner._isInitialLoadVeltalix = True
                Owner.SelectVeltalixBatchesGroup(True)
            End If
            If Owner._enableAvid Then
                Owner._isInitialLoadAvid = True
                Owner.SelectAvidBatchesGroup(True)
            End If
        End Sub
    End Class

End Class
