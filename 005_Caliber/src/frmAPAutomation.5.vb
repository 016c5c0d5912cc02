' Loads Avid batch and payment data for the AP automation form and shows it in one shared grid,
' with a status chart and a date-range filter. SelectAvidBatchesGroup and SelectAvidPaymentGroup
' activate a navigation group, call LoadAvidBatches or LoadAvidPayments, and move the single
' status chart control under the active group. Each loader fills currentViewStatusInfo from a
' status procedure, then fills a DataSet from stored procedures using the date editors (plus a
' batch filter for payments), maps rows to model lists and rebinds the grid. Every method records
' entry, timing and faults with MethodTimeLogger and rethrows, so callers still see the failure.
Imports APClasses
Imports CDAcha
Imports CommonClasses
Imports CommonObjects
Imports CaliberData

Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraNavBar
Imports EO.Pdf
Imports AlmeVo.Constants
Imports AlmeVo.Globals
Imports AlmeVo.xFunctions
Imports AlmeVo.xNullFunctions
Imports Newtonsoft.Json
Imports Reports
Imports Reports.xFunctions
Imports Serilog
Imports SharedObjects
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports ControlsLib

Partial Public Class frmAPAutomation
    Inherits XtraForm


#Region "Grid"

    ''' <summary>
    ''' For row menus only, the form's own context menu strip opens at the mouse position, converted
    ''' to grid client coordinates. Setting e.Allow to False suppresses the grid's built-in menu so
    ''' the two don't both appear. Column header, footer and group panel menus keep their default
    ''' behaviour.
    ''' </summary>
    Private Sub dataViewMaster_GridView_Avid_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles dataViewMaster_GridView_Avid.PopupMenuShowing
        ' Same pattern as every method here: Enter logs the arguments, Fault logs the exception
        ' before it is rethrown, and the Finally block logs elapsed milliseconds even when the
        ' body throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {sender, e})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            If e.MenuType = GridMenuType.Row Then
                contextMenuStrip_Avid.Show(dataView_GridControl_Avid, dataView_GridControl_Avid.PointToClient(MousePosition))
                e.Allow = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

#End Region

#Region "Date Filter"

    Private Sub dateFilterFrom_DateEdit_Avid_EditValueChanged(sender As Object, e As EventArgs) Handles dateFilterFrom_DateEdit_Avid.EditValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {sender, e})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            ' Keeps the To date from being picked earlier than the From date; for example, a From
            ' of the 10th makes the 10th the earliest selectable To. Only a change to From applies
            ' this rule; changing To never constrains From.
            dateFilterTo_DateEdit_Avid.Properties.MinValue = dateFilterFrom_DateEdit_Avid.DateTime
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

#End Region

#Region "Navigation"

    ''' <summary>
    ''' With forceGroupActivation False, the active group is left as it is and only the data and
    ''' chart placement are refreshed.
    ''' </summary>
    Private Sub SelectAvidBatchesGroup(Optional forceGroupActivation As Boolean = False)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {forceGroupActivation})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            If forceGroupActivation Then
                navView_NavBarControl_Avid.ActiveGroup = navViewBatchesMenuItem_NavBarGroup_Avid
            End If
            LoadAvidBatches()
            ' A control has one parent, so the shared chart is taken out of the payments container
            ' and added to the batches container, making it appear under whichever group is
            ' showing. Remove does nothing if the chart is not currently there.
            navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid.Controls.Remove(navViewStatus_ChartControl_Avid)
            navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.Controls.Add(navViewStatus_ChartControl_Avid)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' filteredByBatch_Avid is only ever set to True here. A False argument leaves it at its
    ''' previous value. A Nothing batchId loads every payment in the date range.
    ''' </summary>
    Private Sub SelectAvidPaymentGroup(Optional forceGroupActivation As Boolean = False, Optional batchId As Integer? = Nothing)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {forceGroupActivation, batchId})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            If forceGroupActivation Then
                filteredByBatch_Avid = forceGroupActivation
                navView_NavBarControl_Avid.ActiveGroup = navViewPaymentsMenuItem_NavBarGroup_Avid
            End If
            LoadAvidPayments(batchId)

            ' Mirror of the batch view: the status chart moves from the batches container into the
            ' payments container.
            navViewBatchesContentContainer_NavBarGroupControlContainer_Avid.Controls.Remove(navViewStatus_ChartControl_Avid)
            navViewTransactionsContentContainer_NavBarGroupControlContainer_Avid.Controls.Add(navViewStatus_ChartControl_Avid)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

#End Region

#Region "View Batches"

    ''' <summary>
    ''' The status chart is filled before the grid data. Both calls build their parameters
    ''' separately from the same date editors.
    ''' </summary>
    Private Sub LoadAvidBatches()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation")
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                ' The inner Try guarantees ResumeLayout and SetLoading(False) run even when a
                ' query fails. The error is then logged twice: once by _logger here and once by
                ' the outer Fault handler.
                SetLoading(True)
                Me.SuspendLayout()
                currentViewStatusInfo = FillAvidBatchesStatusChart(GetAvidDateRangeParams())

                Dim ds As New DataSet()
                ds = FillDataSet(ds, "[AP_GetAvidBatches_APAutomation]", "AvidBatch", GetAvidDateRangeParams())

                Dim batchIds As New List(Of Integer)
                Dim dt1 As DataTable = ds.Tables("AvidBatch")

                ' An empty result only warns; execution continues so the grid is rebound to an
                ' empty list and rows from the previous load are cleared.
                If dt1.Rows.Count = 0 Then MsgBox("No Avid batches found for the selected date range!", vbExclamation, gBrandName)

                For Each dr As DataRow In dt1.Rows
                    If iNull(dr("BatchId"), 0, True) > 0 Then
                        batchIds.Add(iNull(dr("BatchId"), 0, True))
                    End If
                Next

                Dim lst = PopulateAvidBatchesModel(ds, "AvidBatch")
                ConfigureAvidBatchesColumns(lst)

                ' Resetting the payments caption removes any "*Payments (batch: N)" marker left by
                ' a batch-filtered payment load.
                dateFilter_Button_Avid.Text = "Load Batches"
                navViewPaymentsMenuItem_NavBarGroup_Avid.Caption = "Payments"
            Catch ex As Exception
                _logger.Error(ex, "Error while loading the batches")
                Throw
            Finally
                Me.ResumeLayout()
                SetLoading(False)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one AvidBatch per row of the named table. Missing values become defaults through the
    ''' iNull, sNull and fNull helpers with 0 as the fallback, while ToNullableDate keeps empty
    ''' dates as nullable. The DataSet is passed ByRef but never reassigned.
    ''' </summary>
    Private Function PopulateAvidBatchesModel(ByRef dtBatches As DataSet, masterTable As String) As List(Of AvidBatch)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {dtBatches, masterTable})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim batches As New List(Of AvidBatch)()

            For Each dtr As DataRow In dtBatches.Tables(masterTable).Rows
                Dim batch As AvidBatch = New AvidBatch() With {
                        .BatchId = iNull(dtr("BatchId"), 0, True),
                        .BatchStatus = sNull(dtr("BatchStatus"), 0, True),
                        .DateCreated = ToNullableDate(dtr("DateCreated")),
                        .AvidBatchId = sNull(dtr("AvidBatchId"), 0, True),
                        .LastModified = ToNullableDate(dtr("LastModified")),
                        .TotalPayments = iNull(dtr("TotalPayments"), 0, True),
                        .TotalAmount = fNull(dtr("TotalAmount"), 0, True),
                        .Notes = sNull(dtr("Notes"), 0, True)
                        }

                batches.Add(batch)
            Next
            Return batches
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' PopulateColumns regenerates the grid columns from the AvidBatch properties on every load.
    ''' Each name used below must therefore match a property name exactly.
    ''' </summary>
    Private Sub ConfigureAvidBatchesColumns(batches As List(Of AvidBatch))
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {batches})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            ' Only detail levels defined in the grid's level tree are shown, so the flat batch
            ' list gets no automatic child views.
            dataView_GridControl_Avid.ShowOnlyPredefinedDetails = True
            dataView_GridControl_Avid.DataSource = batches
            dataView_GridControl_Avid.MainView.PopulateColumns()

            Dim columns As GridColumnCollection = dataViewMaster_GridView_Avid.Columns
            columns("BatchId").Width = 100
            columns("BatchStatus").Width = 150
            columns("AvidBatchId").Width = 110
            columns("DateCreated").Width = 110
            columns("DateCreated").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            columns("DateCreated").DisplayFormat.FormatString = "M/d/yyyy"
            columns("LastModified").Width = 110
            columns("LastModified").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            columns("LastModified").DisplayFormat.FormatString = "M/d/yyyy"
            columns("TotalPayments").Width = 110
            columns("TotalAmount").Width = 110
            columns("TotalAmount").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ' The "c2" format shows currency with two decimals; 1234.5 displays as $1,234.50 under
            ' a US culture.
            columns("TotalAmount").DisplayFormat.FormatString = "c2"

            columns("Notes").MinWidth = 100
            ' Notes absorbs whatever width the fixed-width columns leave, but never drops below
            ' 100 pixels.
            dataViewMaster_GridView_Avid.AutoFillColumn = columns("Notes")

            ' The guard is required because Max throws on an empty sequence. Each column passes
            ' its largest value; for example, batches with 5, 20 and 10 payments pass 20 for
            ' TotalPayments.
            If batches.Count > 0 Then
                ConvertToProgressBar(batches.Max(Function(b) b.TotalPayments), "TotalPayments")
                ConvertToProgressBar(batches.Max(Function(b) b.TotalAmount), "TotalAmount")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the batch status procedure into a "StatusInfo" table. It then hands the DataSet, the
    ''' procedure name and the "Batch Status" title to FillStatusChartAvid. The returned dictionary
    ''' is stored by LoadAvidBatches in currentViewStatusInfo.
    ''' </summary>
    Private Function FillAvidBatchesStatusChart(ByVal dbParams() As OleDb.OleDbParameter) As Dictionary(Of String, StatusInfo)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {dbParams})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sp As String = "[AP_GetAvidBatchesStatusChartInfo_APAutomation]"
            Dim statusTitle As String = "Batch Status"
            Dim ds As New DataSet
            ds = FillDataSet(ds, sp, "StatusInfo", dbParams)
            Return FillStatusChartAvid(ds, sp, statusTitle)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' A new parameter array is built on each call. In ADO.NET an OleDbParameter cannot belong to
    ''' two command parameter collections at once, so the chart query and the grid query each need
    ''' their own objects. OleDb binds parameters by position, so StartDate must stay ahead of
    ''' EndDate to match the procedures.
    ''' </summary>
    Private Function GetAvidDateRangeParams(Optional batchId As Integer? = Nothing) As OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {batchId})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim params As ArrayList = New ArrayList()
            params.Add(New OleDbParameter("@StartDate", OleDbType.Date) With {.Value = dateFilterFrom_DateEdit_Avid.DateTime, .Direction = ParameterDirection.Input})
            params.Add(New OleDbParameter("@EndDate", OleDbType.Date) With {.Value = dateFilterTo_DateEdit_Avid.DateTime, .Direction = ParameterDirection.Input})
            ' The typed ToArray overload yields an array of OleDbParameter elements, which can be
            ' returned as OleDbParameter().
            Return params.ToArray(GetType(OleDbParameter))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

#End Region

#Region "View Payments"

    ''' <summary>
    ''' The master payments table is loaded first. Its distinct ids then drive three detail queries,
    ''' and each detail table is added to the same DataSet and related back by PaymentId. The
    ''' relation names given here are the ones passed to PopulateAvidPaymentsModel and
    ''' ConfigureAvidPaymentColumns, so all of them must agree.
    ''' </summary>
    Private Sub LoadAvidPayments(Optional batchId As Integer? = Nothing)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", {batchId})
        Dim methodStopWatch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                SetLoading(True)
                Me.SuspendLayout()
                currentViewStatusInfo = FillAvidPaymentsStatusChart(GetAvidAllParams(batchId))

                Dim ds As New DataSet()
                ds = FillDataSet(ds, "[AP_GetAvidPayments_APAutomation]", "AvidBatchPayments", GetAvidAllParams(batchId))

                Dim dt1 As DataTable = ds.Tables("AvidBatchPayments")
                ' HashSets remove duplicates: three rows for payment 7 in batch 3 contribute one 7
                ' and one 3. Ids that are null or 0 are skipped.
                Dim paymentIds As New HashSet(Of Integer)()
                Dim batchIds As New HashSet(Of Integer)()

                If dt1.Rows.Count = 0 Then MsgBox("No payments found for the selected date range!", vbExclamation, gBrandName)

                For Each dr As DataRow In dt1.Rows
                    Dim paymentId As Integer = iNull(dr("PaymentId"), 0, True)
                    If paymentId > 0 Then
                        paymentIds.Add(paymentId)
                    End If

                    Dim batchId1 As Integer = iNull(dr("BatchId"), 0, True)
                    If batchId1 > 0 Then
                        batchIds.Add(batchId1)
                    End If
                Next

                Dim paymentIdsList As List(Of Integer) = paymentIds.ToList()
                Dim batchIdsList As List(Of Integer) = batchIds.ToList()

                ' Each detail table must be filled before its relation is built, because the
                ' relation needs both tables in the DataSet. When no payments were found, the id
                ' lists are empty.
                ds = FillDataSetForPayments(ds, "[AP_GetAvidPaymentsHistory_APAutomation]", "AvidBatchPaymentsHistory", paymentIdsList, batchIdsList)
                ds = BuildMasterDetailRelationship(ds, "AvidBatchPayments", "AvidBatchPaymentsHistory", "PaymentId", "PaymentId", "PaymentHistoryDetails")

                ds = FillDataSetForPayments(ds, "[AP_GetAvidPaymentsInvoices_APAutomation]", "Invoices", paymentIdsList, batchIdsList)
                ds = BuildMasterDetailRelationship(ds, "AvidBatchPayments", "Invoices", "PaymentId", "PaymentId", "Invoices")

                ds = FillDataSetForPayments(ds, "[AP_GetAvidChildPayments_APAutomation]", "AvidChildPayments", paymentIdsList, batchIdsList)
                ds = BuildMasterDetailRelationship(ds, "AvidBatchPayments", "AvidChildPayments", "PaymentId", "PaymentId", "ChildPayments")

                Dim lst = PopulateAvidPaymentsModel(ds, "AvidBatchPayments", "PaymentHistoryDetails", "Invoices", "ChildPayments")
                ConfigureAvidPaymentColumns(lst, "PaymentHistoryDetails", "Invoices", "ChildPayments")

                dateFilter_Button_Avid.Text = "Load Payments"
                ' A batch-filtered load marks the caption; for example, batchId 42 gives
                ' "*Payments (batch: 42)". An unfiltered load restores plain "Payments".
                If batchId IsNot Nothing Then
                    navViewPaymentsMenuItem_NavBarGroup_Avid.Caption = $"*Payments (batch: {batchId})"
                Else
                    navViewPaymentsMenuItem_NavBarGroup_Avid.Caption = "Payments"
                End If

            Catch ex As Exception
                _logger.Error(ex, "Error while loading the payments")
                Throw
            Finally
                Me.ResumeLayout()
                SetLoading(False)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopWatch.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

#End Region

End Class
