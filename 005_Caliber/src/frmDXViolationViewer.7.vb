' The code explains to the user why a violation row is shown in red, and exports the grid's
' visible rows into a new Excel worksheet. Both methods use the same frame: they look up their own
' MethodBase, log entry through LoggingService.MethodTimeLogger, time the body with a Stopwatch,
' log any fault and rethrow it, and log the elapsed time in Finally. PrintReport reads its layout
' options from vs, reports progress through bwReport, and checks bLoadCancelled so a cancel can
' stop the export part way.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports APCommon.APClasses
Imports Common_Objects
Imports Common_Objects.Building_Classes
Imports AlmeVo.xNullFunctions
Imports AlmeVo.CommonFunctions
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Diagnostics.CodeAnalysis
Imports System.Reflection
Imports Microsoft.Office.Interop
Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Sub WhyIsThisItemRedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WhyIsThisItemRedToolStripMenuItem.Click
        ' GetMethod needs the exact name and parameter types, so renaming the handler or changing
        ' its signature makes it return Nothing for the logger.
        Dim currentMethod As MethodBase = GetType(frmDXViolationViewer).GetMethod("WhyIsThisItemRedToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing)
        LoggingService.MethodTimeLogger.Enter(currentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t.Start()
        Try
            Dim sResult As String

            ' Any open bar menu is closed before the modal message box appears, so the menu does
            ' not stay open behind the dialog.
            BarManager1.CloseMenus()

            ' This is the default explanation; it is kept unless the hold check below replaces it.
            sResult = "This violation is red because of one of the following problems:" & vbCrLf & vbCrLf &
                "   - The template associated with the print action of this violation has been deleted, or" & vbCrLf & vbCrLf &
                "   - The violation has been set to print (the print checkbox on the violation), but no print action has been taken."

            ' Only the first selected row is checked. With no selection, the default text is
            ' shown.
            If gvMain.GetSelectedRows.Count > 0 Then
                ' When the row's ViolationLetterHold value, read through bNull, is true, the
                ' delinquency message replaces the default one.
                If bNull(gvMain.GetDataRow(gvMain.GetSelectedRows(0))("ViolationLetterHold"), 0, True) Then
                    sResult = "The owner of this Violation is currently in a delinquency stage that " & vbCrLf &
                    "prohibits Violation/Compliance Letters from being sent, this process " & vbCrLf &
                    "cannot be completed."
                End If
            End If

            MessageBox_THREADSAFE(Me, sResult, "Why Is This Violation Red?", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(currentMethod, ex)
            ' A bare Throw rethrows the exception with its original stack trace, after the fault
            ' has been logged.
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, t.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub PrintReport()
        Dim currentMethod As MethodBase = GetType(frmDXViolationViewer).GetMethod("PrintReport", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing)
        LoggingService.MethodTimeLogger.Enter(currentMethod, "Toolboxes.Violation Viewer", False)
        Dim t As New Stopwatch
        t.Start()
        ' appXL is declared outside the Try so the Finally block can see it and quit Excel after
        ' an error or a cancel.
        Dim appXL As Microsoft.Office.Interop.Excel.Application = Nothing
        Try
            Dim sNow As String, sFilterInfo As String
            Dim iRowPtr As Integer
            Dim lDisplayColumns As New List(Of DevExpress.XtraGrid.Columns.GridColumn)
            Dim objSorter As DXDisplayColumnSorter
            Dim sheet As Microsoft.Office.Interop.Excel.Worksheet
            Dim iNumColumns As Integer, iNumColumnsCounter As Integer
            Dim iRightEdge As Integer
            Dim iRowCounter As Integer
            Dim iReportFirstLine As Integer, iFieldsLine As Integer
            Dim iLineCounter As Integer, iColumnCounter As Integer
            Dim iLastColumn As Integer
            Dim col As DevExpress.XtraGrid.Columns.GridColumn
            Dim dvMain As DevExpress.XtraGrid.Views.Grid.GridView
            Dim dtTemp As DateTime
            Dim objColumn As DevExpress.XtraGrid.Columns.GridColumn, objColor As System.Drawing.Color
            Dim iCounter As Integer
            Dim dr As DataRow
            Dim i As Integer, iNumColumnsInDisplay As Integer
            Dim oCurrentValue As Object
            Dim iCount As Integer
            Dim oColWidth() As Single


            sNow = ""
            sFilterInfo = ""
            iReportFirstLine = 1

            ' The export columns are the visible grid columns minus the colPrint checkbox column.
            ' A cancel here exits before Excel is started.
            For Each col In gvMain.VisibleColumns
                If bLoadCancelled Then Exit Sub
                If col.Visible = True And col.FieldName <> "colPrint" Then
                    lDisplayColumns.Add(col)
                End If
            Next

            dvMain = gvMain
            objSorter = New DXDisplayColumnSorter(dvMain)
            gvMain = dvMain
            ' DXDisplayColumnSorter, built over the grid view, sets the left-to-right order of the
            ' exported columns.
            lDisplayColumns.Sort(objSorter)

            If vs.ReportShowDate Then sNow = "Date:  " & Now.ToShortDateString
            If vs.ReportShowFilters Then sFilterInfo = GetFilterInfo()
            ' A trailing comma is trimmed from the filter text. For example, "Status = Open,"
            ' becomes "Status = Open".
            If sFilterInfo.Trim.EndsWith(",") Then sFilterInfo = sFilterInfo.Trim.Substring(0, sFilterInfo.Trim.Length - 1).Trim
            ' This writes the default title back into vs, so it stays set after the export.
            If vs.ReportShowTitle = True And vs.ReportTitle = "" Then vs.ReportTitle = "Violation Report"

            appXL = New Microsoft.Office.Interop.Excel.Application
            sheet = appXL.Workbooks.Add.Worksheets(1)
            iNumColumnsCounter = 1
            iRowCounter = 1

            ' Set up document
            If vs.ReportLandscape Then sheet.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape

            ' Each header item that is switched on takes one row. With title, date, count and
            ' filters all on, they fill rows 1 to 4, and the filter line's extra step leaves the
            ' column captions on row 6. With all of them off, the captions land on row 2.
            If vs.ReportShowTitle Then
                sheet.Cells(iRowCounter, 1).Value = vs.ReportTitle
                sheet.Cells(iRowCounter, 1).Font.Size = 18
                sheet.Cells(iRowCounter, 1).Font.Underline = True
                iRowCounter += 1
            End If
            If vs.ReportShowDate Then
                ' A leading apostrophe makes Excel store the cell as text instead of converting
                ' it.
                sheet.Cells(iRowCounter, 1).Value = "'" & sNow
                iRowCounter += 1
            End If
            If vs.ReportShowCount Then
                sheet.Cells(iRowCounter, 1).Value = "'Record Count:  " & gvMain.RowCount
                iRowCounter += 1
            End If
            If vs.ReportShowFilters Then
                sheet.Cells(iRowCounter, 1).Value = "'" & sFilterInfo
                iRowCounter += 2
            Else
                iRowCounter += 1
            End If


            ' Column A is a narrow margin, so captions and data start in column 2.
            sheet.Columns(1).ColumnWidth = 0.75
            ReDim oColWidth(((CType(gvMain.Columns, CollectionBase).Count) - 1))

            ' Bold, color, and center the fields
            iReportFirstLine = iRowCounter
            ' iFieldsLine is the first data row, one below the caption row. iNumColumns is 2, the
            ' first data column.
            iFieldsLine = iRowCounter + 1
            iNumColumns = iNumColumnsCounter + 1
            iNumColumnsCounter = iNumColumnsCounter + 1

            For Each objColumn In lDisplayColumns
                If objColumn.Visible = True And objColumn.FieldName <> "colPrint" Then
                    sheet.Cells(iRowCounter, iNumColumnsCounter).value = objColumn.Caption
                    sheet.Cells(iRowCounter, iNumColumnsCounter).Font.Color = 13434879
                    sheet.Cells(iRowCounter, iNumColumnsCounter).Font.Bold = True
                    iNumColumnsCounter = iNumColumnsCounter + 1
                End If
            Next

            ' iRightEdge is the last caption column. For example, five display columns fill
            ' columns 2 to 6 and leave the counter at 7, so the edge is 6.
            iRightEdge = iNumColumnsCounter - 1
            sheet.Range(sheet.Cells(iRowCounter, iNumColumns), sheet.Cells(iRowCounter, iRightEdge)).Interior.Color = Drawing.Color.DarkSeaGreen.ToArgb
            sheet.Range(sheet.Cells(iRowCounter, iNumColumns), sheet.Cells(iRowCounter, iRightEdge)).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
            sheet.Range(sheet.Cells(iRowCounter, iNumColumns), sheet.Cells(iRowCounter, iRightEdge)).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            sheet.Range(sheet.Cells(iRowCounter, iNumColumns), sheet.Cells(iRowCounter, iRightEdge)).Borders.Weight = Excel.XlBorderWeight.xlThin

            ' Fill the report info
            iCount = 0
            ' One worksheet row is written per grid row, in the view's current order. Progress is
            ' iCount*100/RowCount, so row 50 of 200 reports 25.
            For iRowPtr = 0 To gvMain.RowCount - 1
                dr = gvMain.GetDataRow(iRowPtr)
                ' A cancel exits the Sub here, and Finally then quits the half-built Excel
                ' instance.
                If bLoadCancelled Then Exit Sub
                iCount += 1
                bwReport.ReportProgress(((iCount * 100) / gvMain.RowCount), "Generating Excel Report (row " & iCount & " of " & gvMain.RowCount & ")")
                iRowCounter = iRowCounter + 1
                iNumColumnsInDisplay = lDisplayColumns.Count
                For i = 1 To iNumColumnsInDisplay
                    If lDisplayColumns(i - 1).FieldName <> "colPrint" Then
                        oCurrentValue = dr(lDisplayColumns(i - 1).FieldName)
                        ' Date-like values are cut to short date form, except unit and lot
                        ' numbers. Text such as "3/4" in those columns would pass IsDate.
                        If IsDate(oCurrentValue) And
                           lDisplayColumns(i - 1).FieldName.Trim.ToLower <> "unitnumber" And
                           lDisplayColumns(i - 1).FieldName.Trim.ToLower <> "lotnumber" Then
                            dtTemp = oCurrentValue
                            oCurrentValue = dtTemp.ToShortDateString
                        End If
                        ' Column i+1 skips the margin column, and the apostrophe keeps every value
                        ' as text.
                        sheet.Cells(iRowCounter, i + 1).Value = "'" & oCurrentValue.ToString
                    End If
                Next i
            Next

            ' Despite its name, iLastColumn holds the last row written.
            iLastColumn = iRowCounter
            ' Borders are drawn around the data rows only when the grid-lines toolbar button is
            ' pressed. The caption row always gets its own border above.
            If tsbShowGridLines.Down Then
                sheet.Range(sheet.Cells(iFieldsLine, iNumColumns), sheet.Cells(iLastColumn, iRightEdge)).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                sheet.Range(sheet.Cells(iFieldsLine, iNumColumns), sheet.Cells(iLastColumn, iRightEdge)).Borders.Weight = Excel.XlBorderWeight.xlThin
            End If

            ' Only the data columns are auto-fitted, so the 0.75-wide margin column keeps its
            ' width.
            For iColumnCounter = 2 To iRightEdge
                sheet.Columns(iColumnCounter).EntireColumn.AutoFit()
            Next iColumnCounter

            ' Selecting the caption row's margin cell makes it the active cell when the workbook
            ' appears.
            sheet.Cells(iReportFirstLine, 1).Select()
            bwReport.ReportProgress(100, "Launching Microsoft Excel.")
            appXL.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
            appXL.Visible = True

            ' Clearing appXL here is what leaves Excel open for the user. Finally quits Excel only
            ' when appXL is still set, which means after an exception or a cancel.
            sheet = Nothing
            appXL = Nothing

            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(currentMethod, ex)
            Throw
        Finally
            If appXL IsNot Nothing Then
                ' DisplayAlerts is turned off so Quit closes the unsaved workbook without asking
                ' to save it.
                appXL.DisplayAlerts = False
                appXL.Quit()
                appXL = Nothing
            End If
            t.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, t.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

End Class
