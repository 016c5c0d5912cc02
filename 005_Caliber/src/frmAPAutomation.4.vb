' Turns payment data from a DataSet into view models and binds them to a master-detail grid. It
' also fills a status chart from stored-procedure results and opens detail dialogs for Avid grid
' rows. GetVeltalixAllParams reads the date filter controls into parameters, and the two chart
' methods run their procedure into a "StatusInfo" table. FillStatusChartVeltalix then draws that
' table on the shared chart and returns the statuses keyed by name. The list from
' PopulatePaymentsModel is what ConfigurePaymentColumns binds, and both take the same relation
' names. Every method uses one timing pattern: log entry, record any fault and rethrow, and log
' elapsed time in Finally.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports APClasses
Imports AlmeVo
Imports DevExpress.Charts.Native
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSpellChecker.Parser
Imports DevExpress.XtraLayout
Imports EO.Base
Imports ioPDFDocument = iTextSharp.text.pdf.PdfDocument
Imports Serilog
Imports DevExpress.Pdf.Native.BouncyCastle.Utilities
Imports DevExpress.Utils.VisualEffects
Imports DevExpress.XtraBars

Partial Public Class frmAPAutomation
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Model Population (Common)"
    ''' <summary>
    ''' Walks each master row and its child rows through the two named relations, which must exist
    ''' in the DataSet. A child is kept only when its BatchId equals the parent's. For example, a
    ''' payment in batch 7 whose relation yields history rows for batches 7 and 9 keeps only the
    ''' batch 7 row.
    ''' </summary>
    Private Function PopulatePaymentsModel(ByRef dtPayments As DataSet, ByVal masterTable As String, ByVal detailsHistoryRelation As String, ByVal detailsInvoiceRelation As String)
        ' The arguments are handed to the entry log; every other method in this form starts with
        ' the same call.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {dtPayments, masterTable, detailsHistoryRelation, detailsInvoiceRelation}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The list order follows the row order of the master table, so the grid shows payments
            ' in the order the data arrived.
            Dim paymentModelList As New List(Of VeltalixBatchPayments)

            For Each paymentRow As DataRow In dtPayments.Tables(masterTable).Rows
                ' Both child collections start empty, so a payment with no history or invoices
                ' still binds to the detail views with an empty list instead of Nothing.
                Dim payModel As New VeltalixBatchPayments With {
                    .PaymentId = iNull(paymentRow("PaymentId"), , True),
                    .BatchId = iNull(paymentRow("BatchId"), , True),
                    .ClientName = sNull(paymentRow("ClientName"), , True),
                    .Type = sNull(paymentRow("Type"), , True),
                    .PayeeName = sNull(paymentRow("PayeeName"), , True),
                    .PaymentStatus = sNull(paymentRow("PaymentStatus"), , True),
                    .Amount = fNull(paymentRow("Amount"), , True),
                    .InvoiceNumbers = sNull(paymentRow("InvoiceNumbers"), , True),
                    .CheckNumber = sNull(paymentRow("CheckNumber"), , True),
                    .SubmissionDate = ToNullableDate(paymentRow("SubmissionDate")),
                    .LastModified = ToNullableDate(paymentRow("LastModified")),
                    .Notes = sNull(paymentRow("Notes"), , True),
                    .Invoices = New List(Of Invoices),
                    .PaymentHistoryDetails = New List(Of VeltalixBatchPaymentsHistory)
                }

                ' Both child row sets come from the same master row, so history and invoices are
                ' always matched to their own payment.
                For Each paymentHistoryRow As DataRow In paymentRow.GetChildRows(detailsHistoryRelation)
                    Dim paymentHistory As New VeltalixBatchPaymentsHistory With {
                    .PaymentHistoryId = iNull(paymentHistoryRow("PaymentHistoryId"), , True),
                    .PaymentId = iNull(paymentHistoryRow("PaymentId"), , True),
                    .BatchId = iNull(paymentHistoryRow("BatchId"), , True),
                    .VeltalixPaymentId = iNull(paymentHistoryRow("VeltalixPaymentId"), , True),
                    .PaymentStatus = sNull(paymentHistoryRow("PaymentStatus"), , True),
                    .DateCreated = dNull(paymentHistoryRow("DateCreated"), , True),
                    .Notes = sNull(paymentHistoryRow("Notes"), , True)
                }
                    ' The relation already links the rows, and this check additionally drops
                    ' children from other batches.
                    If paymentHistory.BatchId = payModel.BatchId Then
                        payModel.PaymentHistoryDetails.Add(paymentHistory)
                    End If
                Next

                ' Invoices follow the same rule as history: fetched through the relation, then
                ' filtered by BatchId.
                For Each invoiceRow As DataRow In paymentRow.GetChildRows(detailsInvoiceRelation)
                    Dim invoiceDetail As New Invoices With {
                    .InvoiceId = iNull(invoiceRow("InvoiceId"), , True),
                    .PaymentId = iNull(invoiceRow("PaymentId"), , True),
                    .VeltalixTransactionId = iNull(invoiceRow("VeltalixTransactionId"), , True),
                    .BatchId = iNull(invoiceRow("BatchId"), , True),
                    .InvoiceNumber = sNull(invoiceRow("InvoiceNumber"), , True),
                    .InvoiceDate = dNull(invoiceRow("InvoiceDate"), , True),
                    .Amount = fNull(invoiceRow("Amount"), , True),
                    .Notes = sNull(invoiceRow("Notes"), , True)
                }
                    ' An invoice whose BatchId differs from the payment's is skipped silently and
                    ' never reaches the invoice detail view.
                    If invoiceDetail.BatchId = payModel.BatchId Then
                        payModel.Invoices.Add(invoiceDetail)
                    End If
                Next

                paymentModelList.Add(payModel)
            Next
            ' An empty master table yields an empty list, which ConfigurePaymentColumns accepts
            ' and handles without its progress-bar step.
            Return paymentModelList
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' A bare Throw keeps the original stack trace after the fault is recorded.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function
#End Region

#Region "UI Configuration (Common)"
    ''' <summary>
    ''' The relation names become detail-level names in the grid. They must match the names the grid
    ''' finds for the child lists on the bound objects, or those detail views never appear.
    ''' </summary>
    Private Sub ConfigurePaymentColumns(payments As List(Of VeltalixBatchPayments), detailsHistoryRelation As String, detailsInvoiceRelationShip As String)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {payments, detailsHistoryRelation, detailsInvoiceRelationShip}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Child lists not registered in the level tree are hidden, so only the two detail
            ' views below can open.
            dataView_GridControl.ShowOnlyPredefinedDetails = True
            dataView_GridControl.LevelTree.Nodes.Add(detailsHistoryRelation, dataViewDetails_PaymentHistory_GridView)
            ' The levels are registered before DataSource is set, so the grid knows the detail
            ' views when it first reads the data.
            dataView_GridControl.LevelTree.Nodes.Add(detailsInvoiceRelationShip, dataViewDetails_Invoices_GridView)

            dataView_GridControl.DataSource = payments
            ' Columns are generated from the model's properties, and the lookups below find them
            ' by property name. A renamed property makes its .Item lookup return Nothing and the
            ' width assignment throw.
            dataView_GridControl.MainView.PopulateColumns()
            dataView_GridControl.MainView.SynchronizeClones = False

            With dataViewMaster_GridView.Columns
                .Item("PaymentId").Width = 80
                .Item("BatchId").Width = 80
                .Item("ClientName").Width = 150
                .Item("PayeeName").Width = 150
                .Item("PaymentStatus").Width = 150
                .Item("Type").MinWidth = 80
                .Item("Amount").Width = 80
                .Item("Amount").DisplayFormat.FormatType = FormatType.Numeric
                ' "c2" is currency with two decimals in the current culture, so 1234.5 shows as
                ' $1,234.50 under en-US.
                .Item("Amount").DisplayFormat.FormatString = "c2"
                .Item("InvoiceNumbers").Width = 150
                .Item("CheckNumber").Width = 80
                .Item("SubmissionDate").Width = 100
                .Item("SubmissionDate").DisplayFormat.FormatType = FormatType.DateTime
                ' Only the date part is shown; any time of day in the value is hidden.
                .Item("SubmissionDate").DisplayFormat.FormatString = "M/d/yyyy"
                .Item("LastModified").Width = 80
                .Item("LastModified").DisplayFormat.FormatType = FormatType.DateTime
                .Item("LastModified").DisplayFormat.FormatString = "M/d/yyyy"
                .Item("Notes").MinWidth = 200
                ' Notes takes up leftover grid width, which is why it gets a minimum width rather
                ' than a fixed one.
                dataViewMaster_GridView.AutoFillColumn = .Item("Notes")
            End With

            ' Max on an empty list throws InvalidOperationException, so the progress-bar step runs
            ' only when there is at least one payment.
            If payments.Count > 0 Then
                ConvertToProgressBar(payments.Max(Function(p) p.Amount), "Amount")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs the payments status procedure with the given parameters and draws the result on the
    ''' shared status chart. It returns the same statuses keyed by name.
    ''' </summary>
    Private Function FillPaymentsStatusChart(dbParams As OleDb.OleDbParameter()) As Dictionary(Of String, APClasses.StatusInfo)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {dbParams}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The procedure name is also passed to FillStatusChartVeltalix, but there it only
            ' appears in the entry log.
            Const SP_NAME_STATUS_CHART As String = "[AP_GetVeltalixPaymentsStatusChartInfo_APAutomation]"
            Dim chartTitle As String = "Payments Status"
            Dim dsStatusCounts As New DataSet
            ' The table name "StatusInfo" must match the name FillStatusChartVeltalix reads back.
            dsStatusCounts = FillDataSet(dsStatusCounts, SP_NAME_STATUS_CHART, "StatusInfo", dbParams)

            Return FillStatusChartVeltalix(dsStatusCounts, SP_NAME_STATUS_CHART, chartTitle)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' Mirrors FillPaymentsStatusChart with the batch procedure and title. Both draw on the same
    ''' chart control, so whichever runs last decides what is shown.
    ''' </summary>
    Private Function FillBatchesStatusChart(dbParams As OleDb.OleDbParameter()) As Dictionary(Of String, APClasses.StatusInfo)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {dbParams}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Const SP_NAME_STATUS_CHART As String = "[AP_GetVeltalixBatchesStatusChartInfo_APAutomation]"
            Dim chartTitle As String = "Batch Status"
            Dim dsStatusCounts As New DataSet
            dsStatusCounts = FillDataSet(dsStatusCounts, SP_NAME_STATUS_CHART, "StatusInfo", dbParams)

            Return FillStatusChartVeltalix(dsStatusCounts, SP_NAME_STATUS_CHART, chartTitle)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' OleDb binds parameters by position, not by name, so the order BatchId, StartDate, EndDate
    ''' must match the procedure's parameter order.
    ''' </summary>
    Private Function GetVeltalixAllParams(Optional batchId As Integer? = Nothing) As OleDb.OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {batchId}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim lstParams As New ArrayList

            ' When batchId is omitted, Value is Nothing rather than DBNull.Value.
            lstParams.Add(New OleDb.OleDbParameter("@BatchId", OleDb.OleDbType.Integer) With {
                .Value = batchId,
                .Direction = ParameterDirection.Input
            })

            ' Both dates are read from the filter controls at call time, so the parameters reflect
            ' whatever range is currently selected.
            lstParams.Add(New OleDb.OleDbParameter("@StartDate", OleDb.OleDbType.Date) With {
                .Value = dateFilterFrom_DateEdit.DateTime,
                .Direction = ParameterDirection.Input
            })

            lstParams.Add(New OleDb.OleDbParameter("@EndDate", OleDb.OleDbType.Date) With {
                .Value = dateFilterTo_DateEdit.DateTime,
                .Direction = ParameterDirection.Input
            })

            ' Passing the element type makes ArrayList build an OleDbParameter array, which
            ' matches the declared return type.
            Return lstParams.ToArray(GetType(System.Data.OleDb.OleDbParameter))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Function

    ''' <summary>
    ''' The inner Try always resumes chart layout and logs errors through _logger. The outer Try
    ''' does the shared timing and fault logging, so a failure is logged twice.
    ''' </summary>
    Private Function FillStatusChartVeltalix(ByVal dsStatusCounts As DataSet, ByVal spName As String, Optional ByVal chartTitle As String = "Status") As Dictionary(Of String, APClasses.StatusInfo)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {dsStatusCounts, spName, chartTitle}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                ' Suspending layout stops the chart redrawing once per added point; the matching
                ' ResumeLayout is in the inner Finally.
                navViewStatus_ChartControl_Veltalix.SuspendLayout()
                ' The titles are cleared first so repeated calls replace the title instead of
                ' stacking titles.
                navViewStatus_ChartControl_Veltalix.Titles.Clear()
                navViewStatus_ChartControl_Veltalix.Titles.Add(New DevExpress.XtraCharts.ChartTitle With {
                                                        .Text = chartTitle,
                                                        .DXFont = New DevExpress.Drawing.DXFont("Tahoma", 14),
                                                        .TextColor = ColorTranslator.FromHtml("#303030")
                                                    })
                ' The chart must already have at least one series, because First throws on an
                ' empty collection. The cast to ISeries gives access to ActualPoints.
                Dim series As DevExpress.Charts.Native.ISeries = navViewStatus_ChartControl_Veltalix.Series.First
                ' Points from the previous fill are removed, so the chart shows only this result
                ' set.
                series.ActualPoints.Clear()

                ' Starting from Nothing makes the first row always take the Else branch at full
                ' brightness.
                Dim lastStatusColor As String = Nothing
                Dim brightness As Single = 1.0

                Dim statuses As New Dictionary(Of String, APClasses.StatusInfo)

                With dsStatusCounts.Tables("StatusInfo")
                    For Each statusInfoRow As DataRow In .Rows
                        Dim statusName As String = statusInfoRow("StatusName").ToString()
                        Dim statusCount As Double = Convert.ToDouble(statusInfoRow("StatusCount"))
                        Dim xmlFontColor As String = statusInfoRow("StatusColor").ToString

                        ' Convert XML color to Color object
                        Dim chartPointColor As Color = ColorTranslator.FromHtml(xmlFontColor)

                        ' Only adjacent rows with the same color get stepped brightness, so their
                        ' slices stay distinguishable. For example, colors A, A, A, B, A give
                        ' factors 1.0, 0.9, 0.8, 1.0, 1.0.
                        If xmlFontColor = lastStatusColor Then
                            brightness -= 0.1F
                        Else
                            brightness = 1.0
                        End If

                        ' The factor applied to the parsed color is the running brightness for
                        ' this row.
                        chartPointColor = AdjustBrightness(chartPointColor, brightness)

                        Dim point As New SeriesPoint(statusName, New Double() {statusCount}) With {
                            .Color = chartPointColor
                        }

                        series.ActualPoints.Add(point)
                        ' Dictionary.Add throws on a repeated StatusName, and by then that point
                        ' is already in the series. The stored color is the adjusted one, so
                        ' callers get the exact color drawn.
                        statuses.Add(statusName,
                            New APClasses.StatusInfo With {
                               .StatusName = statusName,
                               .StatusCount = statusCount,
                               .StatusColor = chartPointColor
                        })

                        ' The raw string is compared here, so the next row's match test uses the
                        ' unadjusted color.
                        lastStatusColor = xmlFontColor
                    Next
                End With

                Return statuses
            Catch ex As Exception
                _logger.Error(ex, "Error while filling the status chart")
                Throw
            Finally
                ' This runs on success and failure alike, so the chart is never left with layout
                ' suspended.
                navViewStatus_ChartControl_Veltalix.ResumeLayout()
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' Builds a new single-item menu and assigns it to contextMenuStrip_Avid each time it is
    ''' called. It must run before that menu is shown.
    ''' </summary>
    Private Sub InitializeAvidContextMenu()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", False)
        Dim sw = Stopwatch.StartNew()
        Try
            contextMenuStrip_Avid = New ContextMenuStrip()
            Dim detailsMenuItem As New ToolStripMenuItem("Details")
            ' The Details item routes to DetailsMenuItem_Click_Avid, which chooses a dialog from
            ' the focused row.
            AddHandler detailsMenuItem.Click, AddressOf DetailsMenuItem_Click_Avid
            contextMenuStrip_Avid.Items.Add(detailsMenuItem)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' The type of the focused row picks the dialog; any other type, including Nothing when no row
    ''' is focused, does nothing. Errors are shown to the user and swallowed, so the outer catch
    ''' sees only failures from the logging or the message box.
    ''' </summary>
    Private Sub DetailsMenuItem_Click_Avid(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim selectedRow = dataViewMaster_GridView_Avid.GetFocusedRow()

                If TypeOf selectedRow Is AvidBatch Then
                    Dim selectedBatchRow As AvidBatch = DirectCast(selectedRow, AvidBatch)
                    ' OpenInvoiceDetailForm is passed in as a callback so the dialog can open
                    ' invoice details. Using disposes the dialog once ShowDialog returns.
                    Using batchDetailForm As New Global.AP.frmAPAutomationBatchDetails(selectedBatchRow, AddressOf OpenInvoiceDetailForm) With {
                        .Owner = Me,
                        .StartPosition = FormStartPosition.CenterParent
                    }
                        ' The call is modal, so the grid stays blocked until the dialog closes.
                        batchDetailForm.ShowDialog(Me)
                    End Using

                ElseIf TypeOf selectedRow Is AvidBatchPayments Then
                    Dim selectedPaymentRow As AvidBatchPayments = DirectCast(selectedRow, AvidBatchPayments)
                    ' A payment row gets the payment dialog, built the same way as the batch
                    ' dialog with the same invoice callback.
                    Using selectedPaymentDetailForm As New Global.AP.frmAPAutomationPaymentDetails(selectedPaymentRow, AddressOf OpenInvoiceDetailForm) With {
                        .Owner = Me,
                        .StartPosition = FormStartPosition.CenterParent
                    }
                        selectedPaymentDetailForm.ShowDialog(Me)
                    End Using
                End If
            Catch ex As Exception
                ' The error is logged before the message box, so it is recorded even if showing
                ' the box fails.
                _logger.Error(ex, "Error opening details from Avid context menu")
                XtraMessageBox.Show($"Error opening details: {ex.Message}", Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

End Class
