' Draws and configures the two master grids of the AP automation form, prints the grid shown on
' the selected tab, and converts loosely typed values to nullable dates. CustomDrawCell and the
' two relation-caption handlers run from grid events and only change how cells and detail views
' look, not the data behind them. btnPrint_Click picks a grid from the selected tab and its enable
' flag, copies the rows left by the current filter, and briefly points the grid at that copy while
' the report is built and shown. Every method uses the same timing pattern:
' MethodTimeLogger.Enter, a Stopwatch, Fault and rethrow on error, and Log in Finally.
Imports System.ComponentModel
Imports System.Reflection
Imports CaliberData
Imports CaliberPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraNavBar
Imports Serilog

Partial Public Class frmAPAutomation
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Paints status cells as a coloured strip plus a name looked up in currentViewStatusInfo,
    ''' keyed by the cell's text. Columns whose field name does not end in "Status", and values with
    ''' no entry, keep the grid's default drawing.
    ''' </summary>
    Private Sub dataViewMaster_GridView_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles dataViewMaster_GridView.CustomDrawCell
        ' The Finally block below runs on every path, so each call logs its elapsed milliseconds
        ' even when it throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' With an empty currentViewStatusInfo there is nothing to look up, so the check skips
            ' the dictionary work for every cell.
            If e.Column.FieldName.EndsWith("Status") AndAlso currentViewStatusInfo.Count > 0 Then
                ' Retrieve the maximum count for the dynamic statuses
                currentViewStatusInfo.Max(Function(kvp) kvp.Value.StatusCount)
                Dim statusValueDetail As APClasses.StatusInfo = New APClasses.StatusInfo()
                If currentViewStatusInfo.TryGetValue(e.CellValue.ToString(), statusValueDetail) Then
                    ' Draw the rectangle for the dynamic status color
                    Dim rectangleWidth As Integer = 5
                    ' For bounds X=100 and width 80, the strip covers pixels 100 to 104 and the
                    ' text box starts at 110 with width 70, so the text ends at the cell's right
                    ' edge (110+70=180).
                    Dim colorRect As Rectangle = New Rectangle(e.Bounds.X, e.Bounds.Y, rectangleWidth, e.Bounds.Height)
                    e.Cache.FillRectangle(statusValueDetail.StatusColor, colorRect)

                    ' Draw the dynamic status name
                    Dim displayRect As Rectangle = New Rectangle(e.Bounds.X + rectangleWidth + 5, e.Bounds.Y, e.Bounds.Width - 10, e.Bounds.Height)
                    e.Appearance.DrawString(e.Cache, statusValueDetail.StatusName, displayRect)
                    ' Setting Handled stops the grid from painting its default text over the strip
                    ' and name.
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' The fault is logged and the exception is rethrown unchanged, so callers still see
            ' the original error.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub


    ''' <summary>
    ''' Runs when the grid asks for a relation caption. The handler uses that moment to hide
    ''' internal id columns and to format amounts in the detail view for that row and relation.
    ''' </summary>
    Private Sub dataViewMaster_GridView_MasterRowGetRelationDisplayCaption(sender As Object, e As MasterRowGetRelationNameEventArgs) Handles dataViewMaster_GridView.MasterRowGetRelationDisplayCaption
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' When no detail view exists yet for that row and relation, the result is Nothing and
            ' nothing is changed.
            Dim detailView As GridView = TryCast(TryCast(sender, GridView).GetDetailView(e.RowHandle, e.RelationIndex), GridView)
            If detailView Is Nothing = False Then
                ' The level name picks which set of column rules applies. Other levels are left as
                ' they are.
                If detailView.LevelName = "PaymentHistoryDetails" Then
                    For Each column As GridColumn In detailView.Columns
                        Select Case column.FieldName
                            Case "PaymentId"
                                column.Visible = False
                            Case "BatchId"
                                column.Visible = False
                        End Select
                    Next
                ElseIf detailView.LevelName = "Invoices" Then
                    For Each column As GridColumn In detailView.Columns
                        Select Case column.FieldName
                            Case "PaymentId"
                                column.Visible = False
                            Case "BatchId"
                                column.Visible = False
                            ' The Veltalix grid hides the Avid payment id in its invoice details.
                            Case "AvidPaymentId"
                                column.Visible = False
                            ' The "c" format shows amounts as currency in the current culture, for
                            ' example 1234.5 as 1,234.50 with the currency symbol.
                            Case "Amount"
                                column.DisplayFormat.FormatType = FormatType.Numeric
                                column.DisplayFormat.FormatString = "c"
                        End Select
                    Next
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Does the same work as the handler above for dataViewMaster_GridView_Avid, plus currency
    ''' formatting for the ChildPayments level. Because the settings only hide columns and set
    ''' formats, running them on every caption request gives the same result each time.
    ''' </summary>
    Private Sub dataViewMaster_GridView_Avid_MasterRowGetRelationDisplayCaption(sender As Object, e As MasterRowGetRelationNameEventArgs) Handles dataViewMaster_GridView_Avid.MasterRowGetRelationDisplayCaption
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim detailView As GridView = TryCast(TryCast(sender, GridView).GetDetailView(e.RowHandle, e.RelationIndex), GridView)
            If detailView Is Nothing = False Then
                If detailView.LevelName = "PaymentHistoryDetails" Then
                    For Each column As GridColumn In detailView.Columns
                        Select Case column.FieldName
                            Case "PaymentId"
                                column.Visible = False
                            Case "BatchId"
                                column.Visible = False
                        End Select
                    Next
                ElseIf detailView.LevelName = "Invoices" Then
                    For Each column As GridColumn In detailView.Columns
                        Select Case column.FieldName
                            Case "PaymentId"
                                column.Visible = False
                            Case "BatchId"
                                column.Visible = False
                            ' The Avid grid hides the Veltalix transaction id in its invoice
                            ' details, the reverse of the Veltalix grid.
                            Case "VeltalixTransactionId"
                                column.Visible = False
                            Case "Amount"
                                column.DisplayFormat.FormatType = FormatType.Numeric
                                column.DisplayFormat.FormatString = "c"
                        End Select
                    Next
                ElseIf detailView.LevelName = "ChildPayments" Then
                    ' Only AvidChildPaymentAmount is formatted at this level, and every other
                    ' column keeps its default appearance.
                    For Each column As GridColumn In detailView.Columns
                        If column.FieldName = "AvidChildPaymentAmount" Then
                            column.DisplayFormat.FormatType = FormatType.Numeric
                            column.DisplayFormat.FormatString = "c"
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the grid on the selected tab as a landscape report. The title depends on the active
    ''' nav group, and the subtitle shows that tab's date filter.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim dataControl As GridControl = Nothing
                Dim dataView As GridView = Nothing
                Dim reportTitle As String = ""
                Dim reportSubTitle As String = ""

                ' A tab counts only when its enable flag is set. A selected tab whose feature is
                ' disabled falls through to the "no data" message.
                If tabControlMain.SelectedTab Is tabVeltalix AndAlso _enableVeltalix Then
                    dataControl = dataView_GridControl
                    dataView = dataViewMaster_GridView

                    If navView_NavBarControl.ActiveGroup Is navViewBatchesMenuItem_NavBarGroup Then
                        reportTitle = "Veltalix Batches Report"
                        ' Dates print as month/day/year without leading zeros, matching the
                        ' {0:M/d/yyyy} pattern.
                        reportSubTitle = String.Format("Date Range: {0:M/d/yyyy} - {1:M/d/yyyy}", dateFilterFrom_DateEdit.DateTime, dateFilterTo_DateEdit.DateTime)
                    Else
                        reportTitle = "Veltalix Payments Report"
                        reportSubTitle = String.Format("Date Range: {0:M/d/yyyy} - {1:M/d/yyyy}", dateFilterFrom_DateEdit.DateTime, dateFilterTo_DateEdit.DateTime)
                    End If
                ElseIf tabControlMain.SelectedTab Is tabAvid AndAlso _enableAvid Then
                    dataControl = dataView_GridControl_Avid
                    dataView = dataViewMaster_GridView_Avid

                    If navView_NavBarControl_Avid.ActiveGroup Is navViewBatchesMenuItem_NavBarGroup_Avid Then
                        reportTitle = "Avid Batches Report"
                        reportSubTitle = String.Format("Date Range: {0:M/d/yyyy} - {1:M/d/yyyy}", dateFilterFrom_DateEdit_Avid.DateTime, dateFilterTo_DateEdit_Avid.DateTime)
                    Else
                        reportTitle = "Avid Payments Report"
                        reportSubTitle = String.Format("Date Range: {0:M/d/yyyy} - {1:M/d/yyyy}", dateFilterFrom_DateEdit_Avid.DateTime, dateFilterTo_DateEdit_Avid.DateTime)
                    End If
                Else
                    MsgBox("No data available to print.", vbInformation, AlmeVo.Globals.gBrandName)
                    ' Exit Try leaves the inner Try, so no report is built, but the outer Finally
                    ' still logs the timing.
                    Exit Try
                End If

                If dataView Is Nothing Then
                    MsgBox("No data available to print.", vbInformation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If

                Dim dataRowCount As Integer = 0
                ' Row handles 0 to DataRowCount-1 are the data rows left after filtering, in
                ' display order. With three matching rows, handles 0, 1 and 2 are checked and
                ' dataRowCount becomes 3.
                For i As Integer = 0 To dataView.DataRowCount - 1
                    If dataView.IsValidRowHandle(i) AndAlso dataView.IsDataRow(i) Then
                        dataRowCount += 1
                    End If
                Next

                ' A grid whose filter hides every row yields zero here, and the user gets a
                ' message instead of an empty report.
                If dataRowCount = 0 Then
                    MsgBox("No data available to print with current filters.", vbInformation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If

                ' The original source is kept so the grid can be restored after printing. The list
                ' built below holds the same row objects the grid returns from GetRow.
                Dim originalDataSource = dataControl.DataSource
                Dim filteredRows As New List(Of Object)
                For i As Integer = 0 To dataView.DataRowCount - 1
                    If dataView.IsValidRowHandle(i) AndAlso dataView.IsDataRow(i) Then
                        Dim rowData As Object = dataView.GetRow(i)
                        If rowData IsNot Nothing Then
                            filteredRows.Add(rowData)
                        End If
                    End If
                Next

                Try
                ' The report is built from dataControl, so pointing it at the filtered list limits
                ' the printed rows to what the user currently sees.
                dataControl.DataSource = filteredRows
                dataControl.RefreshDataSource()

                Dim report As Reports.DataGridReport = New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dataControl, reportTitle, reportSubTitle, Reports.DataGridReport.PageLayout.Landscape, 0)
                Dim message As String = ""
                ' RunReport fills message when it returns False. In that case the text is shown as
                ' a warning and no viewer opens.
                If report.RunReport(message) = False Then
                    MsgBox(message, vbExclamation, AlmeVo.Globals.gBrandName)
                Else
                    ReportGenUtility.Functions.ShowReportViewer(report, False)
                End If
                Finally

                ' This restore runs even when building or showing the report throws, so the grid
                ' always returns to its full data source.
                dataControl.DataSource = originalDataSource
                dataControl.RefreshDataSource()
                End Try
            Catch ex As Exception
                ' Errors raised while printing are logged through _logger and shown to the user
                ' here, and are not rethrown to the outer handler.
                _logger.Error(ex, "Error printing AP Automation report")
                MsgBox("Error generating report: " & ex.Message, vbExclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Sub

    ''' <summary>
    ''' Turns a cell or field value into a Date or Nothing. Nothing, DBNull, text that does not
    ''' parse, and Date.MinValue all become Nothing.
    ''' </summary>
    Private Function ToNullableDate(value As Object) As Date?
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.AP Automation", New Object() {value}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Checking DBNull first keeps database nulls from reaching ToString and TryParse.
            If value Is Nothing OrElse IsDBNull(value) Then
                Return Nothing
            End If

            Dim parsed As DateTime
            ' Parsing uses the current culture on the value's text form, so a Date value
            ' round-trips, while text such as "n/a" returns Nothing. Date.MinValue is treated as a
            ' missing date.
            If DateTime.TryParse(value.ToString(), parsed) AndAlso parsed <> Date.MinValue Then
                Return parsed
            End If

            Return Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.AP Automation")
        End Try
    End Function
End Class
