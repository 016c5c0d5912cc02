Imports System.Data.OleDb
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports APClasses
Imports DevExpress.Data.Mask.Internal
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraNavBar
Imports iTextSharp.text.pdf.qrcode
Imports AlmeVo.xNullFunctions
Imports Serilog

Partial Public Class frmAPAutomation
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Populates a list of AvidBatchPayment objects with data from the provided DataSet, including 
    ''' invoices, payment history details, and child payments
    ''' </summary>
    ''' <param name="dtPayments">DataSet containing payment data with master and detail tables</param>
    ''' <param name="masterTable">Name of the master table in the DataSet</param>
    ''' <param name="detailsHistoryRelation">Name of the relation to get payment history details</param>
    ''' <param name="detailsInvoiceRelation">Name of the relation to get invoices</param>
    ''' <param name="detailsChildPayments">Name of the relation to get child payments</param>
    Private Function PopulateAvidPaymentsModel(ByRef dtPayments As DataSet, masterTable As String, detailsHistoryRelation As String,
                                          detailsInvoiceRelation As String, detailsChildPayments As String) As List(Of AvidBatchPayments)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {dtPayments, masterTable, detailsHistoryRelation, detailsInvoiceRelation, detailsChildPayments}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim payments As New List(Of AvidBatchPayments)

            ' Each master row gives exactly one payment, even when it has no matching details, and
            ' the three detail lists are never Nothing. GetChildRows throws if a relation name is
            ' not in the DataSet.
            For Each row As DataRow In dtPayments.Tables(masterTable).Rows
                Dim payment As New AvidBatchPayments With
                {
                .PaymentId = iNull(row("PaymentId")),
                .BatchId = iNull(row("BatchId")),
                .ClientName = sNull(row("ClientName")),
                .AvidPaymentId = sNull(row("AvidPaymentId")),
                .AvidBatchId = sNull(row("AvidBatchId")),
                .PayeeName = sNull(row("PayeeName")),
                .PaymentStatus = sNull(row("PaymentStatus")),
                .PaymentType = sNull(row("PaymentType")),
                .Amount = fNull(row("Amount")),
                .InvoiceNumbers = sNull(row("InvoiceNumbers")),
                .CheckNumber = sNull(row("CheckNumber")),
                .SubmissionDate = ToNullableDate(row("SubmissionDate")),
                .LastModified = ToNullableDate(row("LastModified")),
                .Notes = sNull(row("Notes")),
                .Invoices = New List(Of Invoices),
                .PaymentHistoryDetails = New List(Of AvidBatchPaymentsHistory),
                .ChildPayments = New List(Of AvidChildPayments)
                }

                ' Adding Details

                'AvidBatchPaymentsHistory
                For Each detailRow As DataRow In row.GetChildRows(detailsHistoryRelation)
                    Dim detail As New AvidBatchPaymentsHistory With
                    {
                    .PaymentHistoryId = iNull(detailRow("PaymentHistoryId")),
                    .PaymentId = iNull(detailRow("PaymentId")),
                    .BatchId = iNull(detailRow("BatchId")),
                    .AvidPaymentId = iNull(detailRow("AvidPaymentId")),
                    .PaymentStatus = sNull(detailRow("PaymentStatus")),
                    .DateCreated = dNull(detailRow("DateCreated")),
                    .Notes = sNull(detailRow("Notes"))
                    }
                    ' Check if BatchId matches
                    If detail.BatchId = payment.BatchId Then
                        ' History rows under this payment that carry another BatchId are dropped
                        ' silently.
                        payment.PaymentHistoryDetails.Add(detail)
                    End If
                Next

                'invs
                For Each detailRow As DataRow In row.GetChildRows(detailsInvoiceRelation)
                    Dim detail As New Invoices With
                    {
                    .InvoiceId = iNull(detailRow("InvoiceId")),
                    .PaymentId = iNull(detailRow("PaymentId")),
                    .AvidPaymentId = iNull(detailRow("AvidPaymentId")),
                    .BatchId = iNull(detailRow("BatchId")),
                    .InvoiceNumber = sNull(detailRow("InvoiceNumber")),
                    .InvoiceDate = dNull(detailRow("InvoiceDate")),
                    .Amount = fNull(detailRow("Amount")),
                    .Notes = sNull(detailRow("Notes"))
                    }
                    ' Check if BatchId matches
                    If detail.BatchId = payment.BatchId Then
                        payment.Invoices.Add(detail)
                    End If
                Next

                'AvidChildPayment
                For Each detailRow As DataRow In row.GetChildRows(detailsChildPayments)
                    Dim detail As New AvidChildPayments With
                    {
                    .ChildPaymentId = iNull(detailRow("ChildPaymentId")),
                    .PaymentId = iNull(detailRow("PaymentId")),
                    .BatchId = fNull(detailRow("BatchId")),
                    .BatchPaymentId = iNull(detailRow("BatchPaymentId")),
                    .AvidChildPaymentId = iNull(detailRow("AvidChildPaymentId")),
                    .AvidParentPaymentId = iNull(detailRow("AvidParentPaymentId")),
                    .AvidChildPaymentStatus = sNull(detailRow("AvidChildPaymentStatus")),
                    .AvidChildPaymentMethod = sNull(detailRow("AvidChildPaymentMethod")),
                    .AvidChildPaymentAmount = fNull(detailRow("AvidChildPaymentAmount")),
                    .DateCreated = dNull(detailRow("DateCreated")),
                    .Notes = sNull(detailRow("Notes"))
                    }
                    ' Check if BatchId and PaymentId match
                    If detail.BatchId = payment.BatchId AndAlso detail.PaymentId = payment.PaymentId Then
                        ' Child payments need both BatchId and PaymentId to match, which is
                        ' stricter than the history and invoice filters.
                        payment.ChildPayments.Add(detail)
                    End If
                Next

                payments.Add(payment)
            Next
            Return payments
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' Throw without an argument keeps the original stack trace after Fault has logged it.
            Throw
        Finally
            ' Elapsed time is logged in Finally, so failed calls are timed too.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' Registers the detail views, binds the payments and configures the master grid columns, including widths and formats
    ''' </summary>
    ''' <param name="payments">List of payments to be displayed in the grid</param>
    ''' <param name="detailsHistoryRelation">Name of the relation to display payment history details</param>
    ''' <param name="detailsInvoiceRelationShip">Name of the relation to display invoices</param>
    ''' <param name="detailsChildPaymentsRelationship">Name of the relation to display child payments</param>
    Private Sub ConfigureAvidPaymentColumns(payments As List(Of AvidBatchPayments), detailsHistoryRelation As String, detailsInvoiceRelationShip As String, detailsChildPaymentsRelationship As String)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {payments, detailsHistoryRelation, detailsInvoiceRelationShip, detailsChildPaymentsRelationship}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Only the three levels registered below are shown as details. The relation names must
            ' match the list property names on AvidBatchPayments for a registered view to be used.
            dataView_GridControl_Avid.ShowOnlyPredefinedDetails = True
            dataView_GridControl_Avid.LevelTree.Nodes.Add(detailsHistoryRelation, dataViewDetails_PaymentHistory_GridView_Avid)
            dataView_GridControl_Avid.LevelTree.Nodes.Add(detailsInvoiceRelationShip, dataViewDetails_Invoices_GridView_Avid)
            dataView_GridControl_Avid.LevelTree.Nodes.Add(detailsChildPaymentsRelationship, dataViewDetails_ChildPayments_GridView_Avid)

            ' DataSource must be set before PopulateColumns. Every column name used below must
            ' exist after population, or its lookup yields Nothing and the property set throws.
            dataView_GridControl_Avid.DataSource = payments
            dataView_GridControl_Avid.MainView.PopulateColumns()
            dataView_GridControl_Avid.MainView.SynchronizeClones = False

            ' This must be the same view as MainView, because the columns were populated on
            ' MainView but are configured through this field.
            Dim columns As GridColumnCollection = dataViewMaster_GridView_Avid.Columns

            columns("PaymentId").Width = 80
            columns("BatchId").Width = 80
            columns("ClientName").Width = 150
            columns("PayeeName").Width = 150
            columns("PaymentStatus").Width = 120
            columns("PaymentType").Width = 120
            columns("AvidPaymentId").MinWidth = 110
            columns("AvidBatchId").MinWidth = 100
            columns("Amount").Width = 80
            columns("Amount").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ' Currency with two decimals in the current culture; 1234.5 shows as $1,234.50 under
            ' en-US.
            columns("Amount").DisplayFormat.FormatString = "c2"
            columns("InvoiceNumbers").Width = 150
            columns("CheckNumber").Width = 80
            columns("SubmissionDate").Width = 100
            columns("SubmissionDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            columns("SubmissionDate").DisplayFormat.FormatString = "M/d/yyyy"
            columns("LastModified").Width = 80
            columns("LastModified").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            columns("LastModified").DisplayFormat.FormatString = "M/d/yyyy"

            columns("Notes").MinWidth = 200
            ' Notes takes whatever width the other columns leave.
            dataViewMaster_GridView_Avid.AutoFillColumn = columns("Notes")


            ' Max throws on an empty list, so with no payments the Amount column is left as plain
            ' currency.
            If payments.Count > 0 Then
                ConvertToProgressBar(payments.Max(Function(p) p.Amount), "Amount")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the "Payments Status" chart with payment data
    ''' </summary>
    Private Function FillAvidPaymentsStatusChart(dbParams() As OleDbParameter) As Dictionary(Of String, StatusInfo)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {dbParams}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim spName As String = "[AP_GetAvidPaymentsStatusChartInfo_APAutomation]"
            Dim titleText As String = "Payments Status"
            Dim dsStatusCounts As New DataSet
            ' The table name "StatusInfo" must match the one FillStatusChartAvid reads its rows
            ' from, or that loop finds no table.
            dsStatusCounts = FillDataSet(dsStatusCounts, spName, "StatusInfo", dbParams)

            Return FillStatusChartAvid(dsStatusCounts, spName, titleText)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' Builds the parameters for the status queries from the provided BatchId and the date range filters
    ''' </summary>
    ''' <param name="batchId">Optional parameter to filter payment data by a specific BatchId. If no batch is provided, all batches are considered in the date range</param>
    Private Function GetAvidAllParams(Optional batchId As Integer? = Nothing) As OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {batchId}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sqlParams As New ArrayList
            ' OleDb binds parameters by position, not by name, so these three must stay in the
            ' stored procedure's parameter order: batch, start date, end date. batchId stays
            ' Nothing when no batch is given, which the doc comment says means all batches in the
            ' date range.
            sqlParams.Add(New OleDbParameter("@BatchId", OleDbType.Integer) With {.Value = batchId, .Direction = ParameterDirection.Input})
            sqlParams.Add(New OleDbParameter("@StartDate", OleDbType.[Date]) With {.Value = dateFilterFrom_DateEdit_Avid.DateTime, .Direction = ParameterDirection.Input})
            sqlParams.Add(New OleDbParameter("@EndDate", OleDbType.[Date]) With {.Value = dateFilterTo_DateEdit_Avid.DateTime, .Direction = ParameterDirection.Input})
            ' ToArray with the element type gives a real OleDbParameter array, so the CType cannot
            ' fail.
            Return CType(sqlParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function

    ''' <summary>
    ''' Handles the active group changed event for the NavBarControl
    ''' </summary>
    ''' <remarks>
    ''' This event occurs when navigating between groups;
    ''' on the initial load the event is skipped.
    ''' Otherwise it selects the batches or payments group, unless the payments group was activated by a batch filter
    ''' </remarks>
    Private Sub navView_NavBarControl_Avid_ActiveGroupChanged(sender As Object, e As NavBarGroupEventArgs) Handles navView_NavBarControl_Avid.ActiveGroupChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim activeGroup As NavBarGroup = e.Group

            ' Only the first ActiveGroupChanged after load is skipped. The flag is cleared so
            ' every later change is handled, and it has to be set before the control raises that
            ' first event.
            If _isInitialLoadAvid Then
                _isInitialLoadAvid = False
                Return
            End If

            If activeGroup Is navViewBatchesMenuItem_NavBarGroup_Avid Then
                SelectAvidBatchesGroup(False)
            ElseIf activeGroup Is navViewPaymentsMenuItem_NavBarGroup_Avid Then
                ' The flag is one-shot. When the payments group was activated by a batch filter,
                ' the event returns here instead of calling SelectAvidPaymentGroup with Nothing
                ' over the view that filter set up.
                If filteredByBatch_Avid Then
                    filteredByBatch_Avid = False
                    Return
                End If
                SelectAvidPaymentGroup(False, Nothing)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Fill the payments status chart based on the provided DataSet of status counts and chart title
    ''' </summary>
    ''' <param name="dsStatusCounts">DataSet containing the status counts and related data to populate the chart</param>
    ''' <param name="spName">Name of the stored procedure used to retrieve the data</param>
    ''' <param name="titleText">Optional title to set for the chart, default is "Status"</param>
    ''' <returns>A Dictionary of StatusInfo objects containing status names, counts, and colors</returns>
    Private Function FillStatusChartAvid(dsStatusCounts As DataSet, spName As String, Optional titleText As String = "Status") As Dictionary(Of String, StatusInfo)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {dsStatusCounts, spName, titleText}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                navViewStatus_ChartControl_Avid.SuspendLayout()
                ' Clear chart titles and set new title
                navViewStatus_ChartControl_Avid.Titles.Clear()
                navViewStatus_ChartControl_Avid.Titles.Add(New ChartTitle With {
                    .Text = titleText,
                    .DXFont = New DevExpress.Drawing.DXFont("Tahoma", 14),
                    .TextColor = Color.FromArgb(48, 48, 48)
                })

                ' Get the first series of the chart (assuming there is only one series)
                Dim chartSeries As DevExpress.Charts.Native.ISeries = navViewStatus_ChartControl_Avid.Series.First

                ' Clearing keeps repeated fills from piling up points. Series.First throws if the
                ' chart has no series at all.
                chartSeries.ActualPoints.Clear()

                ' Starting from Nothing makes the first row always reset the factor to 1.0.
                Dim previousColor As String = Nothing
                Dim brightnessFactor As Single = 1.0F
                Dim statusInfoDict As New Dictionary(Of String, StatusInfo)

                ' Fill chart data and add to stat dict
                For Each row As DataRow In dsStatusCounts.Tables("StatusInfo").Rows
                    Dim statusName As String = row("StatusName").ToString()
                    Dim statusCount As Double = Convert.ToDouble(row("StatusCount"))
                    Dim statusColor As String = row("StatusColor").ToString()
                    Dim pointColor As Color = ColorTranslator.FromHtml(statusColor)

                    ' Implement Progressive Brightness
                    If statusColor = previousColor Then
                        brightnessFactor -= 0.1F
                    Else
                        brightnessFactor = 1.0F
                    End If

                    ' The adjusted colour, not the raw StatusColor, is what StatusInfo keeps, so
                    ' callers using the dictionary match the chart.
                    pointColor = AdjustBrightness(pointColor, brightnessFactor)

                    ' Add the point to the chart
                    Dim chartPoint As New SeriesPoint(statusName, {statusCount}) With {.Color = pointColor}
                    ' The point is added before the dictionary entry, so a repeated StatusName
                    ' makes the Add below throw after its point is already on the chart.
                    chartSeries.ActualPoints.Add(chartPoint)

                    ' Store the new information in the StatusInfo object dict
                    statusInfoDict.Add(statusName, New StatusInfo() With {
                        .StatusName = statusName,
                        .StatusCount = statusCount,
                        .StatusColor = pointColor
                    })

                    previousColor = statusColor
                Next
                ' An empty StatusInfo table gives an empty dictionary and a chart holding only the
                ' title.
                Return statusInfoDict
            Catch ex As Exception
                ' _logger must be assigned before this runs. The error is logged here and again by
                ' the outer Fault call.
                _logger.Error(ex, "Error while filling the status chart")
                Throw
            Finally
                ' ResumeLayout is in Finally so the chart resumes layout even when filling fails.
                navViewStatus_ChartControl_Avid.ResumeLayout()
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function
End Class
