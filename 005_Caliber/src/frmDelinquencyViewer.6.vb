' Writes column headings for a delinquency report into an Excel interop worksheet and times the
' background-worker events in the same report region. DrawMainHeader and DrawSubHeader each take a
' worksheet plus a starting row and column, then place labels at fixed offsets from that column.
' Both span the same twelve columns, col through col+11, so a main heading row and a detail
' heading row line up wherever they are placed. Every method follows one wrapper: it logs entry
' with its arguments, starts a stopwatch, logs and rethrows any exception, and logs the elapsed
' milliseconds in Finally.
Imports Caliber.Core
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraSpellChecker
Imports DevExpress.Spreadsheet.Functions
Imports DevExpress.XtraCharts
Imports Caliber.Data
Imports Caliber.Business.Delinquency
Imports Caliber.Business.Validation
Imports Caliber.FileExports
Imports Caliber.Business.Loan
Imports Caliber.Business.Charts
Imports Caliber.Services
Imports Caliber.Global
Imports DevExpress.XtraSpellChecker.Forms
Imports Hydra.Framework
Imports Caliber.Business.EmailNotifications
Imports DevExpress.XtraReports.UI
Imports DevExpress.DocumentServices.ServiceModel.DataContracts
Imports Hydra.ControlPanel.Reports
Imports Caliber.MenuManagement.ViewControllers.Menu
Imports Caliber.MenuManagement.Views.Menu
Imports Caliber.Business.Documents
Imports Caliber.Business.Docs
Imports Hydra.Framework.Services
Imports Hydra.Framework.Core
Imports DevExpress.Office.History

Partial Public Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Draw Excel Report"
    ''' <summary>
    ''' Labels sit at offsets 0, 2, 6 and 9 from col, leaving gaps for wide fields; with col = 1
    ''' they land in columns A, C, G and J.
    ''' </summary>
    Private Sub DrawMainHeader(ByRef sht As Microsoft.Office.Interop.Excel.Worksheet, row As Integer, col As Integer)
        ' The arguments are passed as an object array so the logger can record the worksheet, row
        ' and column that were used.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sht, row, col}, False)
        ' The stopwatch starts before the Try, so the Finally block can always stop it and report
        ' the time, even when the body throws.
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try
            With sht
                .Cells(row, col).FormulaR1C1 = "Unit"
                .Cells(row, col + 2).FormulaR1C1 = "Address"
                .Cells(row, col + 6).FormulaR1C1 = "Owner"
                .Cells(row, col + 9).FormulaR1C1 = "Group"
                ' The bottom border runs from col to col+11, for example A through L when col = 1,
                ' which underlines the full twelve-column width even where no label was written.
                .Range(.Cells(row, col), .Cells(row, col + 11)).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            End With
        Catch ex As Exception
            ' Fault records the exception against this method before Throw passes it on unchanged,
            ' so callers still see the original error and stack trace.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' The timing is logged in Finally so that both successful and failed calls produce a
            ' duration entry.
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' These detail headings fill the same twelve-column grid as the main header but use more
    ''' columns: 0, 1, 3, 4, 7, 9, 10 and 11.
    ''' </summary>
    Private Sub DrawSubHeader(ByRef sht As Microsoft.Office.Interop.Excel.Worksheet, row As Integer, col As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sht, row, col}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try
            With sht
                ' The font size is set on the whole worksheet row, not just the labelled cells, so
                ' any later text written to that row is also size 9.
                .Rows(row).Font.Size = 9
                .Cells(row, col + 0).FormulaR1C1 = "St"
                .Cells(row, col + 1).FormulaR1C1 = "Viol #"
                .Cells(row, col + 3).FormulaR1C1 = "Viol Date"
                .Cells(row, col + 4).FormulaR1C1 = "Category"
                .Cells(row, col + 7).FormulaR1C1 = "Violation"
                .Cells(row, col + 9).FormulaR1C1 = "Action"
                .Cells(row, col + 10).FormulaR1C1 = "Date"
                .Cells(row, col + 11).FormulaR1C1 = "Due Date"
                ' Only the two date headings at col+10 and col+11 are right-aligned, which lines
                ' them up with date values that are right-aligned under them.
                .Range(.Cells(row, col + 10), .Cells(row, col + 11)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
                .Range(.Cells(row, col), .Cells(row, col + 11)).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises DoWork on a thread-pool thread, so this entry and duration log comes
    ''' from that thread, not the UI thread.
    ''' </summary>
    Private Sub bwViolationLog_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDelinquencyLog.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' This handler is attached to bwDelinquencyLog.RunWorkerCompleted, which the worker raises
    ''' after DoWork finishes or throws.
    ''' </summary>
    Private Sub bwViolationLog_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwDelinquencyLog.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' This method has no Handles clause, so it runs only if it is attached to a worker's
    ''' ProgressChanged event by an explicit handler.
    ''' </summary>
    Private Sub bwLoadDelinquencies_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

#End Region
End Class
