' Loads the form's two grid views: Veltalix batches with their status history, and payments with
' their history and invoices. A double-clicked invoice row opens the invoice entry form. Both
' loaders follow the same path: fill the status chart into currentViewStatusInfo, query the master
' rows, collect their positive ids, query the detail tables for those ids, relate the tables in
' one DataSet, map the rows to model objects, and bind the grid. Every method is wrapped the same
' way: MethodTimeLogger.Enter, then Fault and rethrow on error, and in Finally it logs the elapsed
' milliseconds.
Imports APClasses
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports APClasses.Enums
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports APVBCheckPrinting
Imports Serilog
Imports LogUtil
Partial Public Class frmAPAutomation
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Acts only on a double-click (Clicks &gt; 1), and only when the clicked row object is an
    ''' APClasses.Invoices, so a click on any other row type does nothing. The row is read from the
    ''' view passed as sender, because the row handle belongs to the view that raised the event.
    ''' </summary>
    Private Sub dataViewDetails_Invoices_GridView_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles dataViewDetails_Invoices_GridView.RowClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew
        Try
            If e.Clicks > 1 Then
                Dim grid As GridView = CType(sender, GridView)
                Dim rowData = grid.GetRow(e.RowHandle)
                If TypeOf rowData Is APClasses.Invoices Then
                    Dim invoice As APClasses.Invoices = rowData
                    Dim invoiceId As Integer? = invoice?.InvoiceId
                    ' Opens the form only when an id was actually read; otherwise the click is
                    ' silently ignored.
                    If invoiceId.HasValue Then OpenInvoiceDetailForm(invoiceId.Value)
                End If
            End If
        Catch ex As Exception
            ' Throw rethrows the same exception after it is logged. The Finally block still
            ' records the elapsed time when the handler fails.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Shows invoice entry modally for the given id. Using disposes the form once ShowDialog
    ''' returns, so the caller blocks until the user closes it.
    ''' </summary>
    Private Sub OpenInvoiceDetailForm(invoiceId As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {invoiceId}, False)
        Dim timer = Stopwatch.StartNew
        Try
            Using frmInvoiceEntry As New AP___Invoice_Entry.frmInvoiceEntry(0, 0, invoiceId, gUsr, False, Nothing)
                frmInvoiceEntry.ShowDialog()
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid as the batch view for the date range in the two date editors, with one
    ''' history detail level under each batch.
    ''' </summary>
    Private Sub LoadBatches()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", False)
        Dim timer = Stopwatch.StartNew
        Try
            Try
                ' Turning on the loading state and suspending layout is paired with the Finally
                ' block below. A failed query therefore never leaves the form suspended or stuck
                ' in the loading state.
                SetLoading(True)
                SuspendLayout()

                ' Each call to GetVeltalixDateRangeParams builds new parameter objects, so the
                ' chart query and the batch query never share parameter instances.
                currentViewStatusInfo = FillBatchesStatusChart(GetVeltalixDateRangeParams())

                Dim dtBatches As New DataSet
                dtBatches = FillDataSet(dtBatches, "[AP_GetVeltalixBatches_APAutomation]", "VeltalixBatch", GetVeltalixDateRangeParams)
                Dim batchIds As New List(Of Integer)

                Dim dtTable As DataTable = dtBatches.Tables("VeltalixBatch")

                ' An empty result only shows a warning. Loading continues, so the grid is rebound
                ' to an empty list and the progress-bar step is skipped.
                If dtTable.Rows.Count = 0 Then
                    MsgBox("No Veltalix batches found for the selected date range!", vbExclamation, AlmeVo.Globals.gBrandName)
                End If

                For Each dRow As DataRow In dtTable.Rows
                    ' iNull turns a null BatchId into 0, so null or non-positive ids are left out
                    ' of the history query. The list keeps duplicates if a batch id appears in
                    ' more than one row.
                    If iNull(dRow("BatchId"), 0, True) > 0 Then
                        batchIds.Add(iNull(dRow("BatchId"), 0, True))
                    End If
                Next

                ' Adds the history rows for the collected ids as a second table in the same
                ' DataSet, which the relation built next requires.
                dtBatches = FillDataSetForBatches(dtBatches, "[AP_GetVeltalixBatchesHistory_APAutomation]", "VeltalixBatchHistory", batchIds, Nothing)

                ' The relation name must match the GetChildRows name in PopulateBatchesModel, the
                ' LevelTree node in ConfigureBatchesColumns and the
                ' VeltalixBatch.BatchHistoryDetails property, or no history detail level appears.
                dtBatches = BuildMasterDetailRelationship(dtBatches, "VeltalixBatch", "VeltalixBatchHistory", "BatchId", "BatchId", "BatchHistoryDetails")

                ' PopulateBatchesModel declares no return type, so this Object is converted to
                ' List(Of VeltalixBatch) only at runtime by ConfigureBatchesColumns.
                Dim veltalixBatches As Object = PopulateBatchesModel(dtBatches, "VeltalixBatch", "BatchHistoryDetails")
                'Pass veltalixBatches Model to the grid to display
                ConfigureBatchesColumns(veltalixBatches, "BatchHistoryDetails")

                ' Resets the caption to plain "Payments", which clears the batch marker that
                ' LoadPayments adds when it is filtered to one batch.
                dateFilter_Button.Text = "Load Batches"
                navViewPaymentsMenuItem_NavBarGroup_Veltalix.Caption = "Payments"

            Catch ex As Exception
                ' Writes a readable message to the form logger. The outer catch then records the
                ' method fault, so one failure is logged twice before it propagates.
                _logger.Error(ex, "Error while loading the batches")
                Throw
            Finally
                ResumeLayout()
                SetLoading(False)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Turns each master row into a VeltalixBatch, with its history rows attached through the named
    ''' relation. The nullable columns become 0 or a default through the iNull, sNull and fNull
    ''' helpers. Master dates go through ToNullableDate, while the history DateCreated uses dNull.
    ''' </summary>
    Private Function PopulateBatchesModel(ByRef dtBatches As DataSet, masterTable As String, detailsHistoryRelation As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {dtBatches, masterTable, detailsHistoryRelation}, False)
        Dim timer = Stopwatch.StartNew
        Try
            Dim VeltalixBatches As New List(Of VeltalixBatch)

            ' A missing table name makes Tables return Nothing, which fails here with a
            ' NullReferenceException.
            For Each dt As DataRow In dtBatches.Tables(masterTable).Rows
                Dim batchModel = New VeltalixBatch With {
                    .BatchId = iNull(dt("BatchId"), 0, True),
                    .ClientName = sNull(dt("ClientName"), 0, True),
                    .BatchStatus = sNull(dt("BatchStatus"), 0, True),
                    .RelatedBatchId = iNull(dt("RelatedBatchId"), 0, True),
                    .DateCreated = ToNullableDate(dt("DateCreated")),
                    .LastModified = ToNullableDate(dt("LastModified")),
                    .TotalPayments = iNull(dt("TotalPayments"), 0, True),
                    .TotalAmount = fNull(dt("TotalAmount"), 0, True, Nothing),
                    .Notes = sNull(dt("Notes"), 0, True)
                    }

                ' Always set, so a batch with no history gets an empty list rather than Nothing.
                ' GetChildRows throws an ArgumentException if the relation name is not in the
                ' DataSet.
                batchModel.BatchHistoryDetails = New List(Of VeltalixBatchHistory)
                For Each detailDt As DataRow In dt.GetChildRows(detailsHistoryRelation)
                    Dim veltalixBatchHistoryDetail = New VeltalixBatchHistory With {
                        .BatchHistoryId = iNull(detailDt("BatchHistoryId"), 0, True),
                        .BatchId = iNull(detailDt("BatchId"), 0, True),
                        .BatchStatus = sNull(detailDt("BatchStatus"), 0, True),
                        .DateCreated = dNull(detailDt("DateCreated"), 0, True),
                        .Notes = sNull(detailDt("Notes"), 0, True)
                        }
                    batchModel.BatchHistoryDetails.Add(veltalixBatchHistoryDetail)
                Next

                VeltalixBatches.Add(batchModel)
            Next

            Return VeltalixBatches
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    Private Function GetVeltalixDateRangeParams(Optional batchId As Integer? = Nothing) As OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {batchId}, False)
        Dim timer = Stopwatch.StartNew
        Try
            Dim parms = New ArrayList()

            parms.Add(New OleDbParameter("@StartDate", OleDbType.Date) With {.Value = dateFilterFrom_DateEdit.DateTime, .Direction = ParameterDirection.Input})
            parms.Add(New OleDbParameter("@EndDate", OleDbType.Date) With {.Value = dateFilterTo_DateEdit.DateTime, .Direction = ParameterDirection.Input})

            ' The ArrayList is converted to a typed array, which DirectCast can then treat as
            ' OleDbParameter().
            Return DirectCast(parms.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' Binds the batch list to the grid and sizes and formats its columns. Columns are looked up by
    ''' the VeltalixBatch property names, so renaming a property breaks these lookups.
    ''' </summary>
    Private Sub ConfigureBatchesColumns(batches As List(Of VeltalixBatch), detailsHistoryRelation As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {batches, detailsHistoryRelation}, False)
        Dim timer = Stopwatch.StartNew
        Try

            ' With ShowOnlyPredefinedDetails set, the grid shows only the detail levels registered
            ' in LevelTree. The node keyed by the relation name maps the BatchHistoryDetails list
            ' to the history view.
            Me.dataView_GridControl.ShowOnlyPredefinedDetails = True
            dataView_GridControl.LevelTree.Nodes.Add(detailsHistoryRelation, dataViewDetails_BatchHistory_GridView)

            dataView_GridControl.DataSource = batches
            ' Creates one column per public property of the bound items. It must run after
            ' DataSource is set, or there are no columns to look up below.
            dataView_GridControl.MainView.PopulateColumns()

            Dim cols As GridColumnCollection = dataViewMaster_GridView.Columns
            cols("BatchId").Width = 80
            cols("ClientName").Width = 150
            cols("BatchStatus").Width = 150
            cols("RelatedBatchId").Width = 100
            cols("DateCreated").Width = 80
            cols("DateCreated").DisplayFormat.FormatType = FormatType.DateTime
            cols("DateCreated").DisplayFormat.FormatString = "M/d/yyyy"
            cols("LastModified").Width = 80
            cols("LastModified").DisplayFormat.FormatType = FormatType.DateTime
            cols("LastModified").DisplayFormat.FormatString = "M/d/yyyy"
            cols("TotalPayments").Width = 100
            cols("TotalAmount").Width = 80
            cols("TotalAmount").DisplayFormat.FormatType = FormatType.Numeric
            ' "c2" is currency with two decimals, so 1234.5 shows as $1,234.50 under an en-US
            ' culture.
            cols("TotalAmount").DisplayFormat.FormatString = "c2"
            cols("Notes").MinWidth = 200
            ' Notes stretches to fill any leftover width, and its MinWidth of 200 keeps it
            ' readable on narrow windows.
            dataViewMaster_GridView.AutoFillColumn = cols("Notes")
            ' Max throws an InvalidOperationException on an empty sequence, so the progress-bar
            ' columns are set up only when there is at least one batch.
            If batches.Count > 0 Then
                ConvertToProgressBar(batches.Max(Function(b) b.TotalPayments), "TotalPayments")
                ConvertToProgressBar(batches.Max(Function(b) b.TotalAmount), "TotalAmount")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid as the payment view, with two detail levels under each payment: history
    ''' and invoices. A batchId narrows the view to that batch through GetVeltalixAllParams.
    ''' </summary>
    Private Sub LoadPayments(Optional batchId As Integer? = Nothing)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {batchId}, False)
        Dim timer = Stopwatch.StartNew
        Try
            Try
                SetLoading(True)
                SuspendLayout()

                currentViewStatusInfo = FillPaymentsStatusChart(GetVeltalixAllParams(batchId))

                Dim dtPayments As New DataSet
                Dim dtTable As DataTable
                dtPayments = FillDataSet(dtPayments, "[AP_GetVeltalixPayments_APAutomation]", "VeltalixBatchPayments", GetVeltalixAllParams(batchId))
                dtTable = dtPayments.Tables("VeltalixBatchPayments")
                ' HashSets drop repeated ids before the detail queries. For example, rows
                ' (PaymentId 5, BatchId 2) and (6, 2) give the payment ids {5, 6} and the batch
                ' ids {2}.
                Dim paymentIds As New HashSet(Of Integer)
                Dim batchIds As New HashSet(Of Integer)
                ' As in LoadBatches, the warning does not stop loading, so the grid is rebound to
                ' an empty model.
                If dtTable.Rows.Count = 0 Then
                    MsgBox("No payments found for the selected date range!", vbExclamation, AlmeVo.Globals.gBrandName)
                End If
                For Each dRow As DataRow In dtTable.Rows
                    Dim paymentId As Integer = iNull(dRow("PaymentId"), 0, True)
                    If paymentId > 0 Then
                        paymentIds.Add(paymentId)
                    End If
                    Dim batch As Integer = iNull(dRow("BatchId"), 0, True)
                    If batch > 0 Then
                        batchIds.Add(batch)
                    End If
                Next
                Dim paymentsList As List(Of Integer) = paymentIds.ToList()
                Dim batchesList = batchIds.ToList()

                ' Each detail table must be filled before BuildMasterDetailRelationship links it
                ' to VeltalixBatchPayments by PaymentId. The relation names passed here must match
                ' those given to PopulatePaymentsModel and ConfigurePaymentColumns.
                dtPayments = FillDataSetForPayments(dtPayments, "[AP_GetVeltalixPaymentsHistory_APAutomation]", "VeltalixBatchPaymentsHistory", paymentsList, batchesList, Nothing)
                dtPayments = BuildMasterDetailRelationship(dtPayments, "VeltalixBatchPayments", "VeltalixBatchPaymentsHistory", "PaymentId", "PaymentId", "PaymentHistoryDetails")

                ' The invoice relation takes the same name as its table, "Invoices". That same
                ' name is passed as the invoice level to the model and the grid.
                dtPayments = FillDataSetForPayments(dtPayments, "[AP_GetVeltalixPaymentsInvoices_APAutomation]", "Invoices", paymentsList, batchesList, Nothing)
                dtPayments = BuildMasterDetailRelationship(dtPayments, "VeltalixBatchPayments", "Invoices", "PaymentId", "PaymentId", "Invoices")

                Dim batchPayments As Object = PopulatePaymentsModel(dtPayments, "VeltalixBatchPayments", "PaymentHistoryDetails", "Invoices")
                'Pass veltalixBatches Model to the grid to display
                ConfigurePaymentColumns(batchPayments, "PaymentHistoryDetails", "Invoices")

                dateFilter_Button.Text = "Load Payments"
                ' With no batch, the caption is "Payments". With batch 42 it becomes "*Payments
                ' (batch: 42)", and the asterisk marks a filtered view until LoadBatches resets
                ' it.
                If batchId Is Nothing Then
                    navViewPaymentsMenuItem_NavBarGroup_Veltalix.Caption = "Payments"
                Else
                    navViewPaymentsMenuItem_NavBarGroup_Veltalix.Caption = $"*Payments (batch: {batchId})"
                End If

            Catch ex As Exception
                ' Logs a readable message before the outer catch records the method fault. Both
                ' catches rethrow the exception.
                _logger.Error(ex, "Error while loading the payments")
                Throw
            Finally
                ResumeLayout()
                SetLoading(False)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

End Class
