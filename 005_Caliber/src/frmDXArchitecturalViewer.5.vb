' Exports the architectural grid to Excel and handles the viewer's column-choice and
' sort-by-street-name menu actions. Each handler closes open bar menus, writes the user's choice
' into the shared settings object vs and saves it. When auto-load applies, a handler then clicks
' tsbReload. The Excel export gathers report options in a dialog, creates bwReport, starts it and
' shows a modal status form. PrintReport builds the worksheet through Excel interop, calls
' bwReport.ReportProgress, and stops early when bLoadCancelled is set. Each method wraps its body
' in timing and fault logging that rethrows the exception.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Drawing

Partial Public Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Sub DisplayColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayColumnsToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            Using fDisplay As New frmDisplayColumnsFilter(vs)

            ' Shows the reload hint only when auto-load is off, because with auto-load down the
            ' grid is reloaded at once after the dialog.
            fDisplay.lblReload.Visible = Not tsbAutoLoad.Down
            If fDisplay.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The new column set is saved before any reload, so it persists whether or not the
                ' grid is refreshed now.
                vs.DisplayColumns = fDisplay.DisplayColumns
                vs.Save()
                If tsbAutoLoad.Down Then tsbReload.PerformClick()
            End If
            End Using

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both the toolbar button and the menu item.
    ''' </summary>
    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExportToExcel.ItemClick, ExportToExcelToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            ' With no rows in the view, no report or background work is started and the user only
            ' gets a message.
            If gvMain.RowCount = 0 Then
                MsgBox("There is nothing to print. Try adjusting filters and clicking the 'Reload' button to display data, then try printing again.", MsgBoxStyle.Exclamation, "Nothing To Print")
            Else
                Using fReportFilter As New frmReportFilter(vs)
                If fReportFilter.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The dialog's choices are copied into vs and saved, so PrintReport reads them
                    ' from vs and they persist across sessions.
                    vs.ReportTitle = fReportFilter.txtTitle.Text
                    vs.ReportShowTitle = fReportFilter.chkTitle.Checked
                    vs.ReportShowDate = fReportFilter.chkShowDate.Checked
                    vs.ReportShowFilters = fReportFilter.chkShowFilters.Checked
                    vs.ReportShowCount = fReportFilter.chkShowRecordCount.Checked
                    vs.ReportLandscape = fReportFilter.chkLandscape.Checked
                    vs.Save()

                    ' A new worker is created for each export, with cancellation and progress
                    ' reporting turned on.
                    Me.bwReport = New System.ComponentModel.BackgroundWorker
                    Me.bwReport.WorkerSupportsCancellation = True
                    Me.bwReport.WorkerReportsProgress = True

                    ' The worker starts before the status form opens, and ShowDialog then blocks
                    ' this handler until the status form is closed.
                    Me.bwReport.RunWorkerAsync()
                    Me.fStatus = New Common_Objects.frmStatus("Generating Excel report.", True, True, False)
                    Me.fStatus.ShowDialog()

                End If
                End Using
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    Private Sub SortByNameToolStripMenuItem_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SortByNameToolStripMenuItem.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()
            ' Reloads only when auto-load is on and bSuppressLoad is false; unlike the column
            ' handler, the setting is saved after the reload.
            vs.SortByStreetName = Me.SortByNameToolStripMenuItem.Checked
            If vs.AutoLoad And Not Me.bSuppressLoad Then tsbReload.PerformClick()
            vs.Save()
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(Reflection.MethodInfo.GetCurrentMethod(), Reflection.MethodInfo), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Writes one header row of captions and one row per grid row to a new workbook, in the view's
    ''' current row order, then hands the visible Excel window to the user.
    ''' </summary>
    Private Sub PrintReport()
        LoggingService.MethodTimeLogger.Enter(CType(Reflection.MethodInfo.GetCurrentMethod, Reflection.MethodInfo), "Toolboxes.Architectural Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim objExcel As Microsoft.Office.Interop.Excel.Application
            Dim objWorksheet As Microsoft.Office.Interop.Excel.Worksheet

            Dim iBegin As Integer
            Dim lRow As Integer
            Dim lCol As Integer
            Dim lStartCol As Integer

            Dim icol As Integer
            Dim irow As Integer


            Dim strReportDate As String = ""
            Dim strFilters As String = ""
            Dim lStartRow As Integer = 1

            Dim DisplayedColumns As New List(Of DevExpress.XtraGrid.Columns.GridColumn)

            ' Collects visible columns except colPrint, then puts them in display order with
            ' DXDisplayColumnSorter.
            For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvMain.VisibleColumns
                ' On cancellation the method exits here or in the row loop, and the Finally block
                ' still logs the elapsed time.
                If bLoadCancelled Then Exit Sub
                If gc.Visible And gc.Name <> "colPrint" Then
                    DisplayedColumns.Add(gc)
                End If
            Next

            Dim gvColSort As New DXDisplayColumnSorter(Me.gvMain)
            DisplayedColumns.Sort(gvColSort)

            If vs.ReportShowDate Then
                strReportDate = "Date:  " & Now.ToShortDateString
            End If

            If vs.ReportShowFilters Then
                strFilters = GetFilterInfo()
            End If
            ' Drops one trailing comma from the filter text, so "Street: Main," becomes "Street:
            ' Main".
            If strFilters.Trim.EndsWith(",") Then strFilters = strFilters.Trim.Substring(0, strFilters.Trim.Length - 1).Trim

            ' A title that is shown but left blank gets a default text, which is also kept in vs.
            If vs.ReportShowTitle And vs.ReportTitle = "" Then
                vs.ReportTitle = "Architectural Report"
            End If

            objExcel = New Microsoft.Office.Interop.Excel.Application
            objWorksheet = CType(objExcel.Workbooks.Add.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

            lCol = 1
            iBegin = 1

            If vs.ReportLandscape Then objWorksheet.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape

            ' iBegin moves down one row per shown header line. With title, date, count and filters
            ' all on, they fill rows 1 to 4 and the column headers land on row 6. With none on,
            ' the headers land on row 2.
            If vs.ReportShowTitle Then
                objWorksheet.Cells(iBegin, 1).Value = vs.ReportTitle
                objWorksheet.Cells(iBegin, 1).Font.Size = 18
                objWorksheet.Cells(iBegin, 1).Font.Underline = True
                iBegin += 1
            End If

            If vs.ReportShowDate Then
                ' The leading apostrophe makes Excel store the value as text rather than convert
                ' it.
                objWorksheet.Cells(iBegin, 1).Value = "'" & strReportDate
                iBegin += 1
            End If

            If vs.ReportShowCount Then
                objWorksheet.Cells(iBegin, 1).Value = "'Record Count:  " & gvMain.RowCount
                iBegin += 1
            End If


            If vs.ReportShowFilters Then
                objWorksheet.Cells(iBegin, 1).Value = "'" & strFilters
                iBegin += 2
            Else
                iBegin += 1
            End If

            ' Column A is a narrow margin, so captions and data start in column B.
            objWorksheet.Columns(1).ColumnWidth = 0.75

            ' lStartRow is the caption row, lRow is the first data row and lStartCol is column 2.
            lStartRow = iBegin

            lRow = iBegin + 1
            lStartCol = lCol + 1
            lCol += 1


            For Each gc As DevExpress.XtraGrid.Columns.GridColumn In DisplayedColumns
                If gc.Visible Then
                    objWorksheet.Cells(iBegin, lCol).Value = gc.Caption

                    objWorksheet.Cells(iBegin, lCol).Font.Color = 13434879
                    objWorksheet.Cells(iBegin, lCol).Font.Bold = True
                    lCol += 1
                End If
            Next

            ' iColCount is the last used column: with 3 captions lCol ends at 5, so iColCount is 4
            ' (columns B to D).
            Dim iColCount = lCol - 1

            With objWorksheet.Range(objWorksheet.Cells(iBegin, lStartCol), objWorksheet.Cells(iBegin, iColCount))
                .Interior.Color = Color.DarkSeaGreen.ToArgb
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                .Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                .Borders.Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
            End With


            Dim iActualRow As Integer = 0
            ' Each row is read as a DataRowView, so the grid must be bound to a DataView source;
            ' values are looked up by each column's FieldName.
            For iRow = 0 To gvMain.RowCount - 1

                Dim dsCurrentRow As DataRow = CType(gvMain.GetRow(iRow), DataRowView).Row

                If bLoadCancelled Then
                    Exit Sub
                End If

                iActualRow += 1
                ' The percentage is the row index over the total, for example row 50 of 200 gives
                ' 25.
                bwReport.ReportProgress(CInt((iActualRow * 100) / gvMain.RowCount), "Generating Excel Report (row " & iActualRow & " of " & gvMain.RowCount & ")")

                iBegin = iBegin + 1

                For iCol = 1 To DisplayedColumns.Count
                    ' The column is iCol + 1 to skip the margin column, and the apostrophe keeps
                    ' every cell as text.
                    objWorksheet.Cells(iBegin, iCol + 1).Value = "'" & dsCurrentRow.Item(DisplayedColumns(iCol - 1).FieldName)
                Next

            Next

            ' Grid lines, when turned on, span from the first data row to the last row written.
            Dim iStatusEndTable As Integer = iBegin
            If Me.tsbShowGridLines.Down Then
                With objWorksheet.Range(objWorksheet.Cells(lRow, lStartCol), objWorksheet.Cells(iStatusEndTable, iColCount))
                    .Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Borders.Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                End With
            End If

            For icol = lStartCol To iColCount
                objWorksheet.Columns(icol).EntireColumn.AutoFit()
            Next

            ' Selecting a cell in the caption row leaves the sheet positioned at the table when
            ' Excel appears.
            objWorksheet.Cells(lStartRow, 1).Select()

            Me.bwReport.ReportProgress(100, "Launching Microsoft Excel.")

            objExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
            objExcel.Visible = True

            ' The references are dropped and a collection is forced so the interop objects can be
            ' released, while Excel itself stays open for the user.
            objWorksheet = Nothing
            objExcel = Nothing
            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(CType(Reflection.MethodInfo.GetCurrentMethod, Reflection.MethodInfo), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(CType(Reflection.MethodInfo.GetCurrentMethod, Reflection.MethodInfo), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

End Class
