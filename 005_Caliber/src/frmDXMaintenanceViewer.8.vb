' Handles the maintenance grid's context menu and builds an Excel report from the rows the grid
' shows. Each handler and PrintReport follows the same pattern: it registers entry with
' MethodTimeLogger, times itself with a Stopwatch, logs any exception as a fault and rethrows it,
' and records the elapsed milliseconds in Finally. Closing problems looks up each problem's
' category and item names, closes and saves it, updates the grid row's Status and raises a
' maintenance-saved event. PrintReport copies the grid's visible columns and rows into a new
' workbook, reports progress through bwReport, and stops early when bLoadCancelled is set.
Imports Common_Objects
Imports AlmeVo
Imports ControlsLib

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Variables / Opertators / Properties / objects "

#End Region

#Region " Context Menu "

    ''' <summary>
    ''' Resets bMulti to False every time the context menu closes, whatever set it while the menu
    ''' was open.
    ''' </summary>
    Private Sub ContextMenuStrip1_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles ContextMenuStrip1.Closing
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            bMulti = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The mouse position is converted to grid-control coordinates for the hit test, so a
            ' right-click on the column header panel cancels the menu instead of showing it.
            Dim ht As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvMain.CalcHitInfo(gcMain.PointToClient(MousePosition))
            If ht.InColumnPanel Then
                e.Cancel = True
                Exit Sub
            End If
            ' The red-item explanation and its separator are toggled only when at least one row is
            ' selected and BulkPrintMode is on; otherwise they keep whatever visibility they last
            ' had.
            If gvMain.GetSelectedRows.Count > 0 And vs.BulkPrintMode = True Then
                ' Only the first selected row decides: if its TemplateName comes back from sNull
                ' as an empty string, the explanation item is shown.
                Dim dr As DataRow = CType(gvMain.GetRow(gvMain.GetSelectedRows()(0)), DataRowView).Row
                If vs.BulkPrintMode And xNullFunctions.sNull(dr.Item("TemplateName"), 0, True) = "" Then
                    WhyIsThisItemRedToolStripMenuItem.Visible = True
                    sep1.Visible = True
                Else
                    WhyIsThisItemRedToolStripMenuItem.Visible = False
                    sep1.Visible = False
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Closes each selected problem that is not already Closed, one row at a time, then saves it. A
    ''' failed lookup query or a failed save shows sErrorLocation and stops the loop, leaving the
    ''' rows already processed closed. A failed close lets the user choose whether to go on.
    ''' </summary>
    Private Sub CloseSelectedProblemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseSelectedProblemsToolStripMenuItem.Click
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try

            ' One message holder is shared by the lookup, close and save calls for every row, and
            ' it is what the message boxes display.
            Dim sErrorLocation As String = ""

            For Each selectedRow_Loopvariable As Integer In gvMain.GetSelectedRows
                Dim selectedRow As Integer = selectedRow_Loopvariable

                Dim drv As Data.DataRowView = gvMain.GetRow(selectedRow)
                Dim row As DataRow = drv.Row
                ' The DataRow is kept in row as well, so the grid's Status column can be updated
                ' after a successful save.
                Dim mp As New MaintenanceProblem(row)

                If mp.BaseStatus <> Enums.MaintenanceStatuses.Closed Then

                    Dim _ds As New DataSet
                    Dim sCatName As String
                    ' Because both joins are inner joins, a problem that has no matching category
                    ' or no matching item returns no row.
                    sCatName = "SELECT kbc.[CategoryName], kbi.[ItemName] FROM [KBCategories] kbc INNER JOIN [MaintenanceProblems] p ON kbc.[KBCatID] = p.[KBCatID] INNER JOIN [KBItems] kbi ON kbi.[KBItemID] = p.[KBItemID] WHERE p.[ProblemID] = " & xNullFunctions.iNull(mp.ProblemID, 0, True)

                    Dim Success As Boolean
                    Success = DT.SelectFillDataset(sCatName, "RowNames", _ds, sErrorLocation)
                    If Not Success Then
                        MsgBox(sErrorLocation, vbExclamation)
                        Exit Sub
                    End If
                    Dim sCategoryName As String = ""
                    Dim sItemName As String = ""
                    ' With no result row both names stay empty strings; if several rows come back,
                    ' the last one wins.
                    For Each r As DataRow In _ds.Tables("RowNames").Rows
                        sCategoryName = xNullFunctions.sNull(r("CategoryName"), 0, True)
                        sItemName = xNullFunctions.sNull(r("ItemName"), 0, True)
                    Next
                    ' If the close fails, answering No ends the whole operation. Answering Yes
                    ' skips the save and the event for this problem and moves on to the next
                    ' selected row.
                    If Not mp.CloseFromViewer(sCategoryName, sItemName, sErrorLocation) Then
                        If MsgBox("This maintenance problem (" & mp.WorkOrderNumber & ") failed to close for the following reason: " & sErrorLocation & vbCrLf & vbCrLf & _
                                "Do you want to continue?", vbQuestion + vbYesNo, "Closing Maintenance Problem Failed") = vbNo Then Exit Sub
                    Else
                        If Not mp.Save(sErrorLocation) Then
                            MsgBox(sErrorLocation, vbExclamation)
                            Exit Sub
                        End If

                        ' Clears Actions when it holds zero or one entries; this happens only
                        ' after a successful save.
                        If mp.Actions.Count < 2 Then mp.Actions.Clear()
                        ' Writes Status 1 straight into the grid's DataRow so the view changes
                        ' without a reload.
                        row.Item("Status") = 1

                        ' The event is raised once per problem, each time with a single-item
                        ' ArrayList, not once for the whole batch.
                        EventFactory.Factory.RaiseMaintenanceSaved(New ArrayList From {mp})

                    End If


                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region

#Region " Why Is This Item Red? "

    ''' <summary>
    ''' Closes any open bar-manager menus first, then shows a fixed explanation; the selected row is
    ''' not inspected.
    ''' </summary>
    Private Sub WhyIsThisItemRedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WhyIsThisItemRedToolStripMenuItem.Click
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            BarManager1.CloseMenus()

            MsgBox("This maintenance problem is red because of one of the following problems:" + vbCrLf + vbCrLf + _
                    "   - The template associated with the print action of this maintenance problem has been deleted, or" + vbCrLf + vbCrLf + _
                    "   - The maintenance problem has been set to print (the print checkbox on the maintenance problem screen), but no print action has been taken.", _
                MsgBoxStyle.Information + MsgBoxStyle.OkOnly, _
                "Why Is This Maintenance Problem Red?")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region

#Region " Excel Printing "

    ''' <summary>
    ''' Builds the sheet from the top down: an optional title, date, record-count and filter line,
    ''' then a header row, then one row per grid row. Column A is a narrow margin, so grid column j
    ''' lands in sheet column j + 1. For example, with title, date and count shown and filters
    ''' hidden, the headers go on row 5, row 4 stays blank and data starts on row 6.
    ''' </summary>
    Private Sub PrintReport()

        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Toolboxes.Maintenance Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sHeader As String = ""
            Dim sFilter As String = ""
            Dim rowCounter As Integer = 1

            Dim columnsVisible As New List(Of DevExpress.XtraGrid.Columns.GridColumn)
            ' Collects the visible columns, skipping any whose FieldName is colPrint. A cancel
            ' seen here jumps past all Excel work.
            For Each column_Loopvariable As DevExpress.XtraGrid.Columns.GridColumn In gvMain.VisibleColumns
                Dim column As DevExpress.XtraGrid.Columns.GridColumn = column_Loopvariable
                If bLoadCancelled Then GoTo LoopDone
                If column.Visible And column.FieldName <> "colPrint" Then
                    columnsVisible.Add(column)
                End If
            Next

            ' The sorted list sets the position of both the header captions and each data row's
            ' cells, so the two line up.
            columnsVisible.Sort(New DXDisplayColumnSorter(gvMain))

            If vs.ReportShowDate Then sHeader = "Date:  " & Now.ToShortDateString
            If vs.ReportShowFilters Then sFilter = GetFilterInfo()
            ' A trailing comma and the spaces around it are removed, so "Status = Open, " becomes
            ' "Status = Open".
            If sFilter.Trim.EndsWith(",") Then sFilter = sFilter.Trim.Substring(0, sFilter.Trim.Length - 1).Trim
            If vs.ReportShowTitle And vs.ReportTitle = "" Then vs.ReportTitle = "Maintenance Report"

            Dim ExcelApp = New Microsoft.Office.Interop.Excel.Application()
            Dim wb As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add()
            Dim ws As Microsoft.Office.Interop.Excel.Worksheet = CType(wb.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

            Dim ColumnCounter As Integer = 1
            Dim rows As Integer = 1

            If vs.ReportLandscape Then
                ws.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
            End If

            'Report Title
            If vs.ReportShowTitle Then
                ws.Cells(rows, 1).Value = vs.ReportTitle
                ws.Cells(rows, 1).Font.Size = 18
                ws.Cells(rows, 1).Font.Underline = True
                rows += 1
            End If

            'Report Date
            If vs.ReportShowDate Then
                ' The leading apostrophe makes Excel keep the text as typed instead of converting
                ' it to a date or number.
                ws.Cells(rows, 1).Value = "'" & sHeader
                rows += 1
            End If

            'Unit Count
            If vs.ReportShowCount Then
                ws.Cells(rows, 1).Value = "'Record Count:  " & gvMain.RowCount
                rows += 1
            End If

            'Report Filter
            If vs.ReportShowFilters Then
                ws.Cells(rows, 1).Value = "'" & sFilter
                ' Either way, one empty row separates the top lines from the column headers: after
                ' the filter line, or after the last line shown when filters are hidden.
                rows += 2
            Else
                rows += 1
            End If

            'Page column width
            ws.Columns(1).ColumnWidth = 0.75

            'Column headers
            rowCounter = rows
            ' firstColumn is 2 because column A is the margin; totalColumns ends as 1 plus the
            ' number of captions written.
            Dim firstDataRow As Integer = rows + 1
            Dim firstColumn As Integer = ColumnCounter + 1
            ColumnCounter += 1

            Dim totalColumns As Integer

            For Each col As DevExpress.XtraGrid.Columns.GridColumn In columnsVisible
                If col.Visible And col.FieldName <> "colPrint" Then
                    ws.Cells(rows, ColumnCounter).Value = col.Caption
                    ws.Cells(rows, ColumnCounter).Font.Color = 13434879
                    ws.Cells(rows, ColumnCounter).Font.Bold = True
                    ColumnCounter += 1
                End If
            Next
            totalColumns = ColumnCounter - 1
            ' Header fill, centring and thin borders cover only the caption cells from column B to
            ' the last caption.
            ws.Range(ws.Cells(rows, firstColumn), ws.Cells(rows, totalColumns)).Interior.Color = Color.DarkSeaGreen.ToArgb()
            ws.Range(ws.Cells(rows, firstColumn), ws.Cells(rows, totalColumns)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            ws.Range(ws.Cells(rows, firstColumn), ws.Cells(rows, totalColumns)).Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            ws.Range(ws.Cells(rows, firstColumn), ws.Cells(rows, totalColumns)).Borders.Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin

            Dim intPrintRecordCount As Integer = 0
            For i = 0 To gvMain.RowCount - 1
                Dim dr As DataRow = CType(gvMain.GetRow(i), DataRowView).Row

                ' Cancelling mid-export closes the workbook without saving and quits Excel before
                ' jumping to LoopDone.
                If bLoadCancelled Then
                    wb.Close(False)
                    ExcelApp.Quit()
                    GoTo LoopDone
                End If
                intPrintRecordCount += 1
                ' Progress is the percentage of rows written: with 200 rows, the 50th row reports
                ' CInt(5000 / 200) = 25.
                bwReport.ReportProgress(CInt((intPrintRecordCount * 100) / gvMain.RowCount), "Generating Excel Report (row " & intPrintRecordCount & " of " & gvMain.RowCount & ")")

                rows += 1
                For j = 1 To columnsVisible.Count
                    Dim oValueColumnName As Object = dr.Item(columnsVisible.Item(j - 1).FieldName)

                    ' Values that parse as dates are cut to the short date form, except in
                    ' unitnumber and lotnumber columns, whose values must stay as they are even
                    ' when they look like dates.
                    If IsDate(oValueColumnName) And Not columnsVisible(j - 1).FieldName.Trim.ToLower = "unitnumber" And Not columnsVisible(j - 1).FieldName.Trim.ToLower = "lotnumber" Then
                        oValueColumnName = CDate(oValueColumnName).ToShortDateString
                    End If

                    Dim sValueColumnName As String = ""
                    sValueColumnName = oValueColumnName.ToString
                    If (sValueColumnName = "True") Then sValueColumnName = "Yes"
                    If (sValueColumnName = "False") Then sValueColumnName = "No"

                    ' Booleans print as Yes or No, and every cell gets a leading apostrophe so
                    ' Excel stores the value as text.
                    ws.Cells(rows, j + 1).Value = "'" & sValueColumnName
                Next
            Next

            ' rows now holds the last data row, so the grid-line range runs from the first data
            ' row to the last one.
            Dim intLastRowEmpty As Integer = rows

            If tsbShowGridLines.Down Then
                ws.Range(ws.Cells(firstDataRow, firstColumn), ws.Cells(intLastRowEmpty, totalColumns)).Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                ws.Range(ws.Cells(firstDataRow, firstColumn), ws.Cells(intLastRowEmpty, totalColumns)).Borders.Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
            End If

            'resize columns
            For column = firstColumn To totalColumns
                ' Only the report columns are auto-fitted, so margin column A keeps its 0.75
                ' width.
                ws.Columns(column).EntireColumn.AutoFit()
            Next

            'activate first cell
            ws.Cells(rowCounter, 1).Select()

            ' The workbook is not saved here; it is handed to the user in a visible, maximized
            ' Excel window.
            bwReport.ReportProgress(100, "Launching Microsoft Excel.")
            ExcelApp.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
            ExcelApp.Visible = True
            ws = Nothing
            ExcelApp = Nothing

            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()
' Both cancel paths jump here and skip the rest of the export, but the Finally block still logs
' the timing.
LoopDone:
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region

End Class
